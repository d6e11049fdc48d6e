namespace DIN18599P7Calculator
{
	using System;
	using System.Collections;
	using BeldeRen;
	using DIN18599DataModel.P0GeneralModel;
	using DIN18599DataModel.P6ResidentialVentilation;
	using DIN18599DataModel.P7Cooling;
	using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;

	/// <summary>
	/// Operating data of DIN V 18599-7: collects the configuration of the cold supply and the
	/// relations of units and circuits, takes the monthly demands, operating times and maximum
	/// loads of the zones (or of the supplied AC units) into the emission components, and sums
	/// them up to the circuits and units. Each step adds with +=, so ResetData must run first.
	/// </summary>
	class P7CalculatorOperatingData
	{
		internal AdditionalInterfaces theAdditionalInterfaces;

		protected internal P7CalculatorOperatingData(AdditionalInterfaces pAdditionalInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
		}

		/// <summary>
		/// Relations of the AC units to their air circuits and of the cold generation units to
		/// their cold water, cold water for AC and cooling RV circuits, each with its share. The
		/// chiller configuration of a unit is taken from its first generator and handed to the
		/// circuits it supplies, since their distribution efficiencies depend on it.
		/// </summary>
		protected internal virtual void CollectSystemConfiguration(DIN18599Building pBuilding)
		{
			P0UnitCircuitInterrelationMatrix oMatrix = pBuilding.UnitCircuitInterrelation;
			foreach (P7ACSystemUnit unit in pBuilding.UnitAC.Values)
			{
				unit.OperatingData.enumTypeHeatRecovery = unit.enumTypeHeatRecovery;
				AddCircuitRelations(oMatrix, unit.strObjectID, oMatrix.GetAllRelatedCircuitsAir(unit.strObjectID), unit.OperatingData.CircuitRelationAir, null);
			}

			foreach (P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
			{
				P7OperatingConfiguration oConfig = unit.OperatingData.Configuration;
				oConfig.enumCoolingSystem = (Int16)unit.enumCoolingSystem;
				foreach (P7ColdGeneratorComponent component in unit.Generators)
				{
					P7ColdGenerator oGenerator = component.Generator;
					if (oGenerator == null)
						continue;
					oConfig.enumChiller = oGenerator.enumChiller;
					oConfig.enumCompressionChiller = oGenerator.enumCompressionChiller;
					oConfig.enumControlReciprocatingCompressor = oGenerator.enumControlReciprocatingCompressor;
					oConfig.enumRecooling = oGenerator.enumRecooling;
					oConfig.enumColdWaterInlet = oGenerator.enumColdWaterInlet;
					oConfig.enumSystemType = theAdditionalInterfaces.theP7MethodParameters.Get_SystemType(oGenerator.enumChiller, oGenerator.enumCompressionChiller, oGenerator.enumCompressor, oGenerator.enumControlReciprocatingCompressor);
					break;
				}
				AddCircuitRelations(oMatrix, unit.strObjectID, oMatrix.GetAllRelatedCircuitsColdWater(unit.strObjectID), unit.OperatingData.CircuitRelationColdWater, oConfig);
				AddCircuitRelations(oMatrix, unit.strObjectID, oMatrix.GetAllRelatedCircuitsColdWaterForAC(unit.strObjectID), unit.OperatingData.CircuitRelationColdWaterForAC, oConfig);
				foreach (P6CoolingCircuit circuit in pBuilding.CircuitCoolingRV.Values)
				{
					P0UnitCircuitInterrelationElement oRelation = oMatrix.GetRelation(unit.strObjectID, circuit.strObjectID);
					if (oRelation != null)
						AddCircuitRelation(unit.OperatingData.CircuitRelationCoolingRV, circuit, oRelation.fContribution, oConfig);
				}
			}
		}

		private void AddCircuitRelations(P0UnitCircuitInterrelationMatrix pMatrix, string pUnitID, P7Circuit[] pCircuits, ArrayList pRelations, P7OperatingConfiguration pConfig)
		{
			if (pCircuits == null)
				return;
			foreach (P7Circuit circuit in pCircuits)
			{
				P0UnitCircuitInterrelationElement oRelation = pMatrix.GetRelation(pUnitID, circuit.strObjectID);
				AddCircuitRelation(pRelations, circuit, (oRelation != null) ? oRelation.fContribution : 1.0f, pConfig);
			}
		}

		private void AddCircuitRelation(ArrayList pRelations, P7Circuit pCircuit, float pContribution, P7OperatingConfiguration pConfig)
		{
			P0CircuitRelation oRelation = new P0CircuitRelation();
			oRelation.strCircuitID = pCircuit.strObjectID;
			oRelation.fContribution = pContribution;
			pRelations.Add(oRelation);
			if (pConfig != null)
			{
				pCircuit.OperatingData.Configuration = new P7OperatingConfiguration(pConfig);
				pCircuit.OperatingData.ftheta_VL = pCircuit.ftheta_VL;
				pCircuit.OperatingData.ftheta_RL = pCircuit.ftheta_RL;
			}
		}

		/// <summary>
		/// Maximum cooling load of the air circuits from the zones of their emissions (P3) and of
		/// the AC units from their air circuits. The values are assigned, not added, so the call
		/// after the air circuits are balanced replaces what that balance summed up.
		/// </summary>
		protected internal virtual void TransferHeatingAndCoolingPower(DIN18599Building pBuilding)
		{
			foreach (P7AirCircuit circuit in pBuilding.CircuitAir.Values)
			{
				float fQdot = 0;
				foreach (P7EmissionComponent emission in circuit.Emissions)
				{
					P0Zone oZone = pBuilding.GetZone(emission.strIDLink);
					if (oZone != null && oZone.P3Results != null)
						fQdot += oZone.P3Results.fQdot_c_ac_max * emission.fContribution;
				}
				circuit.OperatingData.fQdot_c_x_max = fQdot;
			}
			foreach (P7ACSystemUnit unit in pBuilding.UnitAC.Values)
			{
				float fQdot = 0;
				foreach (P0CircuitRelation relation in unit.OperatingData.CircuitRelationAir)
				{
					P7AirCircuit circuit = pBuilding.GetCircuitAir(relation.strCircuitID);
					if (circuit != null)
						fQdot += circuit.OperatingData.fQdot_c_x_max * relation.fContribution;
				}
				unit.OperatingData.fQdot_c_x_max = fQdot;
			}
		}

		/// <summary>
		/// Hands the humidification requirement and the heat recovery of the AC units to the cold
		/// water for AC circuits that supply their cooling coils; the circuit keeps the largest
		/// code of its units.
		/// </summary>
		protected internal virtual void TransferCoolingParameter(DIN18599Building pBuilding)
		{
			foreach (P7ColdWaterForACCircuit circuit in pBuilding.CircuitColdWaterAC.Values)
			{
				foreach (P7EmissionComponent emission in circuit.Emissions)
				{
					P7ACSystemUnit unit = pBuilding.GetUnitAC(emission.strIDLink);
					if (unit == null)
						continue;
					circuit.OperatingData.enumHumidificationRequirement = Math.Max(circuit.OperatingData.enumHumidificationRequirement, unit.OperatingData.enumHumidificationRequirement);
					circuit.OperatingData.enumTypeHeatRecovery = Math.Max(circuit.OperatingData.enumTypeHeatRecovery, unit.OperatingData.enumTypeHeatRecovery);
				}
			}
		}

		/// <summary>
		/// Operating data of an emission component from what it supplies, each value with the
		/// share fContribution of the emission: a zone of an air circuit gives its AC heating,
		/// cooling and humidification demand and the operating time of the ventilation (P3); a zone
		/// of a cold water or cooling RV circuit its cooling demand, cooling hours and maximum
		/// cooling load (P2); an AC unit the demand of its cooling coil.
		/// </summary>
		protected internal virtual void CalcOperatingData(P7EmissionComponent pEmission, DIN18599Building pBuilding, bool pFirstIteration, P7AirCircuit pAirCircuit, P6CoolingCircuit pCoolingCircuit)
		{
			P7OperatingData op = pEmission.OperatingData;
			op.Reset();
			float fShare = pEmission.fContribution;

			P0Zone oZone = pBuilding.GetZone(pEmission.strIDLink);
			P7ACSystemUnit oUnitAC = (oZone == null) ? pBuilding.GetUnitAC(pEmission.strIDLink) : null;
			if (oZone != null)
			{
				P0ZoneRelation oRelation = new P0ZoneRelation(oZone.strObjectID, fShare);
				op.fA_NGF = oZone.ResultsParameterZone.fA_NGF * fShare;
				op.fV = oZone.Geometry.fV_e * fShare;
				if (oZone.BoundaryCondition.UserProfile != null)
					op.enumHumidificationRequirement = oZone.BoundaryCondition.UserProfile.enumHumidificationRequirement;

				if (pAirCircuit != null)
				{
					if (oZone.P3Results != null)
					{
						op.fQdot_c_x_max = oZone.P3Results.fQdot_c_ac_max * fShare;
						for (short i = 0; i < 12; i++)
						{
							P7OperatingDataMonth oMonth = op.Monthly[i];
							oMonth.ft_RLT_Betrieb = oZone.P3Results.d_nutz[i] * oZone.P3Results.ft_v_op_d;
							if (pEmission.bHasHeatAir)
								oMonth.fQ_h_ac_b = oZone.P3Results.fQ_V_h_b[i] * fShare;
							if (pEmission.bHasColdAir)
								oMonth.fQ_c_ac_b = oZone.P3Results.fQ_V_c_b[i] * fShare;
							oMonth.fQ_m_ac_b = oZone.P3Results.fQ_V_St_b[i] * fShare;
							oMonth.ft_h_ac_op = oMonth.ft_c_ac_op = oMonth.ft_RLT_Betrieb;
							oRelation.fEnergyUse_h[i] = oMonth.fQ_h_ac_b;
							oRelation.fEnergyUse_c[i] = oMonth.fQ_c_ac_b;
							oRelation.fEnergyUse_vm[i] = oMonth.fQ_m_ac_b;
						}
					}
					op.fA_NGF_vh = pEmission.bHasHeatAir ? op.fA_NGF : 0;
					op.fA_NGF_vc = pEmission.bHasColdAir ? op.fA_NGF : 0;
					op.fA_NGF_vm = op.fA_NGF;
					op.ZoneRelationAir.Add(oRelation);
				}
				else
				{
					op.fQdot_c_x_max = oZone.P2Results.Qdot_c_max.fQdot_c_max_res * fShare;
					for (short i = 0; i < 12; i++)
					{
						P7OperatingDataMonth oMonth = op.Monthly[i];
						oMonth.fQ_c_b = oZone.P2Results.Q_c_b_a.Q_b_mth[i].fValue * fShare;
						oMonth.ft_c_op = oZone.P2Results.Q_c_b_a.t_x[i];
						if (pCoolingCircuit != null)
						{
							oMonth.ft_rc_limit = oMonth.ft_c_op;
							oRelation.fEnergyUse_rc[i] = oMonth.fQ_c_b;
						}
						else
							oRelation.fEnergyUse_c[i] = oMonth.fQ_c_b;
					}
					if (pCoolingCircuit != null)
						op.ZoneRelationCoolingRV.Add(oRelation);
					else
						op.ZoneRelationColdWater.Add(oRelation);
				}
			}
			else if (oUnitAC != null)
			{
				// Cooling coil of an AC unit: its demand is what the unit's air circuits passed on
				// (demand, emission and distribution), so the unit must be balanced first.
				op.fQdot_c_x_max = oUnitAC.OperatingData.fQdot_c_x_max * fShare;
				op.fA_NGF = oUnitAC.OperatingData.fA_NGF * fShare;
				op.fA_NGF_c_ac = op.fA_NGF;
				op.enumHumidificationRequirement = oUnitAC.OperatingData.enumHumidificationRequirement;
				op.enumTypeHeatRecovery = oUnitAC.OperatingData.enumTypeHeatRecovery;
				for (short i = 0; i < 12; i++)
				{
					P7ResultsEnergyV oCoil = oUnitAC.ResultsEnergy.Monthly[i].fQ_vc;
					P7OperatingDataMonth oMonth = op.Monthly[i];
					oMonth.fQ_c_b = oMonth.fQ_c_ac_b = (oCoil.b + oCoil.ce + oCoil.d) * fShare;
					oMonth.ft_c_op = oMonth.ft_c_ac_op = oUnitAC.OperatingData.Monthly[i].ft_c_ac_op;
					oMonth.ft_RLT_Betrieb = oUnitAC.OperatingData.Monthly[i].ft_RLT_Betrieb;
				}
				foreach (P0ZoneRelation oZoneAir in oUnitAC.OperatingData.ZoneRelationAir)
					op.ZoneRelationColdWaterForAC.Add(CopyZoneRelation(oZoneAir, fShare));
			}
			op.AddUpMonth();
		}

		/// <summary>
		/// Demand times of the coils: a coil runs only in the months in which it has a demand, and
		/// the generator runs as long as the longest cooling coil time of the month.
		/// </summary>
		protected internal virtual void Calculate_DemandTimeCoils(P7OperatingData pOP, CircuitType pCircuitType)
		{
			for (short i = 0; i < 12; i++)
			{
				P7OperatingDataMonth oMonth = pOP.Monthly[i];
				if (oMonth.fQ_h_ac_b <= 0)
					oMonth.ft_h_ac_op = 0;
				if (oMonth.fQ_c_ac_b <= 0)
					oMonth.ft_c_ac_op = 0;
				if (oMonth.fQ_c_b <= 0)
					oMonth.ft_c_op = 0;
				switch (pCircuitType)
				{
					case CircuitType.Air:
					case CircuitType.ColdWaterForAC:
						oMonth.ft_C_op = Math.Max(oMonth.ft_c_ac_op, oMonth.ft_c_op);
						break;
					default:
						oMonth.ft_C_op = oMonth.ft_c_op;
						break;
				}
			}
		}

		/// <summary>
		/// Adds the operating data pSource (an emission, or a circuit of a unit) with the weight
		/// pWeight to pTarget: demands, outputs, areas, volume and maximum load are summed, the
		/// times are taken as their largest value, the zone relations are passed on with the
		/// weight. Example: two emissions with 300 and 200 kWh cooling demand in July give 500 kWh.
		/// </summary>
		protected internal virtual void CalcOperatingData(P7OperatingData pTarget, P7OperatingData pSource, float pWeight, DIN18599Building pBuilding)
		{
			pTarget.fA_NGF += pSource.fA_NGF * pWeight;
			pTarget.fA_NGF_c_ac += pSource.fA_NGF_c_ac * pWeight;
			pTarget.fA_NGF_vh += pSource.fA_NGF_vh * pWeight;
			pTarget.fA_NGF_vc += pSource.fA_NGF_vc * pWeight;
			pTarget.fA_NGF_vm += pSource.fA_NGF_vm * pWeight;
			pTarget.fV += pSource.fV * pWeight;
			pTarget.fQdot_c_x_max += pSource.fQdot_c_x_max * pWeight;
			pTarget.enumHumidificationRequirement = Math.Max(pTarget.enumHumidificationRequirement, pSource.enumHumidificationRequirement);
			pTarget.enumTypeHeatRecovery = Math.Max(pTarget.enumTypeHeatRecovery, pSource.enumTypeHeatRecovery);
			for (short i = 0; i < 12; i++)
			{
				P7OperatingDataMonth oTarget = pTarget.Monthly[i];
				P7OperatingDataMonth oSource = pSource.Monthly[i];
				oTarget.fQ_c_b += oSource.fQ_c_b * pWeight;
				oTarget.fQ_c_ac_b += oSource.fQ_c_ac_b * pWeight;
				oTarget.fQ_c_ac_ce += oSource.fQ_c_ac_ce * pWeight;
				oTarget.fQ_h_ac_b += oSource.fQ_h_ac_b * pWeight;
				oTarget.fQ_m_ac_b += oSource.fQ_m_ac_b * pWeight;
				oTarget.fQ_x_outg += oSource.fQ_x_outg * pWeight;
				oTarget.ft_C_op = Math.Max(oTarget.ft_C_op, oSource.ft_C_op);
				oTarget.ft_c_op = Math.Max(oTarget.ft_c_op, oSource.ft_c_op);
				oTarget.ft_c_ac_op = Math.Max(oTarget.ft_c_ac_op, oSource.ft_c_ac_op);
				oTarget.ft_h_ac_op = Math.Max(oTarget.ft_h_ac_op, oSource.ft_h_ac_op);
				oTarget.ft_RLT_Betrieb = Math.Max(oTarget.ft_RLT_Betrieb, oSource.ft_RLT_Betrieb);
				oTarget.ft_rc_limit = Math.Max(oTarget.ft_rc_limit, oSource.ft_rc_limit);
			}
			AddZoneRelations(pTarget.ZoneRelationAir, pSource.ZoneRelationAir, pWeight);
			AddZoneRelations(pTarget.ZoneRelationColdWater, pSource.ZoneRelationColdWater, pWeight);
			AddZoneRelations(pTarget.ZoneRelationColdWaterForAC, pSource.ZoneRelationColdWaterForAC, pWeight);
			AddZoneRelations(pTarget.ZoneRelationCoolingRV, pSource.ZoneRelationCoolingRV, pWeight);
			pTarget.AddUpMonth();
		}

		private void AddZoneRelations(ArrayList pTarget, ArrayList pSource, float pWeight)
		{
			foreach (P0ZoneRelation oRelation in pSource)
				pTarget.Add(CopyZoneRelation(oRelation, pWeight));
		}

		private P0ZoneRelation CopyZoneRelation(P0ZoneRelation pSource, float pWeight)
		{
			P0ZoneRelation oCopy = new P0ZoneRelation(pSource.strZoneID, pSource.fContribution * pWeight);
			for (short i = 0; i < 12; i++)
			{
				oCopy.fEnergyUse_h[i] = pSource.fEnergyUse_h[i] * pWeight;
				oCopy.fEnergyUse_c[i] = pSource.fEnergyUse_c[i] * pWeight;
				oCopy.fEnergyUse_h_ac[i] = pSource.fEnergyUse_h_ac[i] * pWeight;
				oCopy.fEnergyUse_c_ac[i] = pSource.fEnergyUse_c_ac[i] * pWeight;
				oCopy.fEnergyUse_rc[i] = pSource.fEnergyUse_rc[i] * pWeight;
				oCopy.fEnergyUse_vm[i] = pSource.fEnergyUse_vm[i] * pWeight;
			}
			return oCopy;
		}

		/// <summary>
		/// Usage factor f_Nutz of a circuit (DIN V 18599-7 Table D.5): the largest value over the
		/// user profiles of the zones it supplies, with their humidification requirement.
		/// </summary>
		protected internal virtual void Calculate_ffNutz(P7Circuit pCircuit, DIN18599Building pBuilding)
		{
			P7OperatingData op = pCircuit.OperatingData;
			op.ff_Nutz = 0;
			foreach (ArrayList oRelations in new ArrayList[] { op.ZoneRelationAir, op.ZoneRelationColdWater, op.ZoneRelationColdWaterForAC, op.ZoneRelationCoolingRV })
			{
				foreach (P0ZoneRelation oRelation in oRelations)
				{
					P0Zone oZone = pBuilding.GetZone(oRelation.strZoneID);
					if (oZone == null || oZone.BoundaryCondition.UserProfile == null)
						continue;
					op.ff_Nutz = Math.Max(op.ff_Nutz, theAdditionalInterfaces.theP7MethodParameters.Get_t_j_D5(oZone.BoundaryCondition.strUserProfileID, oZone.BoundaryCondition.UserProfile.enumHumidificationRequirement));
				}
			}
		}

		/// <summary>
		/// Times of an AC unit whose zones are conditioned by the unit alone: the coils, the heat
		/// recovery and the humidifier run within the operating time of the unit, the heat recovery
		/// in the months with heating demand and the humidifier in those with humidification.
		/// </summary>
		protected internal virtual void CalcOperatingData_OnlyConditionigByAC(P7OperatingData pOP, DIN18599Building pBuilding)
		{
			for (short i = 0; i < 12; i++)
			{
				P7OperatingDataMonth oMonth = pOP.Monthly[i];
				oMonth.ft_h_ac_op = Math.Min(oMonth.ft_h_ac_op, oMonth.ft_RLT_Betrieb);
				oMonth.ft_c_ac_op = Math.Min(oMonth.ft_c_ac_op, oMonth.ft_RLT_Betrieb);
				oMonth.ft_WRG = (oMonth.fQ_h_ac_b > 0) ? oMonth.ft_RLT_Betrieb : 0;
				oMonth.ft_VB = (oMonth.fQ_m_ac_b > 0) ? oMonth.ft_RLT_Betrieb : 0;
			}
			pOP.AddUpMonth();
		}
	}
}
