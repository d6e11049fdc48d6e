/*
 * Decides whether a building meets the Supplement 2 requirements. It turns qualifying generators
 * and efficiency features into measures and sums how much of the building's total useful output
 * each measure covers. CalculateSupplement2 deep-copies the building, strips high-rate heat
 * recovery from the copy and runs the recalculation hooks. It then picks the residential or
 * non-residential result block, sums the copy's outputs into fQ_outg, lets the CollectData methods
 * append measures, and has CalculateResults score them. The building, input, result and
 * residential fields are set during that run and read by every helper, so the helpers depend on it
 * running first.
 */
using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;
using static DIN18599DataModel.P0GeneralModel.DIN18599Building;
using CategoryEnergySource = DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

using FenraRio;
using BeldeRen;

namespace FenraRio.Calculation
{
	/// <summary>
	/// The EnEV recalculation and result hooks are virtual and either empty or null-returning here,
	/// so a derived class has to supply them before CalculateSupplement2 can succeed.
	/// CollectDataKWKOther and CalculateMeasureEnEV are virtual as well.
	/// </summary>
	class Supplement2Calculation
	{
		#region private member
		/// <summary>
		/// The caller's building, which keeps its heat recovery. Most collectors read generator
		/// outputs from it, and its output total with heat recovery feeds the heat-recovery
		/// measure.
		/// </summary>
		private DIN18599Building m_BuildingOriginal;
		/// <summary>
		/// Deep copy of the caller's building in which air units with a heat recovery rate of 0.7
		/// or more have had it removed. fQ_outg, the cooling collectors and the absorption-machine
		/// weighting read this copy.
		/// </summary>
		private DIN18599Building m_Building;

		/// <summary>
		/// Supplement 2 options taken from the caller's building input. Its flags decide which
		/// collectors add measures and whether the public-building rules apply.
		/// </summary>
		protected internal Supplement2Input	m_Input;
		/// <summary>
		/// Result block chosen from the EnEV results for the residential or non-residential part.
		/// Measures and fulfillment totals accumulate in it.
		/// </summary>
		protected internal Supplement2Result	m_Result;

		/// <summary>
		/// True when the residential block was chosen. It decides which EnEV values
		/// CollectDataEnEVFulfillment copies and which branch CalculateMeasureEnEV takes.
		/// </summary>
		protected internal bool	m_bResidential;
		/// <summary>
		/// Set from the EnEV 2016 flag passed to CalculateSupplement2.
		/// </summary>
		protected internal bool m_b2016 = false;

		/// <summary>
		/// Filled only by SetEnEVResults, which is empty here; CalculateSupplement2 returns false
		/// while it stays null.
		/// </summary>
		protected ResultsEnEV09Building	m_EnEVResults;

		#endregion

		#region construction

		/// <summary>
		/// Optional event sink; each error report checks both it and its theEvents member for null
		/// before raising anything.
		/// </summary>
		internal AdditionalInterfaces theAdditionalInterfaces;


		/// <summary>
		/// Keeps the interfaces for error reporting.
		/// </summary>
		protected internal Supplement2Calculation(AdditionalInterfaces pAdditionalInterfaces, object pNav)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
			return;
		}	//	end Supplement2Calculation

		#endregion

		#region implementation


		/// <summary>
		/// Returns true once the result has been scored. Returns false when cloning fails, when no
		/// EnEV results are available, or when the building has both residential and
		/// non-residential area. Scores go into m_Result, not the return value.
		/// </summary>
		protected internal bool CalculateSupplement2(DIN18599Building pBuilding, bool pCalculateAccordingToEnEV16)
		{
			m_b2016 = pCalculateAccordingToEnEV16;
			m_BuildingOriginal = pBuilding;

			// Cloning first lets heat recovery be removed from the copy without touching the
			// caller's building. A null copy means serialization failed and the failure was
			// already reported.
			m_Building = CloneBuilding(m_BuildingOriginal);
			if (m_Building == null)
				return false;
			// The copy is calculated once as given, then stripped of heat recovery; the calls that
			// follow recalculate both buildings.
			CalculateBuildingAccordingEnEV(m_Building, pCalculateAccordingToEnEV16);
			ParameterizeBuildingRemoveWRG(m_Building);

			// Both buildings are recalculated after the change, so the original holds results with
			// heat recovery and the copy holds results without it. The heat-recovery measure
			// compares exactly these two totals.
			CalculateBuildingAccordingEnEV(m_BuildingOriginal, pCalculateAccordingToEnEV16);
			CalculateBuildingAccordingEnEV(m_Building, pCalculateAccordingToEnEV16);

			// The input is read from the caller's building, not the copy.
			m_Input = pBuilding.InputEnEV.Supplement2;

			SetEnEVResults(pBuilding);

			if (m_EnEVResults == null)
				return false;

			// A side counts as absent when its area is below 1e-4. With residential results
			// present, no non-residential area selects the residential block and no residential
			// area selects the non-residential block; a building with both areas ends in the
			// error. The area test reads the copy's results, while the block itself comes from
			// m_EnEVResults.
			if (GetEnEVResults(m_Building).Residential != null && GetEnEVResults(m_Building).NonResidential.fA < 1e-4f)
			{
				m_Result = m_EnEVResults.Residential.Supplement2;
				m_bResidential = true;
			}
			else
			if (GetEnEVResults(m_Building).Residential != null && GetEnEVResults(m_Building).Residential.fA < 1e-4f)
			{
				m_Result = m_EnEVResults.NonResidential.Supplement2;
				m_bResidential = false;
			}
			else
			{
				// The error is raised only if an event sink exists; either way the method returns
				// false.
				if (theAdditionalInterfaces != null && theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(42,
																		 "general_error_0001",
																		 "Mixed buildings cannot be calculated yet.",
																		 true);
				return false;
			}

			// The output total has to exist before the collectors run, because the heat-recovery
			// collector compares against m_Result.fQ_outg.
			GetAllQoutFromBuilding(m_Result);

			// Each collector appends its measures to m_Result.Measures; they are scored only
			// afterwards, once all of them are present.
			CollectDataSolar();
			CollectDataKWKBiogas();
			CollectDataKWKOther();
			CollectDataBiomassBoiler();
			CollectDataHeatPump();
			CollectDataHeatRecovery();
			CollectDataCooling();
			CollectDataEnEVFulfillment(m_Building, pCalculateAccordingToEnEV16);
			CollectDataDistrictHeatCooling();

			CalculateResults(m_Result);

			return true;
		}

		/// <summary>
		/// Hook for loading m_EnEVResults; it is empty here, which leaves the field null.
		/// </summary>
		protected internal virtual void SetEnEVResults(DIN18599Building pBuilding)
		{
		}

		/// <summary>
		/// Returns null here; callers read the Residential and NonResidential blocks of its result.
		/// </summary>
		protected internal virtual ResultsEnEV09Building GetEnEVResults(DIN18599Building pBuilding)
		{
			return null;
		}

		/// <summary>
		/// Hook that recalculates a building under the rules chosen by the EnEV 2016 flag; it is
		/// empty here.
		/// </summary>
		protected internal virtual void CalculateBuildingAccordingEnEV(DIN18599Building pBuilding, bool pCalculateAccordingToEnEV16)
		{
			
		}

		/// <summary>
		/// Adds one regenerative-cooling measure per ground-probe or ground-water cold generator,
		/// taking its regenerative cooling output. It reads the copy, and other chiller types add
		/// nothing.
		/// </summary>
		private void CollectDataCooling()
		{
			foreach (P7ColdGenerationUnit unit in m_Building.UnitCooling.Values)
				foreach (P7ColdGeneratorComponent gen in unit.Generators)
				{
					if (gen is P7ColdGeneratorComponentGroundProbes)
					{
						Supplement2MeasureRegCooling m = new Supplement2MeasureRegCooling(m_Input.bIsExistingPublicBuilding);

						m.fQ_outg_regK = (gen as P7ColdGeneratorComponentGroundProbes).QC_reg_GS.fValue;

						m_Result.Measures.Add(m);
					}
					else
					if (gen is P7ColdGeneratorComponentGroundWater)
					{
						Supplement2MeasureRegCooling m = new Supplement2MeasureRegCooling(m_Input.bIsExistingPublicBuilding);

						m.fQ_outg_regK = (gen as P7ColdGeneratorComponentGroundWater).QC_reg_GW.fValue;
	
						m_Result.Measures.Add(m);
					}
				}
		}

		/// <summary>
		/// Adds a single EnEV overfulfillment measure when the input says the building qualifies,
		/// copying actual, reference and maximum values. The residential branch fills fHT_Max. The
		/// non-residential branch instead copies the mean U-value categories that
		/// CalculateMeasureEnEV compares against their limits.
		/// </summary>
		private void CollectDataEnEVFulfillment(DIN18599Building pBuilding, bool pCalculateAccordingToEnEV16)
		{
			// Values come from the original building's results, so they include heat recovery.
			ResultsEnEV09Building	mEnEVResults = GetEnEVResults(m_BuildingOriginal);

			if (m_Input.bBuildingFulfillsRequirementsForEnEVOverfulfillment)
			{
				Supplement2MeasureEnEV m = new Supplement2MeasureEnEV(m_Input.bIsExistingPublicBuilding, m_Input.bIsNewPublicBuilding);

				if (m_bResidential)
				{
					m.fHT_Ist =  mEnEVResults.Residential.fH_T_exist;
					m.fHT_Max =  mEnEVResults.Residential.fH_T_max;
					m.fHT_Ref =  mEnEVResults.Residential.fH_T_Ref_KfW;
			
					m.fQP_Ist =  mEnEVResults.Residential.fQ_p_exist;
					m.fQP_Ref =  mEnEVResults.Residential.fQ_p_max;
				}
				else
				{
					m.fQP_Ist = mEnEVResults.NonResidential.fQ_p_exist;
					m.fQP_Ref = mEnEVResults.NonResidential.fQ_p_max;

					m.fHT_Ist = mEnEVResults.NonResidential.fH_T_exist;
					m.fHT_Ref = mEnEVResults.NonResidential.fH_T_Ref_KfW;

					m.MeanUValueLowTemperature                         = mEnEVResults.NonResidential.MeanUValueLowTemperature;
					m.MeanUValueNormalTemperature                      = mEnEVResults.NonResidential.MeanUValueNormalTemperature;
					// The not-tightened category is stored under the room-height and hall-heating
					// name; CalculateMeasureEnEV skips it when it is null.
					m.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating = mEnEVResults.NonResidential.MeanUValueNormalTemperatureNotTightened;
				}

				m_Result.Measures.Add(m);
			}
		}

		/// <summary>
		/// Adds a heat-recovery measure only when the original has some heat recovery and its
		/// output total with heat recovery is lower than the copy's total without it. Example: 9000
		/// against an fQ_outg of 10000 adds the measure, while 10000 or more adds nothing.
		/// </summary>
		private void CollectDataHeatRecovery()
		{
			if (BuildingHasWRG())
			{
				Supplement2MeasureHeatRecovery	m = new Supplement2MeasureHeatRecovery(m_Input.bIsExistingPublicBuilding);
				m.fQ_outg_mitWRG = GetQoutgFromBuilding(m_BuildingOriginal);

				if (m.fQ_outg_mitWRG < m_Result.fQ_outg)
					m_Result.Measures.Add(m);
			}
		}

		/// <summary>
		/// When the input confirms the heat pumps qualify, adds one measure per heat pump in the
		/// original's heating and DHW units. Output counts heating plus DHW, less any backup or
		/// remaining heat not covered by the pump itself. Example: 8000 heating plus 2000 DHW with
		/// a separate heating backup of 1500 gives 8500.
		/// </summary>
		private void CollectDataHeatPump()
		{
			if (m_Input.bHeatPumpFulfillsRequirements)
			{
				foreach (P5HeatGenerationUnit unit in m_BuildingOriginal.UnitHeating.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P58HeatGeneratorHeatPumpComponent)
						{
							P58HeatGeneratorHeatPumpComponent	hpComp = (P58HeatGeneratorHeatPumpComponent)genComp;
							Supplement2MeasureHeatPump	m = new Supplement2MeasureHeatPump(m_Input.bIsExistingPublicBuilding);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							m.fQ_outg_WP = genComp.fQ_outg_h_g.fValue + genComp.fQ_outg_w_g.fValue;
							// Backup output is subtracted only when that backup is not integrated
							// into the pump.
							if (!hpComp.bIntegratedBackupSystemHeating)
								m.fQ_outg_WP -= hpComp.fQ_h_outg_bu.fValue;
							if (!hpComp.bIntegratedBackupSystemDHW)
								m.fQ_outg_WP -= hpComp.fQ_w_outg_bu.fValue;
							m_Result.Measures.Add(m);
						}
						else
						if (genComp is P58HeatGeneratorSorptionHeatPumpComponent)
						{
							P58HeatGeneratorSorptionHeatPumpComponent	shpComp = (P58HeatGeneratorSorptionHeatPumpComponent)genComp;
							Supplement2MeasureHeatPump	m = new Supplement2MeasureHeatPump(m_Input.bIsExistingPublicBuilding);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							// Sorption heat pumps count their full heating and DHW output with no
							// deduction.
							m.fQ_outg_WP = genComp.fQ_outg_h_g.fValue + genComp.fQ_outg_w_g.fValue;
							m_Result.Measures.Add(m);
						}
						else
						if (genComp is P6HeatGeneratorHeatPumpComponent)
						{
							P6HeatGeneratorHeatPumpComponent	hpComp = (P6HeatGeneratorHeatPumpComponent)genComp;
							Supplement2MeasureHeatPump	m = new Supplement2MeasureHeatPump(m_Input.bIsExistingPublicBuilding);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							m.fQ_outg_WP = genComp.fQ_outg_h_g.fValue + genComp.fQ_outg_w_g.fValue;
							// Remaining heat is deducted for both services only when reheating is
							// not electric.
							if (!hpComp.bReheatingElectric)
							{
								m.fQ_outg_WP -= hpComp.fQ_h_outg_remaining.fValue;
								m.fQ_outg_WP -= hpComp.fQ_w_outg_remaining.fValue;
							}
							m_Result.Measures.Add(m);
						}
					}

				// DHW-only units count the generator's total output, less the DHW backup when it
				// is not integrated.
				foreach (P8DHWGenerationUnit unit in m_BuildingOriginal.UnitDHW.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P58HeatGeneratorHeatPumpComponent && genComp is P58HeatGeneratorHeatPumpComponent)
						{
							P58HeatGeneratorHeatPumpComponent	hpComp = genComp as P58HeatGeneratorHeatPumpComponent;
							Supplement2MeasureHeatPump			m      = new Supplement2MeasureHeatPump(m_Input.bIsExistingPublicBuilding);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							m.fQ_outg_WP = genComp.fQ_outg_g.fValue;
							if (!hpComp.bIntegratedBackupSystemDHW)
								m.fQ_outg_WP -= hpComp.fQ_w_outg_bu.fValue;
							m_Result.Measures.Add(m);
						}
					}
			}
		}

		/// <summary>
		/// When the input says the boiler is best available technology, adds measures for boilers
		/// and manually fed biomass burners in the original building. Each output is sorted by
		/// energy source category into the solid, oil or gas biomass slot.
		/// </summary>
		private void CollectDataBiomassBoiler()
		{
			if (m_Input.bBoilerIsBestAvailableTech)
			{
				foreach (P5HeatGenerationUnit unit in m_BuildingOriginal.UnitHeating.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						//	possibly Boiler
						if (genComp is P58HeatGeneratorBoilerComponent)
						{
							P58HeatGeneratorBoiler gen = m_BuildingOriginal.GetHeatGeneratorBoiler(genComp.strGeneratorID);
							Supplement2MeasureBiomassBoiler m = new Supplement2MeasureBiomassBoiler(m_Input.bIsExistingPublicBuilding);
							var energySource = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;

							// Heating boilers record the absorption-machine weighting; the DHW
							// boilers further down do not.
							m.fZeta_AV = GetZetaFromAttachedAbsorptionMachine(genComp, unit);
							// Solid biomass counts its whole output. Bio-oil also records its
							// biogenic fraction. Biogas counts only for public buildings with a
							// positive biogenic fraction. Any other source skips the boiler
							// without adding a measure.
							if (energySource.enumCategory == (short)CategoryEnergySource.Biomass)	//	non fossil solid fuel
							{
								m.fQ_outg_Bio_fest = genComp.fQ_outg_g.fValue;
							}
							else
							if (energySource.enumCategory == (short)CategoryEnergySource.Biooil)
							{
								m.fQ_outg_Bio_Oel = genComp.fQ_outg_g.fValue;
								m.fa_Bio = energySource.fa_bio;
							}
							else
							if (energySource.enumCategory == (short)CategoryEnergySource.Biogas &&
								(m_Input.bIsExistingPublicBuilding || m_Input.bIsNewPublicBuilding) && energySource.fa_bio > 0)
							{
								m.fQ_outg_Bio_gas = genComp.fQ_outg_g.fValue;
								m.fa_Bio = energySource.fa_bio;
							}
							else
								continue;


							m_Result.Measures.Add(m);
						}
						else
						//	possibly Small Biomass Burner

						if (genComp is P5HeatGeneratorBiomassManuallyComponent)
						{
							// Unlike boilers, a manually fed burner is always added, even when its
							// source fits no category or it burns biogas in a non-public building.
							// Such a measure carries no output set here.
							Supplement2MeasureBiomassBoiler m = new Supplement2MeasureBiomassBoiler(m_Input.bIsExistingPublicBuilding);
							var energySource = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;

							if (energySource.enumCategory == (short)CategoryEnergySource.Biomass)
							{
								m.fQ_outg_Bio_fest = genComp.fQ_outg_g.fValue;
							}
							else
							if (energySource.enumCategory == (short)CategoryEnergySource.Biooil)
							{
								m.fQ_outg_Bio_Oel = genComp.fQ_outg_g.fValue;
								m.fa_Bio = energySource.fa_bio;
							}
							else
							if (energySource.enumCategory == (short)CategoryEnergySource.Biogas)
							{
								if (m_Input.bIsExistingPublicBuilding || m_Input.bIsNewPublicBuilding)
								{
									m.fQ_outg_Bio_gas = genComp.fQ_outg_g.fValue;
									m.fa_Bio =  energySource.fa_bio;
								}
							}

							m_Result.Measures.Add(m);
						}
					}

				// DHW units are searched for boilers only, using the same category rules as
				// heating boilers.
				foreach (P8DHWGenerationUnit unit in m_BuildingOriginal.UnitDHW.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						//	only Boiler
						if (genComp is P58HeatGeneratorBoilerComponent)
						{
							P58HeatGeneratorBoiler gen = m_BuildingOriginal.GetHeatGeneratorBoiler(genComp.strGeneratorID);
							Supplement2MeasureBiomassBoiler m = new Supplement2MeasureBiomassBoiler(m_Input.bIsExistingPublicBuilding);
							var energySource = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;

							if (energySource.enumCategory == (short)CategoryEnergySource.Biomass)
							{
								m.fQ_outg_Bio_fest = genComp.fQ_outg_g.fValue;
							}
							else
							if (energySource.enumCategory == (short)CategoryEnergySource.Biooil)
							{
								m.fQ_outg_Bio_Oel = genComp.fQ_outg_g.fValue;
								m.fa_Bio = energySource.fa_bio;
							}
							else
							if (energySource.enumCategory == (short)CategoryEnergySource.Biogas
								&& 
								(m_Input.bIsExistingPublicBuilding || m_Input.bIsNewPublicBuilding) && energySource.fa_bio > 0)
							{
								m.fQ_outg_Bio_gas = genComp.fQ_outg_g.fValue;
								m.fa_Bio = energySource.fa_bio;
							}
							else
								continue;

							m_Result.Measures.Add(m);
						}
					}
			}
		}

		/// <summary>
		/// When the cogeneration input flag is set, adds a measure for each biogas-fired combined
		/// heat and power generator in the original's heating and DHW units.
		/// </summary>
		private void CollectDataKWKBiogas()
		{
			if (m_Input.bCoGenIsHighEfficient)
			{
				foreach (P5HeatGenerationUnit unit in m_BuildingOriginal.UnitHeating.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P9CombinedHeatPowerGeneration)
						{
							P1EnergySource ES = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
							if (ES.enumCategory == (short)CategoryEnergySource.Biogas)
							{
								P9CombinedHeatPowerGeneration genCompCHP = genComp as P9CombinedHeatPowerGeneration;
								Supplement2MeasureCoGenBiogas m = new Supplement2MeasureCoGenBiogas(m_Input.bIsExistingPublicBuilding);
								m.strGeneratorID = genComp.strObjectID;
								m.strGeneratorName = genComp.strName;
								m.fZeta_AV = GetZetaFromAttachedAbsorptionMachine(genComp, unit);
								// Share of the unit's annual output that goes to heat for
								// chillers, used to split the CHP heat. Example: 2000 of 10000
								// gives 0.2. A zero annual total makes this float division yield
								// infinity or NaN instead of throwing.
								m.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;
								// The chiller share is weighted by the absorption-machine factor,
								// and the rest counts as heat. Example: CHP output 5000, share 0.2
								// and factor 0.6 give 600 cooling and 4000 heat.
								m.fQ_c_outg_Bio_gas = genCompCHP.fQ_h_outg_CHP_a * m.fRatioAbsorptionCooling * m.fZeta_AV;
								m.fQ_outg_CHP = genCompCHP.fQ_h_outg_CHP_a * (1 - m.fRatioAbsorptionCooling);
								m.fa_Bio = ES.fa_bio;
								m_Result.Measures.Add(m);
							}
						}
					}

				foreach (P8DHWGenerationUnit unit in m_BuildingOriginal.UnitDHW.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						P1EnergySource ES = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
						if (genComp is P9CombinedHeatPowerGeneration && ES.enumCategory == (short)CategoryEnergySource.Biogas)
						{
							P9CombinedHeatPowerGeneration genCompCHP = genComp as P9CombinedHeatPowerGeneration;
							Supplement2MeasureCoGenBiogas m = new Supplement2MeasureCoGenBiogas(m_Input.bIsExistingPublicBuilding);
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							// DHW CHP output counts in full, with no chiller split.
							m.fQ_outg_CHP = genCompCHP.fQ_h_outg_CHP_a;
							m.fa_Bio = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource).fa_bio;
							m_Result.Measures.Add(m);
						}
					}
			}
		}

		/// <summary>
		/// Runs the same scan as the biogas variant for CHP generators burning anything else,
		/// sorting output into gas, oil or solid slots by source category. Biomass counts as solid,
		/// and bio-oil and fuel count as oil. A category outside those listed leaves all three
		/// slots unset but still adds the measure.
		/// </summary>
		protected internal virtual void CollectDataKWKOther()
		{
			if (m_Input.bCoGenIsHighEfficient)
			{
				foreach (P5HeatGenerationUnit unit in m_BuildingOriginal.UnitHeating.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P9CombinedHeatPowerGeneration)
						{
							P1EnergySource ES = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
							if (ES.enumCategory != (short)CategoryEnergySource.Biogas)
							{
								P9CombinedHeatPowerGeneration genCompCHP = genComp as P9CombinedHeatPowerGeneration;
								Supplement2MeasureCoGenOther m = new Supplement2MeasureCoGenOther(m_Input.bIsExistingPublicBuilding, false);
								m.strGeneratorID = genComp.strObjectID;
								m.strGeneratorName = genComp.strName;
								m.fZeta_AV = GetZetaFromAttachedAbsorptionMachine(genComp, unit);
								// For heating units the output is scaled by share times factor
								// plus one minus share. With share 0.2 and factor 0.6 that is 0.92
								// of the CHP heat.
								m.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;

								if (ES.enumCategory == (short)CategoryEnergySource.Biomass)
									m.fQ_outg_SolidKWK = genCompCHP.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Biooil)
									m.fQ_outg_OilKWK = genCompCHP.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Fuel)
									m.fQ_outg_OilKWK = genCompCHP.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Gas)
									m.fQ_outg_GasKWK = genCompCHP.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Oil)
									m.fQ_outg_OilKWK = genCompCHP.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
								else
								if (ES.enumCategory == (short)CategoryEnergySource.SolidFossilFuel)
									m.fQ_outg_SolidKWK = genCompCHP.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));

								m_Result.Measures.Add(m);
							}
						}
					}

				foreach (P8DHWGenerationUnit unit in m_BuildingOriginal.UnitDHW.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P9CombinedHeatPowerGeneration)
						{
							P1EnergySource ES = m_BuildingOriginal.GetEnergySource(genComp.strEnergySource);
							if (ES.enumCategory != (short)CategoryEnergySource.Biogas)
							{
								P9CombinedHeatPowerGeneration genCompCHP = genComp as P9CombinedHeatPowerGeneration;
								Supplement2MeasureCoGenOther m = new Supplement2MeasureCoGenOther(m_Input.bIsExistingPublicBuilding, false);
								m.strGeneratorID = genComp.strObjectID;
								m.strGeneratorName = genComp.strName;

								if (ES.enumCategory == (short)CategoryEnergySource.Biomass)
									m.fQ_outg_SolidKWK = genCompCHP.fQ_h_outg_CHP_a;
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Biooil)
									m.fQ_outg_OilKWK = genCompCHP.fQ_h_outg_CHP_a;
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Fuel)
									m.fQ_outg_OilKWK = genCompCHP.fQ_h_outg_CHP_a;
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Gas)
									m.fQ_outg_GasKWK = genCompCHP.fQ_h_outg_CHP_a;
								else
								if (ES.enumCategory == (short)CategoryEnergySource.Oil)
									m.fQ_outg_OilKWK = genCompCHP.fQ_h_outg_CHP_a;
								else
								if (ES.enumCategory == (short)CategoryEnergySource.SolidFossilFuel)
									m.fQ_outg_SolidKWK = genCompCHP.fQ_h_outg_CHP_a;

								// Only the DHW loop records the biogenic fraction, which
								// CalculateMeasureCoGenOther uses to discount the gas share.
								m.fa_Bio = ES.fa_bio;

								m_Result.Measures.Add(m);
							}
						}
					}
			}
		}

		/// <summary>
		/// With the solar keymark flag set, adds a measure per solar collector in the original's
		/// heating and DHW units.
		/// </summary>
		private void CollectDataSolar()
		{
			if (m_Input.bSolarKeymark)
			{
				foreach (P5HeatGenerationUnit unit in m_BuildingOriginal.UnitHeating.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P58HeatGeneratorSolarComponent)
						{
							Supplement2MeasureSolar m = new Supplement2MeasureSolar();
							P58HeatGeneratorSolarComponent solarComp = genComp as P58HeatGeneratorSolarComponent;
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							m.fZeta_AV = GetZetaFromAttachedAbsorptionMachine(genComp, unit);

							m.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;
							
							m.fQ_w_sol = solarComp.fQ_w_sol.fValue;
							// Heating-side solar heat is split like CHP heat. With 1000 of solar
							// heat, share 0.2 and factor 0.6, 800 counts as heat and 120 as
							// cooling delivered through the absorption machine. DHW solar heat is
							// taken in full.
							m.fQ_h_sol = solarComp.fQ_h_sol.fValue * (1 - m.fRatioAbsorptionCooling);
							m.fQ_c_outg_sol = solarComp.fQ_h_sol.fValue * m.fRatioAbsorptionCooling * m.fZeta_AV;
							m_Result.Measures.Add(m);
						}
					}

				// DHW units contribute only their DHW solar yield.
				foreach (P8DHWGenerationUnit unit in m_BuildingOriginal.UnitDHW.Values)
					foreach (P58HeatGeneratorComponent genComp in unit.Generators)
					{
						if (genComp is P58HeatGeneratorSolarComponent)
						{
							Supplement2MeasureSolar m = new Supplement2MeasureSolar();
							P58HeatGeneratorSolarComponent solarComp = genComp as P58HeatGeneratorSolarComponent;
							m.strGeneratorID = genComp.strObjectID;
							m.strGeneratorName = genComp.strName;
							m.fQ_w_sol = solarComp.fQ_w_sol.fValue;
							m_Result.Measures.Add(m);
						}
					}
			}
		}

		/// <summary>
		/// Adds district-heating measures for district generators in the original's heating and DHW
		/// units. It also adds district-cooling measures for compression chillers in the copy that
		/// are flagged as district cooling. No input flag gates this collector.
		/// </summary>
		private void CollectDataDistrictHeatCooling()
		{
			foreach (P5HeatGenerationUnit unit in m_BuildingOriginal.UnitHeating.Values)
				foreach (P58HeatGeneratorComponent genComp in unit.Generators)
				{
					if (genComp is P58HeatGeneratorDistrictComponent)
					{
						Supplement2MeasureDistrictHeatingCooling m = new Supplement2MeasureDistrictHeatingCooling();
						m.IsForHeating = true;
						m.strGeneratorID = genComp.strObjectID;
						m.strGeneratorName = genComp.strName;
						m.fQ_outg_NFW = genComp.fQ_outg_g.fValue;

						m_Result.Measures.Add(m);
					}
				}

			foreach (P8DHWGenerationUnit unit in m_BuildingOriginal.UnitDHW.Values)
				foreach (P58HeatGeneratorComponent genComp in unit.Generators)
				{
					if (genComp is P58HeatGeneratorDistrictComponent)
					{
						Supplement2MeasureDistrictHeatingCooling m = new Supplement2MeasureDistrictHeatingCooling();
						m.IsForDHW = true;
						m.strGeneratorID = genComp.strObjectID;
						m.strGeneratorName = genComp.strName;
						m.fQ_outg_NFW = genComp.fQ_outg_g.fValue;

						m_Result.Measures.Add(m);
					}
				}

			foreach (P7ColdGenerationUnit unit in m_Building.UnitCooling.Values)
				foreach (P7ColdGeneratorComponent genComp in unit.Generators)
				{
					if (genComp is P7ColdGeneratorComponentCompressionChiller && (genComp as P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
					{
						Supplement2MeasureDistrictHeatingCooling	m = new Supplement2MeasureDistrictHeatingCooling();
						m.IsForCooling = true;
						// Cooling measures carry only their output; no generator ID or name is
						// set.
						m.fQ_outg_FK = genComp.fQ_C_outg.fValue;

						m_Result.Measures.Add(m);
					}
				}
		}

		/// <summary>
		/// Dispatches each measure to its calculator by runtime type, checking in a fixed order; a
		/// measure matching none of the types contributes nothing. The sum of all totals gives
		/// fEG_total, and fulfillment needs at least 1. Example: heat pump 0.6 plus solar 0.5 gives
		/// 1.1 and passes.
		/// </summary>
		private void CalculateResults(Supplement2Result pResult)
		{
			foreach (Supplement2Measure m in pResult.Measures)
			{
				if (m is Supplement2MeasureBiomassBoiler)
					CalculateMeasureBiomassBoiler(m as Supplement2MeasureBiomassBoiler, pResult);
				else
				if (m is Supplement2MeasureCoGenBiogas)
					CalculateMeasureCoGenBiogas(m as Supplement2MeasureCoGenBiogas, pResult);
				else
				if (m is Supplement2MeasureCoGenOther)
					CalculateMeasureCoGenOther(m as Supplement2MeasureCoGenOther, pResult);
				else
				if (m is Supplement2MeasureEnEV)
					CalculateMeasureEnEV(m as Supplement2MeasureEnEV, pResult);
				else
				if (m is Supplement2MeasureHeatPump)
					CalculateMeasureHeatPump(m as Supplement2MeasureHeatPump, pResult);
				else
				if (m is Supplement2MeasureHeatRecovery)
					CalculateMeasureHeatRecovery(m as Supplement2MeasureHeatRecovery, pResult);
				else
				if (m is Supplement2MeasureRegCooling)
					CalculateMeasureRegCooling(m as Supplement2MeasureRegCooling, pResult);
				else
				if (m is Supplement2MeasureSolar)
					CalculateMeasureSolar(m as Supplement2MeasureSolar, pResult);
				else
				if (m is Supplement2MeasureDistrictHeatingCooling)
					CalculateMeasureDistrictHeatingCooling(m as Supplement2MeasureDistrictHeatingCooling, pResult);
			}

			pResult.fEG_total = pResult.fEG_Bio_fest + pResult.fEG_Bio_gasKWK + pResult.fEG_Bio_oel + 
								pResult.fEG_EnEV + pResult.fEG_FK + pResult.fEG_KWK + pResult.fEG_NFW + 
								pResult.fEG_regK + pResult.fEG_Solar + pResult.fEG_WP + pResult.fEG_WRG;

			pResult.bSupplement2Fulfilled = pResult.fEG_total >= 1;
		}

		/// <summary>
		/// Each measure sets only one of its two outputs, yet both ratios are computed and added.
		/// Unlike the other measures, the share is multiplied by an input factor rather than
		/// divided by fPA.
		/// </summary>
		private void CalculateMeasureDistrictHeatingCooling(Supplement2MeasureDistrictHeatingCooling	pMeasure,
															Supplement2Result pResult)
		{
			pMeasure.fDG_NFW = pMeasure.fQ_outg_NFW / pResult.fQ_outg;
			pResult.fEG_NFW += pMeasure.fDG_NFW * m_Input.fEG_DistrictHeating;

			pMeasure.fDG_FK = pMeasure.fQ_outg_FK / pResult.fQ_outg;
			pResult.fEG_FK += pMeasure.fDG_FK * m_Input.fEG_DistrictCooling;
		}

		private void CalculateMeasureSolar(Supplement2MeasureSolar pMeasure,
											Supplement2Result pResult)
		{
			// The solar share is heating, DHW and absorption-cooling yield over fQ_outg, then
			// divided by fPA. Example: 2000 of 10000 with an fPA of 0.15 adds about 1.33.
			pMeasure.fQ_Solar = pMeasure.fQ_h_sol + pMeasure.fQ_w_sol + pMeasure.fQ_c_outg_sol;
			pMeasure.fDG = pMeasure.fQ_Solar / pResult.fQ_outg;
			pResult.fEG_Solar += pMeasure.fDG / pMeasure.fPA;
		}

		/// <summary>
		/// Regenerative cooling output over fQ_outg, divided by the measure's fPA.
		/// </summary>
		private void CalculateMeasureRegCooling(Supplement2MeasureRegCooling	pMeasure,
												Supplement2Result pResult)
		{
			pMeasure.fDG = pMeasure.fQ_outg_regK / pResult.fQ_outg;
			pResult.fEG_regK += pMeasure.fDG / pMeasure.fPA;
		}

		/// <summary>
		/// Heat pump output over fQ_outg, divided by fPA. Example: 8500 of 10000 gives a share of
		/// 0.85.
		/// </summary>
		private void CalculateMeasureHeatPump(Supplement2MeasureHeatPump	pMeasure,
											   Supplement2Result pResult)
		{
			pMeasure.fDG = pMeasure.fQ_outg_WP / pResult.fQ_outg;
			pResult.fEG_WP += pMeasure.fDG / pMeasure.fPA;
		}

		private void CalculateMeasureHeatRecovery(Supplement2MeasureHeatRecovery	pMeasure, 
												  Supplement2Result pResult)
		{
			// Share saved by heat recovery: (10000 − 9000) / 10000 = 0.1. fQ_outg is the copy's
			// total without heat recovery, and the subtracted value is the original's total with
			// it.
			pMeasure.fDG = (pResult.fQ_outg - pMeasure.fQ_outg_mitWRG) / pResult.fQ_outg;
			pResult.fEG_WRG += pMeasure.fDG / pMeasure.fPA;
		}

		/// <summary>
		/// Scores the EnEV overfulfillment measure three ways. Public buildings use primary energy
		/// and transmission heat loss against reference values. Other residential buildings use the
		/// maximum transmission value. Other non-residential buildings use mean U-values per
		/// category.
		/// </summary>
		protected internal virtual void CalculateMeasureEnEV(Supplement2MeasureEnEV		pMeasure, 
															Supplement2Result pResult)
		{
			if (m_Input.bIsExistingPublicBuilding || m_Input.bIsNewPublicBuilding)
			{
				// Relative undershoot of the primary energy reference: 80 against 100 gives 0.2.
				pMeasure.fDG_QP = 1f - pMeasure.fQP_Ist / pMeasure.fQP_Ref;
				pMeasure.fEG_QP = pMeasure.fDG_QP / pMeasure.fPA;

				// Existing public buildings get a reference loss raised by 40 percent. Example:
				// actual 0.56 against reference 0.5 gives 1 − 0.56/0.7 = 0.2.
				if (m_Input.bIsExistingPublicBuilding)
					pMeasure.fDG_HT = 1f - pMeasure.fHT_Ist / (pMeasure.fHT_Ref * 1.40f);
				else
					pMeasure.fDG_HT = 1f - pMeasure.fHT_Ist / (pMeasure.fHT_Ref);
				pMeasure.fEG_HT = pMeasure.fDG_HT / pMeasure.fPA_HT;

				// Only when both undershoots are positive does the smaller one count, and fEG_EnEV
				// is assigned rather than added to. Otherwise the total keeps its earlier value.
				if (pMeasure.fDG_QP > 0 && pMeasure.fDG_HT > 0)
				{
					pMeasure.fDG = Math.Min(pMeasure.fDG_QP, pMeasure.fDG_HT);
					pResult.fEG_EnEV = Math.Min(pMeasure.fEG_QP, pMeasure.fEG_HT);
				}
			}
			else
			if (m_bResidential)
			{
				pMeasure.fDG_QP = 1f - pMeasure.fQP_Ist / pMeasure.fQP_Ref;
				pMeasure.fEG_QP = pMeasure.fDG_QP / pMeasure.fPA;

				// Residential buildings compare transmission loss with its maximum rather than the
				// reference.
				pMeasure.fDG_HT = 1f - pMeasure.fHT_Ist / pMeasure.fHT_Max;
				pMeasure.fEG_HT = pMeasure.fDG_HT / pMeasure.fPA_HT;

				if (pMeasure.fDG_QP > 0 && pMeasure.fDG_HT > 0)
				{
					pMeasure.fDG = Math.Min(pMeasure.fDG_QP, pMeasure.fDG_HT);
					pResult.fEG_EnEV = Math.Min(pMeasure.fEG_QP, pMeasure.fEG_HT);
				}
			}
			else
			{
				pMeasure.fDG_QP = 1f - pMeasure.fQP_Ist / pMeasure.fQP_Ref;
				pMeasure.fEG_QP = pMeasure.fDG_QP / pMeasure.fPA;

				// Starts from the primary energy ratio of actual to reference and keeps the
				// largest ratio across all U-value categories, so the weakest criterion decides.
				// Example: 0.8 with category ratios 0.75 and 0.85 ends at 0.85.
				float bestRatio = 1f - pMeasure.fDG_QP;

				//low
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueLowTemperature.OpaqueCEsToOutside);
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueLowTemperature.Rooflights);
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueLowTemperature.TransparentFenestrationSystems);
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueLowTemperature.CurtainWalls);

				//normal
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperature.OpaqueCEsToOutside);
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperature.Rooflights);
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperature.TransparentFenestrationSystems);
				bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperature.CurtainWalls);

				// The not-tightened category is optional and used only when present.
				if (pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating != null)
				{
					//normal_notTightened
					bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.OpaqueCEsToOutside);
					bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.Rooflights);
					bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.TransparentFenestrationSystems);
					bestRatio = GetBetterRatio(bestRatio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.CurtainWalls);
				}


				// A worst ratio of 0.85 gives an fDG of 0.15, which is divided by fPA and added; a
				// ratio of 1 or more adds nothing.
				if (bestRatio < 1f)
				{
					pMeasure.fDG = 1f - bestRatio;
					pResult.fEG_EnEV += pMeasure.fDG / pMeasure.fPA;
				}
			}
		}

		private void CalculateMeasureCoGenOther(Supplement2MeasureCoGenOther	pMeasure, 
												Supplement2Result pResult)
		{
			// Gas CHP output is discounted by its biogenic fraction, so an fa_Bio of 0.3 keeps 70
			// percent, while oil and solid output count in full.
			pMeasure.fDG =	(1.0f - pMeasure.fa_Bio) * pMeasure.fQ_outg_GasKWK / pResult.fQ_outg +
							pMeasure.fQ_outg_OilKWK / pResult.fQ_outg +
							pMeasure.fQ_outg_SolidKWK / pResult.fQ_outg;

			pResult.fEG_KWK += pMeasure.fDG / pMeasure.fPA;
		}

		private void CalculateMeasureCoGenBiogas(Supplement2MeasureCoGenBiogas	pMeasure, 
												  Supplement2Result pResult)
		{
			// Biogas CHP counts its cooling and heat parts together, weighted by the biogenic
			// fraction. Example: 4600 with an fa_Bio of 0.9 out of 10000 gives 0.414.
			pMeasure.fQ_outg_Gas_KWK = pMeasure.fQ_c_outg_Bio_gas + pMeasure.fQ_outg_CHP;
			pMeasure.fDG = pMeasure.fa_Bio * pMeasure.fQ_outg_Gas_KWK / pResult.fQ_outg;
			pResult.fEG_Bio_gasKWK += pMeasure.fDG / pMeasure.fPA;
		}

		private void CalculateMeasureBiomassBoiler(Supplement2MeasureBiomassBoiler	pMeasure, 
													 Supplement2Result pResult)
		{
			// Solid biomass counts in full; oil and gas are weighted by the biogenic fraction.
			pMeasure.fDG_fest = pMeasure.fQ_outg_Bio_fest / pResult.fQ_outg;
			pMeasure.fDG_oel = pMeasure.fa_Bio * pMeasure.fQ_outg_Bio_Oel / pResult.fQ_outg;
			pMeasure.fDG_gas = pMeasure.fa_Bio * pMeasure.fQ_outg_Bio_gas / pResult.fQ_outg;

			pResult.fEG_Bio_fest += pMeasure.fDG_fest / pMeasure.fPA;
			pResult.fEG_Bio_oel += pMeasure.fDG_oel / pMeasure.fPA;

			// The biogas share feeds the biogas CHP total using its own divisor fPA_gas, not the
			// boiler total.
			pResult.fEG_Bio_gasKWK += pMeasure.fDG_gas / pMeasure.fPA_gas;

			// fDG only records the combined share; the totals above were already updated.
			pMeasure.fDG = pMeasure.fDG_fest + pMeasure.fDG_oel + pMeasure.fDG_gas;
		}


		/// <summary>
		/// Returns the larger of the running ratio and the category's mean U-value over its
		/// maximum. Categories with an area or maximum below 1e-4 are ignored, which also keeps the
		/// division away from zero. Example: mean 0.34 against maximum 0.4 gives 0.85.
		/// </summary>
		protected internal float GetBetterRatio(float pBestRatio, ResultsEnEV09MeanUandASingleCategory pMeanUCat)
		{
			if (pMeanUCat.fSumA < 1e-4 || pMeanUCat.MaxMeanUValue < 1e-4)
				return pBestRatio;

			float fRatio = pMeanUCat.MeanUValue / pMeanUCat.MaxMeanUValue;

			return Math.Max(pBestRatio, fRatio);
		}

		#region calculation of the coefficient for absorption machines

		/// <summary>
		/// Weighted mean of the absorption factor zeta over the chillers fed by this generation
		/// unit. Each chiller is weighted by its cooling output and by the contributions of the
		/// unit-to-circuit link and the circuit's emission. Example: zeta 0.7 at 100 and 0.5 at 300
		/// with contributions of 1 give 220 / 400 = 0.55. No linked chiller circuit yields 0, and
		/// pGen does not enter the result.
		/// </summary>
		private float GetZetaFromAttachedAbsorptionMachine(P58HeatGeneratorComponent pGen, 
															P58GenerationUnit pUnit)
		{
			float SumZetaQr = 0;
			float SumQr = 0;
			foreach (P0UnitCircuitInterrelationElement mUCElement in m_Building.UnitCircuitInterrelation.Interrelations.Values)
			{
				//	find Unit
				if (mUCElement.strIDUnit == pUnit.strObjectID)
				{
					// Only circuits that are found in the chiller heat-water collection as that
					// type lead to chillers; other links give null and are skipped.
					P5HeatWaterForChillerCircuit mCircuit = 
						m_Building.CircuitHeatWaterChiller[mUCElement.strIDCircuit] as P5HeatWaterForChillerCircuit;

					//	is there a Circuit to a cooling system?
					if (mCircuit != null)
					{
						float	fContribution = mUCElement.fContribution;

						//	for all emission elements of all heat emission cicruits
						foreach (P5HeatEmissionComponent mHECircuit in mCircuit.Emissions)
						{
							float fContributionEmission = mHECircuit.fContribution;
							//	find Unit
							P7ColdGenerationUnit mUnit = m_Building.GetUnitCooling(mHECircuit.strIDLink);

							//	for all generator in this unit
							foreach (P7ColdGeneratorComponent mGen in mUnit.Generators)
							{
								SumZetaQr += mGen.fzeta_AV * mGen.fQ_C_outg.fValue * fContribution * fContributionEmission;
								SumQr     += mGen.fQ_C_outg.fValue                 * fContribution * fContributionEmission;
								
							}
						}
					}
				}
			}

			// A zero weighted sum returns 0, which also avoids dividing by a zero output total.
			if (SumZetaQr == 0)
				return 0;
			else
				return SumZetaQr / SumQr;
		}

		#endregion

		/// <summary>
		/// Removes heat recovery from air units in the given building whose rate is at least 0.7,
		/// allowing a 1e-4 tolerance: 0.7 is removed, 0.69 stays. It receives the copy, so the
		/// original is untouched.
		/// </summary>
		private void ParameterizeBuildingRemoveWRG(DIN18599Building m_Building)
		{
			foreach (P7ACSystemUnit unitAC in m_Building.UnitAC.Values)
			{
				if (unitAC.enumTypeHeatRecovery != P7ACSystemUnit.EnumTypeHeatRecovery.Null &&
					unitAC.fHeatRecoveryRate - 0.7f > -1e-4)
				{
					unitAC.fHeatRecoveryRate = 0;
					unitAC.enumTypeHeatRecovery = P7ACSystemUnit.EnumTypeHeatRecovery.Null;
				}
			}
		}

		/// <summary>
		/// True when any air unit in the original has a heat recovery type and a rate above 1e-4;
		/// any rate counts here, even one below 0.7.
		/// </summary>
		private bool BuildingHasWRG()
		{
			foreach (P7ACSystemUnit unitAC in m_BuildingOriginal.UnitAC.Values)
				if (unitAC.enumTypeHeatRecovery != P7ACSystemUnit.EnumTypeHeatRecovery.Null &&
					unitAC.fHeatRecoveryRate > 1e-4)
					return true;

			return false;
		}

		#region calculate on average accordin data model

		/// <summary>
		/// Sums the same annual output terms as GetAllQoutFromBuilding, but for any building, so
		/// the original's total with heat recovery is comparable with fQ_outg.
		/// </summary>
		private float GetQoutgFromBuilding(DIN18599Building pBuilding)
		{
			float	fResult = 0;
			foreach (P5HeatGenerationUnit unitHeat in pBuilding.GetAllHeatGenerationUnits())
			{
				fResult += unitHeat.ResultsEnergy.Annual.fQ_h.b +
						   unitHeat.ResultsEnergy.Annual.fQ_h.d +
						   unitHeat.ResultsEnergy.Annual.fQ_h.ce +
						   unitHeat.ResultsEnergy.Annual.fQ_h.s +
						   unitHeat.ResultsEnergy.Annual.fQ_h_r.outg +
						   unitHeat.ResultsEnergy.Annual.fQ_h_ac.b +
						   unitHeat.ResultsEnergy.Annual.fQ_h_ac.d +
						   unitHeat.ResultsEnergy.Annual.fQ_h_ac.ce +
						   unitHeat.ResultsEnergy.Annual.fQ_h_ac.s +
						   unitHeat.ResultsEnergy.Annual.fQ_rv.b +
						   unitHeat.ResultsEnergy.Annual.fQ_rv.d +
						   unitHeat.ResultsEnergy.Annual.fQ_rv.ce +
						   unitHeat.ResultsEnergy.Annual.fQ_rv.s;
			}

			foreach (P8DHWGenerationUnit unitDHW in pBuilding.GetAllDHWGenerationUnits())
			{
				fResult += unitDHW.ResultsEnergy.Annual.fQ_w.b +
						   unitDHW.ResultsEnergy.Annual.fQ_w.d +
						   unitDHW.ResultsEnergy.Annual.fQ_w.ce +
						   unitDHW.ResultsEnergy.Annual.fQ_w.s;
			}

			foreach (P7ColdGenerationUnit unitCold in pBuilding.GetAllColdGenerationUnits())
			{
				fResult += unitCold.ResultsEnergy.Annual.fQ_c.outg +
						   unitCold.ResultsEnergy.Annual.fQ_c_ac.outg +
						   unitCold.ResultsEnergy.Annual.fQ_c_rc.outg;
			}

			foreach (P7ACSystemUnit unitAC in pBuilding.GetAllACUnits())
			{
				fResult += unitAC.ResultsEnergy.Annual.fQ_m_ac.outg;
			}

			return fResult;
		}

		/// <summary>
		/// Builds the copy's annual output per service: heating, heating for air units, heating for
		/// ventilation, DHW, cooling, cooling for air, recooling and air handling, each summed
		/// across all units. fQ_outg, their total, is the denominator for every measure share.
		/// </summary>
		private void GetAllQoutFromBuilding(Supplement2Result	pResult)
		{
			// Clear runs first because every sum below is accumulated with +=.
			pResult.Clear();

			foreach (P5HeatGenerationUnit unitHeat in m_Building.GetAllHeatGenerationUnits())
			{
				pResult.fQ_h_outg	+=	unitHeat.ResultsEnergy.Annual.fQ_h.b +
										unitHeat.ResultsEnergy.Annual.fQ_h.d +
										unitHeat.ResultsEnergy.Annual.fQ_h.ce +
										unitHeat.ResultsEnergy.Annual.fQ_h.s +
										unitHeat.ResultsEnergy.Annual.fQ_h_r.outg;
			
				pResult.fQ_h_ac_outg+=	unitHeat.ResultsEnergy.Annual.fQ_h_ac.b +
										unitHeat.ResultsEnergy.Annual.fQ_h_ac.d +
										unitHeat.ResultsEnergy.Annual.fQ_h_ac.ce +
										unitHeat.ResultsEnergy.Annual.fQ_h_ac.s;

				pResult.fQ_rv_outg	+=	unitHeat.ResultsEnergy.Annual.fQ_rv.b +
										unitHeat.ResultsEnergy.Annual.fQ_rv.d +
										unitHeat.ResultsEnergy.Annual.fQ_rv.ce +
										unitHeat.ResultsEnergy.Annual.fQ_rv.s;
			}

			foreach (P8DHWGenerationUnit unitDHW in m_Building.GetAllDHWGenerationUnits())
			{
				pResult.fQ_w_outg += unitDHW.ResultsEnergy.Annual.fQ_w.b +
									 unitDHW.ResultsEnergy.Annual.fQ_w.d +
									 unitDHW.ResultsEnergy.Annual.fQ_w.ce +
									 unitDHW.ResultsEnergy.Annual.fQ_w.s;
			}

			foreach (P7ColdGenerationUnit unitCold in m_Building.GetAllColdGenerationUnits())
			{
				pResult.fQ_c_outg += unitCold.ResultsEnergy.Annual.fQ_c.outg ;
				pResult.fQ_c_ac_outg += unitCold.ResultsEnergy.Annual.fQ_c_ac.outg;
				pResult.fQ_rc_outg += unitCold.ResultsEnergy.Annual.fQ_c_rc.outg;
			}

			foreach (P7ACSystemUnit unitAC in m_Building.GetAllACUnits())
			{
				pResult.fQ_m_outg += unitAC.ResultsEnergy.Annual.fQ_m_ac.outg;
			}

			pResult.fQ_outg	=	pResult.fQ_h_outg +
								pResult.fQ_h_ac_outg +
								pResult.fQ_c_outg +
								pResult.fQ_c_ac_outg +
								pResult.fQ_w_outg +
								pResult.fQ_m_outg +
								pResult.fQ_rv_outg +
								pResult.fQ_rc_outg;
		}

		#endregion

		/// <summary>
		/// Deep-copies the building by binary-serializing it to memory and deserializing it again,
		/// so the copy shares no object with the original. Returns null after reporting the
		/// exception when either step fails.
		/// </summary>
		internal DIN18599Building CloneBuilding(DIN18599Building pBuilding)
		{
			MemoryStream mStream = null;
			BinaryFormatter formatter = new BinaryFormatter();
			// The simple assembly style records assemblies by their simple name rather than their
			// full name.
			formatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple;

			try
			{
				mStream = new MemoryStream();
				formatter.Serialize(mStream, pBuilding);
			}
			catch (Exception e)
			{
				if (theAdditionalInterfaces != null && theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(42,
																		 "general_error_0001",
																		 e.Message + "\r\n" + e.StackTrace,
																		 false);


				mStream.Close();
				return null;
			}
			// use the memory-filled stream to reload Hwp
			Object pHwp = null;
			try
			{
				// The stream must be rewound after writing; otherwise deserialization would start
				// at its end.
				mStream.Position = 0;
				pHwp = formatter.Deserialize(mStream);
			}
			catch (Exception e)
			{
				if (theAdditionalInterfaces != null && theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(42,
																		 "general_error_0001",
																		 e.Message + "\r\n" + e.StackTrace,
																		 false);
				mStream.Close();
				return null;
			}
			mStream.Close();
			return (DIN18599Building)pHwp;
		}

		#endregion
	}
}
