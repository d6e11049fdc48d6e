/*
 * Fills the zone result fields that come from a zone's assigned user profile: the nonresidential
 * flag, internal gains, outdoor air flow, automation factors and partial heating, plus the checked
 * geometry and reference area. GetValuesFromUserProfile sets bIsNonResidentialZone first and then
 * calls the setpoint, operating-day, load and automation steps in a fixed order, since later steps
 * read that flag. The load and air-flow step divides by ResultsParameterZone.fA_B and fV, which
 * CheckZoneGeometry and GetReferenceArea write, so those must already hold values for the zone.
 * Errors and warnings go out through theAdditionalInterfaces.theEvents, and only when that object
 * is not null.
 */
using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;

namespace QuavoNix.P1Calculator2011
{
    class P1CheckConsistency2011 : DIN18599P1Calculator.P1CheckConsistency
    {
        protected internal P1CheckConsistency2011(BeldeRen.AdditionalInterfaces pIAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pICalculators) : base(pIAdditionalInterfaces, pICalculators) { }


        /// <summary>
        /// uebernimmt die Werte aus dem Nutzerprofil -- ueberschrieben
        /// </summary>
        /// <param name="pBuilding">gesamtes Gebaeude</param>
        /// <param name="pZone">Zone fuer welche die Werte uebernommen werden</param>
        override protected internal void GetValuesFromUserProfile(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Falls kein Nutzerprofil zugewiesen wurde
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                // The error is reported and no values are taken from the profile.
                if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true); }
                // Returning here skips every following step, so the zone's nonresidential flag and
                // all derived loads and factors keep whatever values they held before.
                return;
            }

            // Uebertragung relevanter Informationen aus dem Nutzerprofil
            pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;

            // Bestimmung der moeglichen Raum- uns Ablufttemperaturen
            GetSetpointTemperature(pZone);

            // Ermittlung von Belegungstagen und Nutzungstagen
            DetermineOperatingDays(pBuilding, pZone);

            // Ermittlung der Nutzungsranddingungen
            DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);

            // Ermittlung der Automationsfaktoren
            DetermineAutomationValues(pBuilding, pZone);
        }



        /// <summary>
        /// Ermittlung von Kennwerten für Heizungsregelung und Automatik
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal virtual void DetermineAutomationValues(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            // Falls kein Nutzerprofil zugewiesen wurde
            if (pZone.BoundaryCondition.UserProfile == null)
            { return; }


            // ermittle Heizungsautomationsfaktoren
            if (pZone.ResultsParameterZone.IsHeated == true)
            {
                // The zone's heating automation class, cast to int, is used as an index into the
                // profile arrays DeltaTheta_EMS and f_adapt, so both arrays need an entry for
                // every class value; class 2, for example, reads element [2] of each.
                pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(int)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];
                pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(int)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];

                // For nonresidential zones with a heating automation class above 2 and adaptive
                // temperature setback, the f_adapt value just read from the profile is replaced by
                // a fixed factor. The DeltaTheta_EMS value stays as read.
                if (pZone.ResultsParameterZone.bIsNonResidentialZone == true && pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating > 2 && pZone.bHasAdaptiveTemperatureSetback) 
                {
                    if (pZone.bHasReheatingInformationLinkToReturnTemperature)
                    {
                        // Reheating information linked to the return temperature selects the
                        // higher factor 1.35; without that link the factor is 1.2.
                        pZone.ResultsParameterZone.ff_adapt = 1.35f;
                    }
                    else
                    {
                        pZone.ResultsParameterZone.ff_adapt = 1.2f;
                    }                    
                }
            }
        }

        /// <summary>
        /// Berechnet den Einfluss von Teilbeheizung
        /// </summary>        
        protected internal override void DeterminePartialHeating(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            float _f_tb = 0;
            bool _BIsPartialHeatingForSingleZoneBuildingsUsed = false;
            // The zone's own nonresidential flag decides which kind of zone the loop below counts,
            // so residential and nonresidential zones are counted separately.
            bool _bIsNonResZone = pZone.ResultsParameterZone.bIsNonResidentialZone;

            // Prüfe, ob nur eine Zone im Gebäude beheizt ist
            if (pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings)
            {
                int icountHeatedZones = 0;
                // Every heated zone of the same kind is counted, including the zone itself if it
                // is heated, so a single heated zone gives a count of 1.
                foreach (P0Zone currentZ in pBuilding.Zones.Values)
                {                    
                    // Falls es Nichtwohngebäudezone ist
                    if (_bIsNonResZone == true)
                    {
                        if (currentZ.ResultsParameterZone.bIsNonResidentialZone && currentZ.ResultsParameterZone.IsHeated)
                        {
                            icountHeatedZones++;
                        }
                    }
                    // Falls es Wohngebäudezone ist
                    else
                    {
                        if (currentZ.ResultsParameterZone.bIsNonResidentialZone == false && currentZ.ResultsParameterZone.IsHeated)
                        {
                            icountHeatedZones++;
                        }
                    }					
                }
                
                // The flag is set whenever the boundary condition asks for it, whatever the count.
                // More than one heated zone of the same kind only raises a warning and does not
                // stop the approach.
                _BIsPartialHeatingForSingleZoneBuildingsUsed = true;

                if (icountHeatedZones > 1 && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0029");
                }
            }
                                
            // Wenn Teilbeheizung benutzt werden soll
            pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = _BIsPartialHeatingForSingleZoneBuildingsUsed;
            // When the boundary condition does not ask for partial heating, the flag is stored as
            // false and ResultsParameterZone.fa_tb is left untouched.
            if (_BIsPartialHeatingForSingleZoneBuildingsUsed == false)  // für diese Zone wird Teilbeheizung nicht benutzt
            {
                return;
            }

            // Hole der vom Nutzer definierte Wert
            _f_tb = pZone.BoundaryCondition.fa_tb_design;
            
            // Falls kein Wert vorgegeben wurde
            if (_f_tb < 0.0001f)
            {
                // Falls es Nichtwohngebäude ist
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    // A nonresidential zone without a user-given fraction gets a warning and no
                    // fallback value. The flag is reset to false and fa_tb is not written.
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0015", "P0Zone.BoundaryCondition.fa_tb");
                    }
                    pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = false;
                    return;
                }
                // Falls es sich um Wohngebäude handelt
                else
                {
                    // Prüfe ob vereinfachte Berechnung benutzt werden soll
                    if (pZone.BoundaryCondition.bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings)
                    {
                        // Simplified residential estimate from the living area fA_Wfl. With 100
                        // the arctangent term is 0, so f_tb = 0.25. With 150, atan(1) ≈ 0.785
                        // gives 0.25 + 0.157 ≈ 0.407. With 0, atan(-2) ≈ -1.107 gives about 0.029.
                        // The formula alone spans roughly -0.064 to 0.564, and the two checks
                        // below clamp that range.
                        _f_tb = 0.25f + 0.2f * (float)Math.Atan((pZone.Geometry.fA_Wfl - 100f) / 50f);
                    }
                    else
                    {
                        // Otherwise the fraction comes from the zone's user profile. A profile
                        // value below the threshold is then set to zero by the next check.
                        _f_tb = pZone.BoundaryCondition.UserProfile.fa_TB;
                    }
                }
            }

            // sehr kleine Werte auf null setzen
            if (_f_tb <0.0001f)
            {
                // Values below 0.0001, including negative results of the simplified formula,
                // become exactly 0. The zone still counts as using partial heating, with a zero
                // fraction.
                _f_tb = 0f;
            }

            if (_f_tb > 0.5f)
            {
                // Warnungen ausgeben:
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");
                }
                // The fraction is capped at 0.5 after a warning. For example, a user value of 0.7
                // or a simplified result of 0.55 is stored as 0.5.
                _f_tb = 0.5f;

            }
            pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = true;
            // Reached only when partial heating is in use; the stored fraction is then always
            // between 0 and 0.5.
            pZone.ResultsParameterZone.fa_tb = _f_tb;
        }


        /// <summary>
        /// Berechnung der Randbedingungen
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal override void DetermineInternalLoadsAndExternalAirFlow(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            // Falls kein Nutzerprofil zugewiesen wurde
            if (pZone.BoundaryCondition.UserProfile == null)
            { return; }


            float _fq_I_fac = 0f;
            float _fq_I_pers = 0f;
            float _fVdot_a = 0;


            DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition _pBC = pZone.BoundaryCondition;
            // The zone's main profile covers whatever part of the reference area is not assigned
            // to a partial use.
            DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile _refUP = _pBC.UserProfile;


            // Prüfe, ob teilweise Nutzungen existieren
            if (_pBC.alPartialUse.Count > 0)
            {


                // Partial uses are blended by area share. Each partial use is weighted by its
                // fArea divided by fA_B, and the main profile by the area left over. Example: fA_B
                // = 200 with one partial use of 50 gives weights 0.25 and 150 / 200 = 0.75, so
                // each gain is 0.25 × partial value + 0.75 × main value.
                float _fa = pZone.ResultsParameterZone.fA_B;
                float _fa_temp = _fa;

                float _fFacFactor = 0f;
                float _fq_I_fac_domain = 0f;
                float _fq_I_pers_domain = 0f;
                float _fVdot_a_domain = 0f;

                // A residential main profile is reported as an error, yet the blend still runs and
                // uses the nonresidential air-flow method for it.
                if (_refUP.bIsNonResidential == false)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0002", true);
                    }
                }                

                foreach (DIN18599DataModel.P10BoundaryConditions.P10PartialUse _pPU in _pBC.alPartialUse)
                {
                    // Each partial use is checked the same way. An error is raised for a
                    // residential partial profile, but the loop goes on with it.
                    if (_pPU.UserProfile.bIsNonResidential == false && theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0002", true);
                    }

                    // _fa_temp tracks the area not yet covered by partial uses. When it falls
                    // below 0.0001 an error is raised, but the loop keeps adding the remaining
                    // partial uses.
                    _fa_temp -= _pPU.fArea;

                    // should not happen
                    if (_fa_temp < 0.0001f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0001", true);
                        }
                    }
                    _fFacFactor = _pPU.fArea / _fa;
                    _fq_I_pers_domain = GetInternalGainsForPersons(_pBC, _pPU.UserProfile);
                    _fq_I_fac_domain = GetInternalGainsForFacilities(_pBC, _pPU.UserProfile);
                    // For a partial use the outdoor air flow always comes from the nonresidential
                    // method, called with that partial use's profile.
                    _fVdot_a_domain = GetExternalAirFlowNonResidential(pBuild, pZone, _pBC, _pPU.UserProfile);

                    _fq_I_pers += _fq_I_pers_domain * _fFacFactor;
                    _fq_I_fac += _fq_I_fac_domain * _fFacFactor;
                    _fVdot_a += _fVdot_a_domain * _fFacFactor;
                }


                // The main profile's weight is the remaining area share. With no area left it is
                // zero, and the main profile then adds nothing.
                _fFacFactor = _fa_temp / _fa;
                _fq_I_pers_domain = GetInternalGainsForPersons(_pBC, _refUP);
                _fq_I_fac_domain = GetInternalGainsForFacilities(_pBC, _refUP);
                _fVdot_a_domain = GetExternalAirFlowNonResidential(pBuild, pZone, _pBC, _refUP);

                _fq_I_pers += _fq_I_pers_domain * _fFacFactor;
                _fq_I_fac += _fq_I_fac_domain * _fFacFactor;
                _fVdot_a += _fVdot_a_domain * _fFacFactor;               

            }
            else
            {

                // Internal loads of persons
                _fq_I_pers = GetInternalGainsForPersons(_pBC, _refUP);

                // Internal loads of facilities
                _fq_I_fac = GetInternalGainsForFacilities(_pBC, _refUP);

                // external air flow
                if (_refUP.bIsNonResidential == true)
                {
                    // Without partial uses, the profile's nonresidential flag picks the air-flow
                    // method.
                    _fVdot_a = GetExternalAirFlowNonResidential(pBuild, pZone, _pBC, _refUP);
                }
                else
                {
                    // The residential method returns the rate n_nutz, which is turned into a flow
                    // per reference area by multiplying by the volume and dividing by fA_B.
                    // Example: n_nutz = 0.5, fV = 250 and fA_B = 100 give 1.25.
                    _fVdot_a = Get_n_nutzResidential(pBuild, pZone, _pBC, _refUP) * pZone.ResultsParameterZone.fV / pZone.ResultsParameterZone.fA_B;
                }
            }


            pZone.ResultsParameterZone.fq_I_p = _fq_I_pers;
            pZone.ResultsParameterZone.fq_I_fac = _fq_I_fac;
            // The total internal gain is simply the sum of the person and facility gains, after
            // any area blending.
            pZone.ResultsParameterZone.fq_I = _fq_I_pers + _fq_I_fac;
            pZone.ResultsParameterZone.fVdot_a = _fVdot_a;
            // Turns the flow per area back into a rate. For a residential zone this returns the
            // original n_nutz: 1.25 × 100 / 250 = 0.5 in the example above.
            pZone.ResultsParameterZone.fn_nutz = _fVdot_a * pZone.ResultsParameterZone.fA_B / pZone.ResultsParameterZone.fV;
            return;

        }


        /// <summary>
        /// Berechnung der Randbedingung - Aussenluftstrom - für Nichtwohngebäude -- ueberschrieben
        /// </summary>
        protected internal override float GetExternalAirFlowNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            // Picks one of three ways to get the air flow: demand-controlled for ventilated zones
            // whose profile allows it, the plain minimum for other ventilated zones, and the
            // natural-ventilation formula for zones that are not ventilated.
            float _fVdot_a;

            // at first check if minimum air flow should be done or via DCV system

            if (pZone.ResultsParameterZone.IsVentilated)
            {
                bool IsDCVVentilated = true;
                // The DCV decision reads the zone's own assigned profile, not pUP. For a partial
                // use, the mode therefore comes from the zone's main profile, while the minimum
                // flow below comes from the partial use's profile.
                if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == 0) { IsDCVVentilated = false; };

                // prepare air flow
                if (IsDCVVentilated)
                {
                    float _fV_dot_a_min = GetMinimumExternalAirFlow(pBC, pUP);
                    _fVdot_a = GetExternalAirFlowNonResidentialDCV(pBuild, pZone, _fV_dot_a_min);
                }
                else
                {
                    _fVdot_a = GetMinimumExternalAirFlow(pBC, pUP);
                }

            }
            else
            {
                float _fV_dot_a_min = GetMinimumExternalAirFlow(pBC, pUP);
                _fVdot_a = GetExternalAirFlowNonResidentialNaturalVentilation(pBuild, pZone, _fV_dot_a_min);
            }
            return _fVdot_a;
        }

        /// <summary>
        /// Bestimmt den geforderten Mindestaussenluftstrom
        /// </summary>
        private float GetMinimumExternalAirFlow(DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            // Werte nach Tabelle 4
            if (pBC.bUseValuesOfP10Table4)
            {
                // When the boundary condition asks for Table 4 values, the profile's fV_dot_a is
                // returned directly and the basis selection below is skipped.
                return pUP.fV_dot_a;
            }
            
            // The profile's basis value selects the source: 1 uses the area-based value, 0 uses
            // the person-based value, and 2 lets the boundary condition's
            // enumMinimumExternalAirFlowBasedOn choose. Any other basis yields 0.
            switch (pUP.enumMinimumExternalAirFlowCouldBeBasedOn)
            {
                case 1: //area
                    {
                        if (pBC.bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea)
                        {
                            // The alternative area value is used only when requested and above
                            // 0.0001; otherwise the standard area value is used.
                            if (pUP.fV_dot_a_area_Alternative > 0.0001f)
                            {
                                return pUP.fV_dot_a_area_Alternative;
                            }
                            else
                            {
                                return pUP.fV_dot_a_area;
                            }
                        }
                        else
                        {
                            return pUP.fV_dot_a_area;
                        }
                    }
                case 0: // people
                    {
                        // The per-person value is divided by the occupancy density that the
                        // profile gives for the boundary condition's density class. Example: 30
                        // per person with a density of 10 gives 3.
                        return pUP.fV_dot_a_people / pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fOccupancyDensity;
                    }
                case 2: // both
                    {
                        // When both bases are allowed, a boundary-condition value of 1 selects the
                        // area-based path and any other value selects the person-based path.
                        if (pBC.enumMinimumExternalAirFlowBasedOn == 1)
                        {
                            if (pBC.bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea)
                            {
                                if (pUP.fV_dot_a_area_Alternative > 0.0001f)
                                {
                                    return pUP.fV_dot_a_area_Alternative;
                                }
                                else
                                {
                                    return pUP.fV_dot_a_area;
                                }
                            }
                            else
                            {
                                return pUP.fV_dot_a_area;
                            }
                        }
                        else
                        {
                            return pUP.fV_dot_a_people / pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fOccupancyDensity;
                        }
                    }
                default:
                    {
                        return 0f;
                    }
            }
        }

        /// <summary>
        /// Berechedeter Aussenluftstrom im zu klimatisierenden Raum bei Nichtwohngebaeuden bei DCV
        /// </summary>
        private float GetExternalAirFlowNonResidentialDCV(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone, float pV_dot_a_min)
        {
            // _error collects the names of missing or invalid design values, each followed by a
            // comma. If anything has been added, no flow is computed.
            string _error = "";  // Fehlerkennzeichen
            bool _bErrorExt = false;
            bool _bErrorCO2 = false;

            float _fV_Geb_design = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
            // Defaults F = 1 and C = 0 make the formula below return exactly the minimum flow.
            // This also covers sensor classes other than 3, 4 and 5, which leave these defaults
            // unchanged.
            float _fF_RLT_design = 1f;
            float _fC_RLT_design = 0f; // default
            float _fV_dot_a_Geb = 0;


            switch (pZone.ZoneVentilation.enumSensorClassDemandControlledVentilation)
            {
                case 3: // simple control via flow                    
                    // degree control
                    _fF_RLT_design = pZone.BoundaryCondition.UserProfile.fF_RLT;

                    // falls der Nutzer eigene Werte vorgibt
                    if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == 2)
                    {
                        // Only profile mode 2 replaces the profile values with the zone's own
                        // design values, and only in that case are those values checked below.
                        _bErrorExt = true;
                        _fV_Geb_design = pZone.ZoneVentilation.fV_dot_a_Geb_design;
                        _fF_RLT_design = pZone.ZoneVentilation.fF_RLT_design;
                    }

                    break;


                // Sensor classes 4 and 5 also use the recirculation fraction C. Class 3 leaves C
                // at 0.
                case 4: //TVOC, CO2
                case 5: //complex TVOC, CO2                    
                    // time fraction of outdoor air
                    _fF_RLT_design = pZone.BoundaryCondition.UserProfile.fF_RLT;
                    // recirculation fraction
                    _fC_RLT_design = pZone.BoundaryCondition.UserProfile.fC_RLT;

                    // falls der Nutzer eigene Werte vorgibt
                    if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == 2)
                    {
                        _bErrorExt = true;
                        _bErrorCO2 = true;
                        _fV_Geb_design = pZone.ZoneVentilation.fV_dot_a_Geb_design;
                        _fF_RLT_design = pZone.ZoneVentilation.fF_RLT_design;
                        _fC_RLT_design = pZone.ZoneVentilation.fC_RLT_design;
                    }

                    break;


                default:
                    break;

            }
            // now perform all checks

            bool bOnlyVedVhCheck = false;

            // A missing recirculation fraction is logged as an error. A present one is capped at 1
            // and makes the building design flow required.
            if (_bErrorCO2)
            {
                // recirculation
                if (_fC_RLT_design < 0.0001f)
                {
                    _error += "fC_RLT_design,";
                    _fC_RLT_design = 0f;
                }
                else
                {
                    bOnlyVedVhCheck = true;
                    if (_fC_RLT_design > 1)
                    {
                        _fC_RLT_design = 1f;
                    }
                }
            }

            if (_bErrorExt)
            {
                // F above 0.999 is taken as exactly 1, and F below 0.0001 counts as missing. Only
                // an F strictly between these bounds makes the building design flow required.
                if (_fF_RLT_design > 0.999f)
                {
                    _fF_RLT_design = 1f;
                }
                else if (_fF_RLT_design < 0.0001f)
                {
                    _error += "fF_RLT_design,";
                    _fC_RLT_design = 0f;
                }
                else
                {
                    bOnlyVedVhCheck = true;
                }
            }


            if (bOnlyVedVhCheck)
            {
                // The design flow is required only when F or C takes part in the blend.
                if (_fV_Geb_design < 0.0001f)
                {
                    _error += "fV_dot_a_Geb_design,";
                }
            }




            // A length above 2 means at least one field name was appended. The error is reported
            // once, listing all missing fields, and the flow is returned as 0.
            if (_error.Length > 2)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.ErrorReferences.DIN18599Building, "P10_DataModel_Error_0003", _error, true);
                }
                return 0f;
            }


            // calculate
            _fV_dot_a_Geb = (_fV_Geb_design + (pV_dot_a_min - _fV_Geb_design) * _fF_RLT_design) * (1 - _fC_RLT_design) + _fV_Geb_design * _fC_RLT_design;
            // Example with design flow 4, minimum 10, F 0.5 and C 0.2: (4 + 6 × 0.5) × 0.8 + 4 ×
            // 0.2 = 5.6 + 0.8 = 6.4. Results below 0.0001, including negative ones, become 0.
            if (_fV_dot_a_Geb < 0.0001f)
            {
                _fV_dot_a_Geb = 0f;
            }

            return _fV_dot_a_Geb;
        }

        /// <summary>
        /// Berechedeter Aussenluftstrom im zu klimatisierenden Raum bei Nichtwohngebaeuden bei natuerlicher Belueftung
        /// </summary>
        private float GetExternalAirFlowNonResidentialNaturalVentilation(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone, float pV_dot_a_min)
        {

            string _error = "";
            // Values taken from the zone's ventilation data; values below 0.001 are treated as not
            // given and resolved by the profile mode.
            float _fV_dot_a_Geb_design = pZone.ZoneVentilation.fV_dot_a_Geb_design;
            float _fF_RLT_design = pZone.ZoneVentilation.fF_RLT_design;
            float _fV_dot_a_Geb = 0;


            if (_fV_dot_a_Geb_design < 0.001f)
            {
                // Mode 0 uses 1, mode 1 takes the profile value, and mode 2 requires user input
                // and records an error. Other modes keep the near-zero input.
                switch (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation)
                {
                    case 0:
                        _fV_dot_a_Geb_design = 1f;
                        break;
                    case 1: // anteilmaessige Beruecksichtigung
                        _fV_dot_a_Geb_design = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
                        break;
                    case 2: // eigene Eingabe erforderlich
                        _error += "fV_dot_a_Geb_design,";                        
                        _fV_dot_a_Geb_design = 0f;
                        break;
                    default:
                        break;
                }
            }
            if (_fF_RLT_design < 0.001f)
            {
                switch (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation)
                {
                    case 0:
                        _fF_RLT_design = 1f;
                        break;
                    case 1: // anteilmaessige Beruecksichtigung
                        _fF_RLT_design = pZone.BoundaryCondition.UserProfile.fF_RLT;
                        break;
                    case 2: // eigene Eingabe erforderlich
                        _error += "fF_RLT_design,";
                        // F is also set to 1 here, but the recorded error makes the method return
                        // 0 before the formula runs.
                        _fF_RLT_design = 1f;
                        break;
                    default:
                        break;
                }
            }

            if (_error.Length > 2)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.ErrorReferences.DIN18599Building, "P10_DataModel_Error_0003", _error, true);
                }

                // As in the DCV method, any missing required input reports one error and yields a
                // flow of 0.
                return 0f;
            }


            // Linear blend between the building design flow and the minimum flow. F = 1 gives the
            // minimum and F = 0 gives the design flow. Example: design 2, minimum 6, F 0.25 gives
            // 2 + 4 × 0.25 = 3.
            _fV_dot_a_Geb = _fV_dot_a_Geb_design + (pV_dot_a_min - _fV_dot_a_Geb_design) * _fF_RLT_design;
            if (_fV_dot_a_Geb < 0.0001f)
            {
                _fV_dot_a_Geb = 0f;
            }

            return _fV_dot_a_Geb;
        }

        /// <summary>
        /// Prueft die Konsistenz der Geometriedaten -- ueberschrieben
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <returns>wenn Konsistenz ok - true, sonst false</returns>
        override protected internal bool CheckZoneGeometry(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone, bool pAsError)
        {
            bool res = true;
            // Each missing value appends its name, so a single event lists every gap found in the
            // zone.
            string errorMissingValues = "Folgende Elemente wurden nicht definiert: ";

            // check values
            if (pZone.Geometry.fA_NGF < 0.0001f)
            {
                errorMissingValues += "A_NGF, ";
                res = false;
            }
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                if (pZone.Geometry.fV_design < 0.0001f)
                {
                    errorMissingValues += "fV_design, ";
                    res = false;
                }
            }
            else
            {
                // Residential zones need either a design volume or an external volume; only when
                // both are missing is the zone flagged. Nonresidential zones always need
                // fV_design.
                if (pZone.Geometry.fV_design < 0.0001f & pZone.Geometry.fV_e < 0.0001f)
                {
                    errorMissingValues += "V oder V_e, ";
                    res = false;
                }
            }
            if (pZone.Geometry.fh_G < 0.0001f)
            {
                errorMissingValues += "h_G, ";
                res = false;
            }
            // At least one storey is required; sn_G is a count, not a length.
            if (pZone.Geometry.sn_G < 1)
            {
                errorMissingValues += "n_G, ";
                res = false;
            }

            if (res == false)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    // pAsError decides whether the gap is raised as an error. Either way the
                    // result fields below are still filled, so false only tells the caller that
                    // some inputs were missing.
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.DefaultValueUsed, "P0_DataModel_Warning_0013", errorMissingValues, pAsError);
                }
            }




            // ensure all values
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
                pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;

                // Nonresidential zones take the volume only from fV_design, so a missing design
                // volume gives a volume of 0.
                pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
            }
            else
            {
                pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
                pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;

                if (pZone.Geometry.fV_design < 0.0001f)
                {
                    if (pZone.Geometry.sn_G <= 3)
                    {
                        // Without a design volume, residential zones use a fraction of the
                        // external volume: 0.76 for up to three storeys and 0.80 above that.
                        // Example: V_e = 1000 with 2 storeys gives 760.
                        pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.76f;
                    }
                    else
                    {
                        pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.80f;
                    }
                }
                else
                {
                    pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
                }

                // A storey height of 0.1 or less is replaced by 2.8 for the area estimate below.
                float fhGmittel = 2.8f;
                if (pZone.Geometry.fh_G > 0.1f)
                {
                    fhGmittel = pZone.Geometry.fh_G;
                }
                // Outside the band 2.5 to 3 the area factor is 1/h − 0.04; inside it the fixed
                // factor 0.32 applies. Example: h = 3.5 gives 0.2857 − 0.04 ≈ 0.246, so V_e = 1000
                // gives fA_N ≈ 246; h = 2.8 gives 0.32 × 1000 = 320.
                if (fhGmittel < 2.5f || fhGmittel > 3f)
                {
                    pZone.ResultsParameterZone.fA_N = (1/fhGmittel - 0.04f) * pZone.Geometry.fV_e;
                }
                else
                {
                    pZone.ResultsParameterZone.fA_N = 0.32f * pZone.Geometry.fV_e;
                }                             

                // The warning is raised only for a net floor area above 1 when
                // Utilities.CompareFloats3 returns true for it and the living area.
                if (pZone.ResultsParameterZone.fA_NGF > 1f && Utilities.CompareFloats3(pZone.ResultsParameterZone.fA_NGF, pZone.ResultsParameterZone.fA_Wfl))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.WarningReferences.DataModel, "P1_Calculator_Warning_0008");
                    }
                }
            }
            // The reference area is set last, after fA_NGF has been stored, since it is derived
            // from that value.
            GetReferenceArea(pZone);


            return res;
        }

        /// <summary>
        /// Bestimmt die Bezugsfläche
        /// </summary>
        /// <param name="pZone"></param>
        protected internal override void GetReferenceArea(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            // In this class the reference area fA_B is always the net floor area. Load and
            // air-flow blending divide by it, so a zone with zero fA_NGF also has a zero fA_B.
            pZone.ResultsParameterZone.fA_B = pZone.ResultsParameterZone.fA_NGF;
        }
    }
}
