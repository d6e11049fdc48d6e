/*
 * Overrides the zone-preparation and consistency steps of P1CheckConsistency2025, writing building
 * results into ResultsGEG20 and zone results into ResultsParameterZone and ResultsEnEV13.
 * ResetResultsBuilding replaces those result objects and counts heated zones.
 * PrepareCalculationZonesAndGetValuesFromUserProfiles then walks every zone: it takes the
 * residential flag from the user profile, derives norm geometry, heating modes and air tightness,
 * and hands off to GetValuesFromUserProfile for setpoints, operating days, loads and automation
 * values. DetermineNetEnergyForDHW spreads daily hot-water demand over the months with d_nutz, so
 * DetermineOperatingDays must already have run for every zone it reads, including zones that
 * define demand for others.
 */
using System;
using System.Runtime.Serialization.Formatters.Soap;

using BeldeRen;
using VelteVo;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;

using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using static DIN18599DataModel.DIN18599Enumerations.P10Enums;

using DIN18599DataModel.DIN18599Utilities;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

#region -------------- temporaere Klassen -----------------------

namespace VelsaNex.GModG26.P1CalculatorGModG26
{
    #region -------- Klasse P1CheckConsistencyGModG26 -----------
    /// <summary>
    /// Diese Klasse verändert die Metoden die für die Berechnung nach GEG nötig sind. 
    /// </summary>
    internal class P1CheckConsistencyGModG26 : VelteVo.P1Calculator2025.P1CheckConsistency2025
    {
        #region Konstruktor
        /// <summary>
        /// Konstruktordefinition
        /// </summary>
        /// <param name="theAdditionalInterfaces">theAdditionalInterfaces Klasseninstanz</param>
        /// <param name="theCalculatorsInterfaces">theCalculatorsInterfaces Klasseninstanz</param>
        protected internal P1CheckConsistencyGModG26(AdditionalInterfaces theAdditionalInterfaces, CalculatorsInterfaces theCalculatorsInterfaces) : base(theAdditionalInterfaces, theCalculatorsInterfaces) { }
        #endregion

        #region Protected internal methods
        /// <summary>
        /// Hier werden vorher berechnete Ergebnisse gelöscht und ResultsGEG20 neu erstellt.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void ResetResultsBuilding(DIN18599Building pBuilding)
        {
            // Clears the building's result objects before new ones are assigned. ResultsGEG20 is
            // read later by DetermineNetEnergyForDHW for its simplified-calculation flag, so it
            // must exist before that method runs.
            pBuilding.ResetBuildingResultObjects();
            pBuilding.ResultsGEG20 = new DIN18599DataModel.EnEV.ResultsGEG20Building();

            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                // Each zone gets a fresh ResultsParameterZone and ResultsEnEV13, so values from an
                // earlier run are discarded. ResultsEnEV07 and ResultsEnEV09 are set to null, so
                // code that reads them after this reset must handle null.
                oZone.ResultsParameterZone = new DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter();
                oZone.ResultsEnEV07 = null;
                oZone.ResultsEnEV09 = null;
                oZone.ResultsEnEV13 = new DIN18599DataModel.EnEV.ResultsEnEV09Zone();
                // CheckConditioning runs only after the new result object is in place, and the
                // heated-zone count below reads IsNeitherHeatedNorCooled and bIsNonResidentialZone
                // from that object.
                oZone.CheckConditioning();
                // The counters are incremented rather than assigned, so they accumulate over all
                // zones. With three conditioned zones, two of them non-residential, the loop adds
                // 2 to the non-residential count and 1 to the residential count. Zones that are
                // neither heated nor cooled add nothing.
                if (!oZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (oZone.ResultsParameterZone.bIsNonResidentialZone)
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
        /// Hier werden Werte aus den ausgewählten UserProfile-Typen ausgelesen und lokale Ergebnisparameter für die Berechnung 
        /// erstellt.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void PrepareCalculationZonesAndGetValuesFromUserProfiles(DIN18599Building pBuilding)
        {
            float _fRoomHeightToDetermineReferenceHeatingSystem;
            bool _bContinue;
            
            // This pass finishes for every zone before the preparation loop below starts, so no
            // zone is prepared while another zone still lacks this check.
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                oZone.CheckIfTemperatureMustBeCalculatedInUncooledZones();
            }
            
            // Result parameters for residential ventilation domains and for non-residential
            // mechanical ventilation are replaced with new objects, so values from an earlier run
            // do not carry into this one.
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
              // Reset P6RVDomainResultsParameter
                foreach (P6RVDomain oRVDomain in oZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    oRVDomain.ResultsParameterRVDomain = new DIN18599DataModel.P6ResidentialVentilation.P6RVDomainResultsParameter(); 
                }
              // Reset P3ResultsParameterMechanicalVentilationNonResidential
                oZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation = new DIN18599DataModel.P3AirConditioning.P3ResultsParameterMechanicalVentilationNonResidential();

                // A missing user profile only raises an error here. Execution carries on; the
                // two statements below read the profile only when it is set.
                if (oZone.BoundaryCondition.UserProfile == null)
                {
                    // The error is raised only when an event sink is attached; when theEvents is
                    // null, a missing profile passes without a message.
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, oZone.strObjectID, oZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
                    }
                }

                // bIsNonResidentialZone must be set here, before DetermineNormGeometryValues,
                // because that method chooses its validation and volume rules by this flag.
                // Without a profile, the flag keeps whatever the reset object holds.
                if (oZone.BoundaryCondition.UserProfile != null)
                    oZone.ResultsParameterZone.bIsNonResidentialZone = oZone.BoundaryCondition.UserProfile.bIsNonResidential;

                // Warns for a residential zone whose profile is not a standard profile.
                // Non-residential zones and zones without a profile produce no warning.
                if ((oZone.BoundaryCondition.UserProfile != null) &&
                    (oZone.ResultsParameterZone.bIsNonResidentialZone == false) &&
                    (oZone.BoundaryCondition.UserProfile.bIsStandardProfile == false) &&
                    (this.theAdditionalInterfaces.theEvents != null))
                {
                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, oZone.strObjectID, oZone.strName, (short)44, "EnEV_Warning_0006");
                }

                // Missing geometry is reported through the event sink inside this call, and
                // preparation carries on with whatever values the call derived.
                this.DetermineNormGeometryValues(pBuilding, oZone, true);
                // The zone's own heating modes are copied first and act as the default. The
                // branches below overwrite them for non-residential zones and for the two named
                // residential profiles.
                oZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = oZone.enumOperationModeHeatingOperatingTimes;
                oZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = oZone.enumOperationModeHeatingNonOperatingTimes;

                
                if (oZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    // Non-residential zones choose both heating modes from a room height: the
                    // entered reference height, or the zone's fh_G when that input is below
                    // 0.0001. For example, an input of 0 with fh_G 6 gives 6, which is above 4, so
                    // both modes become IntensifiedHeatingAccrodingToPhysicalRequirements. A
                    // height of exactly 4 gives MeintainRoomTemperature.
                    _fRoomHeightToDetermineReferenceHeatingSystem = oZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;

                    if (_fRoomHeightToDetermineReferenceHeatingSystem < 0.0001f)
                    {
                        _fRoomHeightToDetermineReferenceHeatingSystem = (float)oZone.Geometry.fh_G;
                    }

                    if (_fRoomHeightToDetermineReferenceHeatingSystem > 4)
                    {
                        oZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.IntensifiedHeatingAccrodingToPhysicalRequirements;
                        oZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.IntensifiedHeatingAccrodingToPhysicalRequirements;
                    }
                    else
                    {
                        oZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.MeintainRoomTemperature;
                        oZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.MeintainRoomTemperature;
                    }
                }
                else
                {
                    // Residential zones are matched by exact profile ID. Any other profile ID
                    // leaves in place the zone's own modes copied above.
                    if (oZone.BoundaryCondition.strUserProfileID == "w01_ResidentialBuilding_EFH")
                    {
                        oZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.IntensifiedHeatingAccrodingToPhysicalRequirements;
                        oZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.IntensifiedHeatingAccrodingToPhysicalRequirements;
                    }
                    if (oZone.BoundaryCondition.strUserProfileID == "w02_ResidentialBuilding_MFH")
                    {
                        oZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.MeintainRoomTemperature;
                        oZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = OperationModeHeatingDuringNonOperatingTimes.MeintainRoomTemperature;
                    }
                }

                // The reference building's air tightness is forced to Category_I. The exception is
                // a zone flagged as an extension, in a building flagged for extensions, when
                // bUseAirTightnesOfBuildingForReferenceBuildingOfExtension is set; that zone keeps
                // its own category. Outside the reference building, _bContinue has no effect.
                _bContinue = true;
                
                if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 &&
                    oZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5)
                {
                    _bContinue = !pBuilding.InputEnEV.bUseAirTightnesOfBuildingForReferenceBuildingOfExtension;
                }

                if (pBuilding.IsReferenceBuilding & _bContinue)
                {
                    oZone.ZoneVentilation.enumAirTightness = (short)AirTightness.Category_I;
                }
                
                // GetValuesFromUserProfile runs after geometry and heating modes are set, and
                // DeterminePartialHeating runs last for each zone.
                GetValuesFromUserProfile(pBuilding, oZone);
                DeterminePartialHeating(pBuilding, oZone);
            }
        }

        /// <summary>
        /// In GEG wird nur der gesamte Primärenergiefaktor verwendet.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void GetTypeOfPrimaryEnergy(DIN18599Building pBuilding)
        {
            // No input is read; every building gets Total.
            pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor = TypeOfPrimaryEnergyFactor.Total;
        }

        /// <summary>
        /// Hier werden die Windkoeffizienten und die Luftdichtigkeit der Zone ermittelt.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal void DetermineWindCoefficientsAndAirTightness(DIN18599Building pBuilding, P0Zone pZone)
        {
            // The two steps write different result fields (wind values and fn_50), so neither
            // depends on the other's output.
            this.DetermineWindCoefficients(pBuilding, pZone);
            this.DetermineAirTightness(pBuilding, pZone);
        }
        
        /// <summary>
        /// Hier wird die Luftdichtigkeit (n50-Wert) der Zone ermittelt.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void DetermineAirTightness(DIN18599Building pBuilding, P0Zone pZone)
        {
            // A Measured category takes the zone's design n50 as is. Any other category is looked
            // up from the method parameters by category and by whether the zone is ventilated.
            if (pZone.ZoneVentilation.enumAirTightness == (short)AirTightness.Measured)
            {
                pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
            }
            else
            {
                pZone.ResultsParameterZone.fn_50 = this.theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness,
                                                                                                                pZone.ResultsParameterZone.IsVentilated);
            }

            // Values below 0.0001, including negative entries such as -1, are clamped to 0, so
            // later steps never see a negative fn_50.
            if (pZone.ResultsParameterZone.fn_50 < 0.0001f)
            {
                pZone.ResultsParameterZone.fn_50 = 0f;
            }
        }

        /// <summary>
        /// Derives the demand-controlled external air flow of a non-residential zone from the
        /// profile base flow fV_dot_a_Geb, the plain air flow fVdot_a and the factors fF_RLT and
        /// fC_RLT. The zone must have a user profile, because the profile is read before any check.
        /// When the profile allows design values, the zone's design inputs are used instead and are
        /// checked. Any failed check returns 0, with one error listing every failing name.
        /// </summary>
        protected internal override float GetExternalAirFlowNonResidential_VdotDC(DIN18599Building pBuild, P0Zone pZone, float fVdot_a)
        {
            string _strError = "";
            bool _bSetFRLT = false;
            bool _bSetFC = false;
            bool _bSetVdotAGeb = false;
            // _fVdotAGeb starts as the profile's base flow and is replaced only by the design
            // value in the sensor cases below.
            float _fVdotAGeb = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
            // With the defaults of 1 and 0, the final formula reduces to fVdot_a. That is what the
            // constant, manual and time-control classes return, since their cases change nothing.
            float _fFRLT = 1f;
            float _fFC = 0f;
            float _fRet = 0f;

            switch (pZone.ZoneVentilation.enSensorClassDemandControlledVentilation)
            {
                // Occupancy control uses only the reduction factor fF_RLT. fC stays 0, so the
                // second term of the final formula drops out.
                case SensorCategoryDemandControlIndoorAirQuality.IDA_C4_OccupancyControl:
                    _fFRLT = pZone.BoundaryCondition.UserProfile.fF_RLT;
                    if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation ==
                                                                    (short)PossibleModeDemandControlledVentilation.Applicable_DesignValues)
                    {
                        _bSetFRLT = true;
                        _bSetVdotAGeb = true;
                        _fVdotAGeb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
                        _fFRLT = pZone.ZoneVentilation.fF_RLT_design;
                    }
                    break;

                // Demand control by headcount or gas sensors uses both factors, so a design-value
                // profile has all three design inputs checked.
                case SensorCategoryDemandControlIndoorAirQuality.IDA_C5_DemandControl_NumberOfPeople:
                case SensorCategoryDemandControlIndoorAirQuality.IDA_C6_Demand_ControlGasSensors:
                    _fFRLT = pZone.BoundaryCondition.UserProfile.fF_RLT;
                    _fFC = pZone.BoundaryCondition.UserProfile.fC_RLT;
                    if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation ==
                                                                    (short)PossibleModeDemandControlledVentilation.Applicable_DesignValues)
                    {
                        _bSetFC = true;
                        _bSetFRLT = true;
                        _bSetVdotAGeb = true;
                        _fVdotAGeb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
                        _fFRLT = pZone.ZoneVentilation.fF_RLT_design;
                        _fFC = pZone.ZoneVentilation.fC_RLT_design;
                    }
                    break;

                case SensorCategoryDemandControlIndoorAirQuality.IDA_C1_Constant:
                    break;

                case SensorCategoryDemandControlIndoorAirQuality.IDA_C2_ManualControl:
                    break;

                case SensorCategoryDemandControlIndoorAirQuality.IDA_C3_TimeControl:
                    break;
            }

            // Checks apply only to values taken from design input; profile values pass unchecked.
            // An fF_RLT above 0.999 is rounded to 1, so a design entry of 1.2 counts as 1.
            if (_bSetFC && _fFC < 0.0001f)
            {
                _strError = "fC_RLT_design,";
                _fFC = 0f;
            }

            if (_bSetFRLT)
            {
                if (_fFRLT > 0.999f)
                {
                    _fFRLT = 1f;
                }
                if (_fFRLT < 0.0001f)
                {
                    _strError += "fF_RLT_design,";
                    _fFC = 0f;
                }
            }

            // A design base flow below 0.0001 is reported like the factors and leads to the 0
            // return below.
            if (_bSetVdotAGeb && _fVdotAGeb < 0.0001f)
            {
                _strError += "fV_dot_a_Geb_design,";
            }

            // Every failed check appends a name longer than two characters, so a single failure is
            // enough to return 0 without evaluating the formula.
            if (_strError.Length > 2)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                  this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, 
                                                                      pZone.strObjectID, 
                                                                      pZone.strName, 
                                                                      (short)DIN18599DataModel.DINEventReferences.ErrorReferences.DIN18599Building, 
                                                                      "P10_DataModel_Error_0003", // Der angegebene Wert {0}> muss größer 0 sein.
                                                                      _strError,
                                                                      true);
                }
                return 0f;
            }

            // Worked example: base flow 0.5, fVdot_a 4, fF_RLT 0.6 and fC 0.2 give (0.5 + 3.5 ×
            // 0.6) × 0.8 + 0.5 × 0.2 = 2.08 + 0.1 = 2.18. With a profile fF_RLT of 0 and the same
            // fC, the result is 0.5 × 0.8 + 0.1 = 0.5. Results below 0.0001 become 0.
            _fRet = (_fVdotAGeb + (fVdot_a - _fVdotAGeb) * _fFRLT) * (1f - _fFC) + (_fVdotAGeb * _fFC);
            if (_fRet < 0.0001f)
            {
                _fRet = 0f;
            }

            return _fRet;

        }

        protected internal override float GetExternalAirFlowNonResidential_VdotA(P10BoundaryCondition pBC,
                                                                                 DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            // The boundary condition is not consulted; the profile's fV_dot_a is returned
            // unchanged.
            return pUP.fV_dot_a;
        }

        /// <summary>
        /// Methode zur Ermittlung der Energiebezugsfläche.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void DetermineEnergyReferenceArea(DIN18599Building pBuilding, bool bCalculate)
        {
            P0Geometry _oBGeom = pBuilding.BuildingGeometry;
            foreach (P0Zone _oZone in pBuilding.Zones.Values)
            {

                if (_oZone.ResultsParameterZone.IsHeated)
                {
                    if (bCalculate)
                    {
                        if (_oZone.BoundaryCondition.UserProfile.bIsNonResidential)
                        {
                        }
                        else
                        {
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Ermittelt die Normgeometrie-Werte für die Zone.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        /// <param name="bReturnCheck">false wenn wichtige Werte nicht vorhanden sind</param>
        /// <returns></returns>
        protected internal bool DetermineNormGeometryValues(DIN18599Building pBuilding, P0Zone pZone, bool bReturnCheck)
        {
            // Validates the zone geometry, then derives the volume, areas and fA_N used by later
            // steps. These values are written into ResultsParameterZone even when validation
            // fails. _strError starts with a header and gains one name per missing value, so a
            // single message lists every gap.
            bool _bRet = true;
            string _strError = "Folgende Elemente wurden nicht definiert: ";

            // Each check uses 0.0001 as its lower bound, so both 0 and negative entries count as
            // missing.
            if (pZone.Geometry.fA_NGF < 0.0001f)
            {
                _strError = _strError + "A_NGF, ";
                _bRet = false;
            }

            // Non-residential zones require fV_design. Residential zones need either fV_design or
            // fV_e, since their volume can be derived from fV_e further down.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                if (pZone.Geometry.fV_design < 0.0001f)
                {
                    _strError = _strError + "fV_design, ";
                    _bRet = false;
                }
            }
            else
            {
                if ((pZone.Geometry.fV_design < 0.0001f) &
                    (pZone.Geometry.fV_e < 0.0001f))
                {
                    _strError = _strError + "V oder V_e, ";
                    _bRet = false;
                }
            }

            // Every zone needs fh_G and at least one floor in sn_G, so a zone with sn_G 0 is
            // reported even when all its areas are set.
            if (pZone.Geometry.fh_G < 0.0001f)
            {
                _strError = _strError + "h_G, ";
                _bRet = false;
            }
            if (pZone.Geometry.sn_G < 1)
            {
                _strError = _strError + "n_G, ";
                _bRet = false;
            }

            // One error covers all gaps together. It is raised only when at least one value is
            // missing and an event sink exists, and bReturnCheck is passed through as its last
            // argument.
            if ((_bRet == false) && (this.theAdditionalInterfaces.theEvents != null))
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, 
                                                                    pZone.strObjectID, 
                                                                    pZone.strName, 
                                                                    (short)DIN18599P1Calculator.DIN18599EnumsError.DefaultValueUsed, 
                                                                    "P0_DataModel_Warning_0013", // Einige wichtige Gebäudeattribute sind nicht definiert (denen wurde der 
                                                                    // Standardwert -1 zugewiesen): {0}
                                                                    _strError, 
                                                                    bReturnCheck);
            }

            // Non-residential zones copy the design volume and the areas as entered; no derivation
            // from fV_e happens for them.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
                pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
                pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
            }
            else
            {
                // 5.3.4 Normgeometrie
                if (pZone.Geometry.fV_design < 0.0001f)
                {
                    short _sn_G = pZone.Geometry.sn_G;

                    // Without a design volume, the residential volume comes from fV_e. With fV_e
                    // 1000, a zone of up to 3 floors gets 760 and a zone of 4 or more floors gets
                    // 800.
                    if (_sn_G <= 3)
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

                // A height of 0.1 or less is treated as unset and 2.8 is used instead. That value
                // lies inside the 2.5 to 3 band and so selects the 0.32 factor below.
                float _h_G = 2.8f;
                if (pZone.Geometry.fh_G > 0.1f)
                {
                    _h_G = pZone.Geometry.fh_G;
                }

                // fA_N is written to both ResultsEnEV13 and ResultsParameterZone. Outside the band
                // the factor follows the height: h_G 3.5 gives 1/3.5 − 0.04 ≈ 0.2457, so fV_e 1000
                // yields about 245.7. Inside the band, fV_e 1000 yields 320, and heights of
                // exactly 2.5 or 3 also fall in the band.
                if ((_h_G < 2.5) || (_h_G > 3))
                {
                    pZone.ResultsEnEV13.fA_N = pZone.ResultsParameterZone.fA_N = (1f / _h_G - 0.04f) * pZone.Geometry.fV_e;
                }
                else
                {
                    pZone.ResultsEnEV13.fA_N = pZone.ResultsParameterZone.fA_N = 0.32f * pZone.Geometry.fV_e;
                }

                // Fläche für Trinkwarmwasser
                if (pZone.Geometry.fAGF_WE_m_design > 0.01f)
                {
                    pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.Geometry.fAGF_WE_m_design;
                }
                else
                {
                    // Without a design value above 0.01, the area per dwelling unit is fA_NGF
                    // divided by sn_we, so 300 over 4 units gives 75. A result below 0.1 falls
                    // back to fA_Wfl × 1.1 per unit. A zone with no unit count uses its whole
                    // fA_NGF.
                    if (pZone.Geometry.sn_we > 0)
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
                }

                // Warns when fA_NGF is above 1 and CompareFloats3 reports true for fA_NGF against
                // fA_Wfl. Zones with fA_NGF of 1 or less are never warned here.
                if (((pZone.ResultsParameterZone.fA_NGF > 1f) &&
                  (DIN18599DataModel.DIN18599Utilities.Utilities.CompareFloats3(pZone.ResultsParameterZone.fA_NGF, pZone.ResultsParameterZone.fA_Wfl) == true)) &&
                  (this.theAdditionalInterfaces.theEvents != null))
                {
                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, 
                                                                          pZone.strObjectID, 
                                                                          pZone.strName, 
                                                                          (short)DIN18599DataModel.DINEventReferences.WarningReferences.DataModel, 
                                                                          "P1_Calculator_Warning_0008");
                }
            }

            // GetReferenceArea runs after the volume and areas are stored.
            // DetermineHallHeatingRadiationHeating relies on bIsNonResidentialZone, which the
            // caller sets before this method.
            this.GetReferenceArea(pZone);

            this.DetermineHallHeatingRadiationHeating(pBuilding, pZone);

            return _bRet;
        }

        /// <summary>
        /// Hier wird der netto Energiebedarf für Trinkwasser ermittelt.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void DetermineNetEnergyForDHWForRefBuilding(DIN18599Building pBuilding)
        {
            // Runs in two passes: every non-skipped zone gets its operating days before any zone's
            // hot-water demand is computed. The order matters because DetermineNetEnergyForDHW
            // spreads demand defined in another zone over that zone's d_nutz, which a single
            // combined loop could read before it is filled. Zones flagged
            // bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 are left out of both
            // passes.
            foreach (P0Zone _oZone in pBuilding.Zones.Values)
            {
                if (!_oZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                {
                    this.DetermineOperatingDays(pBuilding, _oZone);
                }
            }
            foreach (P0Zone _oZone in pBuilding.Zones.Values)
            {
                if (!_oZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                {
                    this.DetermineNetEnergyForDHW(pBuilding, _oZone);
                }
            }
        }

        /// <summary>
        /// Hier werden die Daten aus dem ausgewählten UserProfile ausgelegen.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal override void GetValuesFromUserProfile(DIN18599Building pBuilding, P0Zone pZone)
        {
            // With no profile, a conditioned zone raises an error, while an unconditioned zone is
            // marked neither heated nor cooled. With a profile, the residential flag is refreshed
            // from it.
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName,
                            (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
                    }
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

            // Which zones get operating days here depends on two flags. In an extension building,
            // the reference building handles only zones flagged to skip, and a real building
            // handles all zones. Without the extension flag, only a real building handles them
            // here. In an extension reference building, the skipped zones are covered here and the
            // rest by DetermineNetEnergyForDHWForRefBuilding, so between them each zone is handled
            // once.
            if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
            {
                if (pBuilding.IsReferenceBuilding)
                {
                    if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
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
                if (!pBuilding.IsReferenceBuilding)
                {
                    this.DetermineOperatingDays(pBuilding, pZone);
                }
            }

            this.DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);
            // DetermineInternalLoadsAndExternalAirFlow muss aufgerufen werden, bevor DetermineAutomationValues aufgerufen wird
            this.DetermineAutomationValues(pBuilding, pZone);
        }
        
        protected internal override void GetDHWDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Uses the same flag pattern as the operating-day calls in GetValuesFromUserProfile,
            // applied to hot-water demand. An extension reference building computes demand here
            // only for skipped zones and a real building for all zones. A reference building
            // without extensions computes none here, leaving that to
            // DetermineNetEnergyForDHWForRefBuilding.
            if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
            {
                if (pBuilding.IsReferenceBuilding)
                {
                    if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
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
                if (!pBuilding.IsReferenceBuilding)
                {
                    this.DetermineNetEnergyForDHW(pBuilding, pZone);
                }
            }
        }

        /// <summary>
        /// Ermittelt Standard-Arbeitstage Werte.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal override void DetermineOperatingDays(DIN18599Building pBuilding, P0Zone pZone)
        {
            //--- keine Nutzung wird keine Behaglichkeitstemperatur vorgeschrieben
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && (pZone.BoundaryCondition.UserProfile == null))
            {
                // Returns only for an unconditioned zone that also has no profile, leaving its day
                // arrays and daily times untouched.
                return;
            }

            float _d_TagMonat;
            float _d_nutz;
            float _d_we;
            float _a_we;
            float _fNutzungstage;
            P10BoundaryCondition _oBC = pZone.BoundaryCondition;
            
            // The building's main-use profile replaces the zone's profile when the zone asks for
            // it and the building has one. The same test is repeated for the daily times below, so
            // day counts and times come from the same profile.
            if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding &&
                    (pBuilding.ResultsParameterBuilding.MainUseUserProfile != null))
            {
                _fNutzungstage = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a / 365.0f;
            }
            else
            {
                _fNutzungstage = _oBC.UserProfile.fd_nutz_a / 365.0f;

            }

            // Usage days per year become a share of the year. With fd_nutz_a 250, the share is
            // 250/365 ≈ 0.685 and the non-usage days per week are (1 − 0.685) × 7 ≈ 2.21. A 31-day
            // month then gets d_nutz ≈ 21.2 and d_we ≈ 9.8, and the weekly figure is the same in
            // all 12 months.
            float d_TagWoche = (1f - _fNutzungstage) * 7;  //--- nach GEG immer Tage je Woche
            pZone.bHasNonOperatingTimes = false;
            for (short k = 0; k < 12; k++)
            {
                // Days per month come from GetDaysPerMonth, indexed by k from 0 to 11.
                _d_TagMonat = Utilities.GetDaysPerMonth()[k];
                _d_nutz = _fNutzungstage * _d_TagMonat;
                _d_we = _d_TagMonat - _d_nutz;
                pZone.ResultsParameterZone.d_nutz[k] = _d_nutz;
                pZone.ResultsParameterZone.d_we[k] = _d_we;
                pZone.ResultsParameterZone.a_we[k] = d_TagWoche;
                    
                // bHasNonOperatingTimes starts false and turns true as soon as one month has
                // non-usage days. With fd_nutz_a 365, d_we is 0 in every month and the flag stays
                // false.
                if (_d_we > 0)
                {
                    pZone.bHasNonOperatingTimes = true;
                }
            }

            if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding &&
                    (pBuilding.ResultsParameterBuilding.MainUseUserProfile != null))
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
                pZone.ResultsParameterZone.ft_h_op_d = _oBC.UserProfile.ft_h_op_d;
                pZone.ResultsParameterZone.ft_day = _oBC.UserProfile.ft_day;
                pZone.ResultsParameterZone.ft_night = _oBC.UserProfile.ft_night;
                pZone.ResultsParameterZone.fd_nutz_a = _oBC.UserProfile.fd_nutz_a;
                pZone.ResultsParameterZone.fd_op_a = _oBC.UserProfile.fd_op_a;
                pZone.ResultsParameterZone.ft_nutz_d = _oBC.UserProfile.ft_nutz_d;
                pZone.ResultsParameterZone.ft_v_op_d = _oBC.UserProfile.ft_v_op_d;
                pZone.ResultsParameterZone.fBegin_v_op_d = _oBC.UserProfile.fBegin_v_op_d;
                pZone.ResultsParameterZone.fEnd_v_op_d = _oBC.UserProfile.fEnd_v_op_d;
            }
        }

/// <summary>
/// Bestimmt die Leistungsabsenkungen.
/// </summary>
/// <param name="pBuild"></param>
/// <param name="pZone"></param>
		protected internal override void DetermineAutomationValues(DIN18599Building pBuild, P0Zone pZone)
		{
			// Without a profile nothing is written, because both lookup tables are read from the
			// profile.
			if (pZone.BoundaryCondition.UserProfile == null)
			{
				return;
			}

			// Heated non-residential zones index the profile's DeltaTheta_EMS and f_adapt tables
			// by the zone's own heating automation class. That class is copied into the results
			// first, so the stored class matches the index used. Non-residential zones that are
			// not heated get no values here.
			if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				if (pZone.ResultsParameterZone.IsHeated)
				{
					pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating = pZone.AutomationClassForZone.enumAutomationClassHeating;
					pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(int)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];
					pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(int)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];
					// For a class whose numeric value is above ClassB, with adaptive setback, the
					// table value of ff_adapt is replaced: 1.35 when reheating is linked to the
					// return temperature, otherwise 1.20.
					if ((pZone.ResultsParameterZone.bIsNonResidentialZone) &&
						(pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating > (short)AutomationClass.ClassB) &&
						(pZone.bHasAdaptiveTemperatureSetback == true))
					{
						if (pZone.bHasReheatingInformationLinkToReturnTemperature)
						{
							pZone.ResultsParameterZone.ff_adapt = 1.35f;
						}
						else
						{
							pZone.ResultsParameterZone.ff_adapt = 1.20f;
						}
					}
				}
			}
			else
			{
				//--- Selbst EnEV nutzt hier die Abgesenkt-Werte für Bürogebäude
				pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(int)AutomationClass.ClassC];
				// Residential zones ignore their own automation class and read the ClassC entries
				// of both tables.
				pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(int)AutomationClass.ClassC];
			}
		}

        /// <summary>
        /// Diese Methode gibt interne Wärmegewinne für Personen zurück.
        /// </summary>
        /// <param name="pBC">Randbedingung der Zone</param>
        /// <param name="pUP">ausgewähltes Userprofil</param>
        /// <returns>interne Wärmegewinne für Personen</returns>
        protected internal override float GetInternalGainsForPersons(P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            // The boundary condition is not consulted; the profile's person gains are returned
            // unchanged.
            return pUP.fq_I_p;
        }

        /// <summary>
        /// Diese Methode gibt interne Wärmegewinne zurück. 
        /// Bei Wohngebäuden können interne Wärmegewinne Beleuchtung ausgeschaltet werden.
        /// </summary>
        /// <param name="pBC">Randbedingung der Zone</param>
        /// <param name="pUP">ausgewähltes Userprofil</param>
        /// <returns>interne Wärmegewinne</returns>
        protected internal override float GetInternalGainsForFacilities(P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            // Facility gains are 0 only for a residential profile that sets
            // bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse.
            // Otherwise the alternative value is returned when the boundary condition asks for it
            // and CompareFloats3 does not match it with -1. An alternative left at -1 therefore
            // falls back to fq_I_fac.
            if ((pUP.bIsNonResidential) || (pUP.bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse == false))
            {
                if (pBC.bUseAlternativeValueForInternalGainsDueToFacilities && (DIN18599DataModel.DIN18599Utilities.Utilities.CompareFloats3(pUP.fq_I_fac_Alternative, -1) == false))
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
                return 0;
            }

        }

        /// <summary>
        /// Bestimmung des Nutzenergiebedarfs von Trinkwarmwasser unter Berücksichtigung, ob kompakte Einheiten genutzt werden.
        /// </summary>
        /// <param name="pBuild">Gebäude Klasseninstanz</param>
        /// <param name="pZone">Zone Klasseninstanz</param>
        protected internal override void DetermineNetEnergyForDHW(DIN18599Building pBuild, P0Zone pZone)
        {
            //--- keine Nutzung wird keine Behaglichkeitstemperatur vorgeschrieben
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                return;
            }

            // Computes the zone's daily hot-water demand fQ_w_b_d, its monthly values in fQ_w_b,
            // sn_sp and HasDHWDemand. Monthly values are the daily demand times each month's usage
            // days, so d_nutz must be filled for this zone and for every zone it takes demand
            // from. The correction factor stays 1 unless a correction branch below sets it.
            float fTW = 0;
            float _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1;
            P0MonthlyValue _oResult = pZone.ResultsParameterZone.fQ_w_b;
            
            DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters _enCorrectionDHW;

            // The simplified non-residential path ignores the zone's own demand entries and
            // derives one daily value from the building type code. The daily and monthly values
            // are zeroed first, so the result replaces rather than adds to earlier values.
            if (pBuild.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied)
            {
                pZone.ResultsParameterZone.fQ_w_b_d = 0;
                
                for (short k = 0; k < 12; k++)
                {
                    _oResult[k] = 0f;
                }

                // Codes 2, 6 and 7 scale with seats, so 40 seats give 1.5 × 40 = 60. Code 3 counts
                // only with showers and code 4 always, both by net floor area: an area of 200
                // gives 13 or 50. Any other code leaves fTW at 0, and the zone ends with no
                // hot-water demand.
                short oBuildingTypeCodeAccordingEn15232 = pBuild.InputEnEV.enumBuildingTypesForSimplifiedCalculation;
                switch (oBuildingTypeCodeAccordingEn15232)
                {
                    case 2:
                    case 6:
                    case 7:
                        fTW = (float)1.5 * pBuild.InputEnEV.iNumberOfSeatsForOfficeBuildingsWithRestaurant;
                        break;

                    case 3:
                        if (pBuild.InputEnEV.bSchoolBuildingWithShowers)
                        {
                            // Q_W,subj,c,d = 0,065 * A_NGF

                            fTW = 0.065f * pZone.ResultsParameterZone.fA_NGF;
                        }
                        break;

                    case 4:
                        // Q_W,subj,d = 0,25 * A_NGF

                        fTW = 0.25f * pZone.ResultsParameterZone.fA_NGF;
                        break;
                }

                // Zone muss nichts eintragen, da in Kernel-Methode WriteDHWInputEnergyInZoneAndDistributionSystems wird auch 
                // oZone.ResultsParameterZone.fQ_w_b_d benutzt, um DHW-Energie in die Zonen einzutragen
                pZone.ResultsParameterZone.sn_sp = 1;

                // Because the daily value was zeroed above, adding leaves fQ_w_b_d equal to fTW.
                // Each month then gets fTW × d_nutz, for example 50 × 21 = 1050.
                pZone.ResultsParameterZone.fQ_w_b_d += fTW;
                for (short k = 0; k < 12; k++)
                {
                    _oResult[k] += fTW * pZone.ResultsParameterZone.d_nutz[k];
                }

                _oResult.AddUp();

                // HasDHWDemand is taken from fValue after AddUp.
                pZone.ResultsParameterZone.HasDHWDemand = (_oResult.fValue > 0);
            }
            else
            {
                // Outside the simplified path, sn_sp starts at 0 and is raised to the largest
                // sn_sp among the approximate demands used, so a zone with only external demands
                // keeps 0.
                pZone.ResultsParameterZone.sn_sp = 0;

                if (pZone.BoundaryCondition.UserProfile.bIsNonResidential)
                {
                    // Non-residential zones take their correction factor from
                    // enCorrectionDHWDemandForResidentialBuildings: automatic tapping regulation
                    // scales demand by 0.98, hydraulic control by 1.05 and anything else by 1.
                    // This factor applies to the zone's own entries; entries from other zones set
                    // their own factor further down.
                    _enCorrectionDHW = pZone.BoundaryCondition.enCorrectionDHWDemandForResidentialBuildings;
                    switch (_enCorrectionDHW)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                            _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 0.98f;
                            break;

                        case DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                            _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1.05f;
                            break;
                        default:
                            _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1;
                            break;
                    }

                    // The daily sum is reset before entries are added. If the zone has no
                    // own-demand list, or both lists are empty, the method returns here without
                    // AddUp and without setting HasDHWDemand.
                    pZone.ResultsParameterZone.fQ_w_b_d = 0f;
                    if (pZone.BoundaryCondition.alDHWDemand == null)
                    {
                        return;
                    }
                    if ((pZone.BoundaryCondition.alDHWDemand.Count == 0) && (pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0))
                    {
                        return;
                    }

                    // An entry is counted when it names no covering zone or names this zone; an
                    // entry covered by a different zone is skipped.
                    foreach (P10DHWDemand _oDHW in pZone.BoundaryCondition.alDHWDemand)
                    {
                        // EnEV und GEG nur für andere Zonen berücksichtigt
                        if ((_oDHW.strZoneIDWhereDemandIsCovered != "") &&
                            (_oDHW.strZoneIDWhereDemandIsCovered.Equals(pZone.strObjectID) == false))
                        {
                            continue;
                        }

                        // An external demand above 0.00001 is taken directly, scaled by the
                        // correction factor. Only entries without one fall back to the approximate
                        // demand.
                        if (_oDHW.fExternalDHWDemand > 0.00001f)
                        {
                            fTW = _oDHW.fExternalDHWDemand * _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters;
                            pZone.ResultsParameterZone.fQ_w_b_d += fTW;
                            for (short k = 0; k < 12; k++)
                            {
                                _oResult[k] += fTW * pZone.ResultsParameterZone.d_nutz[k];
                            }
                        }
                        else
                        {
                            // A missing approximate demand raises a warning, and the entry adds
                            // nothing.
                            if (_oDHW.ApproxDHWDemand == null)
                            {
                                if (this.theAdditionalInterfaces.theEvents != null)
                                {
                                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, _oDHW.strObjectID, _oDHW.strName, 
                                        (Int16)SOLRETEC18599Navigator.e_ModuleState.MethodParameters, "MethodParameters_Error_0005", _oDHW.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
                                }
                            }
                            else
                            {
                                // sn_sp keeps the largest value seen across entries, so entries
                                // with 1 and 2 leave 2.
                                if (pZone.ResultsParameterZone.sn_sp < _oDHW.ApproxDHWDemand.sn_sp)
                                {
                                    pZone.ResultsParameterZone.sn_sp = _oDHW.ApproxDHWDemand.sn_sp;
                                }

                                // Area-based entries multiply the per-area value by the entry's
                                // reference area, or by the zone's fA_B when none is given, and by
                                // 0.001. A value of 20 over an area of 500 gives 10, and with
                                // factor 0.98 the daily addition is 9.8.
                                if ((_oDHW.enBasedOn == DHWDemandBasedOn.Area) ||
                                        (_oDHW.enBasedOn == DHWDemandBasedOn.Use_Area))
                                {
                                    if (_oDHW.fReferenceArea > 0.0001f)
                                    {
                                        fTW = _oDHW.ApproxDHWDemand.fValueBasedOnArea * _oDHW.fReferenceArea * (float)0.001;
                                    }
                                    else
                                    {
                                        fTW = _oDHW.ApproxDHWDemand.fValueBasedOnArea * pZone.ResultsParameterZone.fA_B * (float)0.001;
                                    }
                                }
                                else
                                {
                                    // If the multiplier is missing, an error is raised, and fTW
                                    // is 0, so nothing is added.
                                    fTW = 0f;
                                    // Use-based entries multiply the per-use value by the
                                    // multiplier, so 40 with multiplier 3 gives 120.
                                    if (_oDHW.fMultiplier > 0.0001f)
                                    {
                                        fTW = _oDHW.ApproxDHWDemand.fValueBasedOnUse * _oDHW.fMultiplier;
                                    }
                                    else if (this.theAdditionalInterfaces.theEvents != null)
                                    {
                                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                            (Int16)SOLRETEC18599error_navigator_codes.E_input, "P1_Calculator_Error_0004", _oDHW.strObjectID, true);
                                    }
                                }
                                // The correction applies to either basis before the value joins
                                // the daily sum and is spread over this zone's d_nutz.
                                fTW *= _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters;

                                pZone.ResultsParameterZone.fQ_w_b_d += fTW;
                                for (short k = 0; k < 12; k++)
                                {
                                    _oResult[k] += fTW * pZone.ResultsParameterZone.d_nutz[k];
                                }
                            }
                        }
                    }

                    // Demands defined in another zone are found by that zone's ID and the demand
                    // ID. An unknown zone ID is skipped without a message, while an unknown demand
                    // ID raises an error.
                    foreach (P10DHWDemandDefinedInAnotherZone _oDHW in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
                    {
                        if (pBuild.Zones.ContainsKey(_oDHW.strZoneIDWhereDemandIsDefined))
                        {
                            // Zone finden, wo die Energie definiert ist
                            P0Zone _oDHWZone = pBuild.GetZone(_oDHW.strZoneIDWhereDemandIsDefined);
                            P10DHWDemand _oDHWZoneArt = _oDHWZone.BoundaryCondition.GetDHWDemand(_oDHW.strDHWDemandID);
                            
                            if (_oDHWZoneArt == null)
                            {
                                if (this.theAdditionalInterfaces.theEvents != null)
                                {
                                    this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                        (Int16)SOLRETEC18599error_navigator_codes.E_input, "P1_Calculator_Error_0005", _oDHW.strDHWDemandID, true);
                                }
                            }
                            else
                            {
                                // Each entry from another zone sets the correction factor from its
                                // own enCorrectionDHWDemand. The variable is shared, but the
                                // own-zone loop has already finished, so this overwrite does not
                                // affect it.
                                _enCorrectionDHW = _oDHWZoneArt.enCorrectionDHWDemand;
                                switch (_enCorrectionDHW)
                                {
                                    case DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                                        _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 0.98f;
                                        break;

                                    case DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                                        _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1.05f;
                                        break;
                                    default:
                                        _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1;
                                        break;
                                }

                                if (_oDHWZoneArt.fExternalDHWDemand > 0.0001f)
                                {
                                    fTW = _oDHWZoneArt.fExternalDHWDemand * _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters;
                                    pZone.ResultsParameterZone.fQ_w_b_d += fTW;
                                    for (short k = 0; k < 12; k++)
                                    {
                                        // The monthly spread uses the defining zone's d_nutz, not
                                        // this zone's, which is why that zone's operating days
                                        // must be set first. The daily value still adds to this
                                        // zone's fQ_w_b_d.
                                        _oResult[k] += fTW * _oDHWZone.ResultsParameterZone.d_nutz[k];
                                    }
                                }
                                else
                                {
                                    if (_oDHWZoneArt.ApproxDHWDemand == null)
                                    {
                                        if (this.theAdditionalInterfaces.theEvents != null)
                                        {
                                            this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, _oDHWZoneArt.strObjectID, _oDHWZoneArt.strName,
                                               (Int16)SOLRETEC18599Navigator.e_ModuleState.MethodParameters, "MethodParameters_Error_0005", _oDHWZoneArt.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
                                        }
                                    }
                                    else
                                    {
                                        if (pZone.ResultsParameterZone.sn_sp < _oDHWZoneArt.ApproxDHWDemand.sn_sp)
                                        {
                                            pZone.ResultsParameterZone.sn_sp = _oDHWZoneArt.ApproxDHWDemand.sn_sp;
                                        }

                                        if ((_oDHWZoneArt.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area) ||
                                            (_oDHWZoneArt.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area))
                                        {
                                            if (_oDHWZoneArt.fReferenceArea > 0.0001f)
                                            {
                                                fTW = _oDHWZoneArt.ApproxDHWDemand.fValueBasedOnArea * _oDHWZoneArt.fReferenceArea * (float)0.001;
                                            }
                                            else
                                            {
                                                // Without a reference area, the defining zone's
                                                // fA_NGF is used as the area.
                                                fTW = _oDHWZoneArt.ApproxDHWDemand.fValueBasedOnArea * _oDHWZone.ResultsParameterZone.fA_NGF * (float)0.001;
                                            }
                                        }
                                        else
                                        {
                                            fTW = 0f;
                                            if (_oDHWZoneArt.fMultiplier > 0.0001f)
                                            {
                                                fTW = _oDHWZoneArt.ApproxDHWDemand.fValueBasedOnUse * _oDHWZoneArt.fMultiplier;
                                            }
                                            else if (this.theAdditionalInterfaces.theEvents != null)
                                            {
                                                this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                                                    (Int16)SOLRETEC18599error_navigator_codes.E_input, "P1_Calculator_Error_0004", _oDHWZoneArt.strObjectID, true);
                                            }
                                        }
                                        // As for own entries, the correction scales the value
                                        // before it is added to the daily sum and the months.
                                        fTW *= _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters;

                                        pZone.ResultsParameterZone.fQ_w_b_d += fTW;
                                        for (short k = 0; k < 12; k++)
                                        {
                                            _oResult[k] += fTW * _oDHWZone.ResultsParameterZone.d_nutz[k];
                                        }
                                    }
                                }
                            }
                        }
                    }

                }
                else
                {
                    // Residential zones use the same factors (0.98, 1.05 or 1), chosen from the
                    // zone's own boundary condition.
                    switch (pZone.BoundaryCondition.enCorrectionDHWDemandForResidentialBuildings)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                            _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 0.98f;
                            break;

                        case DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                            _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1.05f;
                            break;
                        default:
                            _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters = 1;
                            break;
                    }

                    // Unconditioned residential zones get no demand; their fQ_w_b_d and monthly
                    // values are left as they are.
                    if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    {
                        // The yearly demand per area falls with dwelling size and has a floor.
                        // fA_NGF_WE_m 75 gives 16.5 − 3.75 = 12.75, while any size above 160
                        // reaches the floor of 8.5, since 16.5 − 160 × 0.05 = 8.5.
                        fTW = (float)16.5 - pZone.ResultsParameterZone.fA_NGF_WE_m * 0.05f;
                        if (fTW < 8.5)
                        {
                            fTW = (float)8.5;
                        }

                        // The yearly per-area value becomes a daily zone value: 12.75 / 365 × 300
                        // ≈ 10.48, which is then scaled by the correction factor.
                        fTW = fTW / 365 * pZone.ResultsParameterZone.fA_NGF;
                        if (fTW < 0.0001f)
                        {
                            fTW = 0;
                        }
                        fTW *= _fFactorDueToTappingTemperatureOrHydraulicallyControlledWaterHeaters;

                        // fQ_w_b_d is assigned rather than added, since residential zones take
                        // demand from no other source here.
                        pZone.ResultsParameterZone.fQ_w_b_d = fTW;

                        for (short k = 0; k < 12; k++)
                        {
                            _oResult[k] += fTW * pZone.ResultsParameterZone.d_nutz[k];
                        }
                    }
                }

                // Both non-simplified branches end here, and HasDHWDemand follows fValue after
                // AddUp.
                _oResult.AddUp();

                pZone.ResultsParameterZone.HasDHWDemand = (_oResult.fValue > 0);
            }
        }

        #endregion
        
        #region Private methods

/// <summary>
/// Bestimmt Windbedingungen.
/// </summary>
/// <param name="pBuild"></param>
/// <param name="pZone"></param>
		internal void DetermineWindCoefficients(DIN18599Building pBuild, P0Zone pZone)
		{
			// The wind values are fixed and do not depend on the building or the zone.
			pZone.ResultsParameterZone.fe_wind = 0.07f;
			pZone.ResultsParameterZone.ff_wind = 15f;
		}

        /// <summary>
        /// Ermittelt, ob eine Nichtwohnzone höher als 4 m ist und vollständig direkt über dezentrale
        /// Hallenheizungen (Strahlungs- oder Warmluftheizung) beheizt wird.
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        internal void DetermineHallHeatingRadiationHeating(DIN18599Building pBuild, P0Zone pZone)
        {
                // The flag is cleared first, so a residential zone, which returns early, or a zone
                // without full hall heating ends with false.
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating = false;

                if (pZone.ResultsParameterZone.bIsNonResidentialZone == false)
                {
                    return;
                }
                // A room height entered as zero or less falls back to fh_G, as in the heating-mode
                // selection.
                float _fHeightOfRoom = (pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem < 0.0001f) ? pZone.Geometry.fh_G :
                                                                                                                   pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;

                float _fFactor = 0;

                // Only zones taller than 4 sum contributions. Each emission in any heat-water
                // circuit that links to this zone, is a hall radiant or hall warm-air emission,
                // and heats directly adds its fContribution. Other emission types and indirect
                // hall heating add nothing.
                if (_fHeightOfRoom > 4)
                {
                    foreach (P5HeatWaterCircuit _oCircuit in pBuild.CircuitHeatWater.Values)
                    {
                        foreach (P5HeatEmissionComponent _oEmission in _oCircuit.Emissions)
                        {
                            if (_oEmission.strIDLink == pZone.strObjectID)
                            {
                                if ((_oEmission.Emission is P5HeatEmissionHallRadiantHeating) ||
                                    (_oEmission.Emission is P5HeatEmissionHallWarmAirHeating))
                                {
                                    // The cast to P5HeatEmissionHall reads bHeatingDirect for
                                    // either hall type.
                                    if ((_oEmission.Emission as P5HeatEmissionHall).bHeatingDirect == true)
                                    {
                                        _fFactor = _fFactor + _oEmission.fContribution;
                                    }
                                }
                            }
                        }
                    }
                }

                // The contributions must sum to at least 0.9999. Emissions of 0.6 and 0.4 give 1.0
                // and set the flag, while 0.6 alone does not, and a sum of 0.99995 still counts.
                if (_fFactor >= 0.9999f)
                {
                    pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating = true;
                }
        }

        /// <summary>
        /// Hier wird die Klimazone bestimmt.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void GetClimaticZone(DIN18599Building pBuilding)
        {
            // The building's climate zone is kept only when its ID starts with c_RefClimate_Dtl. A
            // missing zone or any other ID is replaced by the zone GetStandardClimaticZone returns
            // for c_RefClimate_Dtl.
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
        /// Hier wird die spezifische zusätzliche elektrische Leistung der Zone auf 0 gesetzt.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal override void GetSpecificAdditionalPower(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Set to 0 for every zone; no input is read.
            pZone.ResultsParameterZone.fq_el_b = 0f;
        }

        /// <summary>
        /// Hier wird der Nutzungsluftwechsel für Wohnzonen bestimmt.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        /// <param name="pBC">Box Randbedingung</param>
        /// <param name="pUP">Box Profil</param>
        /// <returns></returns>
        protected internal override float Get_n_nutzResidential(DIN18599Building pBuilding, P0Zone pZone, P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            // Reference buildings get 0.5 whatever their ventilation. Otherwise, unventilated
            // zones and zones whose system is not demand-dependent use the profile's fn_nutz.
            if (pBuilding.IsReferenceBuilding)
            {
                return 0.5f;
            }
            else
            {
                //--- keine Lüftung
                if (pZone.ResultsParameterZone.IsVentilated == false)
                {
                    return pUP.fn_nutz;
                }
                else
                {
                    if (pBC.bIsResidentialVentilationSystemIsDemandDepending)
                    {
                        // Demand dependence per room gives 0.4, and demand dependence for the
                        // whole system uses the profile's fn_nutz_demand_depending.
                        if (pBC.bIsResidentialVentilationSystemDemandDependingPerRoom)
                        {
                            return 0.4f;
                        }
                        else
                        {
                            return pUP.fn_nutz_demand_depending;
                        }
                    }
                    else
                    {
                        return pUP.fn_nutz;
                    }
                }
            }
        }

        #endregion
    }
		#endregion
}

#endregion
