using System;
using System.Xml.XPath;

using DIN18599DataModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using DIN18599MethodParameters = DIN18599DataModel.DIN18599MethodParameters;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;
using P6ResidentialVentilation = DIN18599DataModel.P6ResidentialVentilation;
using P10BoundaryConditions = DIN18599DataModel.P10BoundaryConditions;
using EnEV = DIN18599DataModel.EnEV;
using P3AirConditioning = DIN18599DataModel.P3AirConditioning;

namespace TalveLio.P1CalculatorGEG20
{
    /// <summary>
    /// GEG20 variant of the 2018 consistency check. It holds no fields of its own and works only
    /// through the inherited theAdditionalInterfaces, which supplies the optional event sink and
    /// the P2 method parameters. Every event call is guarded by a null check on theEvents, so
    /// without a sink problems pass silently while the results are still written.
    /// </summary>
    internal class P1CheckConsistencyGEG20 : SyraTia.P1Calculator2018.P1CheckConsistency2018
    {





        #region Protected methods -----------------------------------------------------------

        /// <summary>
        /// Passes both interface bundles unchanged to the base class; this class keeps no other
        /// state.
        /// </summary>
        protected internal P1CheckConsistencyGEG20(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces) { }

        /// <summary>
        /// Clears building results, gives every zone fresh result objects and counts the heated or
        /// cooled zones by residential or non-residential use. The counters are only incremented
        /// here, onto whatever ResultsParameterBuilding holds after ResetBuildingResultObjects.
        /// </summary>
        protected internal override void ResetResultsBuilding(P0GeneralModel.DIN18599Building pBuilding)
        {
            pBuilding.ResetBuildingResultObjects();
            pBuilding.ResultsGEG20 = new EnEV.ResultsGEG20Building();

            // Result objects are replaced for every zone in the dictionary, including zones later
            // found to be neither heated nor cooled.
            foreach (P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                // The new results object must exist before CheckConditioning, which sets the
                // conditioning flags tested just below.
                pZone.ResultsParameterZone = new P0GeneralModel.Results.P0ZoneResultsParameter();

                // The GEG20 path keeps its per-zone EnEV results in ResultsEnEV13, which later
                // steps read (the skip flag for extensions) and write (fA_N). The 07 and 09 slots
                // are left null.
                pZone.ResultsEnEV07 = null;
                pZone.ResultsEnEV09 = null;
                pZone.ResultsEnEV13 = new EnEV.ResultsEnEV09Zone();
                pZone.CheckConditioning();

                // Zones that are neither heated nor cooled are left out of both counts. The
                // residential or non-residential choice reads the flag on the results object
                // created a few lines above, as set at this point.
                if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        pBuilding.ResultsParameterBuilding.iNumberOfHeatedNonResidentialZones++;
                    }
                    else
                    {
                        pBuilding.ResultsParameterBuilding.iNumberOfHeatedResidentialZones++;
                    }
                }
            }
        }

        /// <summary>
        /// Runs the per-zone preparation in two passes. The first pass runs the
        /// uncooled-temperature check on all zones before any zone is prepared. The second pass
        /// does the rest zone by zone in a fixed order: flags from the user profile, geometry,
        /// heating mode, air tightness, profile values, then partial heating.
        /// </summary>
        protected internal override void PrepareCalculationZonesAndGetValuesFromUserProfiles(P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                pZone.CheckIfTemperatureMustBeCalculatedInUncooledZones();
            }

            foreach (P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                // Fresh result objects for each residential mechanical ventilation domain and for
                // the non-residential mechanical ventilation, so values from an earlier run cannot
                // carry over.
                foreach (P6ResidentialVentilation.P6RVDomain p6rvDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    p6rvDomain.ResultsParameterRVDomain = new P6ResidentialVentilation.P6RVDomainResultsParameter();
                }

                pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation = new P3AirConditioning.P3ResultsParameterMechanicalVentilationNonResidential();

                // A missing user profile is reported as an error but the zone is still processed;
                // the following steps test the profile for null before using it.
                if (pZone.BoundaryCondition.UserProfile == null)
                {
                    if(this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                            (short)DINEventReferences.ErrorReferences.DataModel,
                                                                            "P1_Calculator_Error_0002", true);
                }

                // The residential or non-residential flag must be set here, before
                // CheckGeometryData, because the geometry check takes different volume rules for
                // the two kinds.
                if (pZone.BoundaryCondition.UserProfile != null)
                    pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;

                // A residential zone whose profile is not a standard profile only gets a warning;
                // the calculation goes on with that profile.
                if (pZone.BoundaryCondition.UserProfile != null &&
                    pZone.ResultsParameterZone.bIsNonResidentialZone == false &&
                    pZone.BoundaryCondition.UserProfile.bIsStandardProfile == false)
                {
                    if(this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                              (short)DINEventReferences.WarningReferences.EnEV,
                                                                              "EnEV_Warning_0006");
                }

                // Runs with messages on; the returned completeness flag is not used here, but the
                // geometry values copied into the results are needed by the profile steps below.
                this.CheckGeometryData(pBuilding, pZone, true);

                //---------------------------------------------------------
                // Set the necessary parameters to determine the required heating power
                pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = pZone.enumOperationModeHeatingOperatingTimes;
                pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = pZone.enumOperationModeHeatingNonOperatingTimes;


                // Non-residential zones overwrite both heating modes by room height. The entered
                // room height is used when it is at least 0.0001, otherwise h_G. For example, an
                // entered 0 with h_G of 5.0 gives 5.0 > 4 and so Continuous, while an entered 3.5
                // gives Normal.
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    float fRoomHeight = pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
                    if (fRoomHeight < 0.0001f) fRoomHeight = pZone.Geometry.fh_G;

                    if (fRoomHeight > 4.0f)
                    {
                        pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Continuous;
                        pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Continuous;
                    }
                    else
                    {
                        pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Normal;
                        pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Normal;
                    }
                }
                else
                {
                    // Residential zones change their modes only for these two exact profile IDs;
                    // any other ID keeps the modes copied from the zone above.
                    if (pZone.BoundaryCondition.strUserProfileID == "w01_ResidentialBuilding_EFH")
                    {
                        pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Continuous;
                        pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Continuous;
                    }

                    if (pZone.BoundaryCondition.strUserProfileID == "w02_ResidentialBuilding_MFH")
                    {
                        pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Normal;
                        pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = DIN18599Enumerations.P3Enums.OperationModeHeatingOperatingTime.Normal;
                    }
                }
                //---------------------------

                bool bUsingAirTigthnessFromReferenceBuildingForAllZones = true;
                // The reference air tightness applies to all zones unless both the building and
                // this zone are marked as an extension and the building asks to use its own air
                // tightness for the extension's reference building.
                if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 == true &&
                    pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5 == true)
                {
                    bUsingAirTigthnessFromReferenceBuildingForAllZones = pBuilding.InputEnEV.bUseAirTightnesOfBuildingForReferenceBuildingOfExtension == false;
                }

                // Only reference buildings are changed: their zones get air tightness Category_I
                // unless the extension rule above turned that off. Both operands are evaluated, as
                // & is used on two booleans.
                if ((pBuilding.IsReferenceBuilding == true) &
                    (bUsingAirTigthnessFromReferenceBuildingForAllZones == true))
                {
                    pZone.ZoneVentilation.enumAirTightness = (short)DIN18599Enumerations.P2Enums.AirTightness.Category_I;
                }

                // Profile values come first because DeterminePartialHeating reads IsHeated and the
                // profile partial-heating value that these steps settle.
                this.GetValuesFromUserProfile(pBuilding, pZone);
                this.DeterminePartialHeating(pBuilding, pZone);
            }
        }

        /// <summary>
        /// The GEG20 calculation always uses non-renewable primary energy factors, whatever the
        /// building input.
        /// </summary>
        protected internal override void GetTypeOfPrimaryEnergy(P0GeneralModel.DIN18599Building pBuilding) 
        { 
            pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor = DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.NonRenewable;
        }

        /// <summary>
        /// Wind coefficients are set before the air tightness value; neither call reads the other's
        /// result.
        /// </summary>
        protected internal void CheckVentilationData(P0GeneralModel.DIN18599Building pBuild, P0GeneralModel.P0Zone pZone)
        {
            this.SetWindCoefficients(pBuild, pZone);
            this.CheckVentilationDataAirTightness(pBuild, pZone);
        }

        /// <summary>
        /// Measured air tightness takes the design n50 from the zone. Every other category looks
        /// n50 up in the P2 method parameters by category and by whether the zone is ventilated.
        /// </summary>
        protected internal void CheckVentilationDataAirTightness(P0GeneralModel.DIN18599Building pBuild, P0GeneralModel.P0Zone pZone)
        {
            if (pZone.ZoneVentilation.enumAirTightness == (short)DIN18599Enumerations.P2Enums.AirTightness.Measured)
            {
                pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
            }
            else
            {
                pZone.ResultsParameterZone.fn_50 = this.theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
            }
            // Values below 0.0001, negatives included, are stored as exactly 0.
            if (pZone.ResultsParameterZone.fn_50 < 0.0001f)
                pZone.ResultsParameterZone.fn_50 = 0f;
        }

        /// <summary>
        /// Derives the demand-controlled outdoor air flow from the full flow fVdot_a. The result is
        /// (fV + (fVdot_a - fV)·F) · (1 - C) + fV · C, with fV the base flow, F the ventilation
        /// factor and C the control factor. With the defaults F = 1 and C = 0 it equals fVdot_a,
        /// which is what categories C1 to C3 and unknown sensors return. For example, fV = 2,
        /// fVdot_a = 10, F = 0.5 and C = 0.25 give (2 + 8·0.5)·0.75 + 0.5 = 5.0.
        /// </summary>
        protected internal override float GetExternalAirFlowNonResidential_VdotDC(P0GeneralModel.DIN18599Building pBuild, P0GeneralModel.P0Zone pZone, float fVdot_a)
        {
            string strErrorParameters = "";
            bool bIsDimensionedForConstantOrDemandControlled = false;
            bool bIsDimensionedForDemandControlled = false;
            bool bConsiderDesignParameters = false;
            // The base flow comes from the user profile unless design values apply. The profile
            // must not be null here, because it is read before any check.
            float fV = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
            float ff_RLT = 1f;
            float ff_C02 = 0f;
            float fVdot_a_DC = 0f;

            switch (pZone.ZoneVentilation.enSensorClassDemandControlledVentilation)
            {
                // Occupancy control uses only the factor F. When the profile allows design values,
                // the zone's design flow and F replace the profile values, and F and the flow are
                // then checked below.
                case DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C4_OccupancyControl:
                    ff_RLT = pZone.BoundaryCondition.UserProfile.fF_RLT;
                    // Check if the ventiation system was dimensioned for demand control (using the design parameters)
                    if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == (short)DIN18599Enumerations.P10Enums.PossibleModeDemandControlledVentilation.Applicable_DesignValues)
                    {
                        bIsDimensionedForConstantOrDemandControlled = true;
                        bConsiderDesignParameters = true;
                        fV = pZone.ZoneVentilation.fV_dot_a_Geb_design;
                        ff_RLT = pZone.ZoneVentilation.fF_RLT_design;
                    }
                    break;

                // People-count and gas-sensor control use both F and C. With design values all
                // three come from the zone, and C is checked as well.
                case DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C5_DemandControl_NumberOfPeople:
                case DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C6_Demand_ControlGasSensors:
                    ff_RLT = pZone.BoundaryCondition.UserProfile.fF_RLT;
                    ff_C02 = pZone.BoundaryCondition.UserProfile.fC_RLT;
                    // Check if the ventiation system was dimensioned for demand control (using the design parameters)
                    if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == (short)DIN18599Enumerations.P10Enums.PossibleModeDemandControlledVentilation.Applicable_DesignValues)
                    {
                        bIsDimensionedForConstantOrDemandControlled = true;
                        bIsDimensionedForDemandControlled = true;
                        bConsiderDesignParameters = true;
                        fV = pZone.ZoneVentilation.fV_dot_a_Geb_design;
                        ff_RLT = pZone.ZoneVentilation.fF_RLT_design;
                        ff_C02 = pZone.ZoneVentilation.fC_RLT_design;
                    }
                    break;
                case DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C1_Constant:
                    break;

                case DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C2_ManualControl:
                    break;

                case DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C3_TimeControl:
                    break;

                default:
                    break;
            }

            // Each failed check appends a parameter name ending in a comma, so several missing
            // design values are reported together in one message.
            if ((bIsDimensionedForDemandControlled == true) &
                (ff_C02 < 0.0001f))
            {
                strErrorParameters = "fC_RLT_design,";
                ff_C02 = 0f;
            }

            // F above 0.999 is snapped to exactly 1, which makes the middle term equal the full
            // flow fVdot_a.
            if (bIsDimensionedForConstantOrDemandControlled == true)
            {
                if (ff_RLT > 0.999f) ff_RLT = 1f;

                if (ff_RLT < 0.0001f)
                {
                    strErrorParameters = strErrorParameters + "fF_RLT_design,";
                    ff_C02 = 0f;
                }
            }

            if (bConsiderDesignParameters == true)
            {
                if (fV < 0.0001f)
                {
                    strErrorParameters = strErrorParameters + "fV_dot_a_Geb_design,";
                }
            }

            // Any recorded name makes the string longer than 2 characters; the error is raised and
            // 0 is returned instead of a flow.
            if (strErrorParameters.Length > 2)
            {
                if(this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                        (short)DINEventReferences.ErrorReferences.DIN18599Building,
                                                                        "P10_DataModel_Error_0003", strErrorParameters, true);

                return 0f;
            }

            fVdot_a_DC = (fV + (fVdot_a - fV) * ff_RLT) * (1f - ff_C02) + fV * ff_C02; ;

            // Tiny or negative results are returned as exactly 0.
            if (fVdot_a_DC < 0.0001f)
                fVdot_a_DC = 0f;

            return fVdot_a_DC;
        }

        /// <summary>
        /// Returns the profile's outdoor air flow directly; the boundary condition is not consulted
        /// in this variant.
        /// </summary>
        protected internal override float GetExternalAirFlowNonResidential_VdotA(P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            return pUP.fV_dot_a;
        }

        protected internal void CheckVentilationDataDoorConditions(P0GeneralModel.DIN18599Building pBuild, bool bTriggerMessages)
        {
            P0GeneralModel.P0Geometry geometry = pBuild.BuildingGeometry;
            foreach (P0GeneralModel.P0Zone pZ in pBuild.Zones.Values)
            {
                if (pZ.ResultsParameterZone.IsHeated == true)
                {
                    if (bTriggerMessages == true)
                    {
                        bool bIsNonResidential = pZ.BoundaryCondition.UserProfile.bIsNonResidential;
                    }
                }
            }
        }

        /// <summary>
        /// Checks that the zone has floor area, volume, storey height and storey count, and reports
        /// all missing items in one message. It then copies geometry into the results and derives
        /// net floor area, volume, area per dwelling unit and the reference area. The copies are
        /// made even when items are missing. It returns whether all checks passed.
        /// </summary>
        protected internal bool CheckGeometryData(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone, bool bTriggerMessages)
        {
            bool bIsComplete = true;
            // Missing item names are appended to this prefix, each followed by a comma and space,
            // so the message lists all of them.
            string strMissingElements = "Folgende Elemente wurden nicht definiert: ";

            if (pZone.Geometry.fA_NGF < 0.0001f)
            {
                strMissingElements += "A_NGF, ";
                bIsComplete = false;
            }

            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                if (pZone.Geometry.fV_design < 0.0001f)
                {
                    strMissingElements += "fV_design, ";
                    bIsComplete = false;
                }
            }
            else
            {
                // Residential zones need only one of the two volumes, because a missing design
                // volume is later derived from V_e.
                if ((pZone.Geometry.fV_design < 0.0001f) & (pZone.Geometry.fV_e < 0.0001f))
                {
                    strMissingElements += "V oder V_e, ";
                    bIsComplete = false;
                }
            }

            if (pZone.Geometry.fh_G < 0.0001f)
            {
                strMissingElements += "h_G, ";
                bIsComplete = false;
            }

            if (pZone.Geometry.sn_G < 1)
            {
                strMissingElements += "n_G, ";
                bIsComplete = false;
            }

            // The message is raised only when something is missing; bTriggerMessages is passed on
            // to the event call as its last argument.
            if (bIsComplete == false)
            {
                if(this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                        (short)DINEventReferences.ErrorReferences.Geometry,
                                                                        "P0_DataModel_Warning_0013", strMissingElements, bTriggerMessages);
            }

            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
                pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
                pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
            }
            else
            {
                // Without a design volume the residential volume is a share of V_e: 0.76 for up to
                // 3 storeys, 0.8 above. For example, V_e = 1000 with 2 storeys gives 760, and with
                // 4 storeys gives 800.
                if (pZone.Geometry.fV_design < 0.0001f)
                {
                    if (pZone.Geometry.sn_G <= 3)
                    {
                        pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.76f;
                    }
                    else
                    {
                        pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.8f;
                    }
                }
                else
                {
                    pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
                }

                pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
                pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;

                // A storey height of 0.1 or less falls back to 2.8, which lies inside the 2.5 to 3
                // band and so gives the fixed factor below.
                float fStoreyHeight = 2.8f;
                if (pZone.Geometry.fh_G > 0.1f)
                {
                    fStoreyHeight = pZone.Geometry.fh_G;
                }

                // Outside the 2.5 to 3 band the factor is 1/h - 0.04; for example h = 3.2 gives
                // 0.2725·V_e, or 272.5 for V_e = 1000. Inside the band the factor is 0.32, giving
                // 320. The chained assignment stores the same value in both result objects.
                if (fStoreyHeight < 2.5f || fStoreyHeight > 3f)
                {
                    pZone.ResultsEnEV13.fA_N = pZone.ResultsParameterZone.fA_N = (1f / fStoreyHeight - 0.04f) * pZone.Geometry.fV_e;
                }
                else
                {
                    pZone.ResultsEnEV13.fA_N = pZone.ResultsParameterZone.fA_N = 0.32f * pZone.Geometry.fV_e;
                }

                // Area per dwelling unit: the design value wins when above 0.01. Otherwise the net
                // floor area is divided by the unit count, e.g. 600 / 8 = 75. If that is below
                // 0.1, 1.1 times the living area per unit is used instead, e.g. 500·1.1 / 5 = 110.
                // With no unit count the whole net floor area is taken as one unit.
                if (pZone.Geometry.fAGF_WE_m_design > 0.01f)
                {
                    pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.Geometry.fAGF_WE_m_design;
                }
                else if (pZone.Geometry.sn_we > 0)
                {
                    pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.ResultsParameterZone.fA_NGF / pZone.Geometry.sn_we;
                    if (pZone.ResultsParameterZone.fA_NGF_WE_m < 0.1f)
                    {
                        pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.ResultsParameterZone.fA_Wfl * 1.1f / pZone.Geometry.sn_we;
                    }
                }
                else
                {
                    pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.ResultsParameterZone.fA_NGF;
                }

                // Warns when a net floor area above 1 is equal to the living area by
                // Utilities.CompareFloats3; no value is changed.
                if (pZone.ResultsParameterZone.fA_NGF > 1f &&
                    Utilities.CompareFloats3(pZone.ResultsParameterZone.fA_NGF, pZone.ResultsParameterZone.fA_Wfl) == true)
                {
                    if(this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                              (short)DINEventReferences.WarningReferences.DataModel,
                                                                              "P1_Calculator_Warning_0008");
                }
            }

            // These run only after the result fields above are filled.
            // DetermineDecentralHallHeating reads the zone kind and the geometry, not the
            // completeness flag.
            this.GetReferenceArea(pZone);
            this.DetermineDecentralHallHeating(pBuilding, pZone);

            return bIsComplete;
        }

        #region Reference building 

        /// <summary>
        /// For the reference building, operating days for every unflagged zone are found in a first
        /// pass before any hot water demand, because DetermineNetEnergyForDHW spreads the demand
        /// over months using those days. Zones flagged to be skipped for the extension rule are
        /// handled in GetValuesFromUserProfile and GetDHWDemand instead.
        /// </summary>
        protected internal override void DetermineNetEnergyForDHWForRefBuilding(P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 == false)
                {
                    this.DetermineOperatingDays(pBuilding, pZone);
                }
            }
            foreach (P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 == false)
                {
                    this.DetermineNetEnergyForDHW(pBuilding, pZone);
                }
            }
        }

        #endregion Reference building

        #region ----- 7.3 Determine user profile 1 values ------------------------------------------------------------------------------

        /// <summary>
        /// Settles the zone kind from the profile, then sets setpoints, operating days, internal
        /// loads with air flow, and automation values in that order.
        /// </summary>
        protected internal override void GetValuesFromUserProfile(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone)
        {
            // A missing profile is an error only for zones that are heated or cooled; other zones
            // stay marked as neither.
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
                {
                    if(this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                            (short)DINEventReferences.ErrorReferences.DataModel,
                                                                            "P1_Calculator_Error_0002", true);
                }
                else
                {
                    pZone.ResultsParameterZone.IsNeitherHeatedNorCooled = true;
                }
            }
            else 
            {
                pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;
            }

            this.GetSetpointTemperature(pZone); 

            // Operating days are found here for: extension buildings that are not reference
            // buildings (all zones), reference extension buildings (only zones flagged to be
            // skipped), and other non-reference buildings (all zones). Every other
            // reference-building zone gets its days from DetermineNetEnergyForDHWForRefBuilding.
            if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 == true)
            {
                if (pBuilding.IsReferenceBuilding == true)
                {
                    if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 == true)
                    {
                        this.DetermineOperatingDays(pBuilding, pZone);
                    }
                }
                else
                {
                    this.DetermineOperatingDays(pBuilding, pZone);
                }
            }
            else
            {
                if (pBuilding.IsReferenceBuilding == false)
                {
                    this.DetermineOperatingDays(pBuilding, pZone);
                }
            }

            // Automation values come last; they read IsHeated and the zone kind settled above.
            this.DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);
            this.DetermineAutomationValues(pBuilding, pZone);
        }

        /// <summary>
        /// Uses the same decision table as the operating days in GetValuesFromUserProfile, so hot
        /// water demand is computed here for exactly the zones whose operating days were set there.
        /// </summary>
        protected internal override void GetDHWDemand(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone)
        {
            if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 == true)
            {
                if (pBuilding.IsReferenceBuilding == true)
                {
                    if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 == true)
                    {
                        this.DetermineNetEnergyForDHW(pBuilding, pZone);
                    }
                }
                else
                {
                    this.DetermineNetEnergyForDHW(pBuilding, pZone);
                }
            }
            else
            {
                if (pBuilding.IsReferenceBuilding == false)
                {
                    this.DetermineNetEnergyForDHW(pBuilding, pZone);
                }
            }
        }

        /// <summary>
        /// Splits each month into operating and non-operating days from the profile's annual usage
        /// days. For example, fd_nutz_a = 250 gives a fraction of 250/365 ≈ 0.685, so January's 31
        /// days become about 21.23 operating and 9.77 non-operating days. The weekly non-operating
        /// count is (1 - 0.685)·7 ≈ 2.21 for every month.
        /// </summary>
        protected internal override void DetermineOperatingDays(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone)
        {
            // skip a zone that is not heated/cooled and doesn't have a defined user profile
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == true &
                pZone.BoundaryCondition.UserProfile == null)
            {
                return;
            }

            DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC = pZone.BoundaryCondition;

            float ftotal;
            float f_op;
            float f_we;
            float fa_we;

            float fUseTimeInMainUse;
            // The building's main-use profile replaces the zone's own only when the zone asks for
            // it and that profile exists; the same test picks the source of the daily times
            // further down.
            if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding == true &&
                pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
            {
                fUseTimeInMainUse = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a / 365f;
            }
            else
            {
                fUseTimeInMainUse = pBC.UserProfile.fd_nutz_a / 365f;
            }

            fa_we = (1f - fUseTimeInMainUse) * 7f;

            // Cleared first so it ends true only if some month has non-operating days, i.e. when
            // the annual usage days fall below 365.
            pZone.bHasNonOperatingTimes = false;

            // Utilities.GetDaysPerMonth supplies the days of each of the 12 months; the three
            // arrays are filled per month and d_nutz is later used to spread hot water demand.
            for (short i = 0; i < 12; i++)
            {
                ftotal = Utilities.GetDaysPerMonth()[i];
                f_op = fUseTimeInMainUse * ftotal;
                f_we = ftotal - f_op;
                pZone.ResultsParameterZone.d_nutz[i] = f_op;
                pZone.ResultsParameterZone.d_we[i] = f_we;
                pZone.ResultsParameterZone.a_we[i] = fa_we;
                if (f_we > 0)
                {
                    pZone.bHasNonOperatingTimes = true;
                }
            }

            if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding == true &&
                pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
            {

                pZone.ResultsParameterZone.ft_h_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_h_op_d;
                pZone.ResultsParameterZone.ft_day = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_day;
                pZone.ResultsParameterZone.ft_night = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_night;
                pZone.ResultsParameterZone.fd_nutz_a = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a;
                pZone.ResultsParameterZone.fd_op_a = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_op_a;
                pZone.ResultsParameterZone.ft_nutz_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_nutz_d;
                pZone.ResultsParameterZone.ft_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_v_op_d;

                pZone.ResultsParameterZone.fBegin_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fBegin_v_op_d;
                pZone.ResultsParameterZone.fEnd_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fEnd_v_op_d;
            }
            else
            {
                pZone.ResultsParameterZone.ft_h_op_d = pBC.UserProfile.ft_h_op_d;
                pZone.ResultsParameterZone.ft_day = pBC.UserProfile.ft_day;
                pZone.ResultsParameterZone.ft_night = pBC.UserProfile.ft_night;
                pZone.ResultsParameterZone.fd_nutz_a = pBC.UserProfile.fd_nutz_a;
                pZone.ResultsParameterZone.fd_op_a = pBC.UserProfile.fd_op_a;
                pZone.ResultsParameterZone.ft_nutz_d = pBC.UserProfile.ft_nutz_d;
                pZone.ResultsParameterZone.ft_v_op_d = pBC.UserProfile.ft_v_op_d;

                pZone.ResultsParameterZone.fBegin_v_op_d = pBC.UserProfile.fBegin_v_op_d;
                pZone.ResultsParameterZone.fEnd_v_op_d = pBC.UserProfile.fEnd_v_op_d;
            }
        }


        /// <summary>
        /// Copies the temperature adjustment and adaptation factor from the profile tables, indexed
        /// by the zone's automation class. A zone without a profile, or a non-residential zone that
        /// is not heated, leaves both values as they are.
        /// </summary>
        protected internal override void DetermineAutomationValues(P0GeneralModel.DIN18599Building pBuild, P0GeneralModel.P0Zone pZone)
        {
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                return;
            }


            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating = pZone.AutomationClassForZone.enumAutomationClassHeating;
                    // The class value cast to short serves as the index into both profile arrays,
                    // so the arrays must have an entry for every class value.
                    pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(short)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];
                    pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(short)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];

                    // Classes above ClassC with adaptive temperature setback override the table
                    // value: 1.35 when reheating is linked to the return temperature, else 1.2.
                    if (pZone.ResultsParameterZone.bIsNonResidentialZone == true &&
                        pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating > (short)DIN18599Enumerations.P0Enums.AutomationClass.ClassC &&
                        pZone.bHasAdaptiveTemperatureSetback == true)
                    {
                        if (pZone.bHasReheatingInformationLinkToReturnTemperature == true)
                        {
                            pZone.ResultsParameterZone.ff_adapt = 1.35f;
                        }
                        else
                        {
                            pZone.ResultsParameterZone.ff_adapt = 1.2f;
                        }
                    }
                }
            }
            else
            {
                // Residential zones always use the ClassA entries, whatever automation class the
                // zone has.
                pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(short)DIN18599Enumerations.P0Enums.AutomationClass.ClassA];
                pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(short)DIN18599Enumerations.P0Enums.AutomationClass.ClassA];
            }
        }

        /// <summary>
        /// Person gains come straight from the profile; the boundary condition is not used.
        /// </summary>
        protected internal override float GetInternalGainsForPersons(P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            return pUP.fq_I_p;
        }

        /// <summary>
        /// Facility gains apply to non-residential profiles, and to residential ones unless the
        /// profile uses a total value for internal sources. In all other cases the gain is 0.
        /// </summary>
        protected internal override float GetInternalGainsForFacilities(P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            if (pUP.bIsNonResidential == true || pUP.bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse == false)
            {
                // The alternative value is used only when the boundary condition asks for it and
                // the value differs from -1 by Utilities.CompareFloats3; a value of -1 falls back
                // to the normal profile value.
                if (pBC.bUseAlternativeValueForInternalGainsDueToFacilities == true &&
                    Utilities.CompareFloats3(pUP.fq_I_fac_Alternative, -1f) == false)
                {
                    return pUP.fq_I_fac_Alternative;
                }
                else
                {
                    return pUP.fq_I_fac;
                }
            }
            else
            {
                return 0f;
            }
        }

        /// <summary>
        /// Reference buildings always use an air change of 0.55. Otherwise, unventilated zones use
        /// the profile value, and ventilated zones use the demand-dependent profile value when the
        /// residential system is demand-dependent.
        /// </summary>
        protected internal override float Get_n_nutzResidential(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone, P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            if (pBuilding.IsReferenceBuilding == true)
            {
                return 0.55f;
            }
            else
            {
                if (pZone.ResultsParameterZone.IsVentilated == false)
                {
                    return pUP.fn_nutz;
                }
                else
                {
                    if (pBC.bIsResidentialVentilationSystemIsDemandDepending == true)
                    {
                        return pUP.fn_nutz_demand_depending;
                    }
                    else
                    {
                        return pUP.fn_nutz;
                    }
                }
            }
        }
        #endregion ----- 7.3 ---------------------------------------------------------------------------------------------------


        #region ----- 7.4 Set default values --------------------------------------------------------------------------------------------------

        /// <summary>
        /// Sums daily hot water demand for the zone and spreads it over months by multiplying with
        /// each month's operating days. There are three paths: the simplified non-residential
        /// method, detailed non-residential demands from this zone and other zones, and the
        /// residential per-area formula. Then the monthly total is added up and HasDHWDemand is
        /// set.
        /// </summary>
        protected internal override void DetermineNetEnergyForDHW(P0GeneralModel.DIN18599Building pBuild, P0GeneralModel.P0Zone pZone)
        {
            // skip a zone that doesn't have a defined user profile
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                return;
            }

            float fQ_w_b = 0f;
            float fCorrectionForAutomaticRegulationOfTappingTemperature = 1.0f;

            DIN18599DataModel.P0GeneralModel.P0MonthlyValue fQ_w_b_m = pZone.ResultsParameterZone.fQ_w_b;

            // Simplified method: daily and monthly values are cleared, then one daily value is
            // taken by building type and sn_sp is fixed at 1. For example, a hotel with 400 m² net
            // floor area gives 0.25·400 = 100 per day, and 21 January operating days give 2100 for
            // that month.
            if (pBuild.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied == true)
            {
                pZone.ResultsParameterZone.fQ_w_b_d = 0f;

                for (short i = 0; i < 12; i++)
                {
                    fQ_w_b_m[i] = 0f;
                }

                DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation enumType = (DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation)pBuild.InputEnEV.enumBuildingTypesForSimplifiedCalculation;
                switch (enumType)
                {
                    case DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuilding:
                    case DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithBusiness:
                    case DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant:
                        // All three office types use 1.5 per restaurant seat, so an office with no
                        // seats entered gets 0.
                        fQ_w_b = 1.5f * pBuild.InputEnEV.iNumberOfSeatsForOfficeBuildingsWithRestaurant;
                        break;
                    case DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.School:
                        if (pBuild.InputEnEV.bSchoolBuildingWithShowers == true)
                        {
                            fQ_w_b = 0.065f * pZone.ResultsParameterZone.fA_NGF;
                        }
                        else
                        {
                            fQ_w_b = 0f;
                        }
                        break;
                    case DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Hotel:
                        fQ_w_b = 0.25f * pZone.ResultsParameterZone.fA_NGF;
                        break;
                    default:
                        fQ_w_b = 0f;
                        break;
                }
                pZone.ResultsParameterZone.sn_sp = (short)1;

                pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_b;

                for (short i = 0; i < 12; i++)
                {
                    fQ_w_b_m[i] += fQ_w_b * pZone.ResultsParameterZone.d_nutz[i];
                }

                fQ_w_b_m.AddUp();
                
                pZone.ResultsParameterZone.HasDHWDemand = fQ_w_b_m.fValue > 0f;
                return;
            }

            // sn_sp starts at 0 and is raised to the highest sn_sp of the approximate demands used
            // below.
            pZone.ResultsParameterZone.sn_sp = (short)0;

            if (pZone.BoundaryCondition.UserProfile.bIsNonResidential == true)
            {
                // The zone-level correction is 0.98 for automatic regulation of tapping
                // temperature, 1.05 for hydraulically controlled heaters and 1 otherwise.
                switch (pZone.BoundaryCondition.enCorrectionDHWDemandForResidentialBuildings)
                {
                    case DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                        fCorrectionForAutomaticRegulationOfTappingTemperature = 0.98f;
                        break;
                    case DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                        fCorrectionForAutomaticRegulationOfTappingTemperature = 1.05f;
                        break;
                    default:
                        fCorrectionForAutomaticRegulationOfTappingTemperature = 1f;
                        break;
                }

                pZone.ResultsParameterZone.fQ_w_b_d = 0f;

                // These two returns leave the zone before AddUp, so HasDHWDemand is not updated on
                // these paths.
                if (pZone.BoundaryCondition.alDHWDemand == null)
                {
                    return;
                }

                if (pZone.BoundaryCondition.alDHWDemand.Count == 0 &&
                    pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0)
                {
                    return;
                }

                foreach (P10BoundaryConditions.P10DHWDemand pDHW in pZone.BoundaryCondition.alDHWDemand)
                {
                    // Only demands covered in this zone are counted: those with no covering zone
                    // ID or with this zone's ID.
                    if ((pDHW.strZoneIDWhereDemandIsCovered == "") || (pDHW.strZoneIDWhereDemandIsCovered.Equals(pZone.strObjectID)))
                    {
                        // An external demand above 0.00001 is used directly, scaled by the
                        // correction, and the approximate values are ignored.
                        if (pDHW.fExternalDHWDemand > 0.00001f)
                        {
                            fQ_w_b = pDHW.fExternalDHWDemand * fCorrectionForAutomaticRegulationOfTappingTemperature;

                            pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_b;

                            for (short i = 0; i < 12; i++)
                            {
                                fQ_w_b_m[i] += fQ_w_b * pZone.ResultsParameterZone.d_nutz[i];
                            }
                        }
                        else
                        {
                            // Without approximate values the demand is skipped with a warning and
                            // adds nothing.
                            if (pDHW.ApproxDHWDemand == null) //if the ApproxDHWDemand is not available in the Method Parameters
                            {
                                if(this.theAdditionalInterfaces.theEvents != null)
                                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pDHW.strObjectID, pDHW.strName,
                                                                                         (short)DINEventReferences.WarningReferences.MethodParameters,
                                                                                         "MethodParameters_Error_0005", pDHW.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
                                continue;
                            }


                            if (pZone.ResultsParameterZone.sn_sp < pDHW.ApproxDHWDemand.sn_sp)
                            {
                                pZone.ResultsParameterZone.sn_sp = pDHW.ApproxDHWDemand.sn_sp;
                            }

                            // Area-based demand is the value times area times 0.001. The area is
                            // the demand's own reference area when positive, else the zone's fA_B;
                            // for example, 50 with 200 m² gives 10.
                            if ((pDHW.enBasedOn == DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area) ||
                                (pDHW.enBasedOn == DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area))
                            {
                                if (pDHW.fReferenceArea > 0.0001f)
                                {
                                    fQ_w_b = pDHW.ApproxDHWDemand.fValueBasedOnArea * pDHW.fReferenceArea * 0.001f;
                                }
                                else
                                {
                                    fQ_w_b = pDHW.ApproxDHWDemand.fValueBasedOnArea * pZone.ResultsParameterZone.fA_B * 0.001f;
                                }
                            }
                            else
                            {
                                // Use-based demand needs a positive multiplier; without one the
                                // demand is reported and skipped.
                                if (pDHW.fMultiplier > 0.0001f)
                                {
                                    fQ_w_b = pDHW.ApproxDHWDemand.fValueBasedOnUse * pDHW.fMultiplier;
                                }
                                else
                                {
                                    if(this.theAdditionalInterfaces.theEvents != null)
                                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                            (short)DINEventReferences.ErrorReferences.DataModel,
                                                                                            "P1_Calculator_Error_0004", pDHW.strObjectID, true);
                                    continue;
                                }
                            }

                            fQ_w_b *= fCorrectionForAutomaticRegulationOfTappingTemperature;

                            pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_b;

                            for (short i = 0; i < 12; i++)
                            {
                                fQ_w_b_m[i] += fQ_w_b * pZone.ResultsParameterZone.d_nutz[i];
                            }
                        }
                    }
                }

                // Demands defined in other zones but covered here add to this zone. An unknown
                // zone ID is skipped without a message, while a demand ID missing in that zone
                // raises an error.
                foreach (P10BoundaryConditions.P10DHWDemandDefinedInAnotherZone p10DHWDemandFromOtherZone in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
                {
                    if (pBuild.Zones.ContainsKey(p10DHWDemandFromOtherZone.strZoneIDWhereDemandIsDefined) == false)
                    {
                        continue;
                    }

                    P0GeneralModel.P0Zone pZoneWhereDemandIsDefined = pBuild.GetZone(p10DHWDemandFromOtherZone.strZoneIDWhereDemandIsDefined);
                    P10BoundaryConditions.P10DHWDemand pDHW = pZoneWhereDemandIsDefined.BoundaryCondition.GetDHWDemand(p10DHWDemandFromOtherZone.strDHWDemandID);
                    if (pDHW == null)
                    {
                        if(this.theAdditionalInterfaces.theEvents != null)
                            this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                (short)DINEventReferences.ErrorReferences.DataModel,
                                                                                "P1_Calculator_Error_0005", p10DHWDemandFromOtherZone.strDHWDemandID, true);
                        continue;
                    }

                    // Each demand from another zone uses the correction of that demand, not of
                    // this zone. The factor is reassigned on every pass, so no item inherits the
                    // one before it.
                    DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters enumCorrectionDHWDemand = pDHW.enCorrectionDHWDemand;
                    switch (enumCorrectionDHWDemand)
                    {
                        case DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                            fCorrectionForAutomaticRegulationOfTappingTemperature = 0.98f;
                            break;
                        case DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                            fCorrectionForAutomaticRegulationOfTappingTemperature = 1.05f;
                            break;
                        default:
                            fCorrectionForAutomaticRegulationOfTappingTemperature = 1f;
                            break;
                    }

                    if (pDHW.fExternalDHWDemand > 0.0001f)
                    {
                        fQ_w_b = pDHW.fExternalDHWDemand * fCorrectionForAutomaticRegulationOfTappingTemperature;

                        pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_b;

                        // The monthly spread uses the operating days of the zone where the demand
                        // is defined, so that zone's operating days must already be set.
                        for (short i = 0; i < 12; i++)
                            fQ_w_b_m[i] += fQ_w_b * pZoneWhereDemandIsDefined.ResultsParameterZone.d_nutz[i];
                    }
                    else
                    {
                        if (pDHW.ApproxDHWDemand == null) //if the ApproxDHWDemand is not available in the Method Parameters
                        {
                            if(this.theAdditionalInterfaces.theEvents != null)
                                this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pDHW.strObjectID, pDHW.strName,
                                                                                     (short)DINEventReferences.WarningReferences.MethodParameters,
                                                                                     "MethodParameters_Error_0005", pDHW.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
                            continue;
                        }

                        if (pZone.ResultsParameterZone.sn_sp < pDHW.ApproxDHWDemand.sn_sp)
                        {
                            pZone.ResultsParameterZone.sn_sp = pDHW.ApproxDHWDemand.sn_sp;
                        }

                        if ((pDHW.enBasedOn == DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area) ||
                            (pDHW.enBasedOn == DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area))
                        {
                            if (pDHW.fReferenceArea > 0.0001f)
                            {
                                fQ_w_b = pDHW.ApproxDHWDemand.fValueBasedOnArea * pDHW.fReferenceArea * 0.001f;
                            }
                            else
                            {
                                // The area fallback here is the defining zone's net floor area,
                                // not this zone's fA_B as for the zone's own demands.
                                fQ_w_b = pDHW.ApproxDHWDemand.fValueBasedOnArea * pZoneWhereDemandIsDefined.ResultsParameterZone.fA_NGF * 0.001f;
                            }
                        }
                        else
                        {
                            if (pDHW.fMultiplier > 0.0001f)
                            {
                                fQ_w_b = pDHW.ApproxDHWDemand.fValueBasedOnUse * pDHW.fMultiplier;
                            }
                            else
                            {
                                if(this.theAdditionalInterfaces.theEvents != null)
                                    this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                        (short)DINEventReferences.ErrorReferences.DataModel,
                                                                                        "P1_Calculator_Error_0004", pDHW.strObjectID, true);
                                continue;
                            }
                        }

                        fQ_w_b *= fCorrectionForAutomaticRegulationOfTappingTemperature;

                        pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_b;

                        for (short i = 0; i < 12; i++)
                            fQ_w_b_m[i] += fQ_w_b * pZoneWhereDemandIsDefined.ResultsParameterZone.d_nutz[i];
                    }
                }
            }
            else // for residential zones
            {
                switch (pZone.BoundaryCondition.enCorrectionDHWDemandForResidentialBuildings)
                {
                    case DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                        fCorrectionForAutomaticRegulationOfTappingTemperature = 0.98f;
                        break;
                    case DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                        fCorrectionForAutomaticRegulationOfTappingTemperature = 1.05f;
                        break;
                    default:
                        fCorrectionForAutomaticRegulationOfTappingTemperature = 1f;
                        break;
                }

                // Residential demand is computed only for heated or cooled zones: 16.5 - 0.05
                // times the area per dwelling unit, at least 8.5, per year and m². For example, 75
                // m² per unit gives 12.75, and a 600 m² zone gives 12.75/365·600 ≈ 20.96 per day,
                // or ≈ 20.54 with the 0.98 correction. The 8.5 floor applies from 160 m² per unit.
                if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
                {
                    fQ_w_b = 16.5f - pZone.ResultsParameterZone.fA_NGF_WE_m * 0.05f;
                    if (fQ_w_b < 8.5f)
                    {
                        fQ_w_b = 8.5f;
                    }

                    fQ_w_b = fQ_w_b / 365f * pZone.ResultsParameterZone.fA_NGF;
                    if (fQ_w_b < 0.0001f)
                    {
                        fQ_w_b = 0f;
                    }

                    fQ_w_b *= fCorrectionForAutomaticRegulationOfTappingTemperature;

                    // The daily value is assigned, not added, unlike the non-residential paths.
                    pZone.ResultsParameterZone.fQ_w_b_d = fQ_w_b;

                    for (short i = 0; i < 12; i++)
                    {
                        fQ_w_b_m[i] += fQ_w_b * pZone.ResultsParameterZone.d_nutz[i];
                    }
                }
            }

            // AddUp must run before fValue is read, so that HasDHWDemand reflects the monthly
            // values just added.
            fQ_w_b_m.AddUp();

            pZone.ResultsParameterZone.HasDHWDemand = fQ_w_b_m.fValue > 0;
        }

        #endregion ----- 7.4 ---------------------------------------------------------------------------------------------------



        #region ----- 7.7 Determine parameters for the partial heating -------------------------------------------------------------

        /// <summary>
        /// Decides whether partial heating is used and with which share. Non-residential zones
        /// follow the boundary condition's switch, and residential zones always use it. The result
        /// goes to bPartialHeatingForSingleZoneBuildingsIsUsed and fa_tb.
        /// </summary>
        protected internal override void DeterminePartialHeating(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone)
        {
            float fa_tb = 0f;
            bool bUsePartialHeating = false;

            bool bIsNonresidentialZone = pZone.ResultsParameterZone.bIsNonResidentialZone;
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                bUsePartialHeating = pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings;
            }
            else
            {
                bUsePartialHeating = true;
            }

            // check if this building has only one residential zone or one non-residential zone that are heated/conditioned
            if (bUsePartialHeating == true)
            {
                int iNumSameGroup = 0;//Zone type (=Nutzungsgruppe)
                foreach (P0GeneralModel.P0Zone z in pBuilding.Zones.Values)
                {
                    if (z.ResultsParameterZone.bIsNonResidentialZone == bIsNonresidentialZone)
                    {
                        if (z.ResultsParameterZone.IsHeated == true)
                        {
                            iNumSameGroup++;
                        }
                    }
                }
                if (iNumSameGroup == 1)
                {
                    // there is only one residential zone or one non-residential zone and it is heated/conditioned
                    bUsePartialHeating = true;
                }
            }


            pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = bUsePartialHeating;

            if (bUsePartialHeating == false)
            {
                return;
            }
            else
            {
                if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
                {
                    // Non-residential zones need a positive design share; without one they warn
                    // and turn partial heating off for the zone.
                    fa_tb = pZone.BoundaryCondition.fa_tb_design;

                    if (fa_tb < 0.0001f)
                    {
                        if(this.theAdditionalInterfaces.theEvents != null)
                            this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                  (short)DINEventReferences.WarningReferences.DataModelDefaultValueUsed,
                                                                                  "P2_Calculator_Warning_0015", "P0Zone.BoundaryCondition.fa_tb");
                        pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = false;
                        return;
                    }
                }
                else
                {
                    // Residential zones take the share from the user profile, so the profile must
                    // not be null here.
                    fa_tb = pZone.BoundaryCondition.UserProfile.fa_TB;
                }

                // Negative or tiny shares become 0 while partial heating stays on. Shares above
                // 0.5 are capped at 0.5 with a warning, so 0.7 becomes 0.5.
                if (fa_tb < 0.0001f)
                {
                    fa_tb = 0f;
                }
                if (fa_tb > 0.5f)
                {
                    if(this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                                                                              (short)DINEventReferences.WarningReferences.DataModelDefaultValueUsed,
                                                                              "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");
                    fa_tb = 0.5f;
                }
            }

            pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = true;
            pZone.ResultsParameterZone.fa_tb = fa_tb;
        }

        #endregion ----- 7.7 ---------------------------------------------------------------------------------------------------

        /// <summary>
        /// Wind coefficients are fixed at 0.07 and 15 for every zone, whatever the building or zone
        /// input.
        /// </summary>
        internal void SetWindCoefficients(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone)
        {
            pZone.ResultsParameterZone.fe_wind = 0.07f;
            pZone.ResultsParameterZone.ff_wind = 15f;
        }

        /// <summary>
        /// Marks a non-residential zone taller than 4 m whose heat is fully supplied by direct hall
        /// heating. The flag is always cleared first, so residential zones and all other cases end
        /// false.
        /// </summary>
        internal void DetermineDecentralHallHeating(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone)
        {
            pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating = false;

            if (pZone.ResultsParameterZone.bIsNonResidentialZone == false)
            {
                return;
            }

            // A room height entered as zero or less falls back to h_G, as in the heating-mode
            // selection.
            float fRoomHeight = pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem < 0.0001f ? pZone.Geometry.fh_G : pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
            float fContributionDirectHallHeating = 0f;

            if (fRoomHeight > 4f)
            {
                // Walks every heating water circuit and sums the contributions of emissions linked
                // to this zone that are radiant or warm-air hall heating with direct heating;
                // other emission types add nothing.
                foreach (P58HeatingDHWSystems.P5HeatWaterCircuit pCircuit in pBuilding.CircuitHeatWater.Values)
                {
                    foreach (P58HeatingDHWSystems.P5HeatEmissionComponent pEmissionComponent in pCircuit.Emissions)
                    {
                        if (pEmissionComponent.strIDLink == pZone.strObjectID)
                        {
                            if (pEmissionComponent.Emission is P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating ||
                                pEmissionComponent.Emission is P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating)
                            {
                                if ((pEmissionComponent.Emission as P58HeatingDHWSystems.P5HeatEmissionHall).bHeatingDirect == true)
                                {
                                    fContributionDirectHallHeating += pEmissionComponent.fContribution;
                                }
                            }
                        }
                    }
                }
            }

            // The flag is set when the summed contributions reach at least 0.9999. For example,
            // 0.6 + 0.4 gives 1.0 and sets it, while 0.6 alone does not.
            if (fContributionDirectHallHeating >= 0.9999f)
            {
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating = true;
            }
        }


        #region ----- 7.9 Set default values --------------------------------------------------------------------------------------------------

        /// <summary>
        /// Keeps the building's climatic zone only when its ID starts with the reference-climate
        /// prefix; a missing or any other zone is replaced by the standard zone fetched with that
        /// ID.
        /// </summary>
        protected internal override void GetClimaticZone(P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pBuilding.ClimaticZone == null)
            {
                pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
            }
            else
            {
                if (pBuilding.ClimaticZone.strObjectID.StartsWith("c_RefClimate_Dtl"))
                {
                    pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.ClimaticZone;
                }
                else
                {
                    pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
                }
            }
        }

        /// <summary>
        /// The specific additional electric power is always 0 for every zone in this variant.
        /// </summary>
        protected internal override void GetSpecificAdditionalPower(P0GeneralModel.DIN18599Building pBuilding, P0GeneralModel.P0Zone pZone) 
        {
            pZone.ResultsParameterZone.fq_el_b = 0f;
        }

        #endregion


        #endregion
    }
}
