/*
 * Computes the EnEV09 result sets for two buildings, the existing building and the max building,
 * from zone results computed beforehand. CalculateEnEV09PrimaryEnergy works in this order: it sums
 * each zone's non-renewable primary energy per use into building, residential and non-residential
 * totals, and collects final energy per energy source with monthly values. It then adds per-area
 * residential cooling values, deducts renewable electricity generated on site from the existing
 * building, and mirrors each building's figures into the other. CalculateEnev09AdditionalParameter
 * separately derives envelope figures: area-weighted mean U-values checked against limits, and
 * transmission heat transfer coefficients per envelope area.
 */
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using DIN18599MethodParameters = DIN18599DataModel.DIN18599MethodParameters;

namespace BrivaLio
{
    /// <summary>
    /// Holds no calculation state of its own; every method reads the buildings, zones and result
    /// objects it is given and writes into those objects in place. Totals are built with +=, so the
    /// result objects must start empty for each run. The methods also depend on call order: primary
    /// energy sums come before the renewable power deduction, and both come before the
    /// cross-building copy.
    /// </summary>
    class EnEV09Calculation
    {
        /// <summary>
        /// Used only to reach theEvents for raising errors and warnings. Each use checks theEvents
        /// for null first, so without an event sink the calculation still runs and the messages are
        /// simply not raised.
        /// </summary>
        internal AdditionalInterfaces theKernelNavigator;

        /// <summary>
        /// Stores the navigator as given; it is read later only when an error or warning event is
        /// raised.
        /// </summary>
        internal EnEV09Calculation(AdditionalInterfaces theNavigator)
        {
            theKernelNavigator = theNavigator;
        }
        /// <summary>
        /// Entry point for the primary and final energy comparison. The existing building's zones
        /// are summed with bMaximalValue false into Q_p_exist, and the max building's zones with
        /// bMaximalValue true into Q_p_max. bTemperatureReductionIsUsed adds a factor 1.4 on the
        /// max side, and bReductionOf40PercentIsUsed changes the non-residential factor and
        /// cooling. theConsiderationOfElectricalDomesticHotWater suppresses the residential 1.4
        /// factor. theEnergySourceForElectricity names the per-source entry that receives the
        /// residential cooling auxiliary energy.
        /// </summary>
        internal void CalculateEnEV09PrimaryEnergy(DIN18599Building theExistingBuilding, DIN18599Building theMaxBuilding,
            bool bTemperatureReductionIsUsed, bool bReductionOf40PercentIsUsed, DIN18599MethodParameters.P1Navigator.P1EnergySource theEnergySourceForElectricity,bool theConsiderationOfElectricalDomesticHotWater)
        {
            // Each of the three checks drops a zone from every sum below. Zones without a user
            // profile, zones flagged to be skipped, and zones that are neither heated nor cooled
            // add no area, volume, primary or final energy. The same three checks guard the max
            // building's loop, so both buildings are filtered alike.
            foreach (P0Zone theZone in theExistingBuilding.Zones.Values)
            {
                if (theZone.BoundaryCondition.UserProfile == null)
                    continue;
                if (theZone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                    continue;

                if (theZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    continue;

                // For the existing building each zone feeds two sums. Its primary energy goes into
                // Q_p_exist of the building and of its residential or non-residential part. Its
                // net, final and primary energy go into the per-part result objects.
                if (theZone.ResultsParameterZone.bIsNonResidentialZone) 
                {
                    // With bMaximalValue false, fSC stays 1 and no 1.4 factor is applied; only
                    // bReductionOf40PercentIsUsed can still raise the factor, to 1.1.
                    SumUpPrimaryEnergyForNonResidentialBuilding(theExistingBuilding, false, theExistingBuilding.ResultsEnEV09, theExistingBuilding.ResultsEnEV09.Q_p_exist,
                        theExistingBuilding.ResultsEnEV09.NonResidential, theExistingBuilding.ResultsEnEV09.NonResidential.Q_p_exist, theZone, theZone.PrimaryEnergyNonRenewable, theZone.ResultsEnEV09, bTemperatureReductionIsUsed, bReductionOf40PercentIsUsed);
                    SumUpFinalEnergyForNonResidentialBuilding(theExistingBuilding, theZone, theExistingBuilding.ResultsEnEV09.NonResidential);
                }
                else
                {
                    // The residential path gets no extra factor on the existing side, because
                    // fAux_Faktor is raised only when bMaximalValue is true.
                    SumUpPrimaryEnergyForResidentialBuilding(theExistingBuilding, false, theExistingBuilding.ResultsEnEV09, theExistingBuilding.ResultsEnEV09.Q_p_exist,
                        theExistingBuilding.ResultsEnEV09.Residential, theExistingBuilding.ResultsEnEV09.Residential.Q_p_exist, theZone, theZone.PrimaryEnergyNonRenewable, theZone.ResultsEnEV09, bTemperatureReductionIsUsed, theConsiderationOfElectricalDomesticHotWater);

                    // Collects residential final energy per energy source into Residential.Qf_tot
                    // and htQfByEnergySource. The max building's loop has no such call; its
                    // residential final energy is filled later by copying.
                    SumUpFinalEnergyForResidentialBuilding(theExistingBuilding, theZone, theExistingBuilding.ResultsEnEV09.Residential);
                }
            }
            // The per-use fields of the three Q_p_exist objects are only accumulated inside the
            // loop. AddUp runs once every zone is in, so whatever it derives from those fields
            // reflects all zones.
            theExistingBuilding.ResultsEnEV09.Q_p_exist.AddUp();
            theExistingBuilding.ResultsEnEV09.NonResidential.Q_p_exist.AddUp();
            theExistingBuilding.ResultsEnEV09.Residential.Q_p_exist.AddUp();

            // Same filters as for the existing building. Zones of the max building use
            // bMaximalValue true, so the 1.4 and 0.5 factors can apply, and their results go into
            // Q_p_max instead of Q_p_exist.
            foreach (P0Zone theZone in theMaxBuilding.Zones.Values)
            {
                if (theZone.BoundaryCondition.UserProfile == null)
                    continue;


                if (theZone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                    continue;

                if (theZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    continue;

                if (theZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    // With bMaximalValue true, a zone whose user profile is one of the listed ids
                    // has its plain cooling halved. With bTemperatureReductionIsUsed, every
                    // included use is also multiplied by 1.4, on top of the 1.1 factor that
                    // bReductionOf40PercentIsUsed gives.
                    SumUpPrimaryEnergyForNonResidentialBuilding(theMaxBuilding, true, theMaxBuilding.ResultsEnEV09, theMaxBuilding.ResultsEnEV09.Q_p_max,
                        theMaxBuilding.ResultsEnEV09.NonResidential, theMaxBuilding.ResultsEnEV09.NonResidential.Q_p_max, theZone, theZone.PrimaryEnergyNonRenewable, theZone.ResultsEnEV09, bTemperatureReductionIsUsed, bReductionOf40PercentIsUsed);

                    // Writes to the _Reference fields of the max building's NonResidential object;
                    // AddUpTwoBuildingsForEnEV09 later copies them into the existing building's
                    // object.
                    SumUpFinalEnergyForNonResidentialBuildingbyMax(theMaxBuilding, theZone, theMaxBuilding.ResultsEnEV09.NonResidential);
                }
                else
                {
                    // Only residential primary energy is summed for the max building; there is no
                    // residential final energy step here.
                    SumUpPrimaryEnergyForResidentialBuilding(theMaxBuilding, true, theMaxBuilding.ResultsEnEV09, theMaxBuilding.ResultsEnEV09.Q_p_max,
                        theMaxBuilding.ResultsEnEV09.Residential, theMaxBuilding.ResultsEnEV09.Residential.Q_p_max, theZone, theZone.PrimaryEnergyNonRenewable, theZone.ResultsEnEV09, bTemperatureReductionIsUsed, theConsiderationOfElectricalDomesticHotWater);
                }
            }
            // Closes the max building's sums the same way as for the existing building, before the
            // two result sets are combined.
            theMaxBuilding.ResultsEnEV09.Q_p_max.AddUp();
            theMaxBuilding.ResultsEnEV09.NonResidential.Q_p_max.AddUp();
            theMaxBuilding.ResultsEnEV09.Residential.Q_p_max.AddUp();

            // Adds the per-area residential cooling values to the existing building only, after
            // its Q_p_exist objects have been added up. The method calls AddUp again itself, so
            // the totals include the added cooling.
            CompleteTotalFinalEnergy(theExistingBuilding, theExistingBuilding.ResultsEnEV09.Q_p_exist, theExistingBuilding.ResultsEnEV09.Residential.Q_p_exist, theExistingBuilding.ResultsEnEV09.Residential, theEnergySourceForElectricity);

			//EnEV optional: PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5
			try
			{
                // Runs only for the existing building, and only after the final energy per source
                // is complete, because it deducts from those per-source monthly values. Any
                // exception raised inside is caught and discarded, so deductions already made stay
                // in place and the copy below still runs.
                CorrectPrimaryEnergyByConsideringRenewablesPVGenerated(theExistingBuilding, theExistingBuilding.ResultsEnEV09);
			}
			catch
			{
			}


			// Runs last so that the values copied between the two buildings already include the
			// cooling values and the renewable power deduction.
			AddUpTwoBuildingsForEnEV09(theExistingBuilding.ResultsEnEV09, theMaxBuilding.ResultsEnEV09, theExistingBuilding.ResultsEnEV09.Residential, theMaxBuilding.ResultsEnEV09.Residential, theExistingBuilding.ResultsEnEV09.NonResidential, theMaxBuilding.ResultsEnEV09.NonResidential);
        }
        /// <summary>
        /// Adds one non-residential zone's primary energy per use into the zone's Q_p_zone, the
        /// building total and the non-residential total. fSt is 1, becomes 1.1 with
        /// bReductionOf40PercentIsUsed, and on the max side is multiplied by 1.4 when
        /// bTemperatureReductionIsUsed is set, giving at most 1.54. fSC is 0.5 only for listed
        /// profiles on the max side. Example: heating of 1000 with both flags set on the max side
        /// gives 1000 × 1.1 × 1.4 = 1540.
        /// </summary>
        private void SumUpPrimaryEnergyForNonResidentialBuilding(DIN18599Building theBuilding, bool bMaximalValue,
            DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy theQ_p_inTotal,
            DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonRes, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy theQ_p_inNonRes,
            P0Zone theZone, DIN18599DataModel.P1Navigator.P1EnergySummary thePrimaryEnergyNonRenewable, ResultsEnEV09Zone theResultsEnEV09Zone, bool bTemperatureReductionIsUsed, bool bReductionOf40PercentIsUsed)
        {
            float fValue = 0;
            float fSC = 1f;
            float fSt = 1f;
            // fCooling keeps the cooling share apart, so the 40 percent branch can replace it
            // before it is stored and added.
            float fCooling;
            if (bReductionOf40PercentIsUsed)
            {
                fSt = 1.1f;
            }
            // The extra 1.4 factor and the profile-based halving apply only when summing the max
            // building.
            if (bMaximalValue)
            {
                if (bTemperatureReductionIsUsed)
                {
                    fSt *= 1.4f;
                }
                // The profile is matched by exact strObjectID. Any id not in the list leaves fSC
                // at 1, and fSC is used only in the plain-cooling branch below.
                switch (theZone.BoundaryCondition.UserProfile.strObjectID)
                {
                    case "u01_Single_Office":
                    case "u02_office_small":
                    case "u03_office_big":
                    case "u08_classroom_school":
                    case "u18_auxiliary_spaces":
                    case "u19_circulation_area":
                    case "u10_bed_room":
                    case "u16_toilet_sanitary_facilities":
                    case "u17_miscellaneous_lounge":
                    case "u20_storage_plant_archive":
                    case "u31_sports_hall":
                        fSC = 0.5f;//kein Dehumidifying, kein Air Condition
                        break;
                    default:
                        break;
                }
            }

            // Area and volume are added whatever use flags are set. With the current caller this
            // condition always holds, because zones that are neither heated nor cooled are skipped
            // before the call.
            if (!theZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                // fA_NGF goes into the non-residential part and the building total. The volume
                // goes into the non-residential part and into the building's fV_e_NonRes field.
                theResultsEnEV09NonRes.fA_NGF += theZone.ResultsParameterZone.fA_NGF;
                theResultsEnEV09.fA_NGF += theZone.ResultsParameterZone.fA_NGF;
                theResultsEnEV09NonRes.fV_e += theZone.Geometry.fV_e;
                theResultsEnEV09.fV_e_NonRes += theZone.Geometry.fV_e;
            }

            // Each use is included only when the zone's flag is set. When a flag is off, nothing
            // is added and the matching Q_p_zone field is not written in this call.
            if (theZone.ResultsEnEV09.bConsiderHeating)
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalHeating() * fSt;
                theResultsEnEV09Zone.Q_p_zone.fHeating = fValue;
                theQ_p_inTotal.fHeating += fValue;
                theQ_p_inNonRes.fHeating += fValue;
            }
            // With bConsiderSteam, the cooling value includes humidification and is never halved
            // by fSC. Otherwise only plain cooling is taken and fSC applies. Example on the max
            // side for u02_office_small with temperature reduction and no 40 percent rule: plain
            // cooling 200 gives 200 × 1.4 × 0.5 = 140.
            if (theZone.ResultsEnEV09.bConsiderSteam)
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification() * fSt;
            }
            else
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalJustCooling() * fSt * fSC;
            }
            fCooling = fValue;

            // With bReductionOf40PercentIsUsed the computed cooling is discarded and replaced by
            // an area-based value from the building input. That value is 650 per unit of cooled
            // server room area plus 50 per unit of cooled service area, each counted only when
            // above 0.0001. Example: 20 of server room and 100 of service area give 20 × 650 + 100
            // × 50 = 18000.
            if (bReductionOf40PercentIsUsed)
            {
                fCooling = 0;
                if (theBuilding.InputEnEV.fAreaOfCooledServerRoom > 0.0001f)
                {
                    fCooling = theBuilding.InputEnEV.fAreaOfCooledServerRoom * 650;
                }
                if (theBuilding.InputEnEV.fAreaOfCooledServiceArea > 0.0001f)
                {
                    // A cooled service area above 450.01 raises EnEV_Error_0006 when an event sink
                    // exists, but the calculation does not stop; the area is still multiplied by
                    // 50 below.
                    if (theBuilding.InputEnEV.fAreaOfCooledServiceArea > 450.01f)
                    {
                        if (theKernelNavigator.theEvents != null)
                            theKernelNavigator.theEvents.TriggerError(theBuilding.strObjectID, (short)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.EnEV_Error_0006, "EnEV_Error_0006", "", true);
                    }
                    fCooling += theBuilding.InputEnEV.fAreaOfCooledServiceArea * 50;
                }
            }
            // Unlike the other uses, cooling is written and added on every call, so each zone
            // contributes its cooling value even when that value is zero.
            theResultsEnEV09Zone.Q_p_zone.fCooling = fCooling;
            theQ_p_inTotal.fCooling += fCooling;
            theQ_p_inNonRes.fCooling += fCooling;

            // Domestic hot water is included when the zone asks for it, and also whenever
            // bReductionOf40PercentIsUsed is set, even if the zone's bConsiderDHW is false.
            if (theZone.ResultsEnEV09.bConsiderDHW || bReductionOf40PercentIsUsed)
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalDHW() * fSt;
                theResultsEnEV09Zone.Q_p_zone.fDHW = fValue;
                theQ_p_inTotal.fDHW += fValue;
                theQ_p_inNonRes.fDHW += fValue;
            }
            if (theZone.ResultsEnEV09.bConsiderLigthing)
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalLighting() * fSt;
                theResultsEnEV09Zone.Q_p_zone.fLighting = fValue;
                theQ_p_inTotal.fLighting += fValue;
                theQ_p_inNonRes.fLighting += fValue;
            }
            if (theZone.ResultsEnEV09.bConsiderAuxVentilation)
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalVentilation() * fSt;
                theResultsEnEV09Zone.Q_p_zone.fVentilation = fValue;
                theQ_p_inTotal.fVentilation += fValue;
                theQ_p_inNonRes.fVentilation += fValue;
            }
            // Production is taken from the building, not the zone, and is assigned rather than
            // added. fSt depends only on the flags, so every zone writes the same value, and after
            // the loop one building-level figure remains rather than a sum over zones.
            fValue = 0;
            fValue = theBuilding.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * fSt;
            theQ_p_inTotal.fProd = fValue;
            theQ_p_inNonRes.fProd = fValue;
            // Completes the zone's own primary energy record once all its use fields for this call
            // are set.
            theResultsEnEV09Zone.Q_p_zone.AddUp();
        }

        /// <summary>
        /// Adds the actual building's non-residential net, final and primary energy for one zone.
        /// Final energy is summed per energy source and also kept per month, for the later PV
        /// deduction.
        /// </summary>
        private void SumUpFinalEnergyForNonResidentialBuilding(DIN18599Building theBuilding, P0Zone theZone,
            DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonRes)
        {
            // Returns at once for residential zones. The caller sends only non-residential zones
            // here, so on that path this check never returns early.
            if (!theZone.ResultsParameterZone.bIsNonResidentialZone)
                return;

            // Net energy is summed per use for heating, DHW, lighting and cooling only; the
            // ventilation field of NetEnergy_Exist is not touched here.
            theResultsEnEV09NonRes.NetEnergy_Exist.fValue += theZone.NetEnergy.fValue;
            theResultsEnEV09NonRes.NetEnergy_Exist.fHeating += theZone.NetEnergy.Heating.fValue;
            theResultsEnEV09NonRes.NetEnergy_Exist.fDHW += theZone.NetEnergy.DHW.fValue;
            theResultsEnEV09NonRes.NetEnergy_Exist.fLighting += theZone.NetEnergy.Lighting.fValue;
            theResultsEnEV09NonRes.NetEnergy_Exist.fCooling += theZone.NetEnergy.Cooling.fValue;

            // Final energy totals are added per source in the loop below.
            // The factor converts from gross to net calorific value. It is reset for every source
            // below, so it never carries over from the previous source.
            float fConversion_HS_HI = 1f;

            // Each entry of the zone's FinalEnergyByEnergySource table carries one energy source
            // ID with annual and monthly values per use.
            foreach (DIN18599DataModel.P1Navigator.P1EnergySummary theEnergySummary in theZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                // Only energy supplied to the building is collected per source; it makes the
                // final energy totals.
                if (theEnergySummary.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                {
                    continue;
                }

                // Example with bShowFinalEnergyBasedOnLowerCalorficValue false and ff_HS_HI 1.11:
                // the factor is 1 / 1.11 ≈ 0.901, so 1000 becomes about 901. An ff_HS_HI of 0.01
                // or less keeps the factor at 1 instead of dividing by a value near zero.
                if (!theZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue)
                {
                    if (theEnergySummary.ff_HS_HI > 0.01f)
                        fConversion_HS_HI = 1 / theEnergySummary.ff_HS_HI;
                    else
                        fConversion_HS_HI = 1;
                }
                else
                    fConversion_HS_HI = 1;

                // Gets or creates the per-source accumulator in htFinalEnergyByEnergySource_Exist.
                // The table belongs to the non-residential result object, so zones that use the
                // same source add into one shared entry.
                ResultsEnEVEnergySummaryFinalEnergy theFinalEnergy = AddUpTotalFinalEnergyBuildingNonResidential(theResultsEnEV09NonRes, theResultsEnEV09NonRes.htFinalEnergyByEnergySource_Exist, theEnergySummary);
                if (theFinalEnergy != null)
                {
                    // All twelve monthly slots of each use, and of production, are added, so the
                    // renewable power deduction can later work month by month on these per-source
                    // values.
                    for (int i = 0; i < 12; i++)
                    {
                        theFinalEnergy.Heating.fValues[i] += theEnergySummary.GetTotalHeatingPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.DHW.fValues[i] += theEnergySummary.GetTotalDHWPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.Lighting.fValues[i] += theEnergySummary.GetTotalLightingPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.Ventilation.fValues[i] += theEnergySummary.GetTotalVentilationPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.Cooling.fValues[i] += theEnergySummary.GetTotalCoolingIncludingHumidificationPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.fQ_prod_x.fValues[i] += theEnergySummary.GetTotalProdPerMonth(i) * fConversion_HS_HI;
                    }
                    // AddUp runs after each zone's addition, so the entry's totals keep pace with
                    // the monthly values added so far.
                    theFinalEnergy.AddUp();
                    // The zone adds its own share; theFinalEnergy already holds the earlier zones.
                    theResultsEnEV09NonRes.FinalEnergy_Exist.fValue += (theEnergySummary.GetTotalHeating() + theEnergySummary.GetTotalDHW() + theEnergySummary.GetTotalLighting() + theEnergySummary.GetTotalVentilation()
                        + theEnergySummary.GetTotalCoolingIncludingHumidification() - theEnergySummary.GetTotalProd()) * fConversion_HS_HI;
                    // Unlike the total, the per-use fields leave production out. Example: heating
                    // 500, DHW 100, lighting 200, ventilation 50, cooling 150 and production 80,
                    // all with factor 1, add 920 to fValue and 500 to fHeating.
                    theResultsEnEV09NonRes.FinalEnergy_Exist.fHeating += theEnergySummary.GetTotalHeating() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Exist.fDHW += theEnergySummary.GetTotalDHW() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Exist.fLighting += theEnergySummary.GetTotalLighting() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Exist.fVentilation += theEnergySummary.GetTotalVentilation() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Exist.fCooling += theEnergySummary.GetTotalCoolingIncludingHumidification() * fConversion_HS_HI;
                }
            }

            // Primary energy here is the zone's own unscaled value per use, without fSt or fSC, so
            // PrimaryEnergy_Exist can differ from the factored Q_p_exist sums.
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fValue += theZone.PrimaryEnergyNonRenewable.fValue;
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fHeating += theZone.PrimaryEnergyNonRenewable.GetTotalHeating();
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fDHW += theZone.PrimaryEnergyNonRenewable.GetTotalDHW();
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fLighting += theZone.PrimaryEnergyNonRenewable.GetTotalLighting();
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fVentilation += theZone.PrimaryEnergyNonRenewable.GetTotalVentilation();
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fCooling += theZone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
        }

        /// <summary>
        /// Reference-building counterpart of SumUpFinalEnergyForNonResidentialBuilding. It writes
        /// the _Reference fields and htFinalEnergyByEnergySource_Reference. Like the exist
        /// variant, it adds final energy per source, and it also adds fQ_prod_x per source.
        /// </summary>
        private void SumUpFinalEnergyForNonResidentialBuildingbyMax(DIN18599Building theBuilding, P0Zone theZone,
    DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonRes)
        {
            if (!theZone.ResultsParameterZone.bIsNonResidentialZone)
                return;

            // Net energy of the max building's zones goes into NetEnergy_Reference, which
            // AddUpTwoBuildingsForEnEV09 later copies into the existing building's result object.
            theResultsEnEV09NonRes.NetEnergy_Reference.fValue += theZone.NetEnergy.fValue;
            theResultsEnEV09NonRes.NetEnergy_Reference.fHeating += theZone.NetEnergy.Heating.fValue;
            theResultsEnEV09NonRes.NetEnergy_Reference.fDHW += theZone.NetEnergy.DHW.fValue;
            theResultsEnEV09NonRes.NetEnergy_Reference.fLighting += theZone.NetEnergy.Lighting.fValue;
            theResultsEnEV09NonRes.NetEnergy_Reference.fCooling += theZone.NetEnergy.Cooling.fValue;

            float fConversion_HS_HI = 1f;

            foreach (DIN18599DataModel.P1Navigator.P1EnergySummary theEnergySummary in theZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (theEnergySummary.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                {
                    continue;
                }

                // Same conversion rule as for the existing building: divide by ff_HS_HI when it is
                // above 0.01 and final energy is not already shown on the lower calorific value
                // basis.
                if (!theZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue)
                {
                    if (theEnergySummary.ff_HS_HI > 0.01f)
                        fConversion_HS_HI = 1 / theEnergySummary.ff_HS_HI;
                    else
                        fConversion_HS_HI = 1;
                }
                else
                    fConversion_HS_HI = 1;

                // Entries go into htFinalEnergyByEnergySource_Reference. The renewable power
                // deduction never touches this table, because it reads only the _Exist table.
                ResultsEnEVEnergySummaryFinalEnergy theFinalEnergy = AddUpTotalFinalEnergyBuildingNonResidential(theResultsEnEV09NonRes, theResultsEnEV09NonRes.htFinalEnergyByEnergySource_Reference, theEnergySummary);
                if (theFinalEnergy != null)
                {
                    for (int i = 0; i < 12; i++)
                    {
                        theFinalEnergy.Heating.fValues[i] += theEnergySummary.GetTotalHeatingPerMonth(i)*fConversion_HS_HI;
                        theFinalEnergy.DHW.fValues[i] += theEnergySummary.GetTotalDHWPerMonth(i)*fConversion_HS_HI;
                        theFinalEnergy.Lighting.fValues[i] += theEnergySummary.GetTotalLightingPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.Ventilation.fValues[i] += theEnergySummary.GetTotalVentilationPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.Cooling.fValues[i] += theEnergySummary.GetTotalCoolingIncludingHumidificationPerMonth(i) * fConversion_HS_HI;
                        theFinalEnergy.fQ_prod_x.fValues[i] += theEnergySummary.GetTotalProdPerMonth(i)*fConversion_HS_HI;
                    }
                    theFinalEnergy.AddUp();
                    // The zone adds its own share; theFinalEnergy already holds the earlier zones.
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fValue += (theEnergySummary.GetTotalHeating() + theEnergySummary.GetTotalDHW() + theEnergySummary.GetTotalLighting() + theEnergySummary.GetTotalVentilation()
                        + theEnergySummary.GetTotalCoolingIncludingHumidification() - theEnergySummary.GetTotalProd()) * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fHeating += theEnergySummary.GetTotalHeating() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fDHW += theEnergySummary.GetTotalDHW() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fLighting += theEnergySummary.GetTotalLighting() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fVentilation += theEnergySummary.GetTotalVentilation() * fConversion_HS_HI;
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fCooling += theEnergySummary.GetTotalCoolingIncludingHumidification() * fConversion_HS_HI;
                    // fQ_prod_x is summed per source only on this reference path; the
                    // existing-building path leaves FinalEnergy_Exist.fQ_prod_x unchanged.
                    theResultsEnEV09NonRes.FinalEnergy_Reference.fQ_prod_x += theEnergySummary.GetTotalProd() * fConversion_HS_HI;
                }
            }

            // As for the existing building, the reference primary energy is the zone's unscaled
            // value, so the fSt and fSC factors used in Q_p_max do not appear here.
            theResultsEnEV09NonRes.PrimaryEnergy_Reference.fValue += theZone.PrimaryEnergyNonRenewable.fValue;
            theResultsEnEV09NonRes.PrimaryEnergy_Reference.fHeating += theZone.PrimaryEnergyNonRenewable.GetTotalHeating();
            theResultsEnEV09NonRes.PrimaryEnergy_Reference.fDHW += theZone.PrimaryEnergyNonRenewable.GetTotalDHW();
            theResultsEnEV09NonRes.PrimaryEnergy_Reference.fLighting += theZone.PrimaryEnergyNonRenewable.GetTotalLighting();
            theResultsEnEV09NonRes.PrimaryEnergy_Reference.fVentilation += theZone.PrimaryEnergyNonRenewable.GetTotalVentilation();
            theResultsEnEV09NonRes.PrimaryEnergy_Reference.fCooling += theZone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
        }

        /// <summary>
        /// Returns the accumulator for the summary's energy source ID, creating and registering it
        /// on first use. A new entry copies the name, conversion factors, ff_HS_HI and fCO2 of the
        /// first summary seen with that ID. Later summaries with the same ID reuse the entry and do
        /// not change these fields. If the stored object is of another type, the as cast yields
        /// null and the caller skips that source.
        /// </summary>
        private ResultsEnEVEnergySummaryFinalEnergy AddUpTotalFinalEnergyBuildingNonResidential(DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResults, SOLRETECHashtable theResultsByEnergySource, P1EnergySummary theEnergySummary)
        {
            if(theResultsByEnergySource.ContainsKey(theEnergySummary.strEnergySourceID))
            {
                return theResultsByEnergySource[theEnergySummary.strEnergySourceID] as ResultsEnEVEnergySummaryFinalEnergy;
            }
            else
            {
                ResultsEnEVEnergySummaryFinalEnergy theResult = new ResultsEnEVEnergySummaryFinalEnergy();
                theResult.strEnergySourceID = theEnergySummary.strEnergySourceID;
                theResult.strEnergySourceName = theEnergySummary.strEnergySourceName;
                theResult.fConversionFactor = theEnergySummary.fConversionFactor;
                theResult.fConversionFactorTotal = theEnergySummary.fConversionFactorTotal;
                theResult.ff_HS_HI = theEnergySummary.ff_HS_HI;
                theResult.fCO2 = theEnergySummary.fCO2;
                theResultsByEnergySource.Add(theResult.strEnergySourceID, theResult);
                return theResult;
            }
        }
        /// <summary>
        /// Adds one residential zone's primary energy per use into Q_p_zone and the two totals.
        /// Heating and DHW are always added, ventilation only when the zone's flag is set, and
        /// lighting and cooling are not summed here. The parameter named theExistingBuilding
        /// receives whichever building is being summed. On the max side it is the max building,
        /// whose InputEnEV flags then drive the DHW reduction.
        /// </summary>
        private void SumUpPrimaryEnergyForResidentialBuilding(DIN18599Building theExistingBuilding, bool bMaximalValue,
    DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy theQ_p_inTotal,
    DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09Res, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy theQ_p_inRes,
    P0Zone theZone, DIN18599DataModel.P1Navigator.P1EnergySummary thePrimaryEnergyNonRenewable, ResultsEnEV09Zone theResultsEnEV09Zone, bool bTemperatureReductionIsUsed, bool theConsiderationOfElectricalDomesticHotWater)
        {
            float fValue = 0;
            float fAux_Faktor = 1;
            // fAux_Faktor becomes 1.4 only on the max side, with temperature reduction and without
            // the consideration of electrical domestic hot water; otherwise it stays 1.
            if (bMaximalValue)
            {
                if (bTemperatureReductionIsUsed && !theConsiderationOfElectricalDomesticHotWater)
                {
                    fAux_Faktor *= 1.4f;
                }
            }
            // As in the non-residential path, the caller's filter makes this condition always
            // true. fA_N and fV_e go to the residential part and to the building's residential
            // fields.
            if (!theZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                theResultsEnEV09Res.fA_N += theZone.ResultsEnEV09.fA_N;
                theResultsEnEV09.fA_N += theZone.ResultsEnEV09.fA_N;
                theResultsEnEV09Res.fV_e += theZone.Geometry.fV_e;
                theResultsEnEV09.fV_e_Residential += theZone.Geometry.fV_e;
            }
            fValue = thePrimaryEnergyNonRenewable.GetTotalHeating() * fAux_Faktor;
            theResultsEnEV09Zone.Q_p_zone.fHeating = fValue;
            theQ_p_inTotal.fHeating += fValue;
            theQ_p_inRes.fHeating += fValue;

            fValue = thePrimaryEnergyNonRenewable.GetTotalDHW();

            // On the max side, an electrical DHW system whose flag does not exclude the reduction
            // has 10.9 per unit of fA_N subtracted before the factor, floored at zero. Example:
            // DHW 3000 and fA_N 150 give 3000 − 1635 = 1365, then × 1.4 = 1911 with temperature
            // reduction.
            if (bMaximalValue && theExistingBuilding.InputEnEV.bIsElectricalDHWSystemForResidential && !theExistingBuilding.InputEnEV.bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy)
            {
                fValue -= 10.9f * theZone.ResultsEnEV09.fA_N;
                // Anything below 0.0001, including a negative result from a large area, is set to
                // exactly zero.
                if (fValue < 0.0001f)
                {
                    fValue = 0f;
                }
            }
            fValue *= fAux_Faktor;

            theResultsEnEV09Zone.Q_p_zone.fDHW = fValue;
            theQ_p_inTotal.fDHW += fValue;
            theQ_p_inRes.fDHW += fValue;

            if (theZone.ResultsEnEV09.bConsiderAuxVentilation)
            {
                fValue = thePrimaryEnergyNonRenewable.GetTotalVentilation() * fAux_Faktor;
                theResultsEnEV09Zone.Q_p_zone.fVentilation = fValue;
                theQ_p_inTotal.fVentilation += fValue;
                theQ_p_inRes.fVentilation += fValue;
            }
            // Production is again building-level, scaled by the same factor and assigned, so each
            // residential zone overwrites it with an identical value.
            fValue = 0;
            fValue = theExistingBuilding.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * fAux_Faktor;
            theQ_p_inTotal.fProd = fValue;
            theQ_p_inRes.fProd = fValue;

            theResultsEnEV09Zone.Q_p_zone.AddUp();
        }

        /// <summary>
        /// Collects one residential zone's final energy per supplied energy source into
        /// Residential.Qf_tot and into the monthly per-source entries of htQfByEnergySource. It
        /// reads the summaries' Heating, Cooling, DHW and Aux fields directly, so lighting and
        /// production are not part of residential final energy. Only the existing building is
        /// passed here; the max building receives these values by copy.
        /// </summary>
        private void SumUpFinalEnergyForResidentialBuilding(DIN18599Building theBuilding, P0Zone theZone,
    DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09Res)
        {
            // theQ_f_tot is the same object as Residential.Qf_tot, so the additions below change
            // the building's result directly.
            ResultsEnEVFinalEnergy theQ_f_tot = theResultsEnEV09Res.Qf_tot;
            float fConversion_HS_HI=1f;

            foreach (DIN18599DataModel.P1Navigator.P1EnergySummary theEnergySummary in theZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (theEnergySummary.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                {
                    continue;
                }

                // The factor is recomputed for every source, as in the non-residential path.
                // Example: ff_HS_HI 1.25 on the gross basis gives 0.8.
                if (!theZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue)
                {
                    if (theEnergySummary.ff_HS_HI > 0.01f)
                        fConversion_HS_HI = 1 / theEnergySummary.ff_HS_HI;
                    else
                        fConversion_HS_HI = 1;
                }
                else
                    fConversion_HS_HI = 1;

                // Creates the per-source entry the first time a source appears and reuses it for
                // later zones. Totals are updated only for a non-null entry, so totals and monthly
                // values always move together.
                ResultsEnEVFinalEnergyMonthly theQ_f_x = AddUpTotalFinalEnergyResidentialBuilding(theResultsEnEV09Res, theEnergySummary);
                if (theQ_f_x != null)
                {
                    theQ_f_tot.fHeating += theEnergySummary.Heating.fValue * fConversion_HS_HI;
                    theQ_f_tot.fCooling += theEnergySummary.Cooling.fValue * fConversion_HS_HI;
                    theQ_f_tot.fAux_Cooling += theEnergySummary.Aux.Cooling.fValue * fConversion_HS_HI;
                    theQ_f_tot.fAux_Heating += theEnergySummary.Aux.Heating.fValue * fConversion_HS_HI;
                    theQ_f_tot.fDHW += theEnergySummary.DHW.fValue * fConversion_HS_HI;
                    theQ_f_tot.fAux_DHW += theEnergySummary.Aux.DHW.fValue * fConversion_HS_HI;
                    theQ_f_tot.fAux_Ventilation += theEnergySummary.Aux.Ventilation.fValue * fConversion_HS_HI;
                    // AddUp runs after each source, so Qf_tot's derived figures stay current as
                    // sources are added.
                    theQ_f_tot.AddUp();

                    // Monthly values use the same factor as the annual ones; the renewable power
                    // deduction later reads these twelve slots.
                    for (int i = 0; i < 12; i++)
                    {
                        theQ_f_x.Heating.fValues[i] += theEnergySummary.Heating.fValues[i] * fConversion_HS_HI;
                        theQ_f_x.Cooling.fValues[i] += theEnergySummary.Cooling.fValues[i] * fConversion_HS_HI;
                        theQ_f_x.Aux_Cooling.fValues[i] += theEnergySummary.Aux.Cooling.fValues[i] * fConversion_HS_HI;
                        theQ_f_x.Aux_Heating.fValues[i] += theEnergySummary.Aux.Heating.fValues[i] * fConversion_HS_HI;
                        theQ_f_x.DHW.fValues[i] += theEnergySummary.DHW.fValues[i] * fConversion_HS_HI;
                        theQ_f_x.Aux_DHW.fValues[i] += theEnergySummary.Aux.DHW.fValues[i] * fConversion_HS_HI;
                        theQ_f_x.Aux_Ventilation.fValues[i] += theEnergySummary.Aux.Ventilation.fValues[i] * fConversion_HS_HI;
                    }
                    theQ_f_x.AddUp();
                }
            }
        }

        /// <summary>
        /// Adds cooling for the residential part, chosen by the building's
        /// ConsiderationOfCoolingForResidential setting and scaled by the cooled residential area.
        /// fValue goes into primary energy and fDHW into the auxiliary cooling final energy, both
        /// given per unit of area. Example: CooledSurfaces with area 120 gives fValue 10.8 × 120 =
        /// 1296 and fDHW 4 × 120 = 480. Any setting not listed returns at once and adds nothing.
        /// </summary>
        private void CompleteTotalFinalEnergy(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy theQ_p_inTotal, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy theQ_p_inRes, DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09Res, DIN18599MethodParameters.P1Navigator.P1EnergySource theEnergySourceForCoolingElectricity)
        {
            float fValue = 0;
            float fDHW = 0;
            // fFaktor is always 1 here, so the per-area values are used unchanged.
            float fFaktor = 1;
            switch (theBuilding.InputEnEV.enumConsiderationOfCoolingForResidential)
            {
                case (short)DIN18599Enumerations.EnEVEnums.ConsiderationOfCoolingForResidential.FixedCoolingDevice:
                    fValue = 16.2f * fFaktor;
                    fDHW = 6 * fFaktor;
                    break;
                case (short)DIN18599Enumerations.EnEVEnums.ConsiderationOfCoolingForResidential.CooledSurfaces:
                    fValue = 10.8f * fFaktor;
                    fDHW = 4 * fFaktor;
                    break;
                case (short)DIN18599Enumerations.EnEVEnums.ConsiderationOfCoolingForResidential.RenewableSources:
                    fValue = 2.7f * fFaktor;
                    fDHW = 1 * fFaktor;
                    break;
                case (short)DIN18599Enumerations.EnEVEnums.ConsiderationOfCoolingForResidential.OtherDevices:
                    fValue = 18.9f * fFaktor;
                    fDHW = 7 * fFaktor;
                    break;
                // With an unknown cooling setting, no warning is raised and neither final nor
                // primary energy changes.
                default:
                    return;
            }

            float fCooledAreaOfResidentialBuilding = theBuilding.InputEnEV.fCooledAreaOfResidentialBuilding;
            // A missing or near-zero cooled area raises EnEV_Warning_0008 when an event sink
            // exists, and the added values then become zero. The later steps still run and add
            // zeros.
            if (fCooledAreaOfResidentialBuilding < 0.0001f)
            {
                fCooledAreaOfResidentialBuilding = 0;
                if (theKernelNavigator.theEvents != null)
                    theKernelNavigator.theEvents.TriggerWarning(theBuilding.strObjectID, theBuilding.strObjectID, theBuilding.strName, ERROR_CODE.WARNING_ENEV_09_0008, "EnEV_Warning_0008");
            }
            fValue *= fCooledAreaOfResidentialBuilding;
            fDHW *= fCooledAreaOfResidentialBuilding;

            // The auxiliary cooling part is added to the residential Qf_tot, and the same amount
            // is spread over four monthly slots of the electricity source entry.
            theResultsEnEV09Res.Qf_tot.fAux_Cooling += fDHW;
            theResultsEnEV09Res.Qf_tot.AddUp();
            // Uses the electricity energy source passed to CalculateEnEV09PrimaryEnergy. If zones
            // already supplied a summary with the same ID, that entry is reused; otherwise a new
            // one is created from the source's own factors.
            ResultsEnEVFinalEnergyMonthly theQ_f_x = AddUpAuxVentilationForTotalFinalEnergyResidentialBuilding(theResultsEnEV09Res, theEnergySourceForCoolingElectricity);
            if (theQ_f_x != null)
            {
                // A quarter of fDHW goes into each of the slots with index 5 to 8, so the four add
                // up to the full value. Example: fDHW 480 puts 120 into each slot. The renewable
                // power deduction later works on these monthly values.
                theQ_f_x.Aux_Cooling.fValues[5] += fDHW * 0.25f;
                theQ_f_x.Aux_Cooling.fValues[6] += fDHW * 0.25f;
                theQ_f_x.Aux_Cooling.fValues[7] += fDHW * 0.25f;
                theQ_f_x.Aux_Cooling.fValues[8] += fDHW * 0.25f;
                theQ_f_x.AddUp();
            }

            // The building total receives the cooling by addition, while the residential Q_p_exist
            // cooling is assigned, replacing anything summed there before.
            theQ_p_inTotal.fCooling += fValue;
            theQ_p_inTotal.AddUp();

            theQ_p_inRes.fCooling = fValue;   //Only Residential
            theQ_p_inRes.AddUp();
        }

        /// <summary>
        /// Get-or-create for residential per-source entries, keyed by strEnergySourceID. A new
        /// entry takes its descriptive fields and factors from the first summary seen, and later
        /// zones add into the same object.
        /// </summary>
        private ResultsEnEVFinalEnergyMonthly AddUpTotalFinalEnergyResidentialBuilding(DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResults, DIN18599DataModel.P1Navigator.P1EnergySummary theEnergySummary)
        {
            if (theResults.htQfByEnergySource.ContainsKey(theEnergySummary.strEnergySourceID))
            {
                return theResults.htQfByEnergySource[theEnergySummary.strEnergySourceID] as ResultsEnEVFinalEnergyMonthly;
            }
            else
            {
                ResultsEnEVFinalEnergyMonthly theResult = new ResultsEnEVFinalEnergyMonthly();
                theResult.strEnergySourceID = theEnergySummary.strEnergySourceID;
                theResult.strEnergySourceName = theEnergySummary.strEnergySourceName;
                theResult.fConversionFactor = theEnergySummary.fConversionFactor;
                theResult.fConversionFactorTotal = theEnergySummary.fConversionFactorTotal;
                theResult.ff_HS_HI = theEnergySummary.ff_HS_HI;
                theResult.fCO2 = theEnergySummary.fCO2;
                theResults.htQfByEnergySource.Add(theEnergySummary.strEnergySourceID, theResult);
                return theResult;
            }
        }

        /// <summary>
        /// Get-or-create for the electricity entry, keyed by the energy source's strObjectID in the
        /// same htQfByEnergySource table. When the entry is created here, the source's
        /// ff_p_notRenewable and ff_p_total become its fConversionFactor and
        /// fConversionFactorTotal.
        /// </summary>
        private ResultsEnEVFinalEnergyMonthly AddUpAuxVentilationForTotalFinalEnergyResidentialBuilding(DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResults, DIN18599MethodParameters.P1Navigator.P1EnergySource theElectricityEnergySource)
        {
            if (theResults.htQfByEnergySource.ContainsKey(theElectricityEnergySource.strObjectID))
            {
                return theResults.htQfByEnergySource[theElectricityEnergySource.strObjectID] as ResultsEnEVFinalEnergyMonthly;
            }
            else
            {
                ResultsEnEVFinalEnergyMonthly theResult = new ResultsEnEVFinalEnergyMonthly();
                theResult.strEnergySourceID = theElectricityEnergySource.strObjectID;
                theResult.strEnergySourceName = theElectricityEnergySource.strName;
                theResult.fConversionFactor = theElectricityEnergySource.ff_p_notRenewable;
                theResult.fConversionFactorTotal = theElectricityEnergySource.ff_p_total;
                theResult.ff_HS_HI = theElectricityEnergySource.ff_HS_HI;
                theResult.fCO2 = theElectricityEnergySource.fCO2;
                theResults.htQfByEnergySource.Add(theElectricityEnergySource.strObjectID, theResult);
                return theResult;
            }
        }

        /// <summary>
        /// Makes both buildings' result objects carry the same figures. Values computed on the
        /// existing side are copied into the max building: Q_p_exist, NetEnergy_Exist,
        /// FinalEnergy_Exist, PrimaryEnergy_Exist, the residential final energy and the _Exist
        /// tables. Values computed on the max side, Q_p_max and the _Reference fields and table,
        /// are copied into the existing building. The scalars fQ_p_exist and fQ_p_max are set on
        /// both sides from the fValue of the matching Q_p object.
        /// </summary>
        private void AddUpTwoBuildingsForEnEV09(DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09Existing, DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09Max,
            DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09ResidentialEx, DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09ResidentialMax,
            DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonResEx, DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonResMax)
        {
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly theFinalEnergyMonthly;
            DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy theFinalEnergySummary;
            float fValue;
            // fValue is read from Q_p_exist.fValue after the renewable power deduction has run, so
            // the scalar reflects the reduced total. Example: a total of 52000 reduced by 2600
            // gives 49400 on both buildings.
            theResultsEnEV09Max.fQ_p_exist = fValue = theResultsEnEV09Existing.Q_p_exist.fValue;
            theResultsEnEV09Existing.fQ_p_exist = fValue;
            // The fields are float values copied one by one, so later changes to one building's
            // Q_p_exist do not reach the other.
            theResultsEnEV09Max.Q_p_exist.fValue = theResultsEnEV09Existing.Q_p_exist.fValue;
            theResultsEnEV09Max.Q_p_exist.fHeating = theResultsEnEV09Existing.Q_p_exist.fHeating;
            theResultsEnEV09Max.Q_p_exist.fDHW = theResultsEnEV09Existing.Q_p_exist.fDHW;
            theResultsEnEV09Max.Q_p_exist.fLighting = theResultsEnEV09Existing.Q_p_exist.fLighting;
            theResultsEnEV09Max.Q_p_exist.fVentilation = theResultsEnEV09Existing.Q_p_exist.fVentilation;
            theResultsEnEV09Max.Q_p_exist.fCooling = theResultsEnEV09Existing.Q_p_exist.fCooling;
            theResultsEnEV09Max.Q_p_exist.fProd = theResultsEnEV09Existing.Q_p_exist.fProd;


            // The max side's total comes from its own Q_p_max.fValue, set by the AddUp calls after
            // the max loop.
            theResultsEnEV09Max.fQ_p_max = fValue = theResultsEnEV09Max.Q_p_max.fValue; 
            theResultsEnEV09Existing.fQ_p_max = fValue;
            theResultsEnEV09Existing.Q_p_max.fValue = theResultsEnEV09Max.Q_p_max.fValue; 
            theResultsEnEV09Existing.Q_p_max.fHeating = theResultsEnEV09Max.Q_p_max.fHeating; 
            theResultsEnEV09Existing.Q_p_max.fDHW = theResultsEnEV09Max.Q_p_max.fDHW; 
            theResultsEnEV09Existing.Q_p_max.fLighting = theResultsEnEV09Max.Q_p_max.fLighting; 
            theResultsEnEV09Existing.Q_p_max.fVentilation = theResultsEnEV09Max.Q_p_max.fVentilation; 
            theResultsEnEV09Existing.Q_p_max.fCooling = theResultsEnEV09Max.Q_p_max.fCooling; 
            theResultsEnEV09Existing.Q_p_max.fProd = theResultsEnEV09Max.Q_p_max.fProd; 

            // The same two copies are repeated for the residential part, so each residential
            // object holds both the exist and the max figures.
            theResultsEnEV09ResidentialMax.fQ_p_exist = fValue = theResultsEnEV09ResidentialEx.Q_p_exist.fValue;
            theResultsEnEV09ResidentialEx.fQ_p_exist = fValue;
            theResultsEnEV09ResidentialMax.Q_p_exist.fValue = theResultsEnEV09ResidentialEx.Q_p_exist.fValue;
            theResultsEnEV09ResidentialMax.Q_p_exist.fHeating = theResultsEnEV09ResidentialEx.Q_p_exist.fHeating;
            theResultsEnEV09ResidentialMax.Q_p_exist.fDHW = theResultsEnEV09ResidentialEx.Q_p_exist.fDHW;
            theResultsEnEV09ResidentialMax.Q_p_exist.fLighting = theResultsEnEV09ResidentialEx.Q_p_exist.fLighting;
            theResultsEnEV09ResidentialMax.Q_p_exist.fVentilation = theResultsEnEV09ResidentialEx.Q_p_exist.fVentilation;
            theResultsEnEV09ResidentialMax.Q_p_exist.fCooling = theResultsEnEV09ResidentialEx.Q_p_exist.fCooling;
            theResultsEnEV09ResidentialMax.Q_p_exist.fProd = theResultsEnEV09ResidentialEx.Q_p_exist.fProd;

            theResultsEnEV09ResidentialMax.fQ_p_max = fValue = theResultsEnEV09ResidentialMax.Q_p_max.fValue; 
            theResultsEnEV09ResidentialEx.fQ_p_max = fValue;
            theResultsEnEV09ResidentialEx.Q_p_max.fValue = theResultsEnEV09ResidentialMax.Q_p_max.fValue; 
            theResultsEnEV09ResidentialEx.Q_p_max.fHeating = theResultsEnEV09ResidentialMax.Q_p_max.fHeating; 
            theResultsEnEV09ResidentialEx.Q_p_max.fDHW = theResultsEnEV09ResidentialMax.Q_p_max.fDHW; 
            theResultsEnEV09ResidentialEx.Q_p_max.fLighting = theResultsEnEV09ResidentialMax.Q_p_max.fLighting; 
            theResultsEnEV09ResidentialEx.Q_p_max.fVentilation = theResultsEnEV09ResidentialMax.Q_p_max.fVentilation; 
            theResultsEnEV09ResidentialEx.Q_p_max.fCooling = theResultsEnEV09ResidentialMax.Q_p_max.fCooling; 
            theResultsEnEV09ResidentialEx.Q_p_max.fProd = theResultsEnEV09ResidentialMax.Q_p_max.fProd; 


            // Only the actual building has residential final energy, so the reference building's
            // Qf_tot is filled from it. The monthly arrays are not part of this field copy. The
            // per-source table is copied separately below.
            theResultsEnEV09ResidentialMax.Qf_tot.fHeating = theResultsEnEV09ResidentialEx.Qf_tot.fHeating;
            theResultsEnEV09ResidentialMax.Qf_tot.fCooling = theResultsEnEV09ResidentialEx.Qf_tot.fCooling;
            theResultsEnEV09ResidentialMax.Qf_tot.fDHW = theResultsEnEV09ResidentialEx.Qf_tot.fDHW;
            theResultsEnEV09ResidentialMax.Qf_tot.fAux_Heating = theResultsEnEV09ResidentialEx.Qf_tot.fAux_Heating;
            theResultsEnEV09ResidentialMax.Qf_tot.fAux_DHW = theResultsEnEV09ResidentialEx.Qf_tot.fAux_DHW;
            theResultsEnEV09ResidentialMax.Qf_tot.fAux_Ventilation = theResultsEnEV09ResidentialEx.Qf_tot.fAux_Ventilation;
            theResultsEnEV09ResidentialMax.Qf_tot.fAux_Cooling = theResultsEnEV09ResidentialEx.Qf_tot.fAux_Cooling;
            theResultsEnEV09ResidentialMax.Qf_tot.AddUp();

            // Every residential per-source entry is rebuilt with the copy constructor and added to
            // the max building's table under the same ID.
            foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly theSourceFinalEnergy in theResultsEnEV09ResidentialEx.htQfByEnergySource.Values)
            {
                theFinalEnergyMonthly = new DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly(theSourceFinalEnergy);
                theResultsEnEV09ResidentialMax.htQfByEnergySource.Add(theFinalEnergyMonthly.strEnergySourceID, theFinalEnergyMonthly);
            }


            // The same pattern is repeated once more for the non-residential part, before its
            // per-use net, final and primary energy fields are copied.
            theResultsEnEV09NonResMax.fQ_p_exist = fValue = theResultsEnEV09NonResEx.Q_p_exist.fValue;
            theResultsEnEV09NonResEx.fQ_p_exist = fValue;
            theResultsEnEV09NonResMax.Q_p_exist.fValue = theResultsEnEV09NonResEx.Q_p_exist.fValue;
            theResultsEnEV09NonResMax.Q_p_exist.fHeating = theResultsEnEV09NonResEx.Q_p_exist.fHeating;
            theResultsEnEV09NonResMax.Q_p_exist.fDHW = theResultsEnEV09NonResEx.Q_p_exist.fDHW;
            theResultsEnEV09NonResMax.Q_p_exist.fLighting = theResultsEnEV09NonResEx.Q_p_exist.fLighting;
            theResultsEnEV09NonResMax.Q_p_exist.fVentilation = theResultsEnEV09NonResEx.Q_p_exist.fVentilation;
            theResultsEnEV09NonResMax.Q_p_exist.fCooling = theResultsEnEV09NonResEx.Q_p_exist.fCooling;
            theResultsEnEV09NonResMax.Q_p_exist.fProd = theResultsEnEV09NonResEx.Q_p_exist.fProd;

            theResultsEnEV09NonResMax.fQ_p_max = fValue = theResultsEnEV09NonResMax.Q_p_max.fValue; 
            theResultsEnEV09NonResEx.fQ_p_max = fValue;
            theResultsEnEV09NonResEx.Q_p_max.fValue = theResultsEnEV09NonResMax.Q_p_max.fValue; 
            theResultsEnEV09NonResEx.Q_p_max.fHeating = theResultsEnEV09NonResMax.Q_p_max.fHeating; 
            theResultsEnEV09NonResEx.Q_p_max.fDHW = theResultsEnEV09NonResMax.Q_p_max.fDHW; 
            theResultsEnEV09NonResEx.Q_p_max.fLighting = theResultsEnEV09NonResMax.Q_p_max.fLighting; 
            theResultsEnEV09NonResEx.Q_p_max.fVentilation = theResultsEnEV09NonResMax.Q_p_max.fVentilation; 
            theResultsEnEV09NonResEx.Q_p_max.fCooling = theResultsEnEV09NonResMax.Q_p_max.fCooling; 
            theResultsEnEV09NonResEx.Q_p_max.fProd = theResultsEnEV09NonResMax.Q_p_max.fProd; 


            // Exist figures flow from the existing building to the max building, and Reference
            // figures flow the other way, so afterwards both non-residential objects hold both
            // sets.
            theResultsEnEV09NonResMax.NetEnergy_Exist.fValue = theResultsEnEV09NonResEx.NetEnergy_Exist.fValue;
            theResultsEnEV09NonResMax.NetEnergy_Exist.fHeating = theResultsEnEV09NonResEx.NetEnergy_Exist.fHeating;
            theResultsEnEV09NonResMax.NetEnergy_Exist.fDHW = theResultsEnEV09NonResEx.NetEnergy_Exist.fDHW;
            theResultsEnEV09NonResMax.NetEnergy_Exist.fLighting = theResultsEnEV09NonResEx.NetEnergy_Exist.fLighting;
            theResultsEnEV09NonResMax.NetEnergy_Exist.fVentilation = theResultsEnEV09NonResEx.NetEnergy_Exist.fVentilation;
            theResultsEnEV09NonResMax.NetEnergy_Exist.fCooling = theResultsEnEV09NonResEx.NetEnergy_Exist.fCooling;
            theResultsEnEV09NonResMax.NetEnergy_Exist.fQ_f_x = theResultsEnEV09NonResEx.NetEnergy_Exist.fQ_f_x;

            theResultsEnEV09NonResEx.NetEnergy_Reference.fValue = theResultsEnEV09NonResMax.NetEnergy_Reference.fValue;
            theResultsEnEV09NonResEx.NetEnergy_Reference.fHeating = theResultsEnEV09NonResMax.NetEnergy_Reference.fHeating;
            theResultsEnEV09NonResEx.NetEnergy_Reference.fDHW = theResultsEnEV09NonResMax.NetEnergy_Reference.fDHW;
            theResultsEnEV09NonResEx.NetEnergy_Reference.fLighting = theResultsEnEV09NonResMax.NetEnergy_Reference.fLighting;
            theResultsEnEV09NonResEx.NetEnergy_Reference.fVentilation = theResultsEnEV09NonResMax.NetEnergy_Reference.fVentilation;
            theResultsEnEV09NonResEx.NetEnergy_Reference.fCooling = theResultsEnEV09NonResMax.NetEnergy_Reference.fCooling;
            theResultsEnEV09NonResEx.NetEnergy_Reference.fQ_f_x = theResultsEnEV09NonResMax.NetEnergy_Reference.fQ_f_x;

            theResultsEnEV09NonResMax.FinalEnergy_Exist.fValue = theResultsEnEV09NonResEx.FinalEnergy_Exist.fValue;
            theResultsEnEV09NonResMax.FinalEnergy_Exist.fHeating = theResultsEnEV09NonResEx.FinalEnergy_Exist.fHeating;
            theResultsEnEV09NonResMax.FinalEnergy_Exist.fDHW = theResultsEnEV09NonResEx.FinalEnergy_Exist.fDHW;
            theResultsEnEV09NonResMax.FinalEnergy_Exist.fLighting = theResultsEnEV09NonResEx.FinalEnergy_Exist.fLighting;
            theResultsEnEV09NonResMax.FinalEnergy_Exist.fVentilation = theResultsEnEV09NonResEx.FinalEnergy_Exist.fVentilation;
            theResultsEnEV09NonResMax.FinalEnergy_Exist.fCooling = theResultsEnEV09NonResEx.FinalEnergy_Exist.fCooling;
            theResultsEnEV09NonResMax.FinalEnergy_Exist.fQ_f_x = theResultsEnEV09NonResEx.FinalEnergy_Exist.fQ_f_x;

            theResultsEnEV09NonResEx.FinalEnergy_Reference.fValue = theResultsEnEV09NonResMax.FinalEnergy_Reference.fValue;
            theResultsEnEV09NonResEx.FinalEnergy_Reference.fHeating = theResultsEnEV09NonResMax.FinalEnergy_Reference.fHeating;
            theResultsEnEV09NonResEx.FinalEnergy_Reference.fDHW = theResultsEnEV09NonResMax.FinalEnergy_Reference.fDHW;
            theResultsEnEV09NonResEx.FinalEnergy_Reference.fLighting = theResultsEnEV09NonResMax.FinalEnergy_Reference.fLighting;
            theResultsEnEV09NonResEx.FinalEnergy_Reference.fVentilation = theResultsEnEV09NonResMax.FinalEnergy_Reference.fVentilation;
            theResultsEnEV09NonResEx.FinalEnergy_Reference.fCooling = theResultsEnEV09NonResMax.FinalEnergy_Reference.fCooling;
            theResultsEnEV09NonResEx.FinalEnergy_Reference.fQ_f_x = theResultsEnEV09NonResMax.FinalEnergy_Reference.fQ_f_x;

            // Per-source final energy is copied in both directions by building new entries with
            // the copy constructor, so each table ends up with entries of its own.
            foreach (ResultsEnEVEnergySummaryFinalEnergy theSourceFinalEnergyExist in theResultsEnEV09NonResEx.htFinalEnergyByEnergySource_Exist.Values)
            {
                theFinalEnergySummary = new ResultsEnEVEnergySummaryFinalEnergy(theSourceFinalEnergyExist);
                theResultsEnEV09NonResMax.htFinalEnergyByEnergySource_Exist.Add(theFinalEnergySummary.strEnergySourceID, theFinalEnergySummary);
            }

            foreach (ResultsEnEVEnergySummaryFinalEnergy theSourceFinalEnergyReference in theResultsEnEV09NonResMax.htFinalEnergyByEnergySource_Reference.Values)
            {
                theFinalEnergySummary = new ResultsEnEVEnergySummaryFinalEnergy(theSourceFinalEnergyReference);
                theResultsEnEV09NonResEx.htFinalEnergyByEnergySource_Reference.Add(theFinalEnergySummary.strEnergySourceID, theFinalEnergySummary);
            }

            // Primary energy per use follows the same two-way pattern as the net and final energy
            // above.
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fValue = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fValue;
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fHeating = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fHeating;
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fDHW = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fDHW;
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fLighting = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fLighting;
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fVentilation = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fVentilation;
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fCooling = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fCooling;
            theResultsEnEV09NonResMax.PrimaryEnergy_Exist.fQ_f_x = theResultsEnEV09NonResEx.PrimaryEnergy_Exist.fQ_f_x;

            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fValue = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fValue;
            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fHeating = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fHeating;
            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fDHW = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fDHW;
            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fLighting = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fLighting;
            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fVentilation = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fVentilation;
            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fCooling = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fCooling;
            theResultsEnEV09NonResEx.PrimaryEnergy_Reference.fQ_f_x = theResultsEnEV09NonResMax.PrimaryEnergy_Reference.fQ_f_x;
        }

		/// <summary>
		/// Deducts renewable electricity generated in the building, given as twelve monthly values
		/// in the building input, from the existing building's electrical final energy. The input
		/// is first added up, and a yearly total below 0.1 ends the correction with nothing
		/// deducted. The monthly values are copied into a local object, which the two part methods
		/// then reduce in place, so the input itself keeps its entered values.
		/// </summary>
		private void CorrectPrimaryEnergyByConsideringRenewablesPVGenerated(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09)
		{
			theBuilding.InputEnEV.PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();
			if (theBuilding.InputEnEV.PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValue < 0.1f)
				return;

			P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = new P0MonthlyValue();
			for(int index =0; index<12; index++)
			{
				thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[index] = theBuilding.InputEnEV.PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[index];
			}

			// The flag sets which part may use the generated power first. Example: 500 generated
			// in a month, with non-residential electricity 300 and residential electricity 400 in
			// that month. Non-residential first takes 300 and leaves 200 for the residential part;
			// residential first takes 400 and leaves 100.
			if (theBuilding.InputEnEV.bReduceNonResidentialFirstForMixedUsedBuildings)
			{
                CorrectPrimaryEnergyByConsideringRenewablesPVGeneratedNonResidentialBuilding(theBuilding, theResultsEnEV09, theResultsEnEV09.NonResidential, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
                CorrectPrimaryEnergyByConsideringRenewablesPVGeneratedResidentialBuilding(theBuilding, theResultsEnEV09, theResultsEnEV09.Residential, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
			}
			else
			{
				CorrectPrimaryEnergyByConsideringRenewablesPVGeneratedResidentialBuilding(theBuilding, theResultsEnEV09, theResultsEnEV09.Residential, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
				CorrectPrimaryEnergyByConsideringRenewablesPVGeneratedNonResidentialBuilding(theBuilding, theResultsEnEV09, theResultsEnEV09.NonResidential, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
			}
		}

        /// <summary>
        /// Deducts the remaining renewable power from the non-residential per-source final energy.
        /// It deducts first from the building's designated electricity source, then from other
        /// sources in the Electrical category, each call using what the previous one left. The
        /// amounts deducted per use are then summed into yearly totals and turned into primary
        /// energy reductions.
        /// </summary>
        private void CorrectPrimaryEnergyByConsideringRenewablesPVGeneratedNonResidentialBuilding(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonRes, DIN18599DataModel.P0GeneralModel.P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5)
        {
            // AddUp refreshes the yearly total of the shared monthly object, since the residential
            // part may already have reduced its months; below 0.1 nothing is left to deduct.
            thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();

            if (thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValue < 0.1f)
                return;

            DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy theFinalEnergyForElectricity;

            // The designated electricity source is looked up by its strObjectID in the _Exist
            // table. If the building has no final energy for it, this step is skipped.
            if (theResultsEnEV09NonRes.htFinalEnergyByEnergySource_Exist.ContainsKey(theBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID))
            {
                theFinalEnergyForElectricity = theResultsEnEV09NonRes.htFinalEnergyByEnergySource_Exist[theBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID] as DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy;
                if (theFinalEnergyForElectricity != null)
                {
                    DeductPowerFromRenewables(theResultsEnEV09, theResultsEnEV09NonRes, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, theFinalEnergyForElectricity);
                }
            }

            DIN18599MethodParameters.P1Navigator.P1EnergySource EnergySourceCurrent = null;

            // Other entries are checked against the building's energy sources. Only those whose
            // category is Electrical receive a deduction, and sources that cannot be found are
            // skipped.
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy theFinalEnergy in theResultsEnEV09NonRes.htFinalEnergyByEnergySource_Exist.Values)
            {
                if (!(theFinalEnergy.strObjectID == theBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID))
                {
                    EnergySourceCurrent = theBuilding.GetEnergySource(theFinalEnergy.strObjectID);
                    if (EnergySourceCurrent != null)
                        if (EnergySourceCurrent.enumCategory == (short)DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                            DeductPowerFromRenewables(theResultsEnEV09, theResultsEnEV09NonRes, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, theFinalEnergy);
                }
            }

            // The monthly used amounts per use were filled inside DeductPowerFromRenewables. AddUp
            // turns them into yearly values, which are copied per use into the _Total object.
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.AddUp();

            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.fValue;
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fHeating = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Heating.fValue;
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fDHW = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.DHW.fValue;
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fVentilation = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Ventilation.fValue;
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fLighting = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Lighting.fValue;
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fCooling = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Cooling.fValue;

            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.AddUp();

            // The monthly total of used power is copied slot by slot into
            // UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, which is then added
            // up for its yearly value.
            for (int i = 0; i < 12; i++)
            {
                theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] =
                    theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.fValues[i];
            }
            theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();

            // Runs last because it reads the _Total object filled just above.
            ReconsiderPrimaryEnergyForNonResidential(theBuilding, theResultsEnEV09, theResultsEnEV09NonRes, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
        }

        /// <summary>
        /// Applies the used renewable power to the existing building's non-residential final and
        /// primary energy. The yearly total and each use's share are subtracted from final energy.
        /// They are then multiplied by ff_p (2.6) and subtracted from the primary energy fields of
        /// the non-residential part and of the building. Example: 1000 used in total, 400 of it for
        /// heating, lowers FinalEnergy_Exist.fValue by 1000, Q_p_exist.fValue by 2600 and
        /// Q_p_exist.fHeating by 1040.
        /// </summary>
        private void ReconsiderPrimaryEnergyForNonResidential(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonRes, P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 )
        {
            float fValue = 0;
            float ff_p = 2.6f;

            fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fValue;

            theResultsEnEV09NonRes.FinalEnergy_Exist.fValue -= fValue;
            // Every subtraction in this method is floored the same way: a result below 0.001,
            // including a small positive rest, is set to zero, so none of the reduced figures can
            // turn negative.
            if (theResultsEnEV09NonRes.FinalEnergy_Exist.fValue < 0.001f)
            {
                theResultsEnEV09NonRes.FinalEnergy_Exist.fValue = 0;
            }
            // Final energy is reduced by the plain amount; only the primary energy fields receive
            // the amount multiplied by ff_p.
            fValue *= ff_p;
            theResultsEnEV09NonRes.fQ_p_exist -= fValue;
            if (theResultsEnEV09NonRes.fQ_p_exist < 0.001f)
            {
                theResultsEnEV09NonRes.fQ_p_exist = 0;
            }
            theResultsEnEV09NonRes.Q_p_exist.fValue -= fValue;
            if (theResultsEnEV09NonRes.Q_p_exist.fValue < 0.001f)
            {
                theResultsEnEV09NonRes.Q_p_exist.fValue = 0;
            }
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fValue -= fValue;
            if (theResultsEnEV09NonRes.PrimaryEnergy_Exist.fValue < 0.001f)
            {
                theResultsEnEV09NonRes.PrimaryEnergy_Exist.fValue = 0;
            }
            // The building-wide scalar and total are reduced by the same primary amount as the
            // non-residential ones.
            theResultsEnEV09.fQ_p_exist -= fValue;
            if (theResultsEnEV09.fQ_p_exist < 0.001f)
            {
                theResultsEnEV09.fQ_p_exist = 0;
            }
            theResultsEnEV09.Q_p_exist.fValue -= fValue;
            if (theResultsEnEV09.Q_p_exist.fValue < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fValue = 0;
            }


            //Heating
            fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fHeating;

            // Each use follows the same order for heating, DHW, lighting, ventilation and cooling.
            // First final energy drops by the used amount. Then the non-residential Q_p_exist and
            // PrimaryEnergy_Exist, and the building's Q_p_exist, drop by that amount times ff_p.
            theResultsEnEV09NonRes.FinalEnergy_Exist.fHeating -= fValue;
            if (theResultsEnEV09NonRes.FinalEnergy_Exist.fHeating < 0.001f)
            {
                theResultsEnEV09NonRes.FinalEnergy_Exist.fHeating = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09NonRes.Q_p_exist.fHeating -= fValue;
            if (theResultsEnEV09NonRes.Q_p_exist.fHeating < 0.001f)
            {
                theResultsEnEV09NonRes.Q_p_exist.fHeating = 0;
            }
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fHeating -= fValue;
            if (theResultsEnEV09NonRes.PrimaryEnergy_Exist.fHeating < 0.001f)
            {
                theResultsEnEV09NonRes.PrimaryEnergy_Exist.fHeating = 0;
            }
            theResultsEnEV09.Q_p_exist.fHeating -= fValue;
            if (theResultsEnEV09.Q_p_exist.fHeating < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fHeating = 0;
            }

            //DHW
            fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fDHW;

            theResultsEnEV09NonRes.FinalEnergy_Exist.fDHW -= fValue;
            if (theResultsEnEV09NonRes.FinalEnergy_Exist.fDHW < 0.001f)
            {
                theResultsEnEV09NonRes.FinalEnergy_Exist.fDHW = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09NonRes.Q_p_exist.fDHW -= fValue;
            if (theResultsEnEV09NonRes.Q_p_exist.fDHW < 0.001f)
            {
                theResultsEnEV09NonRes.Q_p_exist.fDHW = 0;
            }
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fDHW -= fValue;
            if (theResultsEnEV09NonRes.PrimaryEnergy_Exist.fDHW < 0.001f)
            {
                theResultsEnEV09NonRes.PrimaryEnergy_Exist.fDHW = 0;
            }
            theResultsEnEV09.Q_p_exist.fDHW -= fValue;
            if (theResultsEnEV09.Q_p_exist.fDHW < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fDHW = 0;
            }

            //Lighting
            fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fLighting;

            theResultsEnEV09NonRes.FinalEnergy_Exist.fLighting -= fValue;
            if (theResultsEnEV09NonRes.FinalEnergy_Exist.fLighting < 0.001f)
            {
                theResultsEnEV09NonRes.FinalEnergy_Exist.fLighting = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09NonRes.Q_p_exist.fLighting -= fValue;
            if (theResultsEnEV09NonRes.Q_p_exist.fLighting < 0.001f)
            {
                theResultsEnEV09NonRes.Q_p_exist.fLighting = 0;
            }
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fLighting -= fValue;
            if (theResultsEnEV09NonRes.PrimaryEnergy_Exist.fLighting < 0.001f)
            {
                theResultsEnEV09NonRes.PrimaryEnergy_Exist.fLighting = 0;
            }
            theResultsEnEV09.Q_p_exist.fLighting -= fValue;
            if (theResultsEnEV09.Q_p_exist.fLighting < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fLighting = 0;
            }

            //Ventilation
            fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fVentilation;

            theResultsEnEV09NonRes.FinalEnergy_Exist.fVentilation -= fValue;
            if (theResultsEnEV09NonRes.FinalEnergy_Exist.fVentilation < 0.001f)
            {
                theResultsEnEV09NonRes.FinalEnergy_Exist.fVentilation = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09NonRes.Q_p_exist.fVentilation -= fValue;
            if (theResultsEnEV09NonRes.Q_p_exist.fVentilation < 0.001f)
            {
                theResultsEnEV09NonRes.Q_p_exist.fVentilation = 0;
            }
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fVentilation -= fValue;
            if (theResultsEnEV09NonRes.PrimaryEnergy_Exist.fVentilation < 0.001f)
            {
                theResultsEnEV09NonRes.PrimaryEnergy_Exist.fVentilation = 0;
            }
            theResultsEnEV09.Q_p_exist.fVentilation -= fValue;
            if (theResultsEnEV09.Q_p_exist.fVentilation < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fVentilation = 0;
            }

            //Cooling
            fValue = theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fCooling;

            theResultsEnEV09NonRes.FinalEnergy_Exist.fCooling -= fValue;
            if (theResultsEnEV09NonRes.FinalEnergy_Exist.fCooling < 0.001f)
            {
                theResultsEnEV09NonRes.FinalEnergy_Exist.fCooling = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09NonRes.Q_p_exist.fCooling -= fValue;
            if (theResultsEnEV09NonRes.Q_p_exist.fCooling < 0.001f)
            {
                theResultsEnEV09NonRes.Q_p_exist.fCooling = 0;
            }
            theResultsEnEV09NonRes.PrimaryEnergy_Exist.fCooling -= fValue;
            if (theResultsEnEV09NonRes.PrimaryEnergy_Exist.fCooling < 0.001f)
            {
                theResultsEnEV09NonRes.PrimaryEnergy_Exist.fCooling = 0;
            }
            theResultsEnEV09.Q_p_exist.fCooling -= fValue;
            if (theResultsEnEV09.Q_p_exist.fCooling < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fCooling = 0;
            }
        }

        /// <summary>
        /// Uses renewable power month by month on one non-residential per-source entry. Each
        /// month's deduction is the smaller of the remaining power and the entry's monthly total.
        /// It is spread over heating, DHW, lighting, ventilation and cooling by each use's share of
        /// that total. The shares are recorded as used power, and the power left for the month is
        /// reduced. Entries with a yearly total below 0.1 are skipped.
        /// </summary>
        private void DeductPowerFromRenewables(DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnev09BuildingNonResidential theResultsEnEV09NonRes, DIN18599DataModel.P0GeneralModel.P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy theFinalEnergy)
        {
            if (theFinalEnergy.fValue < 0.1f)
                return;

            float fValue = 0f;
            float fAnteil = 0f;


            // Months whose final energy is below 0.01 are skipped, which also keeps the share
            // divisions below from dividing by zero.
            for (int i = 0; i < 12; i++)
            {
                if(theFinalEnergy.fValues[i] < 0.01f)
                {
                    continue;
                }

                // The deduction is capped at the month's demand. Example: demand 300 and power 500
                // give 300, leaving 200; demand 300 and power 200 give 200, leaving none.
                if (thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] >= theFinalEnergy.fValues[i])
                {
                    fValue = theFinalEnergy.fValues[i];
                }
                else
                {
                    fValue = thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i];
                }

                //Heizung
                fAnteil = theFinalEnergy.Heating.fValues[i]/theFinalEnergy.fValues[i];
                // Example: a month total of 300 with heating 120 and lighting 180, deducting 200.
                // Heating's share of 0.4 removes 80, leaving 40; lighting's share of 0.6 removes
                // 120, leaving 60; used power records 80 and 120.
                theFinalEnergy.Heating.fValues[i] = theFinalEnergy.Heating.fValues[i] - fValue * fAnteil;
                // Use values below 0.01 after the deduction are set to zero; the amount recorded
                // as used is still the full share.
                if (theFinalEnergy.Heating.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Heating.fValues[i] = 0;
                }
                theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Heating[i] += fValue * fAnteil;

                //WW
                fAnteil = theFinalEnergy.DHW.fValues[i]/theFinalEnergy.fValues[i];
                theFinalEnergy.DHW.fValues[i] = theFinalEnergy.DHW.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.DHW.fValues[i] < 0.01f)
                {
                    theFinalEnergy.DHW.fValues[i] = 0;
                }
                theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.DHW[i] += fValue * fAnteil;

                //Licht
                fAnteil = theFinalEnergy.Lighting.fValues[i]/theFinalEnergy.fValues[i];
                theFinalEnergy.Lighting.fValues[i] = theFinalEnergy.Lighting.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Lighting.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Lighting.fValues[i] = 0;
                }
                theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Lighting[i] += fValue * fAnteil;

                //Raumlufttechnik
                fAnteil = theFinalEnergy.Ventilation.fValues[i]/theFinalEnergy.fValues[i];
                theFinalEnergy.Ventilation.fValues[i] = theFinalEnergy.Ventilation.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Ventilation.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Ventilation.fValues[i] = 0;
                }
                theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Ventilation[i] += fValue * fAnteil;

                //Kälte
                fAnteil = theFinalEnergy.Cooling.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.Cooling.fValues[i] = theFinalEnergy.Cooling.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Cooling.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Cooling.fValues[i] = 0;
                }
                theResultsEnEV09NonRes.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Cooling[i] += fValue * fAnteil;

                //Genutzter Strom
                thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] = thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] - fValue;
                // The monthly power array is changed in place, so the next entry or the other
                // building part sees only what is left for this month.
                if (thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] < 0.01f)
                {
                    thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] = 0;
                }

            }
            // Both objects are added up again so their yearly values reflect the reduced monthly
            // values.
            theFinalEnergy.AddUp();
            thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();
        }

        /// <summary>
        /// Residential counterpart of the non-residential renewable power method. It deducts first
        /// from the entry for the ID in BuildingParameters.strEnergySourceIDForElectricalEnergy in
        /// htQfByEnergySource, then from other entries whose energy source is in the Electrical
        /// category. The used amounts are then turned into yearly totals and primary energy
        /// reductions. The table can include the electricity entry created for the residential
        /// cooling, so auxiliary cooling energy can also be covered.
        /// </summary>
        private void CorrectPrimaryEnergyByConsideringRenewablesPVGeneratedResidentialBuilding(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09Res, DIN18599DataModel.P0GeneralModel.P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5)
        {
            // Refreshes the total of the shared monthly object; when the non-residential part ran
            // first, it holds only what that part left.
            thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();

            if (thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValue < 0.1f)
                return;

            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly theFinalEnergyForElectricity;

            if (theResultsEnEV09Res.htQfByEnergySource.ContainsKey(theBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy))
            {
                theFinalEnergyForElectricity = theResultsEnEV09Res.htQfByEnergySource[theBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy] as DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly;
                if (theFinalEnergyForElectricity != null)
                {
                    DeductPowerFromRenewables(theResultsEnEV09, theResultsEnEV09Res, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, theFinalEnergyForElectricity);
                }
            }

            DIN18599MethodParameters.P1Navigator.P1EnergySource EnergySourceCurrent = null;

            foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly theFinalEnergy in theResultsEnEV09Res.htQfByEnergySource.Values)
            {
                if (!(theFinalEnergy.strEnergySourceID == theBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy))
                {
                    EnergySourceCurrent = theBuilding.GetEnergySource(theFinalEnergy.strEnergySourceID);
                    if (EnergySourceCurrent != null)
                        if (EnergySourceCurrent.enumCategory == (short)DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                            DeductPowerFromRenewables(theResultsEnEV09, theResultsEnEV09Res, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, theFinalEnergy);
                }
            }

            // Yearly totals of used power per residential use, built from the monthly values
            // recorded during the deduction.
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.AddUp();

            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.fValue;
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fHeating = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Heating.fValue;
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fDHW = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.DHW.fValue;
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_Heating = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_Heating.fValue;
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_DHW = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_DHW.fValue;
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_Ventilation = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_Ventilation.fValue;
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_Cooling = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_Cooling.fValue;

            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.AddUp();

            for (int i = 0; i < 12; i++)
            {
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] =
                    theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.fValues[i];
            }
            theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();

            // Reads the _Total object filled above, so it must come after it.
            ReconsiderPrimaryEnergyForResidential(theBuilding, theResultsEnEV09, theResultsEnEV09Res, thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);

        }

        /// <summary>
        /// Residential counterpart of ReconsiderPrimaryEnergyForNonResidential. Each used amount
        /// lowers the matching Qf_tot field and, multiplied by ff_p (2.6), the residential and
        /// building Q_p_exist fields. Auxiliary amounts reduce the primary field of the use they
        /// serve: heating lowers fHeating, DHW lowers fDHW, ventilation lowers fVentilation and
        /// cooling lowers fCooling. Example: 200 of auxiliary heating lowers Qf_tot.fAux_Heating by
        /// 200 and both Q_p_exist.fHeating fields by 520.
        /// </summary>
        private void ReconsiderPrimaryEnergyForResidential(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09Res, DIN18599DataModel.P0GeneralModel.P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5)
        {
            float fValue = 0;
            float ff_p = 2.6f;

            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fValue;

            // All subtractions here are floored at zero below 0.001, as in the non-residential
            // method. No PrimaryEnergy_Exist field is changed; only Qf_tot and the Q_p_exist
            // figures are.
            theResultsEnEV09Res.Qf_tot.fValue -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fValue < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fValue = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.fQ_p_exist -= fValue;
            if (theResultsEnEV09Res.fQ_p_exist < 0.001f)
            {
                theResultsEnEV09Res.fQ_p_exist = 0;
            }
            theResultsEnEV09Res.Q_p_exist.fValue -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fValue < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fValue = 0;
            }
            theResultsEnEV09.fQ_p_exist -= fValue;
            if (theResultsEnEV09.fQ_p_exist < 0.001f)
            {
                theResultsEnEV09.fQ_p_exist = 0;
            }
            theResultsEnEV09.Q_p_exist.fValue -= fValue;
            if (theResultsEnEV09.Q_p_exist.fValue < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fValue = 0;
            }

            //Heating
            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fHeating;

            theResultsEnEV09Res.Qf_tot.fHeating -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fHeating < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fHeating = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.Q_p_exist.fHeating -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fHeating < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fHeating = 0;
            }
            theResultsEnEV09.Q_p_exist.fHeating -= fValue;
            if (theResultsEnEV09.Q_p_exist.fHeating < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fHeating = 0;
            }

            //DHW
            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fDHW;

            theResultsEnEV09Res.Qf_tot.fDHW -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fDHW < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fDHW = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.Q_p_exist.fDHW -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fDHW < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fDHW = 0;
            }
            theResultsEnEV09.Q_p_exist.fDHW -= fValue;
            if (theResultsEnEV09.Q_p_exist.fDHW < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fDHW = 0;
            }


            //Auxiliary Heating
            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_Heating;

            theResultsEnEV09Res.Qf_tot.fAux_Heating -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fAux_Heating < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fAux_Heating = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.Q_p_exist.fHeating -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fHeating < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fHeating = 0;
            }
            theResultsEnEV09.Q_p_exist.fHeating -= fValue;
            if (theResultsEnEV09.Q_p_exist.fHeating < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fHeating = 0;
            }

            //Auxiliary DHW
            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_DHW;

            theResultsEnEV09Res.Qf_tot.fAux_DHW -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fAux_DHW < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fAux_DHW = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.Q_p_exist.fDHW -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fDHW < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fDHW = 0;
            }
            theResultsEnEV09.Q_p_exist.fDHW -= fValue;
            if (theResultsEnEV09.Q_p_exist.fDHW < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fDHW = 0;
            }

            //Auxiliary Ventilation
            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_Ventilation;

            theResultsEnEV09Res.Qf_tot.fAux_Ventilation -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fAux_Ventilation < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fAux_Ventilation = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.Q_p_exist.fVentilation -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fVentilation < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fVentilation = 0;
            }
            theResultsEnEV09.Q_p_exist.fVentilation -= fValue;
            if (theResultsEnEV09.Q_p_exist.fVentilation < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fVentilation = 0;
            }

            //Auxillary Cooling
            fValue = theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total.fAux_Cooling;

            theResultsEnEV09Res.Qf_tot.fAux_Cooling -= fValue;
            if (theResultsEnEV09Res.Qf_tot.fAux_Cooling < 0.001f)
            {
                theResultsEnEV09Res.Qf_tot.fAux_Cooling = 0;
            }
            fValue *= ff_p;
            theResultsEnEV09Res.Q_p_exist.fCooling -= fValue;
            if (theResultsEnEV09Res.Q_p_exist.fCooling < 0.001f)
            {
                theResultsEnEV09Res.Q_p_exist.fCooling = 0;
            }
            theResultsEnEV09.Q_p_exist.fCooling -= fValue;
            if (theResultsEnEV09.Q_p_exist.fCooling < 0.001f)
            {
                theResultsEnEV09.Q_p_exist.fCooling = 0;
            }
        }

        /// <summary>
        /// Residential counterpart of the monthly deduction. Each month's deducted amount is capped
        /// the same way, then split over heating, DHW and the four auxiliary uses by their share of
        /// the month's total; plain cooling is not among the shares. Example: a month total of 100
        /// with auxiliary cooling 100 and power 60 removes 60 from auxiliary cooling and records 60
        /// as used.
        /// </summary>
        private void DeductPowerFromRenewables(DIN18599DataModel.EnEV.ResultsEnEV09Building theResultsEnEV09, DIN18599DataModel.EnEV.ResultsEnev09BuildingResidential theResultsEnEV09Res, DIN18599DataModel.P0GeneralModel.P0MonthlyValue thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5, DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly theFinalEnergy)
        {
            if (theFinalEnergy.fValue < 0.1f)
                return;

            float fValue = 0f;
            float fAnteil = 0f;


            // Months under 0.01 are skipped, so the share divisions below never divide by a value
            // that small.
            for (int i = 0; i < 12; i++)
            {
                if (theFinalEnergy.fValues[i] < 0.01f)
                {
                    continue;
                }

                if (thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] >= theFinalEnergy.fValues[i])
                {
                    fValue = theFinalEnergy.fValues[i];
                }
                else
                {
                    fValue = thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i];
                }

                //Heizung
                fAnteil = theFinalEnergy.Heating.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.Heating.fValues[i] = theFinalEnergy.Heating.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Heating.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Heating.fValues[i] = 0;
                }
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Heating[i] += fValue * fAnteil;

                //WW
                fAnteil = theFinalEnergy.DHW.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.DHW.fValues[i] = theFinalEnergy.DHW.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.DHW.fValues[i] < 0.01f)
                {
                    theFinalEnergy.DHW.fValues[i] = 0;
                }
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.DHW[i] += fValue * fAnteil;

                //Hilfsenergie Heizung
                fAnteil = theFinalEnergy.Aux_Heating.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.Aux_Heating.fValues[i] = theFinalEnergy.Aux_Heating.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Aux_Heating.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Aux_Heating.fValues[i] = 0;
                }
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_Heating[i] += fValue * fAnteil;

                //Hilfsenergie WW
                fAnteil = theFinalEnergy.Aux_DHW.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.Aux_DHW.fValues[i] = theFinalEnergy.Aux_DHW.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Aux_DHW.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Aux_DHW.fValues[i] = 0;
                }
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_DHW[i] += fValue * fAnteil;

                //Hilfsenergie Raumlufttechnik
                fAnteil = theFinalEnergy.Aux_Ventilation.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.Aux_Ventilation.fValues[i] = theFinalEnergy.Aux_Ventilation.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Aux_Ventilation.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Aux_Ventilation.fValues[i] = 0;
                }
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_Ventilation[i] += fValue * fAnteil;

                //Hilfsenergie Kälte
                fAnteil = theFinalEnergy.Aux_Cooling.fValues[i] / theFinalEnergy.fValues[i];
                theFinalEnergy.Aux_Cooling.fValues[i] = theFinalEnergy.Aux_Cooling.fValues[i] - fValue * fAnteil;
                if (theFinalEnergy.Aux_Cooling.fValues[i] < 0.01f)
                {
                    theFinalEnergy.Aux_Cooling.fValues[i] = 0;
                }
                theResultsEnEV09Res.UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly.Aux_Cooling[i] += fValue * fAnteil;

                //Genutzter Strom
                thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] = thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] - fValue;
                // Remaining power is written back into the shared monthly array, which is how the
                // leftover reaches the next entry or the non-residential part.
                if (thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] < 0.01f)
                {
                    thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.fValues[i] = 0;
                }
            }
            theFinalEnergy.AddUp();
            thePowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5.AddUp();
        }

        #region Envelope
        /// <summary>
        /// Computes envelope figures. Heated zones of the source building that are not flagged for
        /// skipping give mean U-values and transmission heat transfer coefficients, and heated
        /// zones of the destination building give the reference coefficients. The summed
        /// coefficients are divided by the source building's envelope area, limits are set by
        /// building type, and the mean U-values are checked against their limits. Results are
        /// copied between the two buildings so each holds the full set.
        /// </summary>
        internal void CalculateEnev09AdditionalParameter(DIN18599Building theSourceBuilding, DIN18599Building theDestinationBuilding)
        {
            // Both temperature-band accumulators are replaced with new objects, so mean U sums
            // from a previous run are not carried over. The fA and fH_T sums of the residential
            // and non-residential parts are not reset here, so they must start at zero.
            theSourceBuilding.ResultsEnEV09.NonResidential.MeanUValueLowTemperature = new DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA();
            theSourceBuilding.ResultsEnEV09.NonResidential.MeanUValueNormalTemperature = new DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA();


            float fValue;

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in theSourceBuilding.Zones.Values)
            {
                // Only heated zones count. The source building also drops zones flagged for
                // skipping, while the destination loop below has no such check.
                if (!theZone.ResultsParameterZone.IsHeated)
                    continue;

                if (theZone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                    continue;
                // Non-residential zones get both the mean U-value check and the transmission
                // coefficient; residential zones get only the coefficient.
                if (theZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    CalculateEnEV09NonResidentialForMaxMeanUValueAtEnvelope(theSourceBuilding, theZone);
                    CalculateEnEV09NonResidentialForTransmissionHeatTransferCoefficient(theSourceBuilding, theZone);
                }
                else
                {
                    CalculateEnEV09ResidentialForTransmissionHeatTransferCoefficient(theSourceBuilding, theZone);
                }
            }

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in theDestinationBuilding.Zones.Values)
            {
                if (!theZone.ResultsParameterZone.IsHeated)
                    continue;

                // Reference coefficients are summed from the destination building's zones. Only
                // their H_T sum is used at building level, not their area.
                if (!theZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    CalculateEnEV09ResidentialForTransmissionHeatTransferCoefficientRefKfW(theDestinationBuilding, theZone);
                }
                else
                {
                    CalculateEnEV09NonResidentialForTransmissionHeatTransferCoefficientRefKfW(theDestinationBuilding, theZone);
                }
            }

            // Turns the sums into values per envelope area, dividing both buildings' sums by the
            // source building's area. Example: a source H_T of 300 over area 600 gives 0.5, and a
            // destination sum of 270 gives 0.45.
            if(theSourceBuilding.ResultsEnEV09.Residential.fA > 0.0001f)
            {
                theSourceBuilding.ResultsEnEV09.Residential.fH_T_exist = theSourceBuilding.ResultsEnEV09.Residential.fH_T_exist / theSourceBuilding.ResultsEnEV09.Residential.fA;
                theDestinationBuilding.ResultsEnEV09.Residential.fH_T_Ref_KfW = theDestinationBuilding.ResultsEnEV09.Residential.fH_T_Ref_KfW / theSourceBuilding.ResultsEnEV09.Residential.fA;
            }
            else
            {
                theSourceBuilding.ResultsEnEV09.Residential.fH_T_Ref_KfW = 0;
            }

            // The non-residential area is also copied into the destination building, because the
            // reference methods do not sum area.
            if (theSourceBuilding.ResultsEnEV09.NonResidential.fA > 0.0001f)
            {
                theSourceBuilding.ResultsEnEV09.NonResidential.fH_T_exist = theSourceBuilding.ResultsEnEV09.NonResidential.fH_T_exist / theSourceBuilding.ResultsEnEV09.NonResidential.fA;
                theDestinationBuilding.ResultsEnEV09.NonResidential.fH_T_Ref_KfW = theDestinationBuilding.ResultsEnEV09.NonResidential.fH_T_Ref_KfW / theSourceBuilding.ResultsEnEV09.NonResidential.fA;
                theDestinationBuilding.ResultsEnEV09.NonResidential.fA = theSourceBuilding.ResultsEnEV09.NonResidential.fA;
            }
            else
            {
                theSourceBuilding.ResultsEnEV09.NonResidential.fH_T_exist = 0;
                theSourceBuilding.ResultsEnEV09.NonResidential.fH_T_Ref_KfW = 0;
            }


            // Sets the limit for the residential per-area value by building type, multiplied by
            // 1.4 for an existing building. Example: a detached house with fA_N 200 that is an
            // existing building gets 0.4 × 1.4 = 0.56; above 350 the base is 0.5. Any other type
            // leaves fH_T_max unchanged.
            fValue = 1;
            if(theSourceBuilding.InputEnEV.bIsExistingBuilding)
            {
                fValue = 1.4f;
            }
            switch (theSourceBuilding.InputEnEV.enumResidentialBuildingType)
            {
                case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.DetachedHouse:
                    if (theSourceBuilding.ResultsEnEV09.Residential.fA_N > 350)
                        theSourceBuilding.ResultsEnEV09.Residential.fH_T_max = 0.5f* fValue;
                    else
                        theSourceBuilding.ResultsEnEV09.Residential.fH_T_max = 0.4f* fValue;
                    break;
                case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.SemiDetachedHouse:
                    theSourceBuilding.ResultsEnEV09.Residential.fH_T_max = 0.45f* fValue;
                    break;
                case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.OtherResidentialBuildings:
                    theSourceBuilding.ResultsEnEV09.Residential.fH_T_max = 0.65f* fValue;
                    break;
                case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.Extension:
                    theSourceBuilding.ResultsEnEV09.Residential.fH_T_max = 0.65f* fValue;
                    break;
                default:
                    break;
            }

            // These copies make both buildings show the actual value, the limit and the reference
            // value side by side.
            theDestinationBuilding.ResultsEnEV09.Residential.fH_T_exist = theSourceBuilding.ResultsEnEV09.Residential.fH_T_exist;
            theDestinationBuilding.ResultsEnEV09.Residential.fH_T_max = theSourceBuilding.ResultsEnEV09.Residential.fH_T_max;

            theSourceBuilding.ResultsEnEV09.Residential.fH_T_Ref_KfW = theDestinationBuilding.ResultsEnEV09.Residential.fH_T_Ref_KfW;

            theDestinationBuilding.ResultsEnEV09.NonResidential.fH_T_exist = theSourceBuilding.ResultsEnEV09.NonResidential.fH_T_exist;

            theSourceBuilding.ResultsEnEV09.NonResidential.fH_T_Ref_KfW = theDestinationBuilding.ResultsEnEV09.NonResidential.fH_T_Ref_KfW;


            // Starts as true; the checks below can only set it to false, so it stays true only
            // when every group in both bands is within its limit.
            theSourceBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded = true;
            // Each band's mean U-values are computed from its sums and compared with the limits
            // set by the first zone that filled them.
            CalculateEnev09AdditionalParameterForKfW55BuildingOrNot(theSourceBuilding, theSourceBuilding.ResultsEnEV09.NonResidential.MeanUValueLowTemperature);
            CalculateEnev09AdditionalParameterForKfW55BuildingOrNot(theSourceBuilding, theSourceBuilding.ResultsEnEV09.NonResidential.MeanUValueNormalTemperature);

            // The checked band results are then copied into the destination building's bands.
            CalculateEnev09AdditionalParameterForRefKfW55Building(theSourceBuilding.ResultsEnEV09.NonResidential.MeanUValueLowTemperature, theDestinationBuilding.ResultsEnEV09.NonResidential.MeanUValueLowTemperature);
            CalculateEnev09AdditionalParameterForRefKfW55Building(theSourceBuilding.ResultsEnEV09.NonResidential.MeanUValueNormalTemperature, theDestinationBuilding.ResultsEnEV09.NonResidential.MeanUValueNormalTemperature);

            //Use the results for the KfW reference building to derivate the max. m-Uwerte of the reference bulding.
            theDestinationBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded = theSourceBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded;
        }

        /// <summary>
        /// Builds one non-residential zone's area-weighted mean U-values for four groups: opaque
        /// elements, transparent fenestration, curtain walls and rooflights. The same sums are
        /// added to the building's band for the zone's heating setpoint. Zones with a setpoint
        /// below 12 are left out, those below 19 go to the low-temperature band, and the rest go to
        /// the normal band. Limits are multiplied by 1.4 for an existing building. Example: a
        /// setpoint of 21 in an existing building gives an opaque limit of 0.35 × 1.4 = 0.49.
        /// </summary>
        private void CalculateEnEV09NonResidentialForMaxMeanUValueAtEnvelope(DIN18599Building theBuilding, DIN18599DataModel.P0GeneralModel.P0Zone theCurrentZone)
        {
            if(theCurrentZone.ResultsParameterZone.ftheta_i_h_setpoint < 12.0f)
            {//zone is not to be heated

                return;
            }
            // A new per-zone object is created on every call, so the zone's sums start from zero
            // each time.
            theCurrentZone.ResultsEnEV09.MeanUValues = new DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA();
            DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA theMeanUValue = theCurrentZone.ResultsEnEV09.MeanUValues;
            theMeanUValue.alConsideredZones.Add(theCurrentZone.strObjectID);
            theMeanUValue.ftheta_i_h_setpoint = theCurrentZone.ResultsParameterZone.ftheta_i_h_setpoint;


            // fKErweiterung is 1.4 for an existing building and 1 otherwise, and scales all four
            // limits of either band.
            float fKErweiterung;
            if (theBuilding.InputEnEV.bIsExistingBuilding)
            {
                fKErweiterung = 1.4f;
            }
            else
            {
                fKErweiterung = 1;
            }

            DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA theMeanUValueToComplete = null;

            // The 19 threshold splits zones into the two bands; a setpoint of exactly 19 counts as
            // normal temperature.
            if (theMeanUValue.ftheta_i_h_setpoint < 19.0f)
            {
                theMeanUValueToComplete = theBuilding.ResultsEnEV09.NonResidential.MeanUValueLowTemperature;
                theMeanUValue.OpaqueCEsToOutside.MaxMeanUValue = 0.5f * fKErweiterung;
                theMeanUValue.TransparentFenestrationSystems.MaxMeanUValue = 2.8f * fKErweiterung;
                theMeanUValue.CurtainWalls.MaxMeanUValue = 3.0f * fKErweiterung;
                theMeanUValue.Rooflights.MaxMeanUValue = 3.1f * fKErweiterung;
            }
            else
            {
                theMeanUValueToComplete = theBuilding.ResultsEnEV09.NonResidential.MeanUValueNormalTemperature;
                theMeanUValue.OpaqueCEsToOutside.MaxMeanUValue = 0.35f * fKErweiterung;
                theMeanUValue.TransparentFenestrationSystems.MaxMeanUValue = 1.9f * fKErweiterung;
                theMeanUValue.CurtainWalls.MaxMeanUValue = 1.9f * fKErweiterung;
                theMeanUValue.Rooflights.MaxMeanUValue = 3.1f * fKErweiterung;
            }

            // The band takes the limits of the first zone that finds its opaque limit below 0.1.
            // Later zones in the same band leave the band limits as they are.
            if(theMeanUValueToComplete.OpaqueCEsToOutside.MaxMeanUValue < 0.1)
            {
                theMeanUValueToComplete.OpaqueCEsToOutside.MaxMeanUValue = theMeanUValue.OpaqueCEsToOutside.MaxMeanUValue;
                theMeanUValueToComplete.TransparentFenestrationSystems.MaxMeanUValue = theMeanUValue.TransparentFenestrationSystems.MaxMeanUValue;
                theMeanUValueToComplete.CurtainWalls.MaxMeanUValue = theMeanUValue.CurtainWalls.MaxMeanUValue;
                theMeanUValueToComplete.Rooflights.MaxMeanUValue = theMeanUValue.Rooflights.MaxMeanUValue;
            }

            // Every zone added to the band is listed, so the band records which zones its sums
            // contain.
            theMeanUValueToComplete.alConsideredZones.Add(theCurrentZone.strObjectID);


            float a=1;
            bool bAreaDeductionisConsidered = false;
            float fArea =0;
            float fU =0;
            float fUA=0;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement theCEParameter =null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedCE = null;
            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement theCE in theCurrentZone.ConstructionElements.Values)
            {
                theCEParameter = theCE.ResultsParameter;
                theAssignedCE = theCE.GetResultsForCe(theCurrentZone.strObjectID);
                // Internally adjacent elements are skipped before the switch. Zone-to-zone
                // elements are skipped by the continue inside the switch, which in C# continues
                // the foreach loop.
                if (theAssignedCE.enAdjacentToCaseHeating == AdjacentTo.Internal)
                    continue;
                {
                    bAreaDeductionisConsidered = false;
                    //calculate fFactor
                    switch (theAssignedCE.enAdjacentToCaseHeating)
                    {
                        case AdjacentTo.ZoneZone:
                            continue;
                        // a weights each element's UA: 1 towards outside, and 0.5 towards an
                        // unconditioned zone or the ground. For ground elements, an entered
                        // deduction area above 0.0001 is subtracted before weighting.
                        case AdjacentTo.ZoneOutside:
                            a = 1;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            a = 0.5f;
                            break;
                        case AdjacentTo.ZoneGround:
                            bAreaDeductionisConsidered = (theCE.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m > 0.0001f);
                            a=0.5f;
                            break;
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        default:
                            break;
                    }

                    // Example: a ground element of area 50 with deduction 10, U 0.3 and a 0.5
                    // gives (50 − 10) × 0.3 × 0.5 = 6. Negative areas and U-values below 0.0001
                    // are clamped to zero.
                    fArea = theCE.fA;
                    if(bAreaDeductionisConsidered)
                    {
                        fArea -= theCE.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
                    }
                    if (fArea < 0.0001f)
                    {
                        fArea = 0;
                    }


                    fU = theCEParameter.fU;
                    if (fU < 0.0001f)
                    {
                        fU = 0;
                    }

                    fUA = fArea * fU * a;

                    // Elements of these five EnEV09 types add nothing to the opaque sums, but
                    // their fenestration systems are still processed below.
                    if(theCE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    {
                        fArea = 0;
                        fUA = 0;
                    }
                    if (theCE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        fArea = 0;
                        fUA = 0;
                    }
                    if (theCE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU)
                    {
                        fArea = 0;
                        fUA = 0;
                    }
                    if (theCE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                    {
                        fArea = 0;
                        fUA = 0;
                    }
                    if (theCE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                    {
                        fArea = 0;
                        fUA = 0;
                    }

                    theMeanUValue.OpaqueCEsToOutside.fSumA += fArea;
                    theMeanUValue.OpaqueCEsToOutside.fSumUmultA += fUA;
                    theMeanUValueToComplete.OpaqueCEsToOutside.fSumA += fArea;
                    theMeanUValueToComplete.OpaqueCEsToOutside.fSumUmultA += fUA;

                    // Each fenestration system uses its parent element's factor a and goes into
                    // one of three groups by its EnEV09 type; types not listed add nothing.
                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem theFS in theCE.FenestrationSystems)
                    {
                        fArea = theFS.fA;
                        if (fArea < 0.0001f)
                        {
                            fArea = 0;
                        }

                        fU = theFS.ResultsParameter.fU;
                        if (fU < 0.0001f)
                        {
                            fU = 0;
                        }
                        fUA = fArea * fU * a;

                        switch (theFS.enumEnEV09FenestrationSystemType)
                        {
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:
                                theMeanUValue.CurtainWalls.fSumA += fArea;
                                theMeanUValue.CurtainWalls.fSumUmultA += fUA;
                                theMeanUValueToComplete.CurtainWalls.fSumA += fArea;
                                theMeanUValueToComplete.CurtainWalls.fSumUmultA += fUA;
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightDome:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightBand:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.GlassRoof:
                                theMeanUValue.Rooflights.fSumA += fArea;
                                theMeanUValue.Rooflights.fSumUmultA += fUA;
                                theMeanUValueToComplete.Rooflights.fSumA += fArea;
                                theMeanUValueToComplete.Rooflights.fSumUmultA += fUA;
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:
                                theMeanUValue.TransparentFenestrationSystems.fSumA += fArea;
                                theMeanUValue.TransparentFenestrationSystems.fSumUmultA += fUA;
                                theMeanUValueToComplete.TransparentFenestrationSystems.fSumA += fArea;
                                theMeanUValueToComplete.TransparentFenestrationSystems.fSumUmultA += fUA;
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined:
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV:
                                break;
                            default:
                                break;
                        }
                    }
                }
            }

            // The per-zone mean is UA over area, or zero when there is no area, and a group passes
            // when its mean is not above the limit. Example: UA 35 over area 100 gives 0.35, which
            // passes a 0.35 limit.
            if(theMeanUValue.OpaqueCEsToOutside.fSumA >0.0001f)
            {
                theMeanUValue.OpaqueCEsToOutside.MeanUValue = theMeanUValue.OpaqueCEsToOutside.fSumUmultA / theMeanUValue.OpaqueCEsToOutside.fSumA;
            }
            else
            {
                theMeanUValue.OpaqueCEsToOutside.MeanUValue = 0;
            }
            theMeanUValue.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = (theMeanUValue.OpaqueCEsToOutside.MeanUValue > theMeanUValue.OpaqueCEsToOutside.MaxMeanUValue) ? false : true;

            if (theMeanUValue.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                theMeanUValue.TransparentFenestrationSystems.MeanUValue = theMeanUValue.TransparentFenestrationSystems.fSumUmultA / theMeanUValue.TransparentFenestrationSystems.fSumA;
            }
            else
            {
                theMeanUValue.TransparentFenestrationSystems.MeanUValue = 0;
            }
            theMeanUValue.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = (theMeanUValue.TransparentFenestrationSystems.MeanUValue > theMeanUValue.TransparentFenestrationSystems.MaxMeanUValue) ? false : true;

            if (theMeanUValue.CurtainWalls.fSumA > 0.0001f)
            {
                theMeanUValue.CurtainWalls.MeanUValue = theMeanUValue.CurtainWalls.fSumUmultA / theMeanUValue.CurtainWalls.fSumA;
            }
            else
            {
                theMeanUValue.CurtainWalls.MeanUValue = 0;
            }
            theMeanUValue.CurtainWalls.bIsMaxMeanUValueNotExceeded = (theMeanUValue.CurtainWalls.MeanUValue > theMeanUValue.CurtainWalls.MaxMeanUValue) ? false : true;

            if (theMeanUValue.Rooflights.fSumA > 0.0001f)
            {
                theMeanUValue.Rooflights.MeanUValue = theMeanUValue.Rooflights.fSumUmultA / theMeanUValue.Rooflights.fSumA;
            }
            else
            {
                theMeanUValue.Rooflights.MeanUValue = 0;
            }
            theMeanUValue.Rooflights.bIsMaxMeanUValueNotExceeded = (theMeanUValue.Rooflights.MeanUValue > theMeanUValue.Rooflights.MaxMeanUValue) ? false : true;

        }

        /// <summary>
        /// Finishes one band: it computes each group's mean from the summed UA and area and sets
        /// the group's pass flag. A failing group also clears the building's non-residential flag,
        /// which nothing in this class sets back to true after CalculateEnev09AdditionalParameter
        /// initialised it. For opaque elements, fenestration and rooflights, a mean fails only when
        /// it is above the limit by more than 0.0001.
        /// </summary>
        private void CalculateEnev09AdditionalParameterForKfW55BuildingOrNot(DIN18599Building theBuilding, DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA theMeanUValue)
        {
            if (theMeanUValue.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                theMeanUValue.OpaqueCEsToOutside.MeanUValue = theMeanUValue.OpaqueCEsToOutside.fSumUmultA / theMeanUValue.OpaqueCEsToOutside.fSumA;
            }
            else
            {
                theMeanUValue.OpaqueCEsToOutside.MeanUValue = 0;
            }

            // Example: a mean of 0.36 against a limit of 0.35 exceeds it by 0.01 and fails; an
            // empty group has mean 0 and passes.
            if (theMeanUValue.OpaqueCEsToOutside.MeanUValue - theMeanUValue.OpaqueCEsToOutside.MaxMeanUValue > 0.0001f)
            {
                theMeanUValue.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
                theBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                theMeanUValue.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;
            }


            if (theMeanUValue.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                theMeanUValue.TransparentFenestrationSystems.MeanUValue = theMeanUValue.TransparentFenestrationSystems.fSumUmultA / theMeanUValue.TransparentFenestrationSystems.fSumA;
            }
            else
            {
                theMeanUValue.TransparentFenestrationSystems.MeanUValue = 0;
            }
            if (theMeanUValue.TransparentFenestrationSystems.MeanUValue - theMeanUValue.TransparentFenestrationSystems.MaxMeanUValue > 0.0001f)
            {
                theMeanUValue.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
                theBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                theMeanUValue.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;
            }

            if (theMeanUValue.CurtainWalls.fSumA > 0.0001f)
            {
                theMeanUValue.CurtainWalls.MeanUValue = theMeanUValue.CurtainWalls.fSumUmultA / theMeanUValue.CurtainWalls.fSumA;
            }
            else
            {
                theMeanUValue.CurtainWalls.MeanUValue = 0;
            }
            if (theMeanUValue.CurtainWalls.MeanUValue > theMeanUValue.CurtainWalls.MaxMeanUValue)
            {
                theMeanUValue.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
                theBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                theMeanUValue.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;
            }

            if (theMeanUValue.Rooflights.fSumA > 0.0001f)
            {
                theMeanUValue.Rooflights.MeanUValue = theMeanUValue.Rooflights.fSumUmultA / theMeanUValue.Rooflights.fSumA;
            }
            else
            {
                theMeanUValue.Rooflights.MeanUValue = 0;
            }
            if (theMeanUValue.Rooflights.MeanUValue - theMeanUValue.Rooflights.MaxMeanUValue > 0.0001f)
            {
                theMeanUValue.Rooflights.bIsMaxMeanUValueNotExceeded = false;
                theBuilding.ResultsEnEV09.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                theMeanUValue.Rooflights.bIsMaxMeanUValueNotExceeded = true;
            }

        }

        /// <summary>
        /// Copies a checked band from source to destination. Zone IDs are appended, and each
        /// group's setpoint, sums, mean, limit and pass flag are overwritten.
        /// </summary>
        private void CalculateEnev09AdditionalParameterForRefKfW55Building(DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA theSourceValue, DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA theDestinationValue)
        {
            foreach (string theZone in theSourceValue.alConsideredZones)
            {
                theDestinationValue.alConsideredZones.Add(theZone);
            }

            theDestinationValue.ftheta_i_h_setpoint = theSourceValue.ftheta_i_h_setpoint;

            theDestinationValue.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = theSourceValue.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded; ;
            theDestinationValue.OpaqueCEsToOutside.fSumA = theSourceValue.OpaqueCEsToOutside.fSumA;
            theDestinationValue.OpaqueCEsToOutside.fSumUmultA = theSourceValue.OpaqueCEsToOutside.fSumUmultA;
            theDestinationValue.OpaqueCEsToOutside.MaxMeanUValue = theSourceValue.OpaqueCEsToOutside.MaxMeanUValue;
            theDestinationValue.OpaqueCEsToOutside.MeanUValue = theSourceValue.OpaqueCEsToOutside.MeanUValue;

            theDestinationValue.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = theSourceValue.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded; ;
            theDestinationValue.TransparentFenestrationSystems.fSumA = theSourceValue.TransparentFenestrationSystems.fSumA;
            theDestinationValue.TransparentFenestrationSystems.fSumUmultA = theSourceValue.TransparentFenestrationSystems.fSumUmultA;
            theDestinationValue.TransparentFenestrationSystems.MaxMeanUValue = theSourceValue.TransparentFenestrationSystems.MaxMeanUValue;
            theDestinationValue.TransparentFenestrationSystems.MeanUValue = theSourceValue.TransparentFenestrationSystems.MeanUValue;

            theDestinationValue.CurtainWalls.bIsMaxMeanUValueNotExceeded = theSourceValue.CurtainWalls.bIsMaxMeanUValueNotExceeded; ;
            theDestinationValue.CurtainWalls.fSumA = theSourceValue.CurtainWalls.fSumA;
            theDestinationValue.CurtainWalls.fSumUmultA = theSourceValue.CurtainWalls.fSumUmultA;
            theDestinationValue.CurtainWalls.MaxMeanUValue = theSourceValue.CurtainWalls.MaxMeanUValue;
            theDestinationValue.CurtainWalls.MeanUValue = theSourceValue.CurtainWalls.MeanUValue;

            theDestinationValue.Rooflights.bIsMaxMeanUValueNotExceeded = theSourceValue.Rooflights.bIsMaxMeanUValueNotExceeded; ;
            theDestinationValue.Rooflights.fSumA = theSourceValue.Rooflights.fSumA;
            theDestinationValue.Rooflights.fSumUmultA = theSourceValue.Rooflights.fSumUmultA;
            theDestinationValue.Rooflights.MaxMeanUValue = theSourceValue.Rooflights.MaxMeanUValue;
            theDestinationValue.Rooflights.MeanUValue = theSourceValue.Rooflights.MeanUValue;
        }


        /// <summary>
        /// Sums a residential zone's transmission heat transfer coefficient and envelope area. Each
        /// element that is not internal and not of the three excluded EnEV09 types adds fFx × U × A
        /// plus its fH_T_wb. Its fenestration systems add the same, using the element's fFx.
        /// Example: a wall with U 0.25, area 100, fFx 1 and fH_T_wb 5 adds 30; a window with U 1.1,
        /// area 20 and fH_T_wb 2 adds 24; 54 over 120 gives fH_T_strich 0.45.
        /// </summary>
        private void CalculateEnEV09ResidentialForTransmissionHeatTransferCoefficient(DIN18599Building theBuilding, DIN18599DataModel.P0GeneralModel.P0Zone theCurrentZone)
        {
            // The zone's fields are reset first, so a zone with no counted elements ends with
            // zeros.
            theCurrentZone.ResultsEnEV09.fA = 0;
            theCurrentZone.ResultsEnEV09.fH_T = 0;
            theCurrentZone.ResultsEnEV09.fH_T_strich = 0;

            float fSum_A = 0;
            float fSum_H_T = 0;
            float a = 1;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement theCEParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem theFSParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedCE = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedFS = null;
            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement GE in theCurrentZone.ConstructionElements.Values)
            {
                theCEParameter = GE.ResultsParameter;
                theAssignedCE = GE.GetResultsForCe(theCurrentZone.strObjectID);
                if (theAssignedCE.enAdjacentToCaseHeating == AdjacentTo.Internal)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                    continue;
                {
                    a = theCEParameter.fFx;

                    fSum_H_T += a * theCEParameter.fU * GE.fA;
                    fSum_H_T += theAssignedCE.fH_T_wb;
                    fSum_A += GE.fA;

                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem theFS in GE.FenestrationSystems)
                    {
                        theFSParameter = theFS.ResultsParameter;
                        theAssignedFS = theFS.GetResultsForFs(theCurrentZone.strObjectID);
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined)
                            continue;
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                            continue;
                        fSum_H_T += a * theFSParameter.fU * theFS.fA;
                        fSum_H_T += theAssignedFS.fH_T_wb;
                        fSum_A += theFS.fA;
                    }
                }
            }

            theCurrentZone.ResultsEnEV09.fA = fSum_A;
            theCurrentZone.ResultsEnEV09.fH_T = fSum_H_T;
            // The per-area value is set only when the area is above 0.0001; otherwise it stays at
            // the zero written above.
            if (fSum_A > 0.0001f)
            {
                theCurrentZone.ResultsEnEV09.fH_T_strich = fSum_H_T / fSum_A;
            }
            //Hier Addition der Columnen fA und fH_T

            theBuilding.ResultsEnEV09.Residential.fH_T_exist += fSum_H_T;
            // Building-level H_T and area are summed here and divided later by
            // CalculateEnev09AdditionalParameter.
            theBuilding.ResultsEnEV09.Residential.fA += fSum_A;

        }

        /// <summary>
        /// Non-residential counterpart. Instead of U × A it takes the zone's heating transmission
        /// results: fH_T_D unweighted, plus fH_T_iu and fH_T_s weighted by the element's fFx, for
        /// the element and each of its counted fenestration systems. Example: fH_T_D 20, fH_T_iu
        /// 10, fH_T_s 8 and fFx 0.5 add 20 + 5 + 4 = 29.
        /// </summary>
        private void CalculateEnEV09NonResidentialForTransmissionHeatTransferCoefficient(DIN18599Building theBuilding, DIN18599DataModel.P0GeneralModel.P0Zone theCurrentZone)
        {
            theCurrentZone.ResultsEnEV09.fA = 0;
            theCurrentZone.ResultsEnEV09.fH_T = 0;
            theCurrentZone.ResultsEnEV09.fH_T_strich = 0;
            float fSum_A = 0;
            float fSum_H_T = 0;
            float a = 1;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement theCEParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem theFSParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedCE = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedFS = null;
            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement GE in theCurrentZone.ConstructionElements.Values)
            {
                theCEParameter = GE.ResultsParameter;
                theAssignedCE = GE.GetResultsForCe(theCurrentZone.strObjectID);
                if (theAssignedCE.enAdjacentToCaseHeating == AdjacentTo.Internal)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                    continue;
                {
                    a = theCEParameter.fFx;

                    fSum_H_T += theAssignedCE.Heating.fH_T_D;
                    fSum_H_T += a * theAssignedCE.Heating.fH_T_iu;
                    fSum_H_T += a * theAssignedCE.Heating.fH_T_s;
                    fSum_A += GE.fA;
                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem theFS in GE.FenestrationSystems)
                    {
                        theFSParameter = theFS.ResultsParameter;
                        theAssignedFS = theFS.GetResultsForFs(theCurrentZone.strObjectID);
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined)
                            continue;
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                            continue;

                        fSum_H_T += theAssignedFS.Heating.fH_T_D;
                        fSum_H_T += a * theAssignedFS.Heating.fH_T_iu;
                        fSum_H_T += a * theAssignedFS.Heating.fH_T_s;
                        fSum_A += theFS.fA;
                    }
                }
            }
            // The per-zone area and coefficient are stored and added to the non-residential
            // building sums, which the caller divides by the total area.
            theCurrentZone.ResultsEnEV09.fA = fSum_A;
            theCurrentZone.ResultsEnEV09.fH_T = fSum_H_T;
            if (fSum_A > 0.0001f)
            {
                theCurrentZone.ResultsEnEV09.fH_T_strich = fSum_H_T / fSum_A;
            }
            //Hier Addition der Columnen fA und fH_T

            theBuilding.ResultsEnEV09.NonResidential.fH_T_exist += fSum_H_T;
            theBuilding.ResultsEnEV09.NonResidential.fA += fSum_A;
        }

        /// <summary>
        /// Reference coefficient for a residential zone of the destination building, summed like
        /// the actual value but mostly with fU_Ref. After both type checks, elements of type
        /// WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms use their own fU and all other
        /// elements use fU_Ref. Fenestration systems of type Skylight use fU, and the others use
        /// fU_Ref. Only the H_T sum reaches the building; the area used there is the source
        /// building's.
        /// </summary>
        private void CalculateEnEV09ResidentialForTransmissionHeatTransferCoefficientRefKfW(DIN18599Building theBuilding, DIN18599DataModel.P0GeneralModel.P0Zone theCurrentZone)
        {
            float fSum_A = 0;
            float fSum_H_T = 0;
            float a = 1;
            float fc_H_T;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement theCEParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem theFSParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedCE = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedFS = null;
            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement GE in theCurrentZone.ConstructionElements.Values)
            {
                theCEParameter = GE.ResultsParameter;
                
                theAssignedCE = GE.GetResultsForCe(theCurrentZone.strObjectID);
                if (theAssignedCE.enAdjacentToCaseHeating == AdjacentTo.Internal)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                    continue;
                {
                    a = theCEParameter.fFx;
                    if(GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                    {
                        fc_H_T = theCEParameter.fU;
                    }
                    else
                    {
                        fc_H_T = theCEParameter.fU_Ref;
                    }
                    if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                    {
                        fc_H_T = theCEParameter.fU;
                    }
                    else
                    {
                        fc_H_T = theCEParameter.fU_Ref;
                    }
                    // Example: an element with fU_Ref 0.28, area 100, fFx 1 and fH_T_wb 4 adds 32
                    // to the sum.
                    fSum_H_T += a * fc_H_T * GE.fA;
                    fSum_H_T += theAssignedCE.fH_T_wb;
                    fSum_A += GE.fA;

                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem theFS in GE.FenestrationSystems)
                    {
                        theFSParameter = theFS.ResultsParameter;
                        theAssignedFS = theFS.GetResultsForFs(theCurrentZone.strObjectID);
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined)
                            continue;
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                            continue;

                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                        {
                            fc_H_T = theFSParameter.fU;
                        }
                        else
                        {
                            fc_H_T = theFSParameter.fU_Ref;
                        }
                        fSum_H_T += a * fc_H_T * theFS.fA;
                        fSum_H_T += theAssignedFS.fH_T_wb;
                        fSum_A += theFS.fA;
                    }
                }
            }

            // The per-zone ratio is written only when the zone has area; a zone without area keeps
            // its earlier fH_T_Ref_KfW.
            if (fSum_A > 0.0001f)
            {
                theCurrentZone.ResultsEnEV09.fH_T_Ref_KfW = fSum_H_T / fSum_A;
            }

            // Added to the building's residential sum, which CalculateEnev09AdditionalParameter
            // divides by the source building's residential area.
            theBuilding.ResultsEnEV09.Residential.fH_T_Ref_KfW += fSum_H_T;
        }

        /// <summary>
        /// Reference coefficient for a non-residential zone of the destination building. The
        /// element and fenestration terms come from the zone's heating transmission results exactly
        /// as in the actual-building method: fH_T_D plus fH_T_iu and fH_T_s weighted by fFx.
        /// </summary>
        private void CalculateEnEV09NonResidentialForTransmissionHeatTransferCoefficientRefKfW(DIN18599Building theBuilding, DIN18599DataModel.P0GeneralModel.P0Zone theCurrentZone)
        {
            float fSum_A = 0;
            float fSum_H_T = 0;
            float a = 1;
            float fc_H_T;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement theCEParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem theFSParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedCE = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar theAssignedFS = null;
            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement GE in theCurrentZone.ConstructionElements.Values)
            {
                theCEParameter = GE.ResultsParameter;
                
                theAssignedCE = GE.GetResultsForCe(theCurrentZone.strObjectID);
                if (theAssignedCE.enAdjacentToCaseHeating == AdjacentTo.Internal)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    continue;
                if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                    continue;
                {
                    a = theCEParameter.fFx;

                    if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                    {
                        fc_H_T = theCEParameter.fU;
                    }
                    else
                    {
                        fc_H_T = theCEParameter.fU_Ref;
                    }
                    if (GE.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                    {
                        fc_H_T = theCEParameter.fU;
                    }
                    else
                    {
                        fc_H_T = theCEParameter.fU_Ref;
                    }
                    fSum_H_T += theAssignedCE.Heating.fH_T_D;
                    fSum_H_T += a * theAssignedCE.Heating.fH_T_iu;
                    fSum_H_T += a * theAssignedCE.Heating.fH_T_s;
                    fSum_A += GE.fA;

                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem theFS in GE.FenestrationSystems)
                    {
                        theFSParameter = theFS.ResultsParameter;
                        theAssignedFS = theFS.GetResultsForFs(theCurrentZone.strObjectID);
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined)
                            continue;
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                            continue;
                        if (theFS.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                        {
                            fc_H_T = theFSParameter.fU;
                        }
                        else
                        {
                            fc_H_T = theFSParameter.fU_Ref;
                        }
                        
                        fSum_H_T += theAssignedFS.Heating.fH_T_D;
                        fSum_H_T += a * theAssignedFS.Heating.fH_T_iu;
                        fSum_H_T += a * theAssignedFS.Heating.fH_T_s;
                        fSum_A += theFS.fA;
                    }
                }
            }
            // The ratio per zone is set only when the area is above 0.0001. The building sum is
            // divided later by the source building's non-residential area, which is also copied to
            // the destination.
            if (fSum_A > 0.0001f)
            {
                theCurrentZone.ResultsEnEV09.fH_T_Ref_KfW = fSum_H_T / fSum_A;
            }

            // Added to the destination's non-residential sum before the division in
            // CalculateEnev09AdditionalParameter.
            theBuilding.ResultsEnEV09.NonResidential.fH_T_Ref_KfW += fSum_H_T;
        }
        #endregion
    }
}
