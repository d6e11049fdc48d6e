/*
 * Works out the monthly cooling and air-conditioning balance of a building. The circuits are air,
 * cold water, cold water for AC and CoolingRV; the units are AC system units and cold generation
 * units. CalculateCoolingACSystem clears all earlier results and then runs the steps in a fixed
 * order: operating data is taken from the building, each circuit is balanced emission by emission
 * and then distribution by distribution, and each unit adds up its related circuits weighted by
 * their contribution. Generators and pumps come last. AddUpSinksAndSourcesZone spreads the
 * internal gains of emissions and distributions onto zones in proportion to net floor area.
 * CalculateExpenditureFactor later turns the annual sums into paired balance values per unit and
 * circuit.
 */
namespace DIN18599P7Calculator
{
	using DIN18599DataModel.DIN18599Enumerations;
	using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
	using DIN18599DataModel.P0GeneralModel;
	using DIN18599DataModel.P1Navigator;
	using DIN18599DataModel.P4Lighting;
	using DIN18599DataModel.P6ResidentialVentilation;
	using DIN18599DataModel.P7Cooling;
	using DIN18599P7Calculator;
	using System;
	using System.Runtime.InteropServices;
	using BeldeRen;
	using System.Linq;
	using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;
	using HumidificationSystem = DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem;
	using HeatRecoverySystem = DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery;

	/// <summary>
	/// The COM attributes expose the class and its public members to COM clients through a
	/// generated dual interface.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P7Calculator : IDIN18599P7Calculator
	{
		/// <summary>
		/// These helper calculators are all built from the same AdditionalInterfaces in the second
		/// constructor. The operating-data helper is used at almost every step, so all of them hold
		/// state for one building calculation at a time.
		/// </summary>
		internal P7CalculatorOperatingData m_CalculatorOperatingData;
		internal P7CalculatorCircuits m_CalculatorCircuits;
		internal P7CalculatorGeneration m_CalculatorGeneration;
		internal P7CalculatorACSystem m_CalculatorACSystem;
		/// <summary>
		/// Read only through CheckConsistencyP7; nothing in this class calls it for the calculation
		/// itself.
		/// </summary>
		internal P7CheckConsistency m_CheckConsistency;
		internal AdditionalInterfaces theAdditionalInterfaces;

		/// <summary>
		/// Leaves every helper field null, so the calculation methods and the Standard_ wrappers
		/// need an instance made with the AdditionalInterfaces constructor.
		/// </summary>
		public P7Calculator()
		{
		}

		public P7Calculator(AdditionalInterfaces pAdditionalInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
			m_CalculatorOperatingData = new P7CalculatorOperatingData(pAdditionalInterfaces);
			m_CalculatorCircuits = new P7CalculatorCircuits(pAdditionalInterfaces);
			m_CalculatorGeneration = new P7CalculatorGeneration(pAdditionalInterfaces);
			m_CalculatorACSystem = new P7CalculatorACSystem(pAdditionalInterfaces);
			m_CheckConsistency = new P7CheckConsistency(pAdditionalInterfaces);
		}

		#region IDIN18599P7Calculator-Member

		/// <summary>
		/// The order of calls matters. Every later step adds into result fields with +=, so the
		/// reset must come first. AC units read the finished air circuit results, so air circuits
		/// must come before them. The cold generation units read both cold water circuit kinds,
		/// including their outg values, so they must come last.
		/// </summary>
		public void CalculateCoolingACSystem(DIN18599Building pBuilding, Boolean pFirstIteration, Boolean pLastIteration)
		{
			// Without this reset, a second call (for example the next iteration) would add its
			// values on top of those of the previous call.
			ResetData(pBuilding);
			m_CalculatorOperatingData.CollectSystemConfiguration(pBuilding);
			m_CalculatorOperatingData.TransferHeatingAndCoolingPower(pBuilding);

			CalcAirCircuit(pBuilding, pFirstIteration);
			// Runs a second time after the air circuits have been balanced, so the AC unit step
			// that follows starts from the values as they are after the air circuit results exist.
			m_CalculatorOperatingData.TransferHeatingAndCoolingPower(pBuilding);
			CalcACSystemUnit(pBuilding);

			// Does nothing in this class; a subclass can override it to balance the CoolingRV
			// circuits before the cold water circuits.
			CalcCoolingRVCircuit(pBuilding, pFirstIteration);
			CalcColdWaterCircuit(pBuilding, pFirstIteration);
			m_CalculatorOperatingData.TransferCoolingParameter(pBuilding);

			// Runs after TransferCoolingParameter, so the cold-water-for-AC circuits use the
			// cooling parameters as transferred once the cold water circuits are done.
			CalcColdWaterForACCircuit(pBuilding, pFirstIteration);
			CalcColdGenerationUnit(pBuilding);
		}

		protected internal virtual void CalcCoolingRVCircuit(DIN18599Building pBuilding, Boolean pFirstIteration)
		{

		}

		/// <summary>
		/// For each air circuit, the operating data of every emission is worked out first, with the
		/// circuit itself passed along. CalcCircuit then has current emission data when it sums
		/// emissions and distributions.
		/// </summary>
		protected internal void CalcAirCircuit(DIN18599Building pBuilding, Boolean pFirstIteration)
		{
			foreach (P7AirCircuit circuit in pBuilding.CircuitAir.Values)
			{
				// Bilanzierung der Übergabestation
				foreach (P7EmissionComponent emission in circuit.Emissions)
				{
					// Air circuits pass themselves as the fourth argument; the water circuit
					// methods pass null there.
					m_CalculatorOperatingData.CalcOperatingData(emission, pBuilding, pFirstIteration, circuit, null);
				}
				CalcCircuit(circuit, pBuilding);
				// The annual and monthly sums are refreshed before circuit.AddUp, so the circuit
				// totals are built from completed result sums.
				circuit.ResultsEnergy.AddUp();
                circuit.ResultsEnergy.AddUpMonth();

				circuit.AddUp();
			}
		}

		/// <summary>
		/// Does the same as the air circuit pass and then adds three things: the fan part of each
		/// cooling coil, the pump auxiliary energy of each distribution, and the gains of each
		/// emission spread onto its linked zone. All of these are added after CalcCircuit has
		/// already set outg for the circuit.
		/// </summary>
		protected internal void CalcColdWaterCircuit(DIN18599Building pBuilding, Boolean pFirstIteration)
		{
			foreach (P7ColdWaterCircuit circuit in pBuilding.CircuitColdWater.Values)
			{
				// Bilanzierung der Übergabestation
				foreach (P7EmissionComponent emission in circuit.Emissions)
				{
					// Cold water circuits pass null for the air circuit argument.
					m_CalculatorOperatingData.CalcOperatingData(emission, pBuilding, pFirstIteration, null, null);
				}

				CalcCircuit(circuit, pBuilding);

				foreach (P7EmissionComponent emission in circuit.Emissions)
				{
					// Hilfsstrom für das Ventilatorteil der Kühlschlange (nicht das gleiche wie AirCircuit.Emission.Fan)
					m_CalculatorCircuits.CalculateEmissionFanColdWater(emission, circuit.OperatingData, pBuilding);
					// Adds the emission's monthly fQ_x_aux, as it stands after the fan
					// calculation, to the circuit's ce_aux for each of the 12 months.
					for (short i = 0; i < 12; i++)
					{
						circuit.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux += emission.ResultsEnergyCold.fQ_x_aux[i];
					}

					// A fresh ambient object holds only the zone named by strIDLink.
					// AddUpSinksAndSourcesZone therefore gives the emission's whole gain to that
					// one zone, provided the zone exists and has a net floor area above zero.
					emission.Ambient = new P0AmbientZone();
					emission.Ambient.AmbientZone.Add(emission.strIDLink);
					// With process "ce" and a ColdWater circuit type, the gain is booked to the
					// zone's P7ResultsCooling fQ_I_cc.
					AddUpSinksAndSourcesZone(pBuilding, emission.Ambient, emission.ResultsEnergyCold, circuit.enCircuitType, "ce");
				}

				foreach (P7DistributionWithPump distribution in circuit.Distributions)
				{
					foreach (P7CircuitPumpComponent pump in distribution.Pumps)
					{
						// Each pump uses the circuit's operating data. Its monthly fQ_Z_d_aux is
						// added both to the distribution's fQ_x_aux and to the circuit's d_aux, so
						// the distribution and the circuit both show the same pump energy.
						m_CalculatorCircuits.CalculatePump(pump, circuit.OperatingData, pBuilding);
						for (short i = 0; i < 12; i++)
						{
							distribution.ResultsEnergyCold.fQ_x_aux[i] += pump.fQ_Z_d_aux[i];
							circuit.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux += pump.fQ_Z_d_aux[i];
						}
					}

				}

				// The sums are refreshed after the fan and pump additions, so those additions
				// appear in the annual and monthly totals.
				circuit.ResultsEnergy.AddUp();
				circuit.ResultsEnergy.AddUpMonth();

				circuit.AddUp();
			}
		}

		/// <summary>
		/// Follows the cold water pass but books pump energy to the fQ_c_ac_aux fields. There is no
		/// separate fan step and no spreading of emission gains onto zones here.
		/// </summary>
		protected internal void CalcColdWaterForACCircuit(DIN18599Building pBuilding, Boolean pFirstIteration)
		{
			foreach (P7ColdWaterForACCircuit circuit in pBuilding.CircuitColdWaterAC.Values)
			{
				// Bilanzierung der Übergabestation
				foreach (P7EmissionComponent emission in circuit.Emissions)
				{
					m_CalculatorOperatingData.CalcOperatingData(emission, pBuilding, pFirstIteration, null, null);
				}
				CalcCircuit(circuit, pBuilding);

				foreach (P7DistributionWithPump distribution in circuit.Distributions)
				{
					foreach (P7CircuitPumpComponent pump in distribution.Pumps)
					{
						m_CalculatorCircuits.CalculatePump(pump, circuit.OperatingData, pBuilding);
						for (short i = 0; i < 12; i++)
						{
							distribution.ResultsEnergyCold.fQ_x_aux[i] += pump.fQ_Z_d_aux[i];
							circuit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux += pump.fQ_Z_d_aux[i];
						}
					}
				}
				circuit.ResultsEnergy.AddUp();
				circuit.ResultsEnergy.AddUpMonth();

				circuit.AddUp();
			}
		}

		/// <summary>
		/// Balances one circuit of any of the four kinds. For each emission it takes the circuit's
		/// flow and return temperatures, works out demand times and the emission result, and adds
		/// that result to the fields for the circuit's kind. It then adds the demand b, the
		/// distribution losses d and their zone gains. Finally it sets outg, the monthly output the
		/// circuit asks from its supply.
		/// </summary>
		protected internal void CalcCircuit(P7Circuit pCircuit, DIN18599Building pBuilding)
		{
			foreach (P7EmissionComponent emission in pCircuit.Emissions)
			{
				// Berücksichtige Regelung der Anlage
				emission.OperatingData.ftheta_VL = pCircuit.ftheta_VL;
				emission.OperatingData.ftheta_RL = pCircuit.ftheta_RL;

				m_CalculatorOperatingData.Calculate_DemandTimeCoils(emission.OperatingData, pCircuit.enCircuitType);
				m_CalculatorCircuits.CalculateEmission(emission, pCircuit.OperatingData.Configuration.enumCoolingSystem, pBuilding); //<-- Energiebilanzierung/Belastungszeiten haben sich geändert
													 //f_x wird in den jeweiligen Results wieder aufgerechnet, also fQ_x_Emission_netto wird entsprechend der Kühlanlage aufgerechnet
				for (short i = 0; i < 12; i++)
				{
					// Each case casts pCircuit to the concrete class for its enCircuitType, so the
					// type field and the object's class must match. A circuit type not listed here
					// adds nothing.
					switch (pCircuit.enCircuitType)
					{
						case CircuitType.ColdWater:
							P7ColdWaterCircuit cw = (P7ColdWaterCircuit)pCircuit;
							cw.ResultsEnergy.Monthly[i].fQ_c.ce += emission.ResultsEnergyCold.fQ_x[i];
							cw.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux += emission.ResultsEnergyCold.fQ_x_aux[i];
							break;
						case CircuitType.ColdWaterForAC:
							P7ColdWaterForACCircuit cwa = (P7ColdWaterForACCircuit)pCircuit;
							cwa.ResultsEnergy.Monthly[i].fQ_c_ac.ce += emission.ResultsEnergyCold.fQ_x[i];
							cwa.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux += emission.ResultsEnergyCold.fQ_x_aux[i];
							cwa.OperatingData.Monthly[i].fQ_c_ac_ce += emission.ResultsEnergyCold.fQ_x[i];
							break;
						case CircuitType.Air:
							P7AirCircuit air = (P7AirCircuit)pCircuit;
							air.ResultsEnergy.Monthly[i].fQ_vh.ce += emission.ResultsEnergyHeat.fQ_x[i];
							air.ResultsEnergy.Monthly[i].fQ_vc.ce += emission.ResultsEnergyCold.fQ_x[i];
							break;
						case CircuitType.CoolingRV:
							P6CoolingCircuit rv = (P6CoolingCircuit)pCircuit;
							rv.ResultsEnergy.Monthly[i].fQ_c_rc.ce += emission.ResultsEnergyCold.fQ_x[i];
							break;
					}
				}
				// Air emissions spread their heating gains onto zones here. Cold water emissions
				// do this in CalcColdWaterCircuit, after the fan step.
				if (pCircuit.enCircuitType == CircuitType.Air)
				{
					SinksAndSourcesAirEmission(pCircuit, pBuilding, emission);
				}

				// A weight of 1 merges each emission's operating data into the circuit's data in
				// full.
				m_CalculatorOperatingData.CalcOperatingData(pCircuit.OperatingData, emission.OperatingData, 1, pBuilding);
			}

			// Runs after the emission loop, so it sees the operating data of all emissions merged
			// into the circuit.
			m_CalculatorOperatingData.Calculate_ffNutz(pCircuit, pBuilding);

			// 3(b) Anteile der Bedarfszeiten, während der die Kühlanlage eingeschaltet ist -> 3.3.11.3/Tab. 29 Zeile 13 ff
			for (short i = 0; i < 12; i++)
			{
				switch (pCircuit.enCircuitType)
				{
					case CircuitType.ColdWater:
						P7ColdWaterCircuit cw = (P7ColdWaterCircuit)pCircuit;
						// The demand b comes from the operating data merged above, not from the
						// emission results.
						cw.ResultsEnergy.Monthly[i].fQ_c.b += cw.OperatingData.Monthly[i].fQ_c_b;
						cw.ResultsEnergy.Monthly[i].fQ_c.s = 0; //In Sommermonaten wird NV nicht berücksichtigt! -> 3.3.11.3/Tab 29 Zeile 17f.
						break;
					case CircuitType.ColdWaterForAC:
						P7ColdWaterForACCircuit cwa = (P7ColdWaterForACCircuit)pCircuit;
						cwa.ResultsEnergy.Monthly[i].fQ_c_ac.b += cwa.OperatingData.Monthly[i].fQ_c_b;
						cwa.ResultsEnergy.Monthly[i].fQ_c_ac.s = 0; //In Sommermonaten wird NV nicht berücksichtigt! -> 3.3.11.3/Tab 29 Zeile 17f
						break;
					case CircuitType.Air:
						P7AirCircuit air = (P7AirCircuit)pCircuit;
						// For air circuits, the heating and cooling demands come from fQ_h_ac_b
						// and fQ_c_ac_b as they stand before the losses are added to them further
						// down.
						air.ResultsEnergy.Monthly[i].fQ_vh.b += air.OperatingData.Monthly[i].fQ_h_ac_b;
						air.ResultsEnergy.Monthly[i].fQ_vc.b += air.OperatingData.Monthly[i].fQ_c_ac_b;
						break;
					case CircuitType.CoolingRV:
						P6CoolingCircuit rv = (P6CoolingCircuit)pCircuit;
						rv.ResultsEnergy.Monthly[i].fQ_c_rc.b += rv.OperatingData.Monthly[i].fQ_c_b;
						break;
				}

			}

			foreach (P7Distribution distribution in pCircuit.Distributions)
			{
				// Berücksichtige Regelung der Anlage

				if (pCircuit.enCircuitType == CircuitType.CoolingRV)
				{
					// A CoolingRV circuit takes its system type from its first emission, which
					// must wrap a P6CoolingEmission. With no emissions, the configured type stays
					// as it was. This is done before CalculateDistribution, which receives the
					// configuration.
					if (pCircuit.Emissions.Count > 0)
					{
						pCircuit.OperatingData.Configuration.enumSystemType = ((pCircuit.Emissions[0] as P7EmissionComponent).Emission as P6CoolingEmission).enumCoolingEmissionType;
					}
				}

				// Each distribution is worked out from the circuit's merged operating data, so all
				// emissions must be processed before this point.
				m_CalculatorCircuits.CalculateDistribution(distribution, pCircuit.OperatingData);
				for (short i = 0; i < 12; i++)
				{
					switch (pCircuit.enCircuitType)
					{
						case CircuitType.ColdWater:
							P7ColdWaterCircuit cw = (P7ColdWaterCircuit)pCircuit;
							cw.ResultsEnergy.Monthly[i].fQ_c.d += distribution.ResultsEnergyCold.fQ_x[i];
							break;
						case CircuitType.ColdWaterForAC:
							P7ColdWaterForACCircuit cwa = (P7ColdWaterForACCircuit)pCircuit;
							cwa.ResultsEnergy.Monthly[i].fQ_c_ac.d += distribution.ResultsEnergyCold.fQ_x[i];
							break;
						case CircuitType.Air:
							P7AirCircuit air = (P7AirCircuit)pCircuit;
							air.ResultsEnergy.Monthly[i].fQ_vh.d += distribution.ResultsEnergyHeat.fQ_x[i];
							air.ResultsEnergy.Monthly[i].fQ_vc.d += distribution.ResultsEnergyCold.fQ_x[i];
							break;
						case CircuitType.CoolingRV:
							P6CoolingCircuit rv = (P6CoolingCircuit)pCircuit;
							rv.ResultsEnergy.Monthly[i].fQ_c_rc.d += distribution.ResultsEnergyCold.fQ_x[i];
							rv.ResultsEnergy.Monthly[i].fQ_c_rc_aux.d_aux += distribution.ResultsEnergyCold.fQ_x_aux[i];
							break;
					}
				}
				// Sinks&Sources im Verteilsystem werden - gemäß Norm - nicht als Fehlwärme ausgewiesen. Die Sinks&Sources des Verteilsystems im Anhang
				// 1.1.3, Abb. A.5 sind demnach die Leitungsverluste im Versorgungsnetz und werden an der Übergabe geltend gemacht!
				switch (pCircuit.enCircuitType)
				{
					// Only ColdWater and Air circuits spread distribution gains onto zones here.
					// The circuit type passed on is the distribution's own enCircuitType, which
					// AddUpSinksAndSourcesZone uses to pick the target field.
					case CircuitType.ColdWater:
						AddUpSinksAndSourcesZone(pBuilding, distribution.AmbientZone, distribution.ResultsEnergyCold, distribution.enCircuitType, "cd");
						break;
					case CircuitType.Air:
						AddUpSinksAndSourcesZone(pBuilding, distribution.AmbientZone, distribution.ResultsEnergyCold, distribution.enCircuitType, "cd");
						AddUpSinksAndSourcesZone(pBuilding, distribution.AmbientZone, distribution.ResultsEnergyHeat, distribution.enCircuitType, "hd");
						break;
				}
			}

			switch (pCircuit.enCircuitType)
			{
				case CircuitType.ColdWater:
					P7ColdWaterCircuit cw = (P7ColdWaterCircuit)pCircuit;
					cw.ResultsEnergy.AddUp();
					for (short i = 0; i < 12; i++)
					{
						// AddUp runs before this loop and AddUpMonth after it. As a result, outg
						// takes the month's fValue after all components have been added, and is
						// itself part of the sums that follow. The same value is copied into
						// fQ_x_outg of the operating data.
						cw.ResultsEnergy.Monthly[i].fQ_c.outg = cw.ResultsEnergy.Monthly[i].fValue;
						cw.OperatingData.Monthly[i].fQ_x_outg = cw.ResultsEnergy.Monthly[i].fQ_c.outg;
					}
					cw.ResultsEnergy.AddUpMonth();
					cw.OperatingData.AddUpMonth();
					break;
				case CircuitType.ColdWaterForAC:
					P7ColdWaterForACCircuit cwa = (P7ColdWaterForACCircuit)pCircuit;
					cwa.ResultsEnergy.AddUp();
					for (short i = 0; i < 12; i++)
					{
						cwa.ResultsEnergy.Monthly[i].fQ_c_ac.outg = cwa.ResultsEnergy.Monthly[i].fValue;
						cwa.OperatingData.Monthly[i].fQ_x_outg = cwa.ResultsEnergy.Monthly[i].fQ_c_ac.outg;
					}
					cwa.ResultsEnergy.AddUpMonth();
					cwa.OperatingData.AddUpMonth();
					break;
				case CircuitType.Air:
					P7AirCircuit air = (P7AirCircuit)pCircuit;
					for (short i = 0; i < 12; i++)
					{
						// h is the heating loss of the month (emission plus distribution). It is
						// added to the operating demand, and each related zone's heating use is
						// raised by its share of the demand. For example, use 40, h 10 and fQ_vh.b
						// 200 give 40 + 10 × 40 / 200 = 42. If fQ_vh.b is zero or less,
						// fEnergyUse_h_ac keeps its previous value.
						float h = air.ResultsEnergy.Monthly[i].fQ_vh.ce + air.ResultsEnergy.Monthly[i].fQ_vh.d;
						air.OperatingData.Monthly[i].fQ_h_ac_b += h;
						foreach (P0ZoneRelation zoneRelation in air.OperatingData.ZoneRelationAir)
						{
							if (air.ResultsEnergy.Monthly[i].fQ_vh.b > 0)
							{
								zoneRelation.fEnergyUse_h_ac[i] = zoneRelation.fEnergyUse_h[i] + h * zoneRelation.fEnergyUse_h[i] / air.ResultsEnergy.Monthly[i].fQ_vh.b;
							}
						}

						// Humidification has only a demand part: its b comes from the operating
						// data, and ce and d are forced to zero, so outg equals the month total
						// taken after AddUp.
						air.ResultsEnergy.Monthly[i].fQ_m_ac.b += air.OperatingData.Monthly[i].fQ_m_ac_b;
						air.ResultsEnergy.Monthly[i].fQ_m_ac.ce = 0;
						air.ResultsEnergy.Monthly[i].fQ_m_ac.d = 0;
					}
					air.ResultsEnergy.AddUp();
					for (short i = 0; i < 12; i++)
					{
						air.ResultsEnergy.Monthly[i].fQ_m_ac.outg = air.ResultsEnergy.Monthly[i].fValue;
					}
					air.ResultsEnergy.AddUpMonth();

					for (short i = 0; i < 12; i++)
					{
						// Same scaling as for heating, using the cooling loss c and fQ_vc.b. For
						// example, use 30, c 6 and b 120 give 30 + 6 × 30 / 120 = 31.5.
						float c = air.ResultsEnergy.Monthly[i].fQ_vc.ce + air.ResultsEnergy.Monthly[i].fQ_vc.d;
						air.OperatingData.Monthly[i].fQ_c_ac_b += c;
						foreach (P0ZoneRelation zoneRelation in air.OperatingData.ZoneRelationAir)
						{
							if (air.ResultsEnergy.Monthly[i].fQ_vc.b > 0)
							{
								zoneRelation.fEnergyUse_c_ac[i] = zoneRelation.fEnergyUse_c[i] + c*zoneRelation.fEnergyUse_c[i]/air.ResultsEnergy.Monthly[i].fQ_vc.b;

							}
						}
					}
					air.ResultsEnergy.AddUp();
					air.ResultsEnergy.AddUpMonth();
					break;
				case CircuitType.CoolingRV:
					P6CoolingCircuit rv = (P6CoolingCircuit)pCircuit;
					// rv.AddUp runs first. outg is then built from the demand scaled by ff_c_limit
					// and ff_c_part, plus ce, d and s. For example, b 100, limit 0.5, part 0.8, ce
					// 5, d 3 and s 0 give 48.
					rv.AddUp();
					for (short i = 0; i < 12; i++)
					{
						rv.ResultsEnergy.Monthly[i].fQ_c_rc.outg =
							rv.ResultsEnergy.Monthly[i].fQ_c_rc.b * rv.OperatingData.ff_c_limit * rv.OperatingData.ff_c_part +
							rv.ResultsEnergy.Monthly[i].fQ_c_rc.ce +
							rv.ResultsEnergy.Monthly[i].fQ_c_rc.d +
							rv.ResultsEnergy.Monthly[i].fQ_c_rc.s;
						rv.OperatingData.Monthly[i].fQ_x_outg = rv.ResultsEnergy.Monthly[i].fQ_c_rc.outg;
					}
					rv.ResultsEnergy.AddUp();
					rv.ResultsEnergy.AddUpMonth();
					break;
			}

		}

		/// <summary> nur für einlagige Klimaanlagen </summary>
		protected virtual void SinksAndSourcesAirEmission(P7Circuit pCircuit, DIN18599Building pBuilding, P7EmissionComponent emi)
		{
			// Each call replaces the ambient object, so only the emission's own linked zone
			// receives its heating gains. These go to the zone's fQ_I_vh through process "ce" with
			// the Air type.
			emi.Ambient = new P0AmbientZone();
			emi.Ambient.AmbientZone.Add(emi.strIDLink);
			this.AddUpSinksAndSourcesZone(pBuilding, emi.Ambient, emi.ResultsEnergyHeat, pCircuit.enCircuitType, "ce");
		}

		/// <summary>
		/// For each AC unit, the results of every related air circuit are added, weighted by
		/// fContribution. For example, a contribution of 0.6 and a circuit fQ_vc.b of 500 add 300
		/// to the unit. The unit's own steps then run on the merged operating data: phases, air
		/// volume flow, heat recovery pump and humidifier.
		/// </summary>
		protected internal void CalcACSystemUnit(DIN18599Building pBuilding)
		{
			foreach (P7ACSystemUnit unit in pBuilding.UnitAC.Values)
			{
				foreach (P0CircuitRelation circuitRelation in unit.OperatingData.CircuitRelationAir)
				{
					// The relation's strCircuitID must name an air circuit of the building,
					// because the result is used without a check.
					var circuit = pBuilding.GetCircuitAir(circuitRelation.strCircuitID);
					// Merges the circuit's operating data into the unit with the same contribution
					// weight that is used for the results below.
					m_CalculatorOperatingData.CalcOperatingData(unit.OperatingData, circuit.OperatingData, circuitRelation.fContribution, pBuilding);
					for (short i = 0; i < 12; i++)
					{
						unit.ResultsEnergy.Monthly[i].fQ_vc.b += circuit.ResultsEnergy.Monthly[i].fQ_vc.b * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_vc.ce += circuit.ResultsEnergy.Monthly[i].fQ_vc.ce * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_vc.d += circuit.ResultsEnergy.Monthly[i].fQ_vc.d * circuitRelation.fContribution;
						circuit.ResultsEnergy.AddUpMonth();
					}
					for (short i = 0; i < 12; i++)
					{
						unit.ResultsEnergy.Monthly[i].fQ_vh.b += circuit.ResultsEnergy.Monthly[i].fQ_vh.b * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_vh.ce += circuit.ResultsEnergy.Monthly[i].fQ_vh.ce * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_vh.d += circuit.ResultsEnergy.Monthly[i].fQ_vh.d * circuitRelation.fContribution;

						unit.ResultsEnergy.Monthly[i].fQ_m_ac.ce += circuit.ResultsEnergy.Monthly[i].fQ_m_ac.ce * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_m_ac.d += circuit.ResultsEnergy.Monthly[i].fQ_m_ac.d * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_m_ac_aux.mh_f_aux += circuit.ResultsEnergy.Monthly[i].fQ_m_ac_aux.mh_f_aux * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_m_ac.b += circuit.ResultsEnergy.Monthly[i].fQ_m_ac.b * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_m_ac.outg += circuit.ResultsEnergy.Monthly[i].fQ_m_ac.outg * circuitRelation.fContribution;
						circuit.ResultsEnergy.AddUpMonth();
					}
				}
				m_CalculatorOperatingData.CalcOperatingData_OnlyConditionigByAC(unit.OperatingData, pBuilding);
				m_CalculatorACSystem.SetHeatCircuitTemperatures(unit);	//Hier findet die Ermittlung der Phasen statt! Muss vor Hilfsenergie Wärmerückgewinnung stattfinden
				m_CalculatorACSystem.SetAirVolumeFlow(unit, pBuilding);

				// The heat recovery pump is only calculated when the unit has some kind of heat
				// exchange.
				if (unit.enTypeHeatRecovery != HeatRecoverySystem.NoHeatExchange)	//Wenn Zentrales Gerät vor dem Komfortzugriff zum Zug kommt, wird das Gerät unter P7Circuit ausgewertet! Dann muss wieder auf die Fläche verteilt werden
				{
					m_CalculatorACSystem.CalculatePumpHeatRecovery(unit, pBuilding);

				}
				// The two conditions exclude each other, so exactly one humidifier calculation
				// runs for every unit: the steam variant for Steam, the water pump variant for any
				// other value.
				if (unit.enTypeHumidification != HumidificationSystem.Steam)
				{
					m_CalculatorACSystem.CalculatePumpWaterMoistener(unit, pBuilding);

				}
				if (unit.enTypeHumidification == HumidificationSystem.Steam)
				{
					m_CalculatorACSystem.CalculateSteamMoistener(unit);
				}
				unit.ResultsEnergy.AddUp();
				unit.ResultsEnergy.AddUpMonth();
				unit.AddUp();
			}
		}

		/// <summary>
		/// For each cold generation unit, the cold water and cold-water-for-AC circuits are added
		/// by contribution. The generators are then run and their energy is split back onto the two
		/// circuit kinds by their share of the month's output. The primary circuit pumps and the
		/// recooling circuit pumps follow, each with its own flow and return temperatures.
		/// </summary>
		protected internal virtual void CalcColdGenerationUnit(DIN18599Building pBuilding)
		{
			float fTmp;
			// These arrays are created once for all units. Each month's shares are reset to zero
			// before they are worked out.
			float[] fhilf_a_cw = new float[12];	//Anteil der Energiebedarfe, der an Kühlanlage Kühlwasser übergeben wird
			float[] fhilf_a_cwa = new float[12]; // Anteil an Kühlwasser for AC

			foreach (P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
			{
				foreach (P0CircuitRelation circuitRelation in unit.OperatingData.CircuitRelationColdWater)
				{
					// The relation must name an existing cold water circuit of the building,
					// because the result is used without a check.
					P7ColdWaterCircuit circuit = pBuilding.GetCircuitColdWater(circuitRelation.strCircuitID);
					m_CalculatorOperatingData.CalcOperatingData(unit.OperatingData, circuit.OperatingData, circuitRelation.fContribution, pBuilding);

					m_CalculatorGeneration.GetGenerationParameterCircuit(circuit, unit, circuitRelation.fContribution, pBuilding);

					for (short i = 0; i < 12; i++)
					{
						unit.ResultsEnergy.Monthly[i].fQ_c.ce += circuit.ResultsEnergy.Monthly[i].fQ_c.ce * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c.d += circuit.ResultsEnergy.Monthly[i].fQ_c.d * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux * circuitRelation.fContribution;
						// The demand b is taken from the circuit's operating data; the other parts
						// come from its results.
						unit.ResultsEnergy.Monthly[i].fQ_c.b += circuit.OperatingData.Monthly[i].fQ_c_b * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c.outg += circuit.ResultsEnergy.Monthly[i].fQ_c.outg * circuitRelation.fContribution;
					}
					unit.ResultsEnergy.AddUp();
					unit.ResultsEnergy.AddUpMonth();
				}

				foreach (P0CircuitRelation circuitRelation in unit.OperatingData.CircuitRelationColdWaterForAC)
				{
					P7ColdWaterForACCircuit circuit = pBuilding.GetCircuitColdWaterForAC(circuitRelation.strCircuitID);
					m_CalculatorOperatingData.CalcOperatingData(unit.OperatingData, circuit.OperatingData, circuitRelation.fContribution, pBuilding);

					m_CalculatorGeneration.GetGenerationParameterCircuit(circuit, unit, circuitRelation.fContribution, pBuilding);

					for (short i = 0; i < 12; i++)
					{
						unit.ResultsEnergy.Monthly[i].fQ_c_ac.ce += circuit.ResultsEnergy.Monthly[i].fQ_c_ac.ce * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_ac.d += circuit.ResultsEnergy.Monthly[i].fQ_c_ac.d * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_ac.b += circuit.OperatingData.Monthly[i].fQ_c_ac_b * circuitRelation.fContribution;
						unit.ResultsEnergy.Monthly[i].fQ_c_ac.outg += circuit.ResultsEnergy.Monthly[i].fQ_c_ac.outg * circuitRelation.fContribution;

					}
					unit.ResultsEnergy.AddUp();
					unit.ResultsEnergy.AddUpMonth();
				}
				// Runs once per unit with weight 1, after all related circuits have been merged.
				m_CalculatorGeneration.GetGenerationParameterUnit(unit, 1, pBuilding);
				for (short i = 0; i < 12; i++)
				{
					// Splits each month's combined output between the cold-water share and the
					// cold-water-for-AC share, so generator energy is later booked to each side in
					// proportion. For example, outputs of 300 and 100 give shares of 0.75 and
					// 0.25. When the combined output is zero, both shares stay zero.
					fTmp = unit.ResultsEnergy.Monthly[i].fQ_c.outg + unit.ResultsEnergy.Monthly[i].fQ_c_ac.outg;
					fhilf_a_cw[i] = fhilf_a_cwa[i] = 0;
					if (fTmp > 0)
					{
						fhilf_a_cw[i] = unit.ResultsEnergy.Monthly[i].fQ_c.outg / fTmp;
						fhilf_a_cwa[i] = unit.ResultsEnergy.Monthly[i].fQ_c_ac.outg / fTmp;
					}

					// ft_C_op takes the longer of the two operating times, ft_c_op and ft_c_ac_op.
					unit.OperatingData.Monthly[i].ft_C_op = (float)Math.Max(unit.OperatingData.Monthly[i].ft_c_op, unit.OperatingData.Monthly[i].ft_c_ac_op);

				}

				foreach (P7ColdGeneratorComponent generator in unit.Generators)
				{
					// The unit's flow temperature becomes the generator's water outlet temperature
					// before the generator is calculated.
					generator.Generator.fWaterOutletTemperature = unit.ftheta_VL;
					m_CalculatorGeneration.CalculateGeneration(generator, unit.OperatingData, unit);
					for (short i = 0; i < 12; i++)
					{
						float fCool = 0;
						// A value of 1 in enumChiller selects the thermal figure fQ_C_f_therm; any
						// other value selects fQ_C_f_elektr.
						if (unit.OperatingData.Configuration.enumChiller == 1)
						{
							fCool = generator.fQ_C_f_therm[i];
						}
						else
						{
							fCool = generator.fQ_C_f_elektr[i];
						}

						// The generator energy is split by the shares. For example, fCool 80 with
						// shares of 0.75 and 0.25 adds 60 and 20. In a month with no output, both
						// shares are zero and nothing is added.
						unit.ResultsEnergy.Monthly[i].fQ_c.f += fCool * fhilf_a_cw[i];

						unit.ResultsEnergy.Monthly[i].fQ_c_ac.f += fCool * fhilf_a_cwa[i];

						unit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += generator.fQ_C_f_R_elektr[i] * fhilf_a_cw[i];
                        unit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += generator.fQ_C_f_R_elektr[i] * fhilf_a_cwa[i];

                        // reg is computed again after every generator. After the loop it therefore
                        // reflects f summed over all generators. For example, outg 300 and f 240
                        // give 60; if f is larger than outg, reg is 0.
                        unit.ResultsEnergy.Monthly[i].fQ_c.reg = Math.Max(0, unit.ResultsEnergy.Monthly[i].fQ_c.outg - unit.ResultsEnergy.Monthly[i].fQ_c.f);
						unit.ResultsEnergy.Monthly[i].fQ_c_ac.reg = Math.Max(0, unit.ResultsEnergy.Monthly[i].fQ_c_ac.outg - unit.ResultsEnergy.Monthly[i].fQ_c_ac.f);
					}
					unit.OperatingData.fQdot_R_outg += generator.fQdot_R_outg;
				}
				// The primary pumps are calculated with the unit's flow and return temperatures.
				// Further down, the operating data is switched to the RKK temperatures for the
				// recooling pumps and keeps those values afterwards.
				unit.OperatingData.ftheta_VL = unit.ftheta_VL;
				unit.OperatingData.ftheta_RL = unit.ftheta_RL;
				foreach (P7CircuitPumpComponent pump in unit.PrimaryCircuitPumps)
				{
					// The pump's circuit type is overwritten before CalculatePump, so the pump is
					// always treated as part of this unit's primary circuit.
					pump.enCircuitType = CircuitType.ColdGenerationPrimaryCircuit;
					m_CalculatorCircuits.CalculatePump(pump, unit.OperatingData, pBuilding);
					for (short i = 0; i < 12; i++)
					{
						// Pump energy is kept as a monthly and an annual total for the unit. It is
						// also split onto the two circuit kinds' g_aux by the same shares as the
						// generator energy.
						unit.fQ_d_aux_PRI[i] += pump.fQ_Z_d_aux[i];
						unit.fQ_d_aux_PRI_a += pump.fQ_Z_d_aux[i];
						unit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += pump.fQ_Z_d_aux[i] * fhilf_a_cw[i];
                        unit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += pump.fQ_Z_d_aux[i] * fhilf_a_cwa[i];
                    }
                }
                unit.OperatingData.ftheta_VL = unit.ftheta_VL_RKK;
				unit.OperatingData.ftheta_RL = unit.ftheta_RL_RKK;
				foreach (P7CircuitPumpComponent pump in unit.RecoolingCircuitPumps)
				{
					// As for the primary pumps, the type is forced, here to the recooling circuit,
					// and the RKK temperatures set just above apply.
					pump.enCircuitType = CircuitType.ColdGenerationRecoolingCircuit;
					m_CalculatorCircuits.CalculatePump(pump, unit.OperatingData, pBuilding);
					for (short i = 0; i < 12; i++)
					{
						unit.fQ_d_aux_RKK[i] += pump.fQ_Z_d_aux[i];
						unit.fQ_d_aux_RKK_a += pump.fQ_Z_d_aux[i];
						unit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += pump.fQ_Z_d_aux[i] * fhilf_a_cw[i];
                        unit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += pump.fQ_Z_d_aux[i] * fhilf_a_cwa[i];
                    }
                }
                unit.ResultsEnergy.AddUp();
				unit.ResultsEnergy.AddUpMonth();
				unit.AddUp();
			}
		}


		/// <summary>
		/// Spreads pResults.fQ_I_x onto the zones in pAmbient.AmbientZone in proportion to their
		/// net floor area, fA_NGF. For example, zones of 300 and 100 with a gain of 40 receive 30
		/// and 10. The target field depends on pProcess and pType, and every zone's share is also
		/// recorded in Q_I_by_Zone.
		/// </summary>
		protected internal void AddUpSinksAndSourcesZone(DIN18599Building pBuilding, P0AmbientZone pAmbient, P7ResultsComponent pResults, CircuitType pType, String pProcess)
		{
			// The per-zone record is cleared on every call, even when the method returns early.
			pAmbient.Q_I_by_Zone.Clear();
			// Any type other than Air, ColdWater or CoolingRV (for example ColdWaterForAC) leaves
			// only the cleared record.
			if (pType != CircuitType.Air && pType != CircuitType.ColdWater && pType != CircuitType.CoolingRV) return;
			P0Zone hilfUsedZone;
			float fSum = 0;
			foreach (String strID in pAmbient.AmbientZone)
			{
				// One empty ID or one unknown zone ends the whole call before anything is added,
				// even if the other zones are valid. An ID listed twice is counted twice in fSum,
				// and that zone receives two shares.
				if (strID == "") return;
				hilfUsedZone = pBuilding.GetZone(strID);
				if (hilfUsedZone == null) return;
				fSum += hilfUsedZone.ResultsParameterZone.fA_NGF;
			}
			// When fSum is zero (an empty list or zones without area), nothing is distributed.
			if (fSum > 0)
			{
				foreach (String strID in pAmbient.AmbientZone)
				{
					hilfUsedZone = pBuilding.GetZone(strID);
					for (short i = 0; i < 12; i++)
					{
						float wert = 0;
						if (pProcess == "ce" && pType == CircuitType.Air)
						{
							hilfUsedZone.P7ResultsAC.Monthly[i].fQ_I_vh += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}
						else if (pProcess == "cd" && pType == CircuitType.Air)
						{
							hilfUsedZone.P7ResultsAC.Monthly[i].fQ_I_vc += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}
						else if (pProcess == "hd" && pType == CircuitType.Air)
						{
							hilfUsedZone.P7ResultsAC.Monthly[i].fQ_I_vh += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}
						else if (pProcess == "cd" && pType == CircuitType.ColdWater)
						{
							hilfUsedZone.P7ResultsCooling.Monthly[i].fQ_I_cc += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}
						else if (pProcess == "ce" && pType == CircuitType.ColdWater)
						{
							hilfUsedZone.P7ResultsCooling.Monthly[i].fQ_I_cc += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}
						else if (pProcess == "ce" && pType == CircuitType.CoolingRV)
						{
							hilfUsedZone.P7ResultsCooling.Monthly[i].fQ_I_cc += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}
						else if (pProcess == "s")
						{
							hilfUsedZone.P7ResultsCooling.Monthly[i].fQ_I_cc += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
							wert += pResults.fQ_I_x[i] * hilfUsedZone.ResultsParameterZone.fA_NGF / fSum;
						}

						pAmbient.AddGainsByZone(hilfUsedZone.strObjectID, wert, i);
					}
					hilfUsedZone.P7ResultsCooling.AddUpMonth();
					hilfUsedZone.P7ResultsAC.AddUpMonth();
					pAmbient.Q_I_by_Zone[hilfUsedZone.strObjectID].AddUp();
				}
			}
		}


		/// <summary>
		/// Resets the zone results and every circuit and unit kind used in this class, including
		/// the CoolingRV circuits. This is why the later steps can add with += from zero.
		/// </summary>
		protected internal void ResetData(DIN18599Building pBuilding)
		{
			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				zone.P7ResultsAC.Reset();
				zone.P7ResultsCooling.Reset();
			}

			foreach (P7AirCircuit circuit in pBuilding.CircuitAir.Values)
			{
				circuit.Reset();
			}

			foreach (P7ColdWaterCircuit circuit in pBuilding.CircuitColdWater.Values)
			{
				circuit.Reset();
			}

			foreach (P7ColdWaterForACCircuit circuit in pBuilding.CircuitColdWaterAC.Values)
			{
				circuit.Reset();
			}

			foreach (P6CoolingCircuit circuit in pBuilding.CircuitCoolingRV.Values)
			{
				circuit.Reset();
			}

			foreach (P7ACSystemUnit unit in pBuilding.UnitAC.Values)
			{
				unit.Reset();
			}

			foreach (P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
			{
				unit.Reset();
			}
		}

		internal P7CheckConsistency CheckConsistencyP7
		{
			get
			{
				return m_CheckConsistency;
			}
		}
        #endregion

        #region zentrale Funktionen aus den einzelnen Berechnungsteilen + Wrapper
        /// <summary>Norm- oder Nutzungseingabewert für die Energieeffizienz der Erhitzung</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_eta_vh_ce(Boolean pStandard, float peta_vh_ce)
		{
			// Each Standard_ method in this region only forwards its arguments to
			// m_CalculatorCircuits and returns that value unchanged.
			return m_CalculatorCircuits.Standard_eta_vh_ce(pStandard, peta_vh_ce);
		}

		/// <summary>Norm- oder Nutzungseingabewert für die Energieeffizienz der Kälteerzeugung</summary>
		/// <param name="pStandard">true, wenn Normeingabewert</param>
		public float Standard_eta_vc_ce(Boolean pStandard, float peta_vc_ce)
		{
			return m_CalculatorCircuits.Standard_eta_vc_ce(pStandard, peta_vc_ce);
		}

		/// <summary>Norm- oder Nutzungseingabewert für den Hilfsstrombedarf pro Volumenstrom des Ventilatorteils</summary>
		/// <param name="pStandard">true, wenn Normeingabewert</param>
		public float Standard_f_c_ce_aux(Boolean pStandard, float pf_c_ce_aux, Int16 pSystemType, Int16 pEmissionType, float ptheta_VL)
		{
			return m_CalculatorCircuits.Standard_f_c_ce_aux(pStandard, pf_c_ce_aux, pSystemType, pEmissionType, ptheta_VL);
		}

        /// <summary>Norm- oder Nutzungseingabewert für die Leitungslänge</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_R(Boolean pStandard, float pR)
		{
			return m_CalculatorCircuits.Standard_R(pStandard, pR);
		}

        /// <summary>Norm- oder Nutzungseingabewert für die Leitungslänge</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_z(Boolean pStandard, float pz)
		{
			return m_CalculatorCircuits.Standard_z(pStandard, pz);
		}

        /// <summary>Norm- oder Nutzungseingabewert für WU-zu-E-Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_WUeE(Boolean pStandard, float pdeltap_WUeE, Int16 pType)
		{
			return m_CalculatorCircuits.Standard_deltap_WUeE(pStandard, pdeltap_WUeE, pType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für K-zu-T-Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_KT(Boolean pStandard, float pdeltap_KT, Int16 pType)
		{
			return m_CalculatorCircuits.Standard_deltap_KT(pStandard, pdeltap_KT, pType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für WU-Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_WUe(Boolean pStandard, float pdeltap_WUe, Int16 pType)
		{
			return m_CalculatorCircuits.Standard_deltap_WUe(pStandard, pdeltap_WUe, pType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für de Im ungünstigsten Kälteverteilungsstrang auftretender Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_UeG(Boolean pStandard, float pdeltap_UeG, Int16 pType)
		{
			return m_CalculatorCircuits.Standard_deltap_UeG(pStandard, pdeltap_UeG, pType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für de Reststromventil-Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_RSV(Boolean pStandard, float pdeltap_RSV, Int16 pType)
		{
			return m_CalculatorCircuits.Standard_deltap_RSV(pStandard, pdeltap_RSV, pType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für WU-zu-V-Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_WUeV(Boolean pStandard, float pdeltap_WUeV, Int16 pType)
		{
			return m_CalculatorCircuits.Standard_deltap_WUeV(pStandard, pdeltap_WUeV, pType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für Lüftungsgeräte Differenzdruck</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_deltap_RV(Boolean pStandard, float pdeltap_RV, Int16 pType, float pdeltap_WUeV)
		{
			return m_CalculatorCircuits.Standard_deltap_RV(pStandard, pdeltap_RV, pType, pdeltap_WUeV);
		}

        /// <summary>Norm- oder Nutzungseingabewert für die maximale Luftleitungslänge</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_L_max(Boolean pStandard, float pL_max, P0Geometry pGeometry, float pL, CircuitType pCircuitType)
		{
			return m_CalculatorCircuits.Standard_L_max(pStandard, pL_max, pGeometry, pL, pCircuitType);
		}

        /// <summary>Norm- oder Nutzungseingabewert für die elektrische Leistung der Pumpe</summary>
        /// <param name="pStandard">true, wenn Normeingabewert</param>
        public float Standard_P_Pump(Boolean pStandard, float pP_Pump, float pP_hydr, float pf_Adap, float pb, float pny_cl)
		{
			return m_CalculatorCircuits.Standard_P_Pump(pStandard, pP_Pump, pP_hydr, pf_Adap, pb, pny_cl);
		}

        /// <summary>
        /// Ergebnisse über Gesamt-Endenergiebedarf, Hilfsenergiebedarf und erzeugte Eigenstrommengen zu den Endenergieträgern addieren PHI, BNB
        /// </summary>
        public void TransferResultsFromGeneratorToUnit(DIN18599Building pBuilding)
		{
			// Handles each cold generation unit separately, generator by generator.
			foreach (P7ColdGenerationUnit generationUnit in pBuilding.UnitCooling.Values)
			{
				TransferResultsFromCoolingGeneratorToUnit(pBuilding, generationUnit);
			}

		}

		private void TransferResultsFromCoolingGeneratorToUnit(DIN18599Building pBuilding, P7ColdGenerationUnit pUnit)
		{
			foreach (P7ColdGeneratorComponent p7ColdGeneratorComponent in pUnit.Generators)
			{
				// EnSrc is reused for three lookups: the generator's own energy source, the
				// building's electrical source and the building's source for produced thermal
				// cooling energy. Each gives the unit's final-energy record for that source, and
				// all three are done before the generator type is checked.
				P1EnergySource EnSrc = pBuilding.GetEnergySource(p7ColdGeneratorComponent.strEnergySource);
				P1FinalEnergyValues ES = pUnit.FinalEnergy.GetFinalEnergyByEnergySource(EnSrc);
				EnSrc = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy);
				P1FinalEnergyValues AuxES = pUnit.FinalEnergy.GetFinalEnergyByEnergySource(EnSrc);
				EnSrc = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalCoolingEnergy);
				P1FinalEnergyValues EnvES = pUnit.FinalEnergy.GetFinalEnergyByEnergySource(EnSrc);
				// Compression chillers are passed on with the three records. Absorption chillers,
				// ground probes, ground water and RV generators are deliberately left without a
				// transfer, and any other generator class throws.
				if (p7ColdGeneratorComponent is P7ColdGeneratorComponentCompressionChiller)
				{
					TransferResultsToUnit_CompressionChiller(pBuilding, pUnit, p7ColdGeneratorComponent as P7ColdGeneratorComponentCompressionChiller, ES, AuxES, EnvES);
				}
				else if (p7ColdGeneratorComponent is P7ColdGeneratorComponentAbsorptionChiller ||
					p7ColdGeneratorComponent is P7ColdGeneratorComponentGroundProbes ||
					p7ColdGeneratorComponent is P7ColdGeneratorComponentGroundWater ||
					p7ColdGeneratorComponent is P7ColdGeneratorComponentRV)
				{

				}
				else
				{
					throw new Exception("should not happen.");
				}
			}
		}

		private void TransferResultsToUnit_CompressionChiller(DIN18599Building pBuilding, P7ColdGenerationUnit pUnit, P7ColdGeneratorComponentCompressionChiller p7ColdGeneratorComponentCompressionChiller, P1FinalEnergyValues pES, P1FinalEnergyValues pAuxES, P1FinalEnergyValues pEnvES)
		{

		}
        #endregion
        #region Endenergiebedarfssberechnung Kühlung

        /// <summary>
        /// Resets the building's e_f_c. For each cold generation unit, it sums the annual parts
        /// over the c, c_ac and c_rc groups, sets the paired balance values and adds them to the
        /// building. Cold water and cold-water-for-AC circuits then get only their emission and
        /// distribution pairs.
        /// </summary>
        public void CalculateExpenditureFactor(DIN18599Building pBuilding)
		{
			pBuilding.ResultsParameterBuilding.e_f_c.Reset();
			foreach (P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
			{
				float fGC = 0;
				foreach (P7ColdGeneratorComponent generator in unit.Generators)
				{
					// For an absorption chiller with a heat water inlet temperature below 110, fGC
					// adds f_in of every heating unit related to a heat-water-for-chiller circuit
					// that has an emission linked to this cold generation unit. Each such
					// generator of the unit adds these sums again.
					if (generator is P7ColdGeneratorComponentAbsorptionChiller && generator.Generator.fHeatWaterInletTemperature < 110)
					{
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit heatingCircuit in pBuilding.CircuitHeatWaterChiller.Values)
						{
							foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionComponent heatingEmission in heatingCircuit.Emissions)
							{
								if (heatingEmission.strIDLink == unit.strObjectID)
								{
									var hUnits = pBuilding.UnitCircuitInterrelation.GetAllRelatedHeatingUnits(heatingCircuit.strObjectID);
									foreach (var hUnit in hUnits)
									{
										fGC += hUnit.ResultsEnergy.Annual.fQ_h_r.f_in;
									}
								}
							}
						}
					}
				}

				float fbd = unit.ResultsEnergy.Annual.fQ_c.b + unit.ResultsEnergy.Annual.fQ_c_ac.b + unit.ResultsEnergy.Annual.fQ_c_rc.b;  // Bedarf
				float febd = unit.ResultsEnergy.Annual.fQ_c.ce + unit.ResultsEnergy.Annual.fQ_c_ac.ce + unit.ResultsEnergy.Annual.fQ_c_rc.ce; // Erzeugerverluste
				float fdbd = unit.ResultsEnergy.Annual.fQ_c.d + unit.ResultsEnergy.Annual.fQ_c_ac.d + unit.ResultsEnergy.Annual.fQ_c_rc.d; // Verteilverluste
				float fsbd = unit.ResultsEnergy.Annual.fQ_c.s + unit.ResultsEnergy.Annual.fQ_c_ac.s + unit.ResultsEnergy.Annual.fQ_c_rc.s; //Speicherverluste
				float fout = unit.ResultsEnergy.Annual.fQ_c.outg + unit.ResultsEnergy.Annual.fQ_c_ac.outg + unit.ResultsEnergy.Annual.fQ_c_rc.outg; // Übergabe
				float fbdg = unit.ResultsEnergy.Annual.fQ_c.f + unit.ResultsEnergy.Annual.fQ_c_ac.f + unit.ResultsEnergy.Annual.fQ_c_rc.f + fGC;   // beziehbarer Bedarf
				float fregg = unit.ResultsEnergy.Annual.fQ_c.reg + unit.ResultsEnergy.Annual.fQ_c_ac.reg + unit.ResultsEnergy.Annual.fQ_c_rc.reg;   // regenerativ bereitgestellte Menge
				float ffg = fbdg + fregg;
				// Each SetAndCalc receives the balance including the next loss and the balance
				// without it. For example, b 1000, ce 50, d 30 and s 0 give (1050, 1000), (1080,
				// 1050) and (1080, 1080).
				unit.ExpenditureNumbers.e_ce.SetAndCalc(fbd + febd, fbd); // Zwischenbilanz 1: mit c_ce
				unit.ExpenditureNumbers.e_d.SetAndCalc(fbd + febd + fdbd, fbd + febd); // Zwischenbilanz 1: mit c_d
				unit.ExpenditureNumbers.e_s.SetAndCalc(fbd + febd + fdbd + fsbd, fbd + febd + fdbd); // Zwischenbilanz 1: mit c_s
				// The generation pairs compare with the output outg: e_g uses the final energy
				// plus the regenerative part, e_g_in uses only final energy (including fGC), and
				// e_g_prod uses only the regenerative part.
				unit.ExpenditureNumbers.e_g.SetAndCalc(ffg, fout);  // Änderung im Juli 2016
				unit.ExpenditureNumbers.e_g_in.SetAndCalc(fbdg, fout);
				unit.ExpenditureNumbers.e_g_prod.SetAndCalc(fregg, fout);
				// Every unit's numbers are added into the building total that was reset at the
				// start.
				pBuilding.ResultsParameterBuilding.e_f_c.AddAnotherNumber(unit.ExpenditureNumbers);
			}
			foreach (P7ColdWaterCircuit circuit in pBuilding.CircuitColdWater.Values)
			{
				// For cold water circuits, the c_ac and c_rc groups are added in as well, just as
				// for the units, but only the emission and distribution pairs are set.
				float fbd = circuit.ResultsEnergy.Annual.fQ_c.b + circuit.ResultsEnergy.Annual.fQ_c_ac.b + circuit.ResultsEnergy.Annual.fQ_c_rc.b;  // Bedarf
				float febd = circuit.ResultsEnergy.Annual.fQ_c.ce + circuit.ResultsEnergy.Annual.fQ_c_ac.ce + circuit.ResultsEnergy.Annual.fQ_c_rc.ce; // Erzeugerverluste
				float fdbd = circuit.ResultsEnergy.Annual.fQ_c.d + circuit.ResultsEnergy.Annual.fQ_c_ac.d + circuit.ResultsEnergy.Annual.fQ_c_rc.d; // Verteilverluste
				circuit.ExpenditureNumbers.e_ce.SetAndCalc(fbd + febd, fbd); // Zwischenbilanz 1: mit c_ce
				circuit.ExpenditureNumbers.e_d.SetAndCalc(fbd + febd + fdbd, fbd + febd); // Zwischenbilanz 1: mit c_d
			}
			foreach (P7ColdWaterForACCircuit circuit in pBuilding.CircuitColdWaterAC.Values)
			{
				float fbd = circuit.ResultsEnergy.Annual.fQ_c.b + circuit.ResultsEnergy.Annual.fQ_c_ac.b + circuit.ResultsEnergy.Annual.fQ_c_rc.b;  // Bedarf
				float febd = circuit.ResultsEnergy.Annual.fQ_c.ce + circuit.ResultsEnergy.Annual.fQ_c_ac.ce + circuit.ResultsEnergy.Annual.fQ_c_rc.ce; // Erzeugerverluste
				float fdbd = circuit.ResultsEnergy.Annual.fQ_c.d + circuit.ResultsEnergy.Annual.fQ_c_ac.d + circuit.ResultsEnergy.Annual.fQ_c_rc.d; // Verteilverluste
				circuit.ExpenditureNumbers.e_ce.SetAndCalc(fbd + febd, fbd); // Zwischenbilanz 1: mit c_ce
				circuit.ExpenditureNumbers.e_d.SetAndCalc(fbd + febd + fdbd, fbd + febd); // Zwischenbilanz 1: mit c_d
			}

        }
        #endregion
    }
}
