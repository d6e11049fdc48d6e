using System;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599EventHandling = DIN18599DataModel.DIN18599EventHandling;

namespace BeldeRen
{
	/// <summary>
	/// Runs the calculation workflow and the convergence check; it shares the kernel's
	/// AdditionalInterfaces and calculators.
	/// </summary>
	public class P1NavigatorCalulationControl
	{
		internal AdditionalInterfaces theAdditionalInterfaces = new AdditionalInterfaces();
		internal CalculatorsInterfaces theCalculatorsInterfaces = new CalculatorsInterfaces();

		//DEFINITION of max number of iterations
		protected internal short m_sMaxNumberIterations = 10;

		public P1NavigatorCalulationControl()
		{
		}

		public P1NavigatorCalulationControl(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
			theCalculatorsInterfaces = pCalculatorsInterfaces;
		}

		public short RunFullCalculation(DIN18599Building pBuild)
		{
			// Plain DIN V 18599 run: no EnEV mode, preparation is done, no heat protection class,
			// no KfW overruling.
			return RunTheFullCalculation(pBuild, false, false, false, "DINV18599", false);
		}

        /// <summary>
        /// Workflow of the DIN V18599 calculation method
        /// </summary>
        public short RunTheFullCalculation(
            DIN18599Building pBuilding, bool pForEnEV, bool pSkipPreparationOfBuilding,
            bool pForHeatProtectionClass, string pCalculationDoneAccordingTo, bool pWithOverrulingForKfW)
        {
            pBuilding.AdditionalInterfaces = this.theAdditionalInterfaces;
            // Stamps which database the building's references belong to, so the data model update
            // below can react to a change of edition.
            pBuilding.BuildingParameters.strReferencesValidFor = pBuilding.AdditionalInterfaces.theMethodParameters.CurrentlySelectedDataTablesAndStructures.strDatabaseID;

            //updates data model after change in DataBaseEdition
            theAdditionalInterfaces.theMethodParameters.UpdateDataModelAfterChangeInDataBaseEdition(pBuilding);

            pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo = pCalculationDoneAccordingTo;
            //For HeatProtection Class it is calculated according EnEV explicitly

            //Maximum Number of steps of iteration
            short sMaxNumberOfIterations = m_sMaxNumberIterations;

            // In EnEV mode the setting is overridden with 10 steps, or 1 step for the heat
            // protection class, which allows only the initial pass and no refining iteration.
            if (pForEnEV)
            {
                sMaxNumberOfIterations = 10;

                if (pForHeatProtectionClass)
                {
                    sMaxNumberOfIterations = 1;
                }
            }

            //Check, if there are zones
            if ((pBuilding.Zones == null) || (pBuilding.Zones.Count == 0))
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.P0_DataModel_Error_0068, "P0_DataModel_Error_0068");   //Building without zones
                }

                // Results are cleared so the host cannot read results left over from an earlier
                // run.
                theCalculatorsInterfaces.CalculatorP1.ResetResultsEnergyBuildingAndZones(pBuilding);
                return (-1);
            }

            // Events are only reset for the real building; a reference building run keeps the
            // warnings already collected for the main building.
            if (!pBuilding.IsReferenceBuilding)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.Reset();
                }
            }

            // Declared outside the loop because the final AC and DHW calls test it after the loop
            // ends.
            short i = 0;

            try
            {
                //Preparation of building
                if (!pSkipPreparationOfBuilding)
                {
                    theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pBuilding, sMaxNumberOfIterations);
                    theCalculatorsInterfaces.CalculatorP1.DetermineAutomationClass(pBuilding);

                    //Preparation of constraint data explicitly for every zone. Copy user profiles from tables into building
                    theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pBuilding);

                    //Preparation of internal HVAC structure in zones for further calculation
                    pBuilding.GenerateZoneHVACConfig();

                    //CheckConsistency
                    theCalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pBuilding);

                    theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pBuilding);
                    theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pBuilding, pForEnEV);
                }

                //Defines simple type of building
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.DetermineTypeOfBuilding(pBuilding);

                // Set again because the preparation steps above may overwrite it.
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo = pCalculationDoneAccordingTo;

                //Calculate (ASecondaryNode, EValues, U_eq, eta, psi, tau) and T_surface_min for Ground
                //Calculates ground value simplified
                theCalculatorsInterfaces.CalculatorP2.theCalculator13370Ground.Calclulate_ClimateData13370_Building(pBuilding);

                theCalculatorsInterfaces.CalculatorP2.CheckConstructionElements_ResetResults_Simplified(pBuilding);

                //Check ConstructionElements and reset results for zones
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    theCalculatorsInterfaces.CalculatorP2.CheckConstructionElements_ResetResults(pBuilding, tmpZone);
                    theCalculatorsInterfaces.CalculatorP2.ResetZoneResults(pBuilding, tmpZone);
                }

                //Update the sums of building component areas by adding all zones (attached to the building)
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.SumUpBuildingGeometry(pBuilding);

                //Calculate DHW demand based on all the zones - is used for further distribution (especially for multizone dwellings)
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    theCalculatorsInterfaces.CalculatorP1.GetDHWDemand(pBuilding, tmpZone);
                }

                //Update Geometries
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.ProcessAllBuildingGeometries(pBuilding);

                //Get reference temperatures and compute temperature correction factors
                theCalculatorsInterfaces.CalculatorP2.CalculateAllSetpointTemperatureDifferences(pBuilding);

                theCalculatorsInterfaces.CalculatorP2.CheckConsistency.CheckConstructionElements_GetA_U_etc__SimplifiedAssigning(pBuilding);
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    theCalculatorsInterfaces.CalculatorP2.CheckConstructionElements_GetA_U_etc_18599(pBuilding, tmpZone);   //normally
                }

                //Smooth area bordering underground calculation - if area is negative temperature of this object is set closely to air temp.
                theCalculatorsInterfaces.CalculatorP2.CollectInformationOnLowerCompletion(pBuilding);

                theCalculatorsInterfaces.CalculatorP2.GetTemperatureCorrectionValues(pBuilding);

                //Calculate (T_a, V_supply, V_extract)//////////////////////////////////////////////////
                //Calculate ventilation parameters

                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    theCalculatorsInterfaces.CalculatorP2.DetermineBasicVentilationParameters(pBuilding, tmpZone);
                }

                //Collection before: Is no part of DINV18599, just used implicitly!
                //Add up information from zones to units before P3 (AC) calculation
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    // Only non-residential zones feed their mechanical ventilation into the AC
                    // units, and this must happen before the units get their system ID.
                    if (tmpZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        theCalculatorsInterfaces.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(pBuilding,
                            tmpZone, tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone,
                            tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
                    }
                }

                foreach (P7ACSystemUnit pACSystem in pBuilding.GetAllACUnits())
                {
                    theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckSystemSettingsAndGetSystemIDAccordingAppendixA(pBuilding, pACSystem, pACSystem.P3ResultsForUnit);
                }

                //Collect Technical Building Systems and Parameters
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    //Lighting
                    theCalculatorsInterfaces.CalculatorP4.CheckLightingDomainAndGetParameters(pBuilding, tmpZone);

                    //Calculate (q_L, H EWB/NWB/EFA) Lighting
                    theCalculatorsInterfaces.CalculatorP4.Calculate_Q_L(pBuilding, tmpZone, pForEnEV, false);

                    theCalculatorsInterfaces.CalculatorP4.CalculateExpenditureFactor(pBuilding, tmpZone);

                    //Update the Volume Flows between the zones
                    theCalculatorsInterfaces.CalculatorP2.UpdateAirVolumeFlowToAdjacentZones(pBuilding, tmpZone);

                    //Calculate (HDQ : Heat Transfer Coefficient  for Transmission)
                    theCalculatorsInterfaces.CalculatorP2.Calculate_HeatTransferCoefficientForTransmission(pBuilding, tmpZone, false, false);

                    //Calculate (C_m) Thermal Mass
                    theCalculatorsInterfaces.CalculatorP2.Calculate_ThermalMass(pBuilding, tmpZone);

                    //Calculates additional electricity demand for other technical building systems
                    theCalculatorsInterfaces.CalculatorP1.AddUpAdditionalElectricalPowerDemand(pBuilding, tmpZone);
                }

                //SARTS and SW und Sold via route B according to Appendix D2 (or simplified according to EnEV2009 - but needs recalculation of internal and
                //sola sinks in both cases) /////////////////////
                theCalculatorsInterfaces.CalculatorP2.Calculate_InternalAndSolarSinksAndSources(pBuilding, false, false);

                //Step 1 B: For Max cooling power and V_mech = 0 /////////
                //All the Temperatures without heating or cooling: Maximum cooling power: Temperatures of unconditional zones with mech vent=0:
                //Calculate directly for zone theta_i_A_uc _b
                theCalculatorsInterfaces.CalculatorP2.Calculate_Temperatures_UnconditionedZonesForMaxCoolingPower(pBuilding, true, pForEnEV, false);

                //ASS Calculate (q_c_max) Maximum cooling power with V_Mech = 0
                //Directly for zone
                theCalculatorsInterfaces.CalculatorP2.Calculate_MaximumCoolingPower_WithoutMechVent(pBuilding, false, false, false);

                //Collect DHW billing for UnitByZone
                theCalculatorsInterfaces.CalculatorP3.P3Consistency.CollectOperatingTimesForUnitFromZones(pBuilding);

                //Calculate (External) Supply air temperature and volume flow
                //Calculate (theta_SUP_ODA, theta_eta_TAB, T_eta_EXT_mittel)
                theCalculatorsInterfaces.CalculatorP3.m_P3CalcTemperature.Calculate_SupplyAirTemperatureInUnit_Monthly(pBuilding);

                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    if (tmpZone.ResultsParameterZone.IsVentilated)
                    {
                        theCalculatorsInterfaces.CalculatorP3.Calculate_SupplyAirTemperature_MaxPowerAndGetParameters(pBuilding, tmpZone, false);
                        theCalculatorsInterfaces.CalculatorP2.CalculateHeatTransferCoefficientAirVolumeFlowsAndAirChangeRatesForMechanicalVentilation(pBuilding, tmpZone, pForEnEV);
                    }
                }

                //Collect the VolFlows back from the zones
                theCalculatorsInterfaces.CalculatorP3.P3Consistency.CollectVolumeFlowsForUnitFromZones(pBuilding, true);

                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    //Calculate (HVE, H_v, n_verbraucher) Transmission heat tranf coeff
                    theCalculatorsInterfaces.CalculatorP2.Calculate_HeatTransferCoefficientForVentilation(pBuilding, tmpZone, true);

                    //Calculate strange numbers (98)
                    theCalculatorsInterfaces.CalculatorP2.Calculate_TimeConstant(pBuilding, tmpZone);
                }

                //ASS: Step 2: Calculate Temperatures of unconditioned zones for max heating power - arithmetic mean value len=2 2.22
                //Only for unheated zones
                theCalculatorsInterfaces.CalculatorP2.Calculate_Temperatures_UnconditionedZonesMaxHeatingPower(pBuilding, true, pForEnEV, false);

                //ASS Calculate (q_h_max) Maximum heating power directly for zone
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    //Only for heated zones
                    theCalculatorsInterfaces.CalculatorP2.Calculate_MaximumHeatingPower(pBuilding, tmpZone, false, false, false);

                    //Update Partial Heating Parameters in zones
                    theCalculatorsInterfaces.CalculatorP1.CheckConsistency.UpdatePartialHeatingIfDependingOnMaxPower(tmpZone);

                    //Calculate (eta)
                    theCalculatorsInterfaces.CalculatorP2.Calculate_Temperatures_ConditionedZone(pBuilding, tmpZone);
                }
                //ZONES ARE COMPOSED AND CALCULATIONS ARE DONE.

                //Simplification of exhaust air heat recovery
                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    if (tmpZone.ResultsParameterZone.IsVentilated)
                    {
                        theCalculatorsInterfaces.CalculatorP3.Calculate_SupplyAirTemperature_MonthlyJustForSimplfiedHeatRecovery(pBuilding, tmpZone, false);
                    }
                }

                //Calculation actually mode ITERATION

                //Step 3 - refine temperatures with real vent volume
                //Final step of temperature calibration is just a fine temperature calibration:
                theCalculatorsInterfaces.CalculatorP2.Calculate_Temperatures_UnconditionedZones_(pBuilding, true, pForEnEV, false);

                //Use the flexible to get things done!
                theCalculatorsInterfaces.CalculatorP2.theCalculator13370Ground.Calclulate_ClimateData13370_Zones(pBuilding);
                // Ground heat flows use the zone climate data computed on the line before.
                theCalculatorsInterfaces.CalculatorP2.theCalculator13370Ground.Calclulate_AllConstructionElements_HeatFlow(pBuilding);

                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    //Calculate (q_H/q_C)
                    theCalculatorsInterfaces.CalculatorP2.Calculate_SinksAndSources_Transmission(pBuilding, tmpZone, true, pForEnEV, false, false);
                    //Calculate Ventilation sinks and sources
                    theCalculatorsInterfaces.CalculatorP2.Calculate_SinksAndSources_Ventilation(pBuilding, tmpZone);
                    //Calculate (q_c_max)
                    theCalculatorsInterfaces.CalculatorP2.Calculate_MaximumCoolingPower_Final(pBuilding, tmpZone);
                }

                //Get final maximum AC power
                theCalculatorsInterfaces.CalculatorP3.Calculate_MaximumPowerAC(pBuilding);

                //COLLECT AFTER MAX POWER IS DETERMINED AGAIN
                theCalculatorsInterfaces.CalculatorP3.P3Consistency.CollectVolumeFlowsForUnitFromZones(pBuilding, false);

                //FILL THE REST AFTER MONTHLY CALCULATION
                //NetEnergyHeatingCooling  is called after calculate the max power, because, the maximum power is needed for real
                theCalculatorsInterfaces.CalculatorP2.Calculate_NetEnergyHeatingCooling(pBuilding, pForEnEV, 0);

                //Calculate V_mech_k,h/c Outdoor air ratio after it is clear, with heating or cooling is changing actual system state
                //Function should be similar for circle calculation!
                theCalculatorsInterfaces.CalculatorP3.Calculate_V_mech_m_FinalEnergyAirTransport_and_NetEnergiesAC(pBuilding, true);

                theCalculatorsInterfaces.CalculatorP3.P3Consistency.DistributeEnergiesBackToZones(pBuilding, true);

                theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistency(pBuilding);
                theCalculatorsInterfaces.CalculatorP7.CheckConsistencyP7.CheckConsistency(pBuilding);

                //Example...
                float tmpQ_h_b1 = pBuilding.ResultsParameterBuilding.StatusOfCalculation.fQ_h_b_stepwise[0];
                float tmpQ_h_b2 = 0;
                float tmpQ_c_b1 = pBuilding.ResultsParameterBuilding.StatusOfCalculation.fQ_c_b_stepwise[0];
                float tmpQ_c_b2 = 0;

                CheckConvergence(pBuilding, pBuilding.ResultsParameterBuilding.StatusOfCalculation, 0, tmpQ_h_b1, tmpQ_h_b2, tmpQ_c_b1, tmpQ_c_b2, pForEnEV); //CONVERGENCE NOT ACHIEVED

                // Each step recomputes systems, gains and transmission, then compares the new
                // building heating and cooling need with the previous step.
                for (i = 1; i < sMaxNumberOfIterations; i++)
                {
                    foreach (P0Zone tmpZone in pBuilding.Zones.Values) //Iteration across all zones
                    {
                        //Needed: Cooling and heating times for both cases
                        theCalculatorsInterfaces.CalculatorP2.CalculateCoolingTime(pBuilding, tmpZone);
                        theCalculatorsInterfaces.CalculatorP2.CalculateHeatingTime(pBuilding, tmpZone);
                    }

                    //AC SYSTEM calculation (AC, Humidification)   (theta_memory)
                    theCalculatorsInterfaces.CalculatorP7.CalculateCoolingACSystem(pBuilding, (i == 1), false);

                    //DHW System                                    (temperature modification in zone)
                    theCalculatorsInterfaces.CalculatorP58.CalculateHeatingDHWSystem(pBuilding, (i == 1), false);

                    //Gain distribution (q_h/c_z/gain)
                    theCalculatorsInterfaces.CalculatorP2.DistributeInternalGainsForHeatinCoolingSystem(pBuilding);

                    //Recalculate temperature of unconditioned zones with new HDQ
                    theCalculatorsInterfaces.CalculatorP2.Calculate_Temperatures_UnconditionedZones_(pBuilding, false, pForEnEV, false);

                    //Recalculate HGQ and all similar stuff for transmission sinks and sources
                    foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                    {
                        theCalculatorsInterfaces.CalculatorP2.Calculate_SinksAndSources_Transmission(pBuilding, tmpZone, false, pForEnEV, false, false);
                    }

                    //Calculate q_h/q_c
                    theCalculatorsInterfaces.CalculatorP2.Calculate_NetEnergyHeatingCooling(pBuilding, pForEnEV, i);  //Calculation Output per Zone

                    //Calculate V_mech_k,h/c
                    theCalculatorsInterfaces.CalculatorP3.Calculate_V_mech_m_FinalEnergyAirTransport_and_NetEnergiesAC(pBuilding, false);

                    theCalculatorsInterfaces.CalculatorP3.P3Consistency.DistributeEnergiesBackToZones(pBuilding, false);

                    // Shifts the history: b2 takes the previous value, b1 the new value of this
                    // step.
                    tmpQ_h_b2 = tmpQ_h_b1;
                    tmpQ_h_b1 = pBuilding.ResultsParameterBuilding.StatusOfCalculation.fQ_h_b_stepwise[i];
                    tmpQ_c_b2 = tmpQ_c_b1;
                    tmpQ_c_b1 = pBuilding.ResultsParameterBuilding.StatusOfCalculation.fQ_c_b_stepwise[i];

                    //Example...
                    if (CheckConvergence(pBuilding, pBuilding.ResultsParameterBuilding.StatusOfCalculation, i, tmpQ_h_b1, tmpQ_h_b2, tmpQ_c_b1, tmpQ_c_b2, pForEnEV))
                    {
                        break;
                    }
                }

                //AC SYSTEM calculation (AC, Humidification)   (theta_memory) with final calculation flag
                theCalculatorsInterfaces.CalculatorP7.CalculateCoolingACSystem(pBuilding, (sMaxNumberOfIterations <= 1), true);

                //DHW System                                    (temperature modification in zone)
                theCalculatorsInterfaces.CalculatorP58.CalculateHeatingDHWSystem(pBuilding, (sMaxNumberOfIterations <= 1), true);

                //Calculate (Q_f_in,E) Fill final energy in the full calculation into total balance
                theCalculatorsInterfaces.CalculatorP1.CollectNetAndFinalEnergyBeforeConsideringProducedEnergy(pBuilding);

                //Calculate Renewables and collect their energy amount for primary energy calculation
                theCalculatorsInterfaces.CalculatorP9.CalculateRenewableUnit(pBuilding);

                theCalculatorsInterfaces.CalculatorP1.AddUpRenewableEnergies(pBuilding);

                //Calculation of Q_f_in, Q_f_out, Q_p_in and Q_p_out
                theCalculatorsInterfaces.CalculatorP1.CalculateFinalEnergyInAndPrimaryEnergy(pBuilding);

                //Get HI values for building
                theCalculatorsInterfaces.CalculatorP1.GetFinalEnergyHiAndPrimaryEnergyTotal(pBuilding);

                //Calculate system balances (Q_boundary)
                theCalculatorsInterfaces.CalculatorP1.CalculateBalancesAtSystemBoundaries(pBuilding);

                CleanUpUnusedFinalEnergyByEnergySources(pBuilding);

                //Check for VVS systems all desired airflows
                theCalculatorsInterfaces.CalculatorP3.CheckDesignAirVolumeFlowsForVVS(pBuilding);

                //window area ratio
                theCalculatorsInterfaces.CalculatorP2.GetWindowWallRatioPerZone(pBuilding);

                theCalculatorsInterfaces.CalculatorP1.CalculateExpenditureFactor(pBuilding);
                theCalculatorsInterfaces.CalculatorP58.CalculateExpenditureFactor(pBuilding);
                theCalculatorsInterfaces.CalculatorP7.CalculateExpenditureFactor(pBuilding);

                //New value for buildings HT
                theCalculatorsInterfaces.CalculatorP1.CalculateHtrelatedAndMeanUValue(pBuilding);
            }
            catch (System.Exception ex)
            {
                if (!(ex is DIN18599EventHandling.DIN18599InternalException))
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerError((short)DIN18599EventHandling.ErrorCodes.general_error_0001,
                            "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                    }
                }

                theCalculatorsInterfaces.CalculatorP1.ResetResultsEnergyBuildingAndZones(pBuilding);
                return -1;
            }

            //Check on Convergence
            if (pBuilding.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations == 10)
            {
                //Problems on convergence
                if ((Math.Abs(pBuilding.ResultsParameterBuilding.StatusOfCalculation.fDeltaQ_h_b_stepwise[9]) > 1.0E-3f) ||
                    (Math.Abs(pBuilding.ResultsParameterBuilding.StatusOfCalculation.fDeltaQ_c_b_stepwise[9]) > 1.0E-3f))
                {
                    // The reference building gets its own warning code so the host can tell which
                    // run did not converge.
                    if (pBuilding.IsReferenceBuilding)
                    {
                        if (this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pBuilding.strName,
                               (short)DIN18599EventHandling.ErrorCodes.P1_Calculator_Warning_0007, "P1_Calculator_Warning_0007");    //calc of ref build
                        }
                    }
                    else
                    {
                        if (this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pBuilding.strName,
                               (short)DIN18599EventHandling.ErrorCodes.P1_Calculator_Warning_0006, "P1_Calculator_Warning_0006");    //No convergence reached wihin n steps
                        }
                    }
                }
            }

            if (this.theAdditionalInterfaces.theEvents != null)
            {
                // The return value is the warning count, so 0 means a clean run and a positive
                // number is not an error.
                return this.theAdditionalInterfaces.theEvents.sNumWarnings; //Number of warnings
            }

            return 0;
        }

        /// <summary>
        /// Applies only outside EnEV mode; EnEV runs override it with 10 or 1.
        /// </summary>
        public short sMaxNumberIterations
        {
            get { return m_sMaxNumberIterations; }
            set { m_sMaxNumberIterations = value; }
        }

        /// <summary>
        /// Counts the call, records per zone values and relative changes for the step, and returns
        /// true only when heating and cooling have both converged.
        /// </summary>
        protected internal bool CheckConvergence(DIN18599Building pBuilding, P1CalculationStatus pStatus, short pStep,
            float pQ_h_b1, float pQ_h_b2, float pQ_c_b1, float pQ_c_b2, bool pForEnEV)
        {
            bool bHeatingDone = false;
            bool bCoolingDone = false;

            float fCheckValue = 0.0f;

            // Counted before any check, so step 0 also counts; a run that ends after loop step 9
            // has counted 10.
            pStatus.sNumberOfIterations++;

            //Attention: The following errors should be catched before, because NaN will never happen again and all previous results would be destroyed!
            if (System.Single.IsNaN(pQ_h_b1))
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pBuilding.strObjectID, pBuilding.strName, (short)DIN18599EventHandling.ErrorCodes.P1_Calculator_Error_0007,
                        "P1_Calculator_Error_0007", true);	//Error: before convergence - heating
                }
            }
            if (System.Single.IsNaN(pQ_c_b1))
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pBuilding.strObjectID, pBuilding.strName, (short)DIN18599EventHandling.ErrorCodes.P1_Calculator_Error_0008,
                        "P1_Calculator_Error_0008", true); //Error: before convergence - cooling
                }
            }

            // first step
            if (pStep == 0)
            {
                pStatus.fDeltaQ_h_b_stepwise[0] = 0.0f;
                pStatus.fDeltaQ_c_b_stepwise[0] = 0.0f;

                foreach (P0Zone tmpZone in pBuilding.Zones.Values)
                {
                    if (tmpZone.P2Results.Q_h_b_a != null)
                    {
                        tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_h_b_stepwise[0] = tmpZone.P2Results.Q_h_b_a.fValue;
                    }

                    if (tmpZone.P2Results.Q_c_b_a != null)
                    {
                        tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_c_b_stepwise[0] = tmpZone.P2Results.Q_c_b_a.fValue;
                    }
                }

                return false;
            }

            // other steps
            if (pQ_h_b1 < 0.0001f)
            {
                bHeatingDone = true;
            }
            else
            {
                // Relative change to the newest value, e.g. 1000 then 1000.5 gives 0.0005, inside
                // the 1E-3 band, so heating counts as converged.
                fCheckValue = (pQ_h_b1 - pQ_h_b2) / pQ_h_b1;
                pStatus.fDeltaQ_h_b_stepwise[pStep] = fCheckValue;

                if ((fCheckValue < 1E-3f) && (fCheckValue > -1E-3f))
                {
                    bHeatingDone = true;
                }
            }

            if (pQ_c_b1 < 0.0001f)
            {
                bCoolingDone = true;
            }
            else
            {
                fCheckValue = (pQ_c_b1 - pQ_c_b2) / pQ_c_b1;
                pStatus.fDeltaQ_c_b_stepwise[pStep] = fCheckValue;

                if ((fCheckValue < 1E-3f) && (fCheckValue > -1E-3f))
                {
                    bCoolingDone = true;
                }
            }

            foreach (P0Zone tmpZone in pBuilding.Zones.Values)
            {
                if (tmpZone.P2Results.Q_h_b_a != null)
                {
                    tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_h_b_stepwise[pStep] = tmpZone.P2Results.Q_h_b_a.fValue;
                    if (pStep > 0)
                    {
                        // A zone delta is only written when the previous zone value is positive,
                        // otherwise the delta for that step is left unchanged.
                        if (tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_h_b_stepwise[pStep - 1] > 0.0f)
                        {
                            tmpZone.ResultsParameterZone.StatusOfCalculation.fDeltaQ_h_b_stepwise[pStep] = (tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_h_b_stepwise[pStep] -
                                tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_h_b_stepwise[pStep - 1])
                                / tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_h_b_stepwise[pStep - 1];
                        }
                    }
                }

                if (tmpZone.P2Results.Q_c_b_a != null)
                {
                    tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_c_b_stepwise[pStep] = tmpZone.P2Results.Q_c_b_a.fValue;
                    if (pStep > 0)
                    {
                        if (tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_c_b_stepwise[pStep - 1] > 0.0f)
                        {
                            tmpZone.ResultsParameterZone.StatusOfCalculation.fDeltaQ_c_b_stepwise[pStep] = (tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_c_b_stepwise[pStep] -
                                tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_c_b_stepwise[pStep - 1])
                                / tmpZone.ResultsParameterZone.StatusOfCalculation.fQ_c_b_stepwise[pStep - 1];
                        }
                    }
                }
            }
            return (bHeatingDone && bCoolingDone);
        }

        /// <summary>
        /// Called after the balances; it currently changes nothing.
        /// </summary>
        public void CleanUpUnusedFinalEnergyByEnergySources(DIN18599Building pBuild)
        {
        }
    }
}
