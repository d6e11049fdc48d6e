/*
 * Derives GEG primary energy, final energy, CO2 and envelope results for a building and its
 * reference building from results already computed per zone. GetPrimaryEnergyExistAndRef_EnEV
 * walks the zones of both buildings and adds factor-scaled values into the shared ResultsGEG20
 * objects. It then applies an on-site electricity credit, either by the detailed monthly method or
 * by the simplified bonus methods, and mirrors the totals between the buildings with
 * CopyResultsGEG20. The H_T' and mean U-value methods sum W/K and U × A per zone, then divide the
 * sums and test them against limits. Most helpers add with "+=", so result objects must start
 * empty, and the AddUp and division steps must follow the zone loops.
 */
using System;
using System.Collections.Generic;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P1Navigator;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using DIN18599Utilities = DIN18599DataModel.DIN18599Utilities;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;
using P9Renewable = DIN18599DataModel.P9Renewable;


namespace TalveLio
{
	/// <summary>
	/// Keeps no results of its own. Every method reads zone and building data and writes into the
	/// ResultsGEG20 objects of the buildings it is given, so these must be fresh for each run. The
	/// virtual members (the main pass, the cooling surcharge, the credit split and the reduction
	/// factor) let a derived calculator change those steps while still using the private protected
	/// helpers for zone sums, per-source collection, reductions and copying.
	/// </summary>
	internal class ResultsCalculatorGEG20
	{
        /// <summary>
        /// Only theEvents is read from this object, in AddPrimaryEnergyForCoolingSimplified, to
        /// report a cooled area above the allowed size. When theEvents is null the report is
        /// skipped, and the surcharge is still computed.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        internal ResultsCalculatorGEG20(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }


        #region Results GEG - Allgemeiner Teil: Erstmal Ergebnisse des EnEV-Berechnungskerns kopieren, das passiert nach dem EnEV-Kern und dem KfW-Kern! Dann speziellen Bedingungen des GEG-Kerns überschreiben

        /// <summary>
        ///
        /// 1. Werte für Energiebedarf und Referenzenergiebedarf aus dem Berechnungsergebnis holen.
        /// 2. Anrechnung von PV- bzw. Windstrom (vereinfacht oder detailliert) durchführen.
        /// 3. Ergebnisse zwischen Gebäude und Referenzgebäude abgleichen.
        ///
        /// </summary>
        /// <param name="pOriginalBuilding">Das berechnete Gebäude, für das Ergebnisse nach GEG im Vergleich zum Referenzgebäude angezeigt werden sollen.</param>
        /// <param name="pReferenceBuilding">Das in Ergänzung zu pOriginalBuilding berechnete Referenzgebäude.</param>
        /// <param name="pForExistingBuilding">Gibt an, ob das Referenzgebäude auf Basis der Bauteile von einem vorhandenen Gebäude + 40% od. für einen Neubau ermittelt wird.</param>
        /// <param name="bIsSimplifiedCalculation">Wird gesetzt, wenn die vereinfachte Berechnung aktiviert wurde.</param>
        internal virtual void GetPrimaryEnergyExistAndRef_EnEV(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding, bool pForExistingBuilding, bool bIsSimplifiedCalculation,
                                                                   string pESrcIDSafedBeforeRestore, bool pWithOverrulingByKfW)
        {

            // Pass 1 collects the real building's zones. Zones without a usage profile and zones
            // that are neither heated nor cooled contribute nothing.
            foreach (P0Zone aktZone in pOriginalBuilding.Zones.Values)
            {
                if (aktZone.BoundaryCondition.UserProfile != null &&
                    aktZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
                {
                    // The zone flag decides which part receives the zone, so a mixed building is
                    // split zone by zone. The two parts need different routines: residential zones
                    // have no lighting category, keep auxiliary energy in separate fields, and
                    // write their per-source values into monthly tables of a different type from
                    // the non-residential ones.
                    if (aktZone.ResultsParameterZone.bIsNonResidentialZone == true)
                    {
                        // The results object is passed together with its own sub-totals, so each
                        // call adds to the building total and the non-residential part at the same
                        // time.
                        CalculatePrimaryEnergy(pOriginalBuilding, false, pOriginalBuilding.ResultsGEG20, pOriginalBuilding.ResultsGEG20.Q_p_exist,
                                                                                pOriginalBuilding.ResultsGEG20.NonResidential,
                                                                                pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist, aktZone, aktZone.PrimaryEnergyNonRenewable,
                                                                                aktZone.ResultsEnEV13, pForExistingBuilding, bIsSimplifiedCalculation, pWithOverrulingByKfW);
                        // Final energy and CO2 are collected per source in the same pass. The
                        // detailed PV method later reduces exactly these per-source values.
                        fillResultsForFinalEnergyAndCo2_OriginalBuilding(pOriginalBuilding, aktZone, pOriginalBuilding.ResultsGEG20.NonResidential);
                    }
                    else
                    {
                        // For the real building bIsRef is false, so every factor stays 1. The
                        // zone's non-renewable primary energy is added unscaled to Q_p_exist and
                        // to the residential Q_p_exist. Apart from that, only the area and volume
                        // sums and the zone's own Q_p_zone are written. The simplified flag is not
                        // passed, because the residential routine never reads it.
                        CalculatePrimaryEnergy_Residential(pOriginalBuilding, false, pOriginalBuilding.ResultsGEG20, pOriginalBuilding.ResultsGEG20.Q_p_exist,
                                                                                pOriginalBuilding.ResultsGEG20.Residential,
                                                                                pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist, aktZone, aktZone.PrimaryEnergyNonRenewable,
                                                                                aktZone.ResultsEnEV13, pForExistingBuilding, pWithOverrulingByKfW);
                        // This fills Qf_tot, CO2_tot and the tables htQfByEnergySource and
                        // htCO2ByEnergySource. The detailed method and the simplified residential
                        // credit both read them later, so they must be complete before either
                        // credit runs, which is why the credit step comes after both zone loops.
                        fillResultsForFinalEnergyAndCo2_Residential_OriginalBuilding(pOriginalBuilding, aktZone, pOriginalBuilding.ResultsGEG20.Residential);
                    }
                }
            }
            // Totals are rebuilt only after all zones have added their category values, because
            // the zone methods only add to the fields.
            pOriginalBuilding.ResultsGEG20.Q_p_exist.AddUp();
            pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.AddUp();
            pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist.AddUp();

            // The reference pass writes into Q_p_max and passes bIsRef true. The same routines
            // therefore apply the reduction or existing-building factors, and they also accumulate
            // fQ_p_max_NewBuildings, fQ_p_ReferenceBuilding and fQ_p_max_ExistingBuildings. Those
            // totals exist only on the reference side until CopyResultsGEG20 copies them over.
            foreach (P0Zone aktZone in pReferenceBuilding.Zones.Values)
            {
                // For the reference building, zones flagged as skipped for the extension rule are
                // also left out; the real building counts them.
                if (aktZone.BoundaryCondition.UserProfile != null && 
                    aktZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 == false && 
                    aktZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
                {
                    if (aktZone.ResultsParameterZone.bIsNonResidentialZone == true)
                    {
                        // Example for a new building in the detailed calculation without KfW: a
                        // zone with 1,000 kWh of heating primary energy adds 750 kWh to
                        // Q_p_max.fHeating and to the non-residential Q_p_max.fHeating. It adds
                        // 750, 1,000 and 1,400 kWh to the new-building, reference and
                        // existing-building limit totals.
                        CalculatePrimaryEnergy(pReferenceBuilding, true, pReferenceBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20.Q_p_max,
                                                                                pReferenceBuilding.ResultsGEG20.NonResidential,
                                                                                pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max, aktZone, aktZone.PrimaryEnergyNonRenewable,
                                                                                aktZone.ResultsEnEV13, pForExistingBuilding, bIsSimplifiedCalculation, pWithOverrulingByKfW);
                        // Reference final energy and CO2 go into the _Reference tables and into
                        // CO2_Reference of the reference building's non-residential results.
                        // CopyResultsGEG20 later copies those tables and that summary into the
                        // real building's results.
                        fillResultsForFinalEnergyAndCo2_ReferenceBuilding(pReferenceBuilding, aktZone, pReferenceBuilding.ResultsGEG20.NonResidential);
                    }
                    else
                    {
                        // The residential routine has no simplified flag, so the 0.9 start factor
                        // of the simplified calculation reaches only non-residential reference
                        // zones. Example for an existing building: 1,000 kWh of DHW primary energy
                        // adds 1,400 kWh to the residential Q_p_max.
                        CalculatePrimaryEnergy_Residential(pReferenceBuilding, true, pReferenceBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20.Q_p_max,
                                                                                pReferenceBuilding.ResultsGEG20.Residential,
                                                                                pReferenceBuilding.ResultsGEG20.Residential.Q_p_max, aktZone, aktZone.PrimaryEnergyNonRenewable,
                                                                                aktZone.ResultsEnEV13, pForExistingBuilding, pWithOverrulingByKfW);
                        // The callee writes into Qf_tot_Reference, CO2_tot_Reference and the
                        // _Reference per-source tables of the residential results object passed
                        // here. The CO2 step below reads CO2_tot_Reference from that same object.
                        fillResultsForFinalEnergyAndCo2_Residential_ReferenceBuilding(pReferenceBuilding, aktZone, pOriginalBuilding.ResultsGEG20.Residential);
                    }
                }
            }

            // The reference totals have to be complete before the PV step, because the simplified
            // credit caps use Q_p_max.fValue.
            pReferenceBuilding.ResultsGEG20.Q_p_max.AddUp();
            pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max.AddUp();
            pReferenceBuilding.ResultsGEG20.Residential.Q_p_max.AddUp();


            //=========================================================================================================================
            //Prüfen, ob die Anrechnung der PV-Anlage nach dem detaillierten Verfahren erfolgt
            bool pForExistingBuilding_WithEEG = false;

            // The detailed method is chosen if the heating system has an electric generator, or,
            // for buildings that are not purely residential, by the electricity share. KfW
            // overruling always selects it.
            if (pf_UseStaticMethodForDeductionOfPV(pOriginalBuilding) == true)
            {
                pForExistingBuilding_WithEEG = true;
            }

            if (pWithOverrulingByKfW == true)
            {
                pForExistingBuilding_WithEEG = true;
            }
            //=========================================================================================================================

            if (pForExistingBuilding_WithEEG == true)
            {
                // Both parts get the flag from the one building-wide decision. The method is never
                // chosen per part, so a mixed building uses the same method for its residential
                // and non-residential zones.
                pOriginalBuilding.ResultsGEG20.Residential.PVResults.bUseDetailedMethod = true;
                pOriginalBuilding.ResultsGEG20.NonResidential.PVResults.bUseDetailedMethod = true;
                // The detailed method reduces the values month by month itself and rebuilds its
                // totals. Only the simplified branch needs the extra AddUp below.
                CalculateQuartierParagraph45(pOriginalBuilding);
            }
            else
            {
                pOriginalBuilding.ResultsGEG20.Residential.PVResults.bUseDetailedMethod = false;
                pOriginalBuilding.ResultsGEG20.NonResidential.PVResults.bUseDetailedMethod = false;

                // The simplified credit only sets deduction fields, which are then included in the
                // totals by the AddUp calls that follow.
                CalculateBonusForPVAndSubstractFromResults(pOriginalBuilding, pReferenceBuilding);

                pOriginalBuilding.ResultsGEG20.Q_p_exist.AddUp();
                pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.AddUp();
                pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist.AddUp();
            }

            // The building-level fQ_p_exist is set from the residential value here and overwritten
            // later by CopyResultsGEG20 from Q_p_exist.fValue.
            pOriginalBuilding.ResultsGEG20.fQ_p_exist = pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist.fValue;

            //==================== CO2!!! ========================================================================
            pOriginalBuilding.ResultsGEG20.Residential.fCO2_exist = pOriginalBuilding.ResultsGEG20.Residential.CO2_tot.fValue;
            // The building CO2 is assigned first from the residential part, and the
            // non-residential part is added next with "+=". This order must be kept.
            pOriginalBuilding.ResultsGEG20.fCO2_exist = pOriginalBuilding.ResultsGEG20.Residential.fCO2_exist;

            // These CO2 values are read after the credit step. Only the detailed method lowers
            // CO2_tot and CO2_Exist; the simplified bonus changes only the primary-energy
            // deductions. In that branch the CO2 therefore stays at the values from the zone pass.
            pReferenceBuilding.ResultsGEG20.Residential.fCO2_max = pOriginalBuilding.ResultsGEG20.Residential.CO2_tot_Reference.fValue;
            pReferenceBuilding.ResultsGEG20.fCO2_max = pReferenceBuilding.ResultsGEG20.Residential.fCO2_max;


            // These fields are added with "+=". Running the method twice on the same results
            // without a reset would double them.
            pOriginalBuilding.ResultsGEG20.NonResidential.fCO2_exist += pOriginalBuilding.ResultsGEG20.NonResidential.CO2_Exist.fValue;
            pOriginalBuilding.ResultsGEG20.fCO2_exist += pOriginalBuilding.ResultsGEG20.NonResidential.fCO2_exist;

            // Reference non-residential CO2 comes from CO2_Reference of the reference building's
            // own results, which the reference zone pass filled through
            // fillResultsForFinalEnergyAndCo2_ReferenceBuilding.
            pReferenceBuilding.ResultsGEG20.NonResidential.fCO2_max += pReferenceBuilding.ResultsGEG20.NonResidential.CO2_Reference.fValue;
            pReferenceBuilding.ResultsGEG20.fCO2_max += pReferenceBuilding.ResultsGEG20.NonResidential.fCO2_max;


            // Copying runs last so that both buildings end up with the same final exist and max
            // values after the PV credit.
            CopyResultsGEG20(pOriginalBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20,
                             pOriginalBuilding.ResultsGEG20.Residential, pReferenceBuilding.ResultsGEG20.Residential,
                             pOriginalBuilding.ResultsGEG20.NonResidential, pReferenceBuilding.ResultsGEG20.NonResidential);
        }

        
        /// <summary>
        /// This adds a flat cooling surcharge of 50 per m² of cooled service area in the simplified
        /// calculation. The same amount is added to the real building, and scaled to the reference
        /// building.
        /// </summary>
        internal virtual void AddPrimaryEnergyForCoolingSimplified(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding, bool pForExistingBuilding,
                                                                        bool bIsSimplifiedCalculation, bool pWithOverrulingByKfW)
        {
            // Only the simplified calculation gets this surcharge; otherwise nothing is changed.
            if (bIsSimplifiedCalculation == false)
                return;

            float fAreaTotalPrimEnergy = 0f;

            // The reference surcharge factor starts at 0.9. For existing buildings it becomes 0.9
            // × 1.4 = 1.26; for new buildings without KfW it becomes 0.9 × 0.75 = 0.675.
            float referenceBuildingPrimEnergyToAdd = 0.90f;
            if (pForExistingBuilding == true)
            {
                referenceBuildingPrimEnergyToAdd *= 1.4f; 
            }
            else
            {
                // With KfW overruling, a new reference building keeps the 0.9 start value. For
                // example, 200 m² of cooled area adds 9,000 to the reference instead of 6,750.
                if (pWithOverrulingByKfW == false)
                    referenceBuildingPrimEnergyToAdd *= GetReductionFactorForNotionalBuilding();
            }

            // The loop uses the same zone filter as the main pass. The surcharge itself depends
            // only on the cooled area at building level, not on the zone's own data.
            foreach (P0Zone aktZone in pOriginalBuilding.Zones.Values)
            {
                if (aktZone.BoundaryCondition.UserProfile != null &&
                    aktZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
                {
                    if (aktZone.ResultsParameterZone.bIsNonResidentialZone == true)
                    {
                        // The area value is reset for every zone and set only for non-residential
                        // zones, so residential zones add nothing.
                        fAreaTotalPrimEnergy = 0;

                        // fAreaOfCooledServiceArea is a building-level input, so every qualifying
                        // non-residential zone adds the same surcharge again.
                        if (pOriginalBuilding.InputEnEV.fAreaOfCooledServiceArea > 0.0001f)
                        {
                            // A cooled area above 450.01 m² raises the error through the events
                            // interface, when one is present. The surcharge is still computed
                            // afterwards.
                            if (pOriginalBuilding.InputEnEV.fAreaOfCooledServiceArea > (9.0f * 50 + 0.01f) && theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerError(pOriginalBuilding.strObjectID,44, "EnEV_Error_0006", "",true);
                            // Example: 200 m² cooled gives 10,000 added to the real building, and
                            // 6,750 for a new reference building at 0.675.
                            fAreaTotalPrimEnergy = pOriginalBuilding.InputEnEV.fAreaOfCooledServiceArea * 50f;
                        }
                    }

                    // Surcharges of 0.001 or less are not booked, so a cooled area of zero changes
                    // no result.
                    if (fAreaTotalPrimEnergy > 0.001f)
                    {
                        // The surcharge goes into the cooling category of both the building total
                        // and the non-residential part, and fQ_p_exist is also raised directly.
                        // The AddUp calls after the loop rebuild the category totals, and the
                        // scalars are reassigned after that.
                        pOriginalBuilding.ResultsGEG20.Q_p_exist.fCooling += fAreaTotalPrimEnergy;

                        pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.fCooling += fAreaTotalPrimEnergy;


                        pOriginalBuilding.ResultsGEG20.fQ_p_exist += fAreaTotalPrimEnergy;

                        // Example: a surcharge of 10,000 at factor 1.26 for an existing building
                        // adds 12,600 to both reference cooling fields and to fQ_p_max.
                        pReferenceBuilding.ResultsGEG20.Q_p_max.fCooling += fAreaTotalPrimEnergy * referenceBuildingPrimEnergyToAdd;

                        pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max.fCooling += fAreaTotalPrimEnergy * referenceBuildingPrimEnergyToAdd;


                        pReferenceBuilding.ResultsGEG20.fQ_p_max += fAreaTotalPrimEnergy * referenceBuildingPrimEnergyToAdd;
                        // The existing-building limit always takes 0.9 times the surcharge, and
                        // the unscaled reference takes the full surcharge, whatever the selected
                        // factor is.
                        pReferenceBuilding.ResultsGEG20.fQ_p_max_ExistingBuildings += fAreaTotalPrimEnergy * 0.9f;
                        pReferenceBuilding.ResultsGEG20.fQ_p_ReferenceBuilding += fAreaTotalPrimEnergy;
                    }
                }
            }

            // Totals are rebuilt after the surcharge, because only the fCooling fields were
            // increased.
            pOriginalBuilding.ResultsGEG20.Q_p_exist.AddUp();
            pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.AddUp();

            pReferenceBuilding.ResultsGEG20.Q_p_max.AddUp();
            pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max.AddUp();

            // fQ_p_exist is replaced by the rebuilt non-residential total. CopyResultsGEG20 below
            // then overwrites both scalars again from the detailed Q_p_exist and Q_p_max totals,
            // so the direct additions to them inside the loop do not last beyond this method.
            pOriginalBuilding.ResultsGEG20.fQ_p_exist = pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.fValue;
            pReferenceBuilding.ResultsGEG20.fQ_p_max = pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.fValue;
     
            // This second copy carries the surcharge across. The raised Q_p_exist of the real
            // building goes into the reference results, and the raised Q_p_max and limit totals of
            // the reference building go into the real results.
            CopyResultsGEG20(pOriginalBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20,
                             pOriginalBuilding.ResultsGEG20.Residential, pReferenceBuilding.ResultsGEG20.Residential,
                             pOriginalBuilding.ResultsGEG20.NonResidential, pReferenceBuilding.ResultsGEG20.NonResidential);
        }

        #endregion


        #region Check for Heaters needing Electricity: Electrical Heaters and Heat Pumps
        
        /// <summary>
        /// This decides whether the detailed PV method is used. It returns true as soon as any heat
        /// generator is electric.
        /// </summary>
        private bool pf_UseStaticMethodForDeductionOfPV(DIN18599Building pOriginalBuilding)
        {
            // Every generator of every heating unit is checked. The first electric one ends the
            // search, so the final-energy test below runs only when no generator is electric.
            foreach (P58HeatingDHWSystems.P5HeatGenerationUnit aktUnit in pOriginalBuilding.UnitHeating.Values)
            {
				foreach ( P58HeatingDHWSystems.P58HeatGeneratorComponent aktGenCom in aktUnit.Generators)
				{
					// The "is" test also matches any type derived from P5HeatGeneratorElectric.
					if (aktGenCom.Generator is P58HeatingDHWSystems.P5HeatGeneratorElectric)
					{
						return true;
					}
				}
            }

            // For buildings that are not purely residential, the electricity of the selected
            // sources is compared with their heating final energy.
            if (pOriginalBuilding.ResultsParameterBuilding.IsPureResidentialBuilding == false)
            {
                // fOtherHeatings takes the heating final energy of every incoming source,
                // electrical or not. fElectricity takes, for electrical incoming sources only,
                // Q_f.W.Heating plus DHW, lighting, ventilation and cooling.
                float fOtherHeatings = 0f;
                float fElectricity = 0f;

                foreach (P1FinalEnergyValues aktFinalEnergyValue in pOriginalBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    if (aktFinalEnergyValue.enTypeOfEnergySource == DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                    {
                        fOtherHeatings += aktFinalEnergyValue.Q_f.Heating.fValue;
                        if (aktFinalEnergyValue.enCategoryOfEnergySource == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                            fElectricity += aktFinalEnergyValue.Q_f.W.Heating.fValue + aktFinalEnergyValue.Q_f.DHW.fValue + aktFinalEnergyValue.Q_f.Lighting.fValue + aktFinalEnergyValue.Q_f.Ventilation.fValue + aktFinalEnergyValue.Q_f.Cooling.fValue;
                    }
                }

                // Electricity larger than heating selects the detailed method. Example: 1,000 kWh
                // of heating against 1,500 kWh of electricity returns true.
                if (fOtherHeatings < fElectricity)
                    return true;
            }

            // A purely residential building without an electric generator always ends here, so it
            // uses the simplified credit unless the caller applies KfW overruling.
            return false;
        }
        #endregion
        #region Calculate Quartiersvorgorgung Paragraph 45
        /// <summary>
        /// Detailliertes Verfahren: Der monatlich erzeugte PV-Strom wird anteilig auf den Strombedarf der Wohn- und Nichtwohnzonen
        /// verteilt und von End-, Primärenergie und CO2 der jeweiligen Energieträger abgezogen.
        /// </summary>
        internal void CalculateQuartierParagraph45(DIN18599Building pInputBuilding)
        {
            // 1.8 and 0.56 are defaults used only when the building has no final-energy entry for
            // its electricity source ID.
            float fConversionFactorElectricity = 1.8f;
            float fCO2FactorElectricity = 0.56f;
            // The building's electricity source ID selects the one final-energy entry whose
            // factors are applied to every electrical source reduced below.
            string strElectricitySourceID = pInputBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID;

            if (pInputBuilding.FinalEnergyHs.FinalEnergyByEnergySource.ContainsKey(strElectricitySourceID))
            {
                // The entry is read with an "as" cast, so an entry of another type would give null
                // here.
                P1FinalEnergyValues electricityValues = pInputBuilding.FinalEnergyHs.FinalEnergyByEnergySource[strElectricitySourceID] as P1FinalEnergyValues;
                // The conversion factor of this one entry is used for all electrical sources,
                // whatever factor each source's own entry carries.
                fConversionFactorElectricity = electricityValues.fConversionFactor;
                // fCO2 is scaled by 0.001, the same scaling used when the CO2 values are built, so
                // the savings subtracted later match the units of those values.
                fCO2FactorElectricity = electricityValues.fCO2 * 0.001f;
            }

            // pvProduction is a reference to the building's own monthly production object; only
            // values are read from it here.
            P0MonthlyValue pvProduction = pInputBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod;

            // The monthly accumulators hold the electricity and CO2 of the non-residential
            // electrical sources. The lists hold references to the per-source entries themselves,
            // so the reductions below change the building's own result tables.
            P0MonthlyValue electricityNonResidential = new P0MonthlyValue();
            List<ResultsEnEVEnergySummaryFinalEnergy> finalEnergiesNonResidential = new List<ResultsEnEVEnergySummaryFinalEnergy>();
            P0MonthlyValue co2NonResidential = new P0MonthlyValue();
            List<ResultsEnEVEnergySummaryFinalEnergy> co2EnergiesNonResidential = new List<ResultsEnEVEnergySummaryFinalEnergy>();

            // The residential accumulators and lists work the same way, over the residential
            // monthly tables.
            P0MonthlyValue electricityResidential = new P0MonthlyValue();
            List<ResultsEnEVFinalEnergyMonthly> finalEnergiesResidential = new List<ResultsEnEVFinalEnergyMonthly>();
            P0MonthlyValue co2Residential = new P0MonthlyValue();
            List<ResultsEnEVFinalEnergyMonthly> co2EnergiesResidential = new List<ResultsEnEVFinalEnergyMonthly>();

            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource aktSrc = null;
            bool bHasNonResidentialElectricity = false;
            bool bHasResidentialElectricity = false;

            //Strombedarf der Nichtwohnzonen
            if (pInputBuilding.ResultsGEG20.NonResidential.Q_p_exist.fValue > 0.1f)
            {
                // A part with primary energy of 0.1 or less is skipped entirely: its has-flag
                // stays false, it gets share 0 in every month, and its tables are not reduced. The
                // table read here is filled by fillResultsForFinalEnergyAndCo2_OriginalBuilding
                // during the zone loops of GetPrimaryEnergyExistAndRef_EnEV, so this method must
                // run after them.
                foreach (ResultsEnEVEnergySummaryFinalEnergy aktEnergy in pInputBuilding.ResultsGEG20.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
                {
                    aktSrc = pInputBuilding.GetEnergySource(aktEnergy.strEnergySourceID);
                    // Electrical sources are picked with the same category and type test as in the
                    // credit methods, so the same set of sources is reduced here as is counted
                    // there.
                    if (aktSrc != null &&
                        aktSrc.enTypeOfEnergySource == DIN18599Enumerations.P1Enums.TypeOfEnergySource.In &&
                        aktSrc.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                    {
                        finalEnergiesNonResidential.Add(aktEnergy);
                        for (int month = 0; month < 12; month++)
                        {
                            // The source's monthly total, read through its indexer, is the same
                            // value that ReduceValuesNonResidential later splits into category
                            // shares.
                            electricityNonResidential[month] += aktEnergy[month];
                        }
                    }
                }

                // CO2 entries are gathered separately and paired with the final-energy entries by
                // source ID in the month loop, because the two tables are independent objects.
                foreach (ResultsEnEVEnergySummaryFinalEnergy aktEnergy in pInputBuilding.ResultsGEG20.NonResidential.htCO2ByEnergySource_Exist.Values)
                {
                    aktSrc = pInputBuilding.GetEnergySource(aktEnergy.strEnergySourceID);
                    if (aktSrc != null &&
                        aktSrc.enTypeOfEnergySource == DIN18599Enumerations.P1Enums.TypeOfEnergySource.In &&
                        aktSrc.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                    {
                        co2EnergiesNonResidential.Add(aktEnergy);
                        for (int month = 0; month < 12; month++)
                        {
                            co2NonResidential[month] += aktEnergy[month];
                        }
                    }
                }

                // AddUp turns the summed months into the annual fValue, which the has-flag test
                // reads.
                electricityNonResidential.AddUp();
                co2NonResidential.AddUp();
                // The has-flag requires an annual electricity total above 0.1. This prevents
                // credits being spread over near-zero demand, where the shares would be unstable.
                bHasNonResidentialElectricity = electricityNonResidential.fValue > 0.1f;
            }
            // The non-residential total is written even when the part was skipped, in which case
            // it stays zero. The residential import below happens only inside its own branch.
            pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityNonResidentialZones.ImportP0MonthlyValue(electricityNonResidential);

            //Strombedarf der Wohnzonen
            if (pInputBuilding.ResultsGEG20.Residential.Q_p_exist.fValue > 0.1f)
            {
                // This table is filled by
                // fillResultsForFinalEnergyAndCo2_Residential_OriginalBuilding during the zone
                // pass. A part with primary energy of 0.1 or less never reaches this loop.
                foreach (ResultsEnEVFinalEnergyMonthly aktEnergy in pInputBuilding.ResultsGEG20.Residential.htQfByEnergySource.Values)
                {
                    aktSrc = pInputBuilding.GetEnergySource(aktEnergy.strEnergySourceID);
                    if (aktSrc != null &&
                        aktSrc.enTypeOfEnergySource == DIN18599Enumerations.P1Enums.TypeOfEnergySource.In &&
                        aktSrc.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                    {
                        finalEnergiesResidential.Add(aktEnergy);
                        for (int month = 0; month < 12; month++)
                        {
                            electricityResidential[month] += aktEnergy[month];
                        }
                    }
                }

                foreach (ResultsEnEVFinalEnergyMonthly aktEnergy in pInputBuilding.ResultsGEG20.Residential.htCO2ByEnergySource.Values)
                {
                    aktSrc = pInputBuilding.GetEnergySource(aktEnergy.strEnergySourceID);
                    if (aktSrc != null &&
                        aktSrc.enTypeOfEnergySource == DIN18599Enumerations.P1Enums.TypeOfEnergySource.In &&
                        aktSrc.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                    {
                        co2EnergiesResidential.Add(aktEnergy);
                        for (int month = 0; month < 12; month++)
                        {
                            co2Residential[month] += aktEnergy[month];
                        }
                    }
                }

                electricityResidential.AddUp();
                co2Residential.AddUp();
                bHasResidentialElectricity = electricityResidential.fValue > 0.1f;
                pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityResidentialZones.ImportP0MonthlyValue(electricityResidential);
            }

            // The part shares are reset at the start of every month, so a share from an earlier
            // month never carries over into a month where one part drops out.
            float fElectricityTotal = 0f;
            float fShareResidential = 0f;
            float fShareNonResidential = 0f;
            float fShareOfEnergySource = 0f;
            P0MonthlyValue pvUsedNonResidential = new P0MonthlyValue();
            P0MonthlyValue pvUsedResidential = new P0MonthlyValue();

            for (int month = 0; month < 12; month++)
            {
                // Months with no production are skipped, leaving their used-PV value at zero.
                if (pvProduction[month] < 0.01f)
                    continue;

                fElectricityTotal = 0f;
                fShareResidential = 0f;
                fShareNonResidential = 0f;

                // Only parts that passed their has-flag count toward the month's total. A part
                // with negligible annual demand therefore gets share 0, even in a month where it
                // has some demand.
                if (bHasNonResidentialElectricity == true)
                    fElectricityTotal = electricityNonResidential[month];
                if (bHasResidentialElectricity == true)
                    fElectricityTotal += electricityResidential[month];

                // If the month's total electrical demand is below 0.1 the month is skipped, which
                // also guarantees the share divisions below are finite.
                if (fElectricityTotal < 0.1f)
                    continue;

                // Example: 300 kWh residential and 100 kWh non-residential give shares of 0.75 and
                // 0.25. 200 kWh of PV then offers 150 kWh and 50 kWh.
                if (bHasResidentialElectricity == true)
                    fShareResidential = electricityResidential[month] / fElectricityTotal;
                if (bHasNonResidentialElectricity == true)
                    fShareNonResidential = electricityNonResidential[month] / fElectricityTotal;

                // A share of 0.001 or less counts as none, so no reductions and no used PV are
                // booked for that part in this month.
                if (fShareNonResidential > 0.001f)
                {
                    ResultsEnEVEnergySummaryFinalEnergy co2Energy = null;
                    foreach (ResultsEnEVEnergySummaryFinalEnergy aktEnergy in finalEnergiesNonResidential)
                    {
                        // co2Energy can be null when no CO2 entry exists for this source ID. The
                        // reduction method dereferences it without a check.
                        co2Energy = FindFinalEnergyIDInResultsPossiblyNull(co2EnergiesNonResidential, aktEnergy.strEnergySourceID);
                        // The source share divides by the part's month total. That total is
                        // positive here because the share of the part exceeded 0.001. Example: one
                        // source with 60 of 100 kWh receives 60 % of the part's PV.
                        fShareOfEnergySource = aktEnergy[month] / electricityNonResidential[month];
                        // Example: 200 kWh produced, a non-residential share of 0.25 and a source
                        // share of 0.6 give a reduceBy of 30 kWh for that source. The source
                        // shares of a part sum to 1, so across its sources the part is offered its
                        // full 50 kWh.
                        ReduceValuesNonResidential(month, pvProduction[month] * fShareNonResidential * fShareOfEnergySource, pInputBuilding.ResultsGEG20,
                                                   aktEnergy, co2Energy, fConversionFactorElectricity, fCO2FactorElectricity);
                    }

                    // Used PV is capped by the part's demand. Example: demand 80 kWh and offered
                    // PV 150 kWh give 80 kWh used.
                    pvUsedNonResidential[month] = Math.Min(electricityNonResidential[month], pvProduction[month] * fShareNonResidential);
                }

                // The residential part repeats the same steps, with its own lists and
                // ReduceValuesResidential.
                if (fShareResidential > 0.001f)
                {
                    ResultsEnEVFinalEnergyMonthly co2Energy = null;
                    foreach (ResultsEnEVFinalEnergyMonthly aktEnergy in finalEnergiesResidential)
                    {
                        co2Energy = FindFinalEnergyIDInResultsPossiblyNull(co2EnergiesResidential, aktEnergy.strEnergySourceID);
                        fShareOfEnergySource = aktEnergy[month] / electricityResidential[month];
                        ReduceValuesResidential(month, pvProduction[month] * fShareResidential * fShareOfEnergySource, pInputBuilding.ResultsGEG20,
                                                aktEnergy, co2Energy, fConversionFactorElectricity, fCO2FactorElectricity);
                    }

                    pvUsedResidential[month] = Math.Min(electricityResidential[month], pvProduction[month] * fShareResidential);
                }
            }

            P9Renewable.P9ResultsEnergyRenewable resultsRenewable = pInputBuilding.UnitRenewable.ResultsEnergy;

            pvUsedResidential.AddUp();
            // The used-PV objects are assigned into PVResults, and their values are then imported
            // into the renewable results.
            pInputBuilding.ResultsGEG20.Residential.PVResults.PVProducedAndUsed = pvUsedResidential;
            pvUsedNonResidential.AddUp();
            pInputBuilding.ResultsGEG20.NonResidential.PVResults.PVProducedAndUsed = pvUsedNonResidential;

            resultsRenewable.Q_selfuse_res.ImportP0MonthlyValue(pvUsedResidential);
            resultsRenewable.Q_selfuse_nonres.ImportP0MonthlyValue(pvUsedNonResidential);
            // Self-use, grid demand and feed-in are derived after the monthly used-PV values are
            // set. The order matters because each depends on the one before it.
            resultsRenewable.Q_selfuse = resultsRenewable.Q_selfuse_res + resultsRenewable.Q_selfuse_nonres;
            resultsRenewable.TotalElectricityBuilding = resultsRenewable.TotalElectricityNonResidentialZones + resultsRenewable.TotalElectricityResidentialZones;
            // Grid demand is total demand minus self-use. Example: 4,000 kWh demand and 1,500 kWh
            // self-use give 2,500 kWh from the grid.
            resultsRenewable.Q_gridneed = resultsRenewable.TotalElectricityBuilding - resultsRenewable.Q_selfuse;
            // Feed-in is production minus self-use. Example: 2,000 kWh produced and 1,500 kWh used
            // give 500 kWh fed in.
            resultsRenewable.Q_feedin = resultsRenewable.Q_f_prod - resultsRenewable.Q_selfuse;

            // The per-source totals have to be rebuilt after the monthly reductions, because
            // ReduceValues only changed individual months.
            foreach (ResultsEnEVEnergySummaryFinalEnergy aktEnergy in finalEnergiesNonResidential)
                aktEnergy.AddUp();
            foreach (ResultsEnEVEnergySummaryFinalEnergy aktEnergy in co2EnergiesNonResidential)
                aktEnergy.AddUp();
            foreach (ResultsEnEVFinalEnergyMonthly aktEnergy in finalEnergiesResidential)
                aktEnergy.AddUp();
            foreach (ResultsEnEVFinalEnergyMonthly aktEnergy in co2EnergiesResidential)
                aktEnergy.AddUp();

            ResultsGEG20Building resultsGEG20 = pInputBuilding.ResultsGEG20;

            // The reductions are not capped at the building totals, so negatives are cleared
            // before summing.
            resultsGEG20.Residential.Qf_tot.RemoveValuesBelowZero();
            resultsGEG20.Residential.Qf_tot.AddUp();
            resultsGEG20.Residential.CO2_tot.RemoveValuesBelowZero();
            resultsGEG20.Residential.CO2_tot.AddUp();
            resultsGEG20.Residential.Q_p_exist.RemoveValuesBelowZero();
            resultsGEG20.Residential.Q_p_exist.AddUp();

            resultsGEG20.NonResidential.FinalEnergy_Exist.RemoveValuesBelowZero();
            resultsGEG20.NonResidential.FinalEnergy_Exist.AddUp();
            resultsGEG20.NonResidential.CO2_Exist.RemoveValuesBelowZero();
            resultsGEG20.NonResidential.CO2_Exist.AddUp();
            resultsGEG20.NonResidential.PrimaryEnergy_Exist.RemoveValuesBelowZero();
            resultsGEG20.NonResidential.PrimaryEnergy_Exist.AddUp();

            // The primary energy of the non-residential part is taken from PrimaryEnergy_Exist,
            // which carries the reductions. Q_p_exist itself was not reduced for non-residential
            // parts.
            resultsGEG20.NonResidential.Q_p_exist.fValue = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fValue;
            resultsGEG20.NonResidential.Q_p_exist.fHeating = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fHeating;
            resultsGEG20.NonResidential.Q_p_exist.fDHW = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fDHW;
            resultsGEG20.NonResidential.Q_p_exist.fLighting = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fLighting;
            resultsGEG20.NonResidential.Q_p_exist.fVentilation = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fVentilation;
            resultsGEG20.NonResidential.Q_p_exist.fCooling = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fCooling;
            resultsGEG20.NonResidential.Q_p_exist.AddUp();

            // The non-residential deduction is taken first and the residential one is added
            // further down. The building deduction is therefore the sum of both parts, as in the
            // simplified path.
            resultsGEG20.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = resultsGEG20.NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG;
            // The building total is rebuilt from both parts instead of being adjusted, so it
            // cannot drift from the sum of the parts.
            resultsGEG20.Q_p_exist.fHeating = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fHeating;
            resultsGEG20.Q_p_exist.fDHW = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fDHW;
            resultsGEG20.Q_p_exist.fLighting = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fLighting;
            resultsGEG20.Q_p_exist.fVentilation = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fVentilation;
            resultsGEG20.Q_p_exist.fCooling = resultsGEG20.NonResidential.PrimaryEnergy_Exist.fCooling;

            resultsGEG20.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG += resultsGEG20.Residential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG;
            resultsGEG20.Q_p_exist.fHeating += resultsGEG20.Residential.Q_p_exist.fHeating;
            resultsGEG20.Q_p_exist.fDHW += resultsGEG20.Residential.Q_p_exist.fDHW;
            resultsGEG20.Q_p_exist.fLighting += resultsGEG20.Residential.Q_p_exist.fLighting;
            resultsGEG20.Q_p_exist.fVentilation += resultsGEG20.Residential.Q_p_exist.fVentilation;
            resultsGEG20.Q_p_exist.fCooling += resultsGEG20.Residential.Q_p_exist.fCooling;
            resultsGEG20.Q_p_exist.AddUp();

            // fQ_p_exist is set only after the final AddUp, so it includes every reduction.
            resultsGEG20.fQ_p_exist = resultsGEG20.Q_p_exist.fValue;

            // Once the building total is final, the residential and non-residential totals are
            // rebuilt again from their category fields.
            resultsGEG20.Residential.Qf_tot.AddUp();
            resultsGEG20.Residential.Q_p_exist.AddUp();
            resultsGEG20.NonResidential.FinalEnergy_Exist.AddUp();
        }
        #endregion


        #region Paragraph 14 Berechnung der Nachweisgrößen: Wohngebäude sowie Nichwohngebäude separat HT' und U-Werte berechnen

        /// <summary>
        /// Berechnung für komplettes Gebäude (die Größen für Wohn- bzw. NWG Gebäude werden zunächst davon berechnet)
        /// </summary>
        internal void CalculateValuesFor19Paragraph14And15KfWHouses(
            DIN18599Building pInputBuilding, DIN18599Building pReferenceBuilding, bool pWithOverrulingByKfW)
        {
            // The four limit objects are created fresh, so sums from an earlier run are discarded
            // before the zones add theirs.
            pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature = GetMeanUValueLimits(false, pInputBuilding.InputEnEV.bIsExistingBuilding, pWithOverrulingByKfW, false);
            pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature = GetMeanUValueLimits(true, pInputBuilding.InputEnEV.bIsExistingBuilding, pWithOverrulingByKfW, false);

            // The _WithoutHalls_OnlyForParagraph45GEG objects get the same limits. In
            // ComputeValuesForNonResidentialBuilding, however, only zones whose
            // IsZoneHigherThan4mAndHasDecentralHallHeating flag is false add to them.
            pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG = GetMeanUValueLimits(false, pInputBuilding.InputEnEV.bIsExistingBuilding, pWithOverrulingByKfW, false);
            pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG = GetMeanUValueLimits(true, pInputBuilding.InputEnEV.bIsExistingBuilding, pWithOverrulingByKfW, false);

            foreach (P0Zone aktZone in pInputBuilding.Zones.Values)
            {
                // Only heated zones that are not flagged for the extension rule enter the mean
                // values.
                if (aktZone.ResultsParameterZone.IsHeated == true && aktZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 == false)
                {
                    //==========================================================================================
                    // 2. Mittlere U-Werte + Flächen für alle Zonen ermitteln, die beheizt sind!
                    if (aktZone.ResultsParameterZone.bIsNonResidentialZone == true)
                    {
                        // Non-residential zones feed both the mean U-value groups and the H_T'
                        // sum; residential zones feed only the H_T' sum. All of them add W/K and
                        // m², which are divided after the loops.
                        ComputeValuesForNonResidentialBuilding(pInputBuilding, aktZone, pWithOverrulingByKfW);
                        ComputeValuesForNonResidentialHeating(pInputBuilding, aktZone);
                    }
                    else
                    {
                        ComputeValuesForResidentialHeating(pInputBuilding, aktZone);
                    }
                }
            }

            // The reference zones are filtered only by the heated flag; the extension flag is not
            // checked for them.
            foreach (P0Zone aktRefZone in pReferenceBuilding.Zones.Values)
            {
                if (aktRefZone.ResultsParameterZone.IsHeated == true)
                {
                    if (aktRefZone.ResultsParameterZone.bIsNonResidentialZone == true)
                    {
                        ComputeValuesForNonResidentialHeatingAndCooling_ReferenceBuilding(pReferenceBuilding, aktRefZone, pWithOverrulingByKfW);
                    }
                    else
                    {
                        ComputeValuesForResidentialHeatingAndCooling_ReferenceBuilding(pReferenceBuilding, aktRefZone, pWithOverrulingByKfW);
                    }
                }
            }

            // H_T is a sum of W/K values until here. Dividing by the envelope area gives H_T'.
            // Example: 180 W/K over 400 m² gives 0.45.
            if (pInputBuilding.ResultsGEG20.Residential.fA > 0.0001f)
            {
                pInputBuilding.ResultsGEG20.Residential.fH_T_exist = pInputBuilding.ResultsGEG20.Residential.fH_T_exist / pInputBuilding.ResultsGEG20.Residential.fA;
                // The reference sum is divided by the real building's area, so both values relate
                // to the same envelope.
                pReferenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW = pReferenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW / pInputBuilding.ResultsGEG20.Residential.fA; //Referenzgröße wird erst später gebraucht
            }
            else
                pInputBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW = 0;

            if (pInputBuilding.ResultsGEG20.NonResidential.fA > 0.0001f)
            {
                pInputBuilding.ResultsGEG20.NonResidential.fH_T_exist = pInputBuilding.ResultsGEG20.NonResidential.fH_T_exist / pInputBuilding.ResultsGEG20.NonResidential.fA;
                pReferenceBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW = pReferenceBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW / pInputBuilding.ResultsGEG20.NonResidential.fA; //Referenzgröße wird erst später gebraucht

                // The reference building receives the real building's non-residential envelope
                // area, so both results show the area the H_T' values were divided by.
                pReferenceBuilding.ResultsGEG20.NonResidential.fA = pInputBuilding.ResultsGEG20.NonResidential.fA;
            }
            else
            {
                pInputBuilding.ResultsGEG20.NonResidential.fH_T_exist = 0;
                pInputBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW = 0;
            }


            // New buildings take the reference H_T' as their limit. That value has already been
            // divided by the real building's area above.
            if (pInputBuilding.InputEnEV.bIsExistingBuilding == false)
            {
                pInputBuilding.ResultsGEG20.Residential.fH_T_max = pReferenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW;
            }
            else
            {
                // Existing buildings use fixed limits scaled by 1.4. For example, a single-family
                // house with fA_N up to 350 gets 0.4 × 1.4 = 0.56, and above 350 gets 0.7.
                const float fEnEV2016IteratedMax = 1.4f;

                // Building types not listed keep whatever fH_T_max they already had.
                switch (pInputBuilding.InputEnEV.enumResidentialBuildingType)
                {
                    // enumResidentialBuildingType is a short, so each enum member is cast to short
                    // to match the switch.
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.DetachedHouse:

                        if (pInputBuilding.ResultsGEG20.Residential.fA_N > 350)
                        {
                            pInputBuilding.ResultsGEG20.Residential.fH_T_max = 0.5f * fEnEV2016IteratedMax;
                        }
                        else
                            pInputBuilding.ResultsGEG20.Residential.fH_T_max = 0.4f * fEnEV2016IteratedMax;



                        break;
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.SemiDetachedHouse:

                        pInputBuilding.ResultsGEG20.Residential.fH_T_max = 0.45f * fEnEV2016IteratedMax;

                        break;
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.OtherResidentialBuildings:

                        pInputBuilding.ResultsGEG20.Residential.fH_T_max = 0.65f * fEnEV2016IteratedMax;

                        break;
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.Extension:

                        pInputBuilding.ResultsGEG20.Residential.fH_T_max = 0.65f * fEnEV2016IteratedMax;

                        break;
                }
            }


            // The real building's H_T' and limit are mirrored into the reference results, and the
            // reference H_T' is mirrored back into the real results. Both objects then report the
            // same three residential values.
            pReferenceBuilding.ResultsGEG20.Residential.fH_T_exist = pInputBuilding.ResultsGEG20.Residential.fH_T_exist;
            pReferenceBuilding.ResultsGEG20.Residential.fH_T_max = pInputBuilding.ResultsGEG20.Residential.fH_T_max;

            pInputBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW = pReferenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW;



            pReferenceBuilding.ResultsGEG20.NonResidential.fH_T_exist = pInputBuilding.ResultsGEG20.NonResidential.fH_T_exist;

            pInputBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW = pReferenceBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW;


            // The flag is set to true first, and each Evaluate call can only change it to false,
            // so all four groups have to pass.
            pInputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = true;


            // Each call recomputes the group means from the accumulated sums. A group with no area
            // gets a mean of 0 and passes any non-negative limit.
            EvaluateMaxMeanUValueNotExceeded(pInputBuilding, pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature);
            EvaluateMaxMeanUValueNotExceeded(pInputBuilding, pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature);

            EvaluateMaxMeanUValueNotExceeded(pInputBuilding, pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG);
            EvaluateMaxMeanUValueNotExceeded(pInputBuilding, pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG);


            // The evaluated limit objects are mirrored into the reference building after
            // evaluation, so both show the same mean values and flags.
            CopyMeanUValueAndA(pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature, pReferenceBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature);
            CopyMeanUValueAndA(pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature, pReferenceBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature);

            CopyMeanUValueAndA(pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG, pReferenceBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG);
            CopyMeanUValueAndA(pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG, pReferenceBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG);



            // The reference building takes the combined flag only after all four groups have been
            // checked.
            pReferenceBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = pInputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded;
        }

        /// <summary>
        /// Berechnung für Erweiterungen von bestehenden Gebäuden: Es werden nur die Zonen betrachtet, die als Erweiterung gekennzeichnet sind.
        /// </summary>
        internal void CalculateValuesFor19Paragraph14Und15ForExtensionKfWHouses(DIN18599Building pInputBuilding)
        {
            // The extension limits are fixed: the existing-building and KfW flags are passed as
            // false and the extension flag as true, whatever the building's own settings are.
            pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature = GetMeanUValueLimits(false, false, false, true);
            pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature = GetMeanUValueLimits(true, false, false, true);

            foreach (P0Zone aktZone in pInputBuilding.Zones.Values)
            {
                // Only heated zones flagged as extensions count; all other zones of the building
                // are ignored here.
                if (aktZone.ResultsParameterZone.IsHeated == true && aktZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5  == true)
                {
                    //==========================================================================================
                    // 2. Mittlere U-Werte + Flächen für alle Zonen ermitteln, die beheizt sind!
                    if (aktZone.ResultsParameterZone.bIsNonResidentialZone == true)
                    {
                        // KfW overruling is passed as false, so doors and gates are never moved
                        // into the rooflight group for extensions.
                        ComputeValuesForNonResidentialBuilding(pInputBuilding, aktZone, false);

                        // These are the same area and volume sums that CalculatePrimaryEnergy adds
                        // in the main pass, so calling both for one zone on the same results would
                        // count that zone twice.
                        pInputBuilding.ResultsGEG20.NonResidential.fA_NGF += aktZone.ResultsParameterZone.fA_NGF;
                        pInputBuilding.ResultsGEG20.fA_NGF += aktZone.ResultsParameterZone.fA_NGF;

                        pInputBuilding.ResultsGEG20.NonResidential.fV_e += aktZone.Geometry.fV_e;
                        pInputBuilding.ResultsGEG20.fV_e_NonRes += aktZone.Geometry.fV_e;
                    }
                    else
                    {
                        // ComputeValuesForResidential adds the real H_T to fH_T_exist and the
                        // reference H_T to fH_T_max. Both stay in W/K until the division below.
                        ComputeValuesForResidential(pInputBuilding, aktZone);

                        // The residential fA_N receives the zone's fA_NGF here, whereas the main
                        // pass adds ResultsEnEV13.fA_N instead.
                        pInputBuilding.ResultsGEG20.Residential.fA_N += aktZone.ResultsParameterZone.fA_NGF;
                        pInputBuilding.ResultsGEG20.fA_NGF += aktZone.ResultsParameterZone.fA_NGF;

                        pInputBuilding.ResultsGEG20.Residential.fV_e += aktZone.Geometry.fV_e;
                        pInputBuilding.ResultsGEG20.fV_e_Residential += aktZone.Geometry.fV_e;
                    }
                }
            }

            // Example: H_T of 180 W/K and reference H_T of 150 W/K over 400 m² give 0.45 and
            // 0.375.
            if (pInputBuilding.ResultsGEG20.Residential.fA > 0.0001f)
            {
                pInputBuilding.ResultsGEG20.Residential.fH_T_exist = pInputBuilding.ResultsGEG20.Residential.fH_T_exist / pInputBuilding.ResultsGEG20.Residential.fA;
                pInputBuilding.ResultsGEG20.Residential.fH_T_max = pInputBuilding.ResultsGEG20.Residential.fH_T_max / pInputBuilding.ResultsGEG20.Residential.fA;
            }
            else
            {
                pInputBuilding.ResultsGEG20.Residential.fH_T_exist = 0;
                pInputBuilding.ResultsGEG20.Residential.fH_T_max = 0;
            }

            // The extension limit is 1.2 times the area-weighted reference H_T', rounded to one
            // decimal. Example: 0.37 becomes 0.444, rounded to 0.4.
            pInputBuilding.ResultsGEG20.Residential.fH_T_max = (float)System.Math.Round(1.2f * pInputBuilding.ResultsGEG20.Residential.fH_T_max, 1);
            

            // Only the two groups that include halls are checked for extensions; this method
            // leaves the _WithoutHalls_ objects untouched.
            pInputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = true;

            EvaluateMaxMeanUValueNotExceeded(pInputBuilding, pInputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature);
            EvaluateMaxMeanUValueNotExceeded(pInputBuilding, pInputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature);
        }

        /// <summary>
        /// Berechnung der U-Mittelwerte der einzelnen Nichtwohnzonen
        /// </summary>
        private void ComputeValuesForNonResidentialBuilding(DIN18599Building inputBuilding, P0Zone inputZone, bool pWithOverrulingByKfW)
        {
            // Zones with a heating set-point below 12 °C are left out of every mean U-value group,
            // and their own MeanUValues object is not replaced.
            if (inputZone.ResultsParameterZone.ftheta_i_h_setpoint < 12f)
                return;

            // A set-point of 19 °C or more selects the normal limits; lower set-points use the
            // relaxed limits.
            inputZone.ResultsEnEV13.MeanUValues = GetMeanUValueLimits(!inputZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, 
                                                    inputBuilding.InputEnEV.bIsExistingBuilding, pWithOverrulingByKfW, false);

            // The zone object is new on every call, while the building objects from
            // GetMeanUValuesOfInputBuilding are shared by all zones of the same set-point group.
            // Every element is therefore added to both: the zone sums give the zone's means below,
            // and the caller evaluates the building sums.
            var uMeanValues = inputZone.ResultsEnEV13.MeanUValues;
            uMeanValues.alConsideredZones.Add(inputZone.strObjectID);
            uMeanValues.ftheta_i_h_setpoint = inputZone.ResultsParameterZone.ftheta_i_h_setpoint;

            // The building objects must already exist. The calling methods create them with
            // GetMeanUValueLimits before the zone loop.
            var uMeanValuesBuiildingCummulated = GetMeanUValuesOfInputBuilding(inputBuilding, !inputZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false);
            uMeanValuesBuiildingCummulated.alConsideredZones.Add(inputZone.strObjectID);

            // Stays null for hall zones, and every later addition to it is guarded by a null
            // check.
            ResultsEnEV09MeanUandA uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG = null;

            //Just needed for Berechnungsbaustein §45 GEG: Hallen mit dezentraler Hallenheizung nicht mitzählen
            if (inputZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating == false)
            {
                uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG = GetMeanUValuesOfInputBuilding(inputBuilding, !inputZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, true);
                uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.alConsideredZones.Add(inputZone.strObjectID);
            }

            //Now check all construction elements of the zone and add the u-Values according the formula of DIN V 18599
            var fFactor = 1f;
            var bIsRooflight = false;
            var fCurrentLength = 0f;
            var fArea = 0f;
            var fAUValueMultInTheCurrentZone = 0f;
            var fUMax = 0f;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement tmpCeParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpCeTransAndSolarDataHeatingBuildingLevel= null;
            DIN18599DataModel.P0GeneralModel.Results.P0LineOfResultsHTorUQuer resultsInformationItem = null;

            var rooflightBcon = false;
            
            // Each element adds its opaque area to exactly one group, and each of its windows to
            // the group chosen by window type.
            foreach (P0ConstructionElement ce in inputZone.ConstructionElements.Values)
            {
                tmpCeParameter = ce.ResultsParameter;
                // GetResultsForCe gives the element's results as seen from this zone, including
                // the adjacency that the switch below reads.
                tmpCeTransAndSolarDataHeatingBuildingLevel = ce.GetResultsForCe(inputZone.strObjectID);
                bIsRooflight = false;

                // Internal elements are skipped entirely, including their windows.
                if (tmpCeTransAndSolarDataHeatingBuildingLevel.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    //Opaque Außenbauteile:

                    rooflightBcon = false;
                    // fCurrentLength holds the element's U-value despite its name. Negative or
                    // tiny values count as 0.
                    fCurrentLength = tmpCeParameter.fU;
                    if (fCurrentLength < 0.0001f)
                        fCurrentLength = 0;

                    switch (tmpCeTransAndSolarDataHeatingBuildingLevel.enAdjacentToCaseHeating)
                    {
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                        {  
                            // Zone-to-zone elements leave the loop for this element, so their
                            // windows are not counted either.
                            continue;
                        }
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                            fFactor = 1;
                            break;
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                            // Elements toward unconditioned zones count at half. Attic ceilings
                            // and walls or ceilings toward an Abseite or an unheated roof space
                            // are the exception and count in full.
                            switch (ce.Fx.enumConstructionElementType)
                            {
                                case (short)DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                                case (short)DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                                case (short)DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                                    fFactor = 1;
                                    break;
                                   
                                default:
                                    fFactor = 0.5f;
                                    break;
                            }
                            break;
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                         
							// Ground elements deeper than 5 m have their subtracted area removed
							// from the area counted below.
							rooflightBcon = ce.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m > 0.0001f;
                         
                            // With the DIN 13370 option, a separate U-value for ground elements
                            // replaces the element U-value, when one is set.
                            if (tmpCeTransAndSolarDataHeatingBuildingLevel.bUseValueOfDIN13370 == true &&
                                ce.fUValueForUMean_CEsToGround > 0.0001f)
                            {
                                fCurrentLength = ce.fUValueForUMean_CEsToGround;
                            }

                            // Ground elements count at half: for example, 100 m² at U 0.3 adds 15
                            // to the sum of U × A.
                            fFactor = 0.5f;
                            break;
                        case DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:

                            break;
                    }
                    

                    //Umringungsfläche für EnEV 13 - Nachweis berechnen
                    fArea = ce.fA;


                    // fArea starts from the gross element area. Only deep ground elements subtract
                    // their flagged area, and a negative result is raised to 0 below.
                    if (rooflightBcon == true)
                    {
                        fArea -= ce.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
                    }

                    if (fArea < 0.0001f)
                        fArea = 0;

                    // The weighted sum uses U × A × factor, while fSumA adds the plain area. The
                    // mean is therefore sum(U·A·F) / sum(A).
                    fAUValueMultInTheCurrentZone = fArea * fCurrentLength * fFactor;

                    fUMax = tmpCeParameter.fU_Max;

                    //for some constructionElementTypes no U-Value is calculated and the area should not be used

                    resultsInformationItem = new DIN18599DataModel.P0GeneralModel.Results.P0LineOfResultsHTorUQuer();
                    // Each element gets a report line with its U-value, area, factor and U_max
                    // products. The line is built before the exclusion checks below change the
                    // sums.
                    resultsInformationItem.strName = ce.strName;
                    resultsInformationItem.strObjectID = ce.strObjectID;
                    resultsInformationItem.fUValue = fCurrentLength;
                    resultsInformationItem.fArea = fArea;
                    resultsInformationItem.fU_A = fCurrentLength * fArea;
                    resultsInformationItem.fFx = fFactor;
                    resultsInformationItem.fFx_U_A = fCurrentLength * fArea * fFactor;
                    resultsInformationItem.fUMax = fUMax;
                    resultsInformationItem.fUmax_A = fUMax * fArea * fFactor;
                    resultsInformationItem.fFx_Umax_A = fUMax * fArea * fFactor;
                    // Zero patches and transparent doors in bearing walls keep their report line
                    // but contribute no area or U × A.
                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    {
                        fArea = 0;
                        fAUValueMultInTheCurrentZone = 0;
                        resultsInformationItem.fU_A = 0;
                    }

                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        fArea = 0;
                        fAUValueMultInTheCurrentZone = 0;
                        resultsInformationItem.fU_A = 0;
                    }

                    // Only with KfW overruling can flagged doors and gates be counted in the
                    // rooflight group.
                    if (pWithOverrulingByKfW == true)
                    {
                        if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ExternalDoor &&
                            ce.bConsiderExternalDoorsOrGateAsRoofLightForBEG == true)
                        {
                            bIsRooflight = true;
                        }
                        if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU  &&
                            ce.bConsiderExternalDoorsOrGateAsRoofLightForBEG == true)
                        {
                            bIsRooflight = true;
                        }
                    }

                    // An element goes into exactly one opaque group: the rooflight group if it was
                    // flagged above, otherwise the group of opaque elements to outside.
                    if (bIsRooflight == true)
                    {
                        uMeanValues.Rooflights.fSumA += fArea;
                        uMeanValues.Rooflights.fSumUmultA += fAUValueMultInTheCurrentZone;

                        uMeanValuesBuiildingCummulated.Rooflights.fSumA += fArea;
                        uMeanValuesBuiildingCummulated.Rooflights.fSumUmultA += fAUValueMultInTheCurrentZone;


                        if (uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG != null)
                        {
                            uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.Rooflights.fSumA += fArea;
                            uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.Rooflights.fSumUmultA += fAUValueMultInTheCurrentZone;
                        }

                        // Elements with U × A of 0.001 or less are summed but not listed.
                        if (resultsInformationItem.fU_A > 0.001f)
                        {
                            uMeanValues.Rooflights.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                            uMeanValuesBuiildingCummulated.Rooflights.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                        }
                    }
                    else
                    {
                        uMeanValues.OpaqueCEsToOutside.fSumA += fArea;
                        uMeanValues.OpaqueCEsToOutside.fSumUmultA += fAUValueMultInTheCurrentZone;

                        uMeanValuesBuiildingCummulated.OpaqueCEsToOutside.fSumA += fArea;
                        uMeanValuesBuiildingCummulated.OpaqueCEsToOutside.fSumUmultA += fAUValueMultInTheCurrentZone;


                        if (uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG != null)
                        {
                            uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.OpaqueCEsToOutside.fSumA += fArea;
                            uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.OpaqueCEsToOutside.fSumUmultA += fAUValueMultInTheCurrentZone;
                        }

                        if (resultsInformationItem.fU_A > 0.001f)
                        {
                            uMeanValues.OpaqueCEsToOutside.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                            uMeanValuesBuiildingCummulated.OpaqueCEsToOutside.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                        }
                    }

                    //Transparente Bauteile:
                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        // Window sums inherit the factor of the parent element, so windows toward
                        // unconditioned zones count at half as well.
                        fArea = fs.fA; //area of complete fenistration system including non glass-areas
                        if (fArea < 0.0001f)
                            fArea = 0;

                        // Window U-values below 0.0001 count as 0, the same rule as for opaque
                        // elements.
                        fCurrentLength = fs.ResultsParameter.fU;
                        if (fCurrentLength < 0.0001f)
                            fCurrentLength = 0;



                        // Example: a 10 m² window at U 1.3 in a wall toward an unconditioned zone
                        // adds 6.5 to the weighted sum and 10 to the area.
                        fAUValueMultInTheCurrentZone = fArea * fCurrentLength * fFactor;

                        fUMax = fs.ResultsParameter.fU_Max;

                        resultsInformationItem = new DIN18599DataModel.P0GeneralModel.Results.P0LineOfResultsHTorUQuer();
                        resultsInformationItem.strName = fs.strName;
                        resultsInformationItem.strObjectID = fs.strObjectID;
                        resultsInformationItem.strNameOfParentElement = ce.strName;
                        resultsInformationItem.strIDofParentElement = ce.strObjectID;

                        resultsInformationItem.fUValue = fCurrentLength;
                        resultsInformationItem.fArea = fArea;
                        resultsInformationItem.fU_A = fCurrentLength * fArea;
                        resultsInformationItem.fFx = fFactor;
                        resultsInformationItem.fFx_U_A = fCurrentLength * fArea * fFactor;
                        resultsInformationItem.fUMax = fUMax;
                        resultsInformationItem.fUmax_A = fUMax * fArea * fFactor;
                        resultsInformationItem.fFx_Umax_A = fUMax * fArea * fFactor;


                        // The window type picks the group: the curtain-wall group for curtain
                        // walls, the rooflight group for glass roofs, light bands and light domes,
                        // and the transparent group for windows, glazed doors and skylights.
                        switch (fs.enumEnEV09FenestrationSystemType)
                        {
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:

                                uMeanValues.CurtainWalls.fSumA += fArea;
                                uMeanValues.CurtainWalls.fSumUmultA += fAUValueMultInTheCurrentZone;

                                uMeanValuesBuiildingCummulated.CurtainWalls.fSumA += fArea;
                                uMeanValuesBuiildingCummulated.CurtainWalls.fSumUmultA += fAUValueMultInTheCurrentZone;

                                if (uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG != null)
                                {
                                    uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.CurtainWalls.fSumA += fArea;
                                    uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.CurtainWalls.fSumUmultA += fAUValueMultInTheCurrentZone;
                                }

                                // Unlike opaque elements, windows are listed in their group
                                // whatever their U × A.
                                uMeanValues.CurtainWalls.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                                uMeanValuesBuiildingCummulated.CurtainWalls.ElementsConsideredInThisGroup.Add(resultsInformationItem);

                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.GlassRoof:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightBand:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightDome:

                                uMeanValues.Rooflights.fSumA += fArea;
                                uMeanValues.Rooflights.fSumUmultA += fAUValueMultInTheCurrentZone;

                                uMeanValuesBuiildingCummulated.Rooflights.fSumA += fArea;
                                uMeanValuesBuiildingCummulated.Rooflights.fSumUmultA += fAUValueMultInTheCurrentZone;

                                if (uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG != null)
                                {
                                    uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.Rooflights.fSumA += fArea;
                                    uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.Rooflights.fSumUmultA += fAUValueMultInTheCurrentZone;
                                }

                                uMeanValues.Rooflights.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                                uMeanValuesBuiildingCummulated.Rooflights.ElementsConsideredInThisGroup.Add(resultsInformationItem);

                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:


                                uMeanValues.TransparentFenestrationSystems.fSumA += fArea;
                                uMeanValues.TransparentFenestrationSystems.fSumUmultA += fAUValueMultInTheCurrentZone;

                                uMeanValuesBuiildingCummulated.TransparentFenestrationSystems.fSumA += fArea;
                                uMeanValuesBuiildingCummulated.TransparentFenestrationSystems.fSumUmultA += fAUValueMultInTheCurrentZone;

                                if (uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG != null)
                                {
                                    uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.TransparentFenestrationSystems.fSumA += fArea;
                                    uMeanValuesBuiildingCummulatedWithoutHallsForPara45GEG.TransparentFenestrationSystems.fSumUmultA += fAUValueMultInTheCurrentZone;
                                }

                                uMeanValues.TransparentFenestrationSystems.ElementsConsideredInThisGroup.Add(resultsInformationItem);
                                uMeanValuesBuiildingCummulated.TransparentFenestrationSystems.ElementsConsideredInThisGroup.Add(resultsInformationItem);

                                break;
                            // These fenestration types are not counted in any group.
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined:

                                break;
                        }
                    }
                }
            }

            //Ermittlung der mittleren U-Werte der Zone [W/(m²·K)]
            if (uMeanValues.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                // The zone's own means come from the zone sums only and are rounded by
                // RoundF2ValueDigits. The building means are computed later by
                // EvaluateMaxMeanUValueNotExceeded from the shared sums.
                uMeanValues.OpaqueCEsToOutside.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValues.OpaqueCEsToOutside.fSumUmultA / uMeanValues.OpaqueCEsToOutside.fSumA);
            }
            else
                uMeanValues.OpaqueCEsToOutside.MeanUValue = 0f;

            // The zone check compares without a tolerance and sets only the zone's group flag; the
            // building flag is not changed here.
            if (uMeanValues.OpaqueCEsToOutside.MeanUValue > uMeanValues.OpaqueCEsToOutside.MaxMeanUValue)
            {
                uMeanValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;


            if (uMeanValues.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                uMeanValues.TransparentFenestrationSystems.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValues.TransparentFenestrationSystems.fSumUmultA / uMeanValues.TransparentFenestrationSystems.fSumA);
            }
            else
                uMeanValues.TransparentFenestrationSystems.MeanUValue = 0f;

            if (uMeanValues.TransparentFenestrationSystems.MeanUValue > uMeanValues.TransparentFenestrationSystems.MaxMeanUValue)
            {
                uMeanValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;


            if (uMeanValues.CurtainWalls.fSumA > 0.0001f)
            {
                uMeanValues.CurtainWalls.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValues.CurtainWalls.fSumUmultA / uMeanValues.CurtainWalls.fSumA);
            }
            else
                uMeanValues.CurtainWalls.MeanUValue = 0f;

            if (uMeanValues.CurtainWalls.MeanUValue > uMeanValues.CurtainWalls.MaxMeanUValue)
            {
                uMeanValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;

            if (uMeanValues.Rooflights.fSumA > 0.0001f)
            {
                uMeanValues.Rooflights.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValues.Rooflights.fSumUmultA / uMeanValues.Rooflights.fSumA);
            }
            else
                uMeanValues.Rooflights.MeanUValue = 0f;

            if (uMeanValues.Rooflights.MeanUValue > uMeanValues.Rooflights.MaxMeanUValue)
            {
                uMeanValues.Rooflights.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValues.Rooflights.bIsMaxMeanUValueNotExceeded = true;
        }

        /// <summary>
        /// Checks sum u-values against top-values
        /// </summary>
        /// <param name="uMeanValuesInCalculation">u-Calculation values</param>
        private void EvaluateMaxMeanUValueNotExceeded(DIN18599Building inputBuilding, DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA uMeanValuesInCalculation)
        {
            const float PreciseNumberDifference = 0.0001f;
             
            // Means are recomputed from the accumulated sums, so this must run after every zone
            // has added to the object. Any mean set earlier is overwritten.
            if (uMeanValuesInCalculation.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                uMeanValuesInCalculation.OpaqueCEsToOutside.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValuesInCalculation.OpaqueCEsToOutside.fSumUmultA / uMeanValuesInCalculation.OpaqueCEsToOutside.fSumA);
            }
            else
                uMeanValuesInCalculation.OpaqueCEsToOutside.MeanUValue = 0f;

            // Differences up to 0.0001 are accepted, so float noise does not fail a limit that is
            // exactly met.
            if ((uMeanValuesInCalculation.OpaqueCEsToOutside.MeanUValue - uMeanValuesInCalculation.OpaqueCEsToOutside.MaxMeanUValue) > PreciseNumberDifference)
            {
                uMeanValuesInCalculation.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
                // A failing group clears its own flag and the building-wide non-residential flag
                // in the same step.
                inputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValuesInCalculation.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;


            if (uMeanValuesInCalculation.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                uMeanValuesInCalculation.TransparentFenestrationSystems.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValuesInCalculation.TransparentFenestrationSystems.fSumUmultA / uMeanValuesInCalculation.TransparentFenestrationSystems.fSumA);
            }
            else
                uMeanValuesInCalculation.TransparentFenestrationSystems.MeanUValue = 0f;

            if ((uMeanValuesInCalculation.TransparentFenestrationSystems.MeanUValue - uMeanValuesInCalculation.TransparentFenestrationSystems.MaxMeanUValue) > PreciseNumberDifference)
            {
                uMeanValuesInCalculation.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
                inputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValuesInCalculation.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;


            if (uMeanValuesInCalculation.CurtainWalls.fSumA > 0.0001f)
            {
                uMeanValuesInCalculation.CurtainWalls.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValuesInCalculation.CurtainWalls.fSumUmultA / uMeanValuesInCalculation.CurtainWalls.fSumA);
            }
            else
                uMeanValuesInCalculation.CurtainWalls.MeanUValue = 0f;

            if (uMeanValuesInCalculation.CurtainWalls.MeanUValue > uMeanValuesInCalculation.CurtainWalls.MaxMeanUValue)
            {
                uMeanValuesInCalculation.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
                inputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValuesInCalculation.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;

            if (uMeanValuesInCalculation.Rooflights.fSumA > 0.0001f)
            {
                uMeanValuesInCalculation.Rooflights.MeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(uMeanValuesInCalculation.Rooflights.fSumUmultA / uMeanValuesInCalculation.Rooflights.fSumA);
            }
            else
                uMeanValuesInCalculation.Rooflights.MeanUValue = 0f;

            if ((uMeanValuesInCalculation.Rooflights.MeanUValue - uMeanValuesInCalculation.Rooflights.MaxMeanUValue) > PreciseNumberDifference)
            {
                uMeanValuesInCalculation.Rooflights.bIsMaxMeanUValueNotExceeded = false;
                inputBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
                uMeanValuesInCalculation.Rooflights.bIsMaxMeanUValueNotExceeded = true;
        }

        /// <summary>
        /// The limits depend on the set-point, new or existing building, KfW, and extension use.
        /// Existing buildings without KfW get 1.4 times the limit.
        /// </summary>
        public ResultsEnEV09MeanUandA GetMeanUValueLimits(bool gThetaih_set_is_ge_19, bool gIsExistingBuilding, bool gKfW, bool pForParagraph5ExtensionAccordingEnEVartikel9)
        {
            float fFactorHeated = 1;
            // Example: existing normal-temperature opaque parts get 0.4 × 1.4 = 0.56.
            if (gKfW == false && gIsExistingBuilding == true)
                fFactorHeated = 1.4f;

            // A new object is built on every call, and only the four MaxMeanUValue fields are set
            // here.
            var u = new ResultsEnEV09MeanUandA();

            if (gThetaih_set_is_ge_19 == false) //Zonen mit Raum-Solltemperatur unter 19°C, mit verringerten Anforderungen.
            {
                // Extensions in the low-temperature group get 0.6, 3.5, 3.8 and 3.9 with no
                // factor, whether the building is new or existing.
                if (pForParagraph5ExtensionAccordingEnEVartikel9 == true)
                {
                    u.OpaqueCEsToOutside.MaxMeanUValue = 0.6f;
                    u.TransparentFenestrationSystems.MaxMeanUValue = 3.5f;
                    u.CurtainWalls.MaxMeanUValue = 3.8f;
                    u.Rooflights.MaxMeanUValue = 3.9f;

                    return u;
                }

                // Example: an existing low-temperature building without KfW gets 0.6 × 1.4 = 0.84
                // for opaque parts. With KfW the factor stays 1 and the limit is 0.6.
                if (gIsExistingBuilding == true)
                {
                    u.OpaqueCEsToOutside.MaxMeanUValue = 0.6f * fFactorHeated;
                    u.TransparentFenestrationSystems.MaxMeanUValue = 3.5f * fFactorHeated;
                    u.CurtainWalls.MaxMeanUValue = 3.8f * fFactorHeated;
                    u.Rooflights.MaxMeanUValue = 3.9f * fFactorHeated;
                }
                else
                {
                    // New low-temperature buildings get 0.5, 2.8, 3.0 and 3.1. fFactorHeated is 1
                    // here, because it is raised only for existing buildings.
                    u.OpaqueCEsToOutside.MaxMeanUValue = 0.5f * fFactorHeated;
                    u.TransparentFenestrationSystems.MaxMeanUValue = 2.8f * fFactorHeated;
                    u.CurtainWalls.MaxMeanUValue = 3f * fFactorHeated;
                    u.Rooflights.MaxMeanUValue = 3.1f * fFactorHeated;
                }
            }
            else //„Normale“ Nichtwohngebäude
            {
                // With KfW the normal-temperature limits return immediately. fFactorHeated is
                // always 1 here, because it is only raised without KfW.
                if (gKfW == true)
                {
                    u.OpaqueCEsToOutside.MaxMeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(0.35f * fFactorHeated);
                    u.TransparentFenestrationSystems.MaxMeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(1.9f * fFactorHeated);
                    u.CurtainWalls.MaxMeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(1.9f * fFactorHeated);
                    u.Rooflights.MaxMeanUValue = DIN18599Utilities.Utilities.RoundF2ValueDigits(3.1f * fFactorHeated);

                    return u;
                }

                // The extension limits are fixed and ignore the existing-building factor.
                if (pForParagraph5ExtensionAccordingEnEVartikel9 == true)
                {
                    u.OpaqueCEsToOutside.MaxMeanUValue = 0.4f;
                    u.TransparentFenestrationSystems.MaxMeanUValue = 1.9f;
                    u.CurtainWalls.MaxMeanUValue = 1.9f;
                    u.Rooflights.MaxMeanUValue = 3.1f;

                    return u;
                }

                if (gIsExistingBuilding == true)
                {
                    // Example: existing normal-temperature transparent parts without KfW get 1.9 ×
                    // 1.4 = 2.66.
                    u.OpaqueCEsToOutside.MaxMeanUValue = 0.4f * fFactorHeated;
                    u.TransparentFenestrationSystems.MaxMeanUValue = 1.9f * fFactorHeated;
                    u.CurtainWalls.MaxMeanUValue = 1.9f * fFactorHeated;
                    u.Rooflights.MaxMeanUValue = 3.1f * fFactorHeated;
                }
                else
                {
                    // New buildings with normal temperature get fixed limits; the factor is not
                    // applied.
                    u.OpaqueCEsToOutside.MaxMeanUValue = 0.28f;
                    u.TransparentFenestrationSystems.MaxMeanUValue = 1.5f;
                    u.CurtainWalls.MaxMeanUValue = 1.5f;
                    u.Rooflights.MaxMeanUValue = 2.5f;
                }
            }

            return u;
        }

        /// <summary>
        /// Liefert die über das Gebäude kumulierten U-Mittelwerte der Nichtwohnzonen.
        /// </summary>
        /// <param name="bOnlyForParagraph45GEG">Liefert die Werte ohne Hallen, die nur für § 45 GEG verwendet werden.</param>
        public DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA GetMeanUValuesOfInputBuilding(DIN18599Building inputBuilding, bool bTheta_i_h_set_is_ge_19, bool bOnlyForParagraph45GEG)
        {
            // Returns one of the four objects held by the building results, not a new one, so
            // callers add straight into the building sums.
            if (bOnlyForParagraph45GEG == false)
            {
                if (bTheta_i_h_set_is_ge_19 == false)
                    return inputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature;
                else
                    return inputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature;
            }
            else
            {
                if (bTheta_i_h_set_is_ge_19 == false)
                    return inputBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG;
                else
                    return inputBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG;
            }
        }


        /// <summary>
        /// The zone lists are appended, not replaced, so copying twice into the same destination
        /// duplicates the zone IDs.
        /// </summary>
        private void CopyMeanUValueAndA(DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA pSource, DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA pDest)
        {
            foreach (string aktStr in pSource.alConsideredZones)
            {
                pDest.alConsideredZones.Add(aktStr);
            }

            
            // Sums, limits, means and flags are overwritten, while the element lists of the groups
            // are not transferred.
            pDest.ftheta_i_h_setpoint = pSource.ftheta_i_h_setpoint;

            pDest.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = pSource.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded;
            pDest.OpaqueCEsToOutside.fSumA = pSource.OpaqueCEsToOutside.fSumA;
            pDest.OpaqueCEsToOutside.fSumUmultA = pSource.OpaqueCEsToOutside.fSumUmultA;
            pDest.OpaqueCEsToOutside.MaxMeanUValue = pSource.OpaqueCEsToOutside.MaxMeanUValue;
            pDest.OpaqueCEsToOutside.MeanUValue = pSource.OpaqueCEsToOutside.MeanUValue;

            pDest.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = pSource.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded;
            pDest.TransparentFenestrationSystems.fSumA = pSource.TransparentFenestrationSystems.fSumA;
            pDest.TransparentFenestrationSystems.fSumUmultA = pSource.TransparentFenestrationSystems.fSumUmultA;
            pDest.TransparentFenestrationSystems.MaxMeanUValue = pSource.TransparentFenestrationSystems.MaxMeanUValue;
            pDest.TransparentFenestrationSystems.MeanUValue = pSource.TransparentFenestrationSystems.MeanUValue;

            pDest.CurtainWalls.bIsMaxMeanUValueNotExceeded = pSource.CurtainWalls.bIsMaxMeanUValueNotExceeded;
            pDest.CurtainWalls.fSumA = pSource.CurtainWalls.fSumA;
            pDest.CurtainWalls.fSumUmultA = pSource.CurtainWalls.fSumUmultA;
            pDest.CurtainWalls.MaxMeanUValue = pSource.CurtainWalls.MaxMeanUValue;
            pDest.CurtainWalls.MeanUValue = pSource.CurtainWalls.MeanUValue;

            pDest.Rooflights.bIsMaxMeanUValueNotExceeded = pSource.Rooflights.bIsMaxMeanUValueNotExceeded;
            pDest.Rooflights.fSumA = pSource.Rooflights.fSumA;
            pDest.Rooflights.fSumUmultA = pSource.Rooflights.fSumUmultA;
            pDest.Rooflights.MaxMeanUValue = pSource.Rooflights.MaxMeanUValue;
            pDest.Rooflights.MeanUValue = pSource.Rooflights.MeanUValue;

        }

        /// <summary>
        /// This adds the envelope H_T of one residential zone, starting from its thermal-bridge
        /// value fH_T_WB, and the envelope area for the building's H_T'.
        /// </summary>
        private void ComputeValuesForResidentialHeating(DIN18599Building inputBuilding, P0Zone inputZone)
        {
            // The zone results are cleared first, so a zone with no counted elements ends with
            // zero area and an H_T' of 0.
            inputZone.ResultsEnEV13.fA = 0;
            inputZone.ResultsEnEV13.fH_T = 0;
            inputZone.ResultsEnEV13.fH_T_strich = 0;

            var fA = 0f;
            // Thermal bridges are counted in H_T but add no area.
            var fH_T_WithoutModifier = inputZone.P2Results.H_T_h.fH_T_WB;
            var fFactor = 1f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement tmpCeParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpCeTransAndSolarDataHeatingBuildngLevel = null;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem tmpFsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpFsTransAndSolarDataHeatingBuildingLevel = null;

            foreach (P0ConstructionElement ce in inputZone.ConstructionElements.Values)
            {
                tmpCeParameter = ce.ResultsParameter;
                // Residential H_T uses each element's own fFx instead of the fixed 1 or 0.5 used
                // for the mean U-value groups.
                fFactor = tmpCeParameter.fFx;
                tmpCeTransAndSolarDataHeatingBuildngLevel = ce.GetResultsForCe(inputZone.strObjectID);

                if (tmpCeTransAndSolarDataHeatingBuildngLevel.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    // Excluded element types add nothing themselves, but their windows are still
                    // checked below on their own types.
                    if (ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                        ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // With the DIN 13370 option the net H_T of the element is used as given,
                        // without the adjustment factor.
                        if (tmpCeTransAndSolarDataHeatingBuildngLevel.bUseValueOfDIN13370 == true)
                        {
                            fH_T_WithoutModifier += tmpCeTransAndSolarDataHeatingBuildngLevel.fH_T_net;
                        }
                        else
                            fH_T_WithoutModifier += fFactor * tmpCeParameter.fU * ce.fA;

                        // The area counts for DIN 13370 elements as well, even though their H_T
                        // comes from fH_T_net.
                        fA += ce.fA;
                    }

                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        tmpFsParameter = fs.ResultsParameter;
                        tmpFsTransAndSolarDataHeatingBuildingLevel = fs.GetResultsForFs(inputZone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                            fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            // Windows use the adjustment factor of the parent element.
                            fH_T_WithoutModifier += fFactor * tmpFsParameter.fU * fs.fA;
                            fA += fs.fA;
                        }
                    }
                }
            }

            inputZone.ResultsEnEV13.fA = fA;
            inputZone.ResultsEnEV13.fH_T = fH_T_WithoutModifier;
                
            // Example: H_T of 90 W/K over 200 m² gives a zone H_T' of 0.45. With no area the value
            // stays 0.
            if (fA > 0.0001f)
            {
                inputZone.ResultsEnEV13.fH_T_strich = fH_T_WithoutModifier / fA;
            }

            
            // The building sums stay as W/K and m² until
            // CalculateValuesFor19Paragraph14And15KfWHouses divides them.
            inputBuilding.ResultsGEG20.Residential.fH_T_exist += fH_T_WithoutModifier;
            inputBuilding.ResultsGEG20.Residential.fA += fA;
        }

        /// <summary>
        /// This is the non-residential counterpart. It builds H_T from the direct, unconditioned
        /// and ground components of the heating results, with the adjustment factor applied to the
        /// unconditioned and ground parts.
        /// </summary>
        private void ComputeValuesForNonResidentialHeating(DIN18599Building pInputBuilding, P0Zone pAktZone)
        {
            pAktZone.ResultsEnEV13.fA = 0;
            pAktZone.ResultsEnEV13.fH_T = 0;
            pAktZone.ResultsEnEV13.fH_T_strich = 0;

            float fA = 0;
            float fH_T_WithoutModifier = pAktZone.P2Results.H_T_h.fH_T_WB;
            float fFactor = 1;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement tmpCeParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpCeTransAndSolarHeatingBuildingLevel = null;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem tmpFsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpFsTransAndSolarHeatingBuildingLevel = null;

            foreach (P0ConstructionElement ce in pAktZone.ConstructionElements.Values)
            {
                tmpCeParameter = ce.ResultsParameter;
                fFactor = tmpCeParameter.fFx;
                tmpCeTransAndSolarHeatingBuildingLevel = ce.GetResultsForCe(pAktZone.strObjectID);

                if (tmpCeTransAndSolarHeatingBuildingLevel.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                        ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // fH_T_D is added without the factor, fH_T_iu always with the factor, and
                        // fH_T_s with the factor only when the DIN 13370 option is off.
                        fH_T_WithoutModifier += tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_D;
                        fH_T_WithoutModifier += fFactor * tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_iu;
                        if (tmpCeTransAndSolarHeatingBuildingLevel.bUseValueOfDIN13370 == true)
                            fH_T_WithoutModifier += tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_s;
                        else
                            fH_T_WithoutModifier += fFactor * tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_s;
                        fA += ce.fA;
                    }

                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        tmpFsParameter = fs.ResultsParameter;
                        tmpFsTransAndSolarHeatingBuildingLevel = fs.GetResultsForFs(pAktZone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                            fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fH_T_WithoutModifier += tmpFsTransAndSolarHeatingBuildingLevel.Heating.fH_T_D;
                            fH_T_WithoutModifier += fFactor * tmpFsTransAndSolarHeatingBuildingLevel.Heating.fH_T_iu;
                            // For windows fH_T_s is always multiplied by the factor, because no
                            // DIN 13370 check is made for them.
                            fH_T_WithoutModifier += fFactor * tmpFsTransAndSolarHeatingBuildingLevel.Heating.fH_T_s;
                            fA += fs.fA;
                        }
                    }
                }
            }

            pAktZone.ResultsEnEV13.fA = fA;
            pAktZone.ResultsEnEV13.fH_T = fH_T_WithoutModifier;


            if (fA > 0.0001f)
            {
                pAktZone.ResultsEnEV13.fH_T_strich = fH_T_WithoutModifier / fA;
            }


            // These are sums in W/K and m²; CalculateValuesFor19Paragraph14And15KfWHouses divides
            // them after its zone loops.
            pInputBuilding.ResultsGEG20.NonResidential.fH_T_exist += fH_T_WithoutModifier;
            pInputBuilding.ResultsGEG20.NonResidential.fA += fA;
        }

        /// <summary>
        /// Berechnung von H_T des Gebäudes und der Referenzausführung für Wohnzonen einer Erweiterung
        /// </summary>
        private void ComputeValuesForResidential(DIN18599Building inputBuilding, P0Zone inputZone)
        {
            var fA = 0f;
            // Both sums start from the same thermal-bridge value, so thermal bridges count equally
            // in the real and the reference H_T.
            var fH_T = inputZone.P2Results.H_T_h.fH_T_WB;
            var fH_T_Ref = inputZone.P2Results.H_T_h.fH_T_WB;
            var fFactor = 1f;
            var fU = 0f;
            var fU_Ref = 0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement tmpCeParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpCeTransAndSolarDataHeatingBuildingLevel = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem tmpFsParameter = null;

            foreach (P0ConstructionElement ce in inputZone.ConstructionElements.Values)
            {
                tmpCeParameter = ce.ResultsParameter;
                fFactor = tmpCeParameter.fFx;
                tmpCeTransAndSolarDataHeatingBuildingLevel = ce.GetResultsForCe(inputZone.strObjectID);

                if (tmpCeTransAndSolarDataHeatingBuildingLevel.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                        ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        fU = tmpCeParameter.fU;
                        fU_Ref = tmpCeParameter.fU_Ref;
                        // Opaque elements of type "other" have no reference value here, so the
                        // real U-value is used for both.
                        if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                        {
                            fU_Ref = tmpCeParameter.fU;
                        }

                        // With the DIN 13370 option the same net H_T goes into both sums, so such
                        // elements add nothing to the difference between them.
                        if (tmpCeTransAndSolarDataHeatingBuildingLevel.bUseValueOfDIN13370 == true)
                        {
                            fH_T += tmpCeTransAndSolarDataHeatingBuildingLevel.fH_T_net;
                            fH_T_Ref += tmpCeTransAndSolarDataHeatingBuildingLevel.fH_T_net;
                        }
                        else
                        {
                            fH_T += fFactor * fU * ce.fA;
                            fH_T_Ref += fFactor * fU_Ref * ce.fA;
                        }

                        fA += ce.fA;
                    }

                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        tmpFsParameter = fs.ResultsParameter;

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                            fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fU = tmpFsParameter.fU;
                            // Skylights keep their real U-value in the reference sum as well.
                            if (fs.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                                fU_Ref = tmpFsParameter.fU;
                            else
                                fU_Ref = tmpFsParameter.fU_Ref;

                            fH_T += fFactor * fU * fs.fA;
                            fH_T_Ref += fFactor * fU_Ref * fs.fA;
                            fA += fs.fA;
                        }
                    }
                }
            }

            // Unlike ComputeValuesForResidentialHeating, this routine stores the zone's fH_T
            // already divided by its area.
            if (fA > 0.0001f)
            {
                inputZone.ResultsEnEV13.fH_T = fH_T / fA;
                inputZone.ResultsEnEV13.fH_T_Ref_KfW = fH_T_Ref / fA;
            }

            inputBuilding.ResultsGEG20.Residential.fH_T_exist += fH_T;
            // The reference sum is added to fH_T_max and later divided by the area and scaled by
            // 1.2.
            inputBuilding.ResultsGEG20.Residential.fH_T_max += fH_T_Ref;
            inputBuilding.ResultsGEG20.Residential.fA += fA;
        }

        /// <summary>
        /// This builds the reference building's residential H_T sum from the reference U-values,
        /// starting from the thermal-bridge value.
        /// </summary>
        private void ComputeValuesForResidentialHeatingAndCooling_ReferenceBuilding(DIN18599Building pInputBuilding, P0Zone inputZone, bool pWithOverrulingByKfW)
        {
            var fA = 0f;
            var fH_T_Ref = inputZone.P2Results.H_T_h.fH_T_WB;
            var fFactor = 1f;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement tmpCeParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpCeTransAndSolarDataHeatingBuildingLevel = null;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem tmpFsParameter = null;
            var usedFRefForCES = 0f;
            var usedFRefForFSs = 0f;

            foreach (P0ConstructionElement ce in inputZone.ConstructionElements.Values)
            {
                tmpCeParameter = ce.ResultsParameter;
                fFactor = tmpCeParameter.fFx;
                tmpCeTransAndSolarDataHeatingBuildingLevel = ce.GetResultsForCe(inputZone.strObjectID);

                if (tmpCeTransAndSolarDataHeatingBuildingLevel.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                        ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // The reference U-value is the default, and the roof type always keeps its
                        // real value.
                        usedFRefForCES = tmpCeParameter.fU_Ref;
                        if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                        {
                            usedFRefForCES = tmpCeParameter.fU;
                        }
                        // Special opaque elements use the reference value only with KfW
                        // overruling; otherwise they keep the real U-value.
                        if (ce.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                        {
                            if (pWithOverrulingByKfW == true)
                                usedFRefForCES = tmpCeParameter.fU_Ref;
                            else
                                usedFRefForCES = tmpCeParameter.fU;
                        }

                        // DIN 13370 elements add fH_T_net, whatever U-value was chosen above.
                        if (tmpCeTransAndSolarDataHeatingBuildingLevel.bUseValueOfDIN13370 == true)
                        {
                            fH_T_Ref += tmpCeTransAndSolarDataHeatingBuildingLevel.fH_T_net;
                        }
                        else
                        {
                            fH_T_Ref += fFactor * usedFRefForCES * ce.fA;
                        }

                        fA += ce.fA;
                    }

                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        tmpFsParameter = fs.ResultsParameter;

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                            fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            // Skylights keep their real U-value here, as in the extension routine.
                            if (fs.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                                usedFRefForFSs = tmpFsParameter.fU;
                            else
                                usedFRefForFSs = tmpFsParameter.fU_Ref;

                            fH_T_Ref += fFactor * usedFRefForFSs * fs.fA;
                            fA += fs.fA;
                        }
                    }
                }
            }

            // The zone's fH_T holds the reference H_T in W/K, and fH_T_Ref_KfW holds the zone's
            // reference H_T' when the zone has area.
            inputZone.ResultsEnEV13.fH_T = fH_T_Ref;

            if (fA > 0.0001f)
            {
                inputZone.ResultsEnEV13.fH_T_Ref_KfW = fH_T_Ref / fA;
            }
            
            // This adds to a running building sum that the caller later divides by the real
            // building's area.
            pInputBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW += fH_T_Ref;
        }


        /// <summary>
        /// This is the non-residential reference counterpart, based on the heating results of the
        /// reference zone.
        /// </summary>
        private void ComputeValuesForNonResidentialHeatingAndCooling_ReferenceBuilding(DIN18599Building pInputBuilding, P0Zone pAktZone, bool pWithOverrulingByKfW)
        {
            var fA = 0f;
            var fH_T_Ref = pAktZone.P2Results.H_T_h.fH_T_WB;
            var fFactor = 1f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement tmpCeParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpCeTransAndSolarHeatingBuildingLevel = null;

            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar tmpFsTransAndSolarHeatingBuildingLevel = null;

            foreach (P0ConstructionElement ce in pAktZone.ConstructionElements.Values)
            {
                tmpCeParameter = ce.ResultsParameter;
                fFactor = tmpCeParameter.fFx;
                tmpCeTransAndSolarHeatingBuildingLevel = ce.GetResultsForCe(pAktZone.strObjectID);

                if (tmpCeTransAndSolarHeatingBuildingLevel.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                        ce.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // Unlike the real-building routine, fH_T_s is always multiplied by the
                        // factor here, with no DIN 13370 check.
                        fH_T_Ref += tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_D;
                        fH_T_Ref += fFactor * tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_iu;
                        fH_T_Ref += fFactor * tmpCeTransAndSolarHeatingBuildingLevel.Heating.fH_T_s;
                        fA += ce.fA;
                    }

                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        tmpFsTransAndSolarHeatingBuildingLevel = fs.GetResultsForFs(pAktZone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                            fs.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fH_T_Ref += tmpFsTransAndSolarHeatingBuildingLevel.Heating.fH_T_D;
                            fH_T_Ref += fFactor * tmpFsTransAndSolarHeatingBuildingLevel.Heating.fH_T_iu;
                            fH_T_Ref += fFactor * tmpFsTransAndSolarHeatingBuildingLevel.Heating.fH_T_s;
                            fA += fs.fA;
                        }
                    }
                }
            }

            pAktZone.ResultsEnEV13.fH_T = fH_T_Ref;

            if (fA > 0.0001f)
            {
                pAktZone.ResultsEnEV13.fH_T_Ref_KfW = fH_T_Ref / fA;
            }
            
            pInputBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW += fH_T_Ref;
        }
        #endregion


        #region Small tool methods

        /// <summary>
        /// This selects how the PV and wind credit is split between residential and non-residential
        /// parts. The split is by floor area, and the share goes to both the self-use calculation
        /// and the part credits.
        /// </summary>
        protected virtual void CalculateBonusForPVAndSubstractFromResults(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding)
        {
            // A building with no residential area (fA_N below 0.0001) is treated as purely
            // non-residential: the whole production counts as non-residential with a share of 1.
            if (pOriginalBuilding.ResultsGEG20.NonResidential != null && pOriginalBuilding.ResultsGEG20.Residential.fA_N < 0.0001f)
            {
                // The first call fills the self-use and electricity totals, and the second
                // computes the non-residential credit. No residential credit is computed for such
                // a building.
                CalculateBonusForPVAndSubstractFromResults(pOriginalBuilding, 1);
                CalculateBonusForPVAndSubstractFromResults_NonResidential(pOriginalBuilding, pReferenceBuilding, 1);
            }
            else
            {
                // A building with no non-residential area is purely residential. The share passed
                // to the self-use calculation is then 0, meaning nothing of the production is
                // non-residential.
                if (pOriginalBuilding.ResultsGEG20.Residential != null && pOriginalBuilding.ResultsGEG20.NonResidential.fA_NGF < 0.0001f)
                {
                    // With a share of 0, all production goes to residential self-use, and the
                    // residential credit is computed with its full share of 1.
                    CalculateBonusForPVAndSubstractFromResults(pOriginalBuilding, 0);
                    CalculateBonusForPVAndSubstractFromResults_Residential(pOriginalBuilding, pReferenceBuilding, 1);
                }
                else
                {
                    // In a mixed building the non-residential share is its fraction of the total
                    // area. Example: 300 m² non-residential and 700 m² residential give 0.3, so
                    // the residential credit uses 0.7.
                    var fAnteilNWG = pOriginalBuilding.ResultsGEG20.NonResidential.fA_NGF / (pOriginalBuilding.ResultsGEG20.Residential.fA_N + pOriginalBuilding.ResultsGEG20.NonResidential.fA_NGF);

                    CalculateBonusForPVAndSubstractFromResults(pOriginalBuilding, fAnteilNWG);
                    CalculateBonusForPVAndSubstractFromResults_NonResidential(pOriginalBuilding, pReferenceBuilding, fAnteilNWG);
                    CalculateBonusForPVAndSubstractFromResults_Residential(pOriginalBuilding, pReferenceBuilding, (1.0f - fAnteilNWG));
                }
            }

            // The building-level deduction is the sum of both part deductions, so it must be
            // computed after both part methods have run.
            pOriginalBuilding.ResultsGEG20.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG +
                                                                                                    pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG;

        }

        /// <summary>
        /// This is the simplified residential credit for on-site electricity. It computes an
        /// eligible amount from the peak power and the electrical final energy, limits it by a
        /// share of the reference primary energy, and stores the result as the deduction.
        /// </summary>
        private void CalculateBonusForPVAndSubstractFromResults_Residential(DIN18599Building pInputBuilding, DIN18599Building pReferenceBuilding, float pAnteilWohngebaeude = 1.0f)
        {
            DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential ResultsForResidential = pInputBuilding.ResultsGEG20.Residential;

            DIN18599DataModel.EnEV.ResultsGEG20PVResults ResultParagraph45 = ResultsForResidential.PVResults;

            float TotalGasElectricSchemeHeaterNeedForDWHaufRezent = 0;
            // fQ_e_AT and fP_total are reset at the start, so repeated calls do not accumulate.
            ResultParagraph45.fQ_e_AT = 0;

            foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly aktValue in ResultsForResidential.htQfByEnergySource.Values)
            {
                // Only sources that are both of category Electrical and of the type tested here
                // count as electrical demand. GetEnergySource is dereferenced without a null
                // check, so every source ID in htQfByEnergySource must resolve.
                if (pInputBuilding.GetEnergySource(aktValue.strEnergySourceID).enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical &&
                    (short)pInputBuilding.GetEnergySource(aktValue.strEnergySourceID).enTypeOfEnergySource == (short)DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                {
                    // fQ_e_AT takes the annual total of every category of each electrical incoming
                    // source.
                    ResultParagraph45.fQ_e_AT += aktValue.fValue;
                    TotalGasElectricSchemeHeaterNeedForDWHaufRezent += aktValue.Heating.fValue;
                }
            }

            // Generators that are neither PV nor wind add nothing to fP_total.
            ResultParagraph45.fP_total = 0;
            foreach(P9Renewable.P9RenewableGenerator aktGenerator in pInputBuilding.UnitRenewable.Generators)
            {
                if (aktGenerator is P9Renewable.P9RenewableGeneratorPV)
                {
                    P9Renewable.P9RenewableGeneratorPV tmpGenerator = aktGenerator as P9Renewable.P9RenewableGeneratorPV;
                    // Only PV peak power is scaled by the residential share. Wind power (fP_WEA)
                    // is added in full.
                    ResultParagraph45.fP_total += tmpGenerator.fP_pk * pAnteilWohngebaeude;
                }
                else
                {
                    if (aktGenerator is P9Renewable.P9RenewableGeneratorWind)
                    {

                        P9Renewable.P9RenewableGeneratorWind tmpGenerator = aktGenerator as P9Renewable.P9RenewableGeneratorWind;
                        ResultParagraph45.fP_total += tmpGenerator.fP_WEA;
                    }
                }
            }

            // The battery threshold equals the total power value, so the battery capacity fC_eff
            // has to be at least that large in the same numeric units. Example: 10 of peak power
            // needs fC_eff of at least 10.
            ResultParagraph45.fMinimumSizeOfBatteryForBonus = ResultParagraph45.fP_total;
            // The battery capacity is scaled by the residential share before the comparison.
            // Example: fC_eff 12 with a share of 0.7 gives 8.4, which fails against an fP_total of
            // 10.
            if (pInputBuilding.UnitRenewable.Battery != null)
                ResultParagraph45.bPV_Battery_large_enough = (pInputBuilding.UnitRenewable.Battery.fC_eff * pAnteilWohngebaeude) >= ResultParagraph45.fMinimumSizeOfBatteryForBonus;
            else
                ResultParagraph45.bPV_Battery_large_enough = false;

            
            if (ResultParagraph45.bPV_Battery_large_enough == true)
            {
                // Example: 8 of peak power gives 1600 with a large enough battery, or 1200 without
                // one.
                ResultParagraph45.fEligibleAmount = 200f * ResultParagraph45.fP_total;
            }
            else
            {
                ResultParagraph45.fEligibleAmount = 150f * ResultParagraph45.fP_total;
            }

            // The minimum peak power is 0.03 times fA_N divided by sn_G. For example, fA_N 600
            // with sn_G 2 needs 9. A zero sn_G would make the division not finite.
            ResultParagraph45.fMinimumSizeOfPeakPowerForBonus = 0.03f * ResultsForResidential.fA_N / pInputBuilding.BuildingGeometry.sn_G;
            // Example: an fP_total of 10 against a minimum of 9 qualifies. With fQ_e_AT 2,000 and
            // no large enough battery, the eligible amount becomes 1,500 + 1,400 = 2,900.
            if (ResultParagraph45.fP_total >= ResultParagraph45.fMinimumSizeOfPeakPowerForBonus)
            {
                ResultParagraph45.bPeakPower_high_enough = true;
                if (ResultParagraph45.bPV_Battery_large_enough == false)
                {
                    // Only when the peak power is large enough is part of the electrical final
                    // energy added: 70 % without a large enough battery, 100 % with one.
                    ResultParagraph45.fEligibleAmount += 0.7f * ResultParagraph45.fQ_e_AT;
                }
                else
                {
                    ResultParagraph45.fEligibleAmount += 1 * ResultParagraph45.fQ_e_AT;
                }
            }
            else
            {
                ResultParagraph45.bPeakPower_high_enough = false;
            }
            if (ResultParagraph45.bPV_Battery_large_enough == true)
            {
                // The credit is capped at 45 % of the residential reference primary energy with a
                // large enough battery, and at 30 % without. Example: a reference of 10,000 caps
                // the credit at 4,500 or 3,000.
                ResultParagraph45.fLimit_Q_P_ref = 0.45f * pReferenceBuilding.ResultsGEG20.Residential.Q_p_max.fValue;
            }
            else
            {
                ResultParagraph45.fLimit_Q_P_ref = 0.3f * pReferenceBuilding.ResultsGEG20.Residential.Q_p_max.fValue;
            }
            // The value -1 marks the yield and primary-energy limits as unused for residential
            // parts. They are not included in the minimum below.
            ResultParagraph45.fLimit_Q_Ertrag = -1f;
            ResultParagraph45.fLimit_Q_P = -1f;

            // Example: an eligible amount of 5,000 with a cap of 3,000 gives a deduction of 3,000.
            ResultParagraph45.fDeduction = Math.Min(ResultParagraph45.fEligibleAmount, ResultParagraph45.fLimit_Q_P_ref);
                                                                                             
            // The building deduction sums this field, and CopyResultsGEG20 mirrors it into the
            // reference results.
            ResultsForResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = ResultParagraph45.fDeduction;
        }

        /// <summary>
        /// This is the simplified non-residential credit. It follows the same scheme as the
        /// residential one, with area-based peak-power thresholds and an extra cap on yield.
        /// </summary>
        private void CalculateBonusForPVAndSubstractFromResults_NonResidential(DIN18599Building pInputBuilding, DIN18599Building pReferenceBuilding, float pAnteilNichtWohngebaeude = 1.0f)
        {
            DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential ResultsForNonResidential = pInputBuilding.ResultsGEG20.NonResidential;

            DIN18599DataModel.EnEV.ResultsGEG20PVResults ResultParagraph45 = ResultsForNonResidential.PVResults;

            // fQ_e_AT and fP_total are reset at the start, as in the residential credit.
            ResultParagraph45.fQ_e_AT = 0;
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy aktValue in ResultsForNonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                if (pInputBuilding.GetEnergySource(aktValue.strEnergySourceID).enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical &&
                    (short)pInputBuilding.GetEnergySource(aktValue.strEnergySourceID).enTypeOfEnergySource == (short)DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                {
                    ResultParagraph45.fQ_e_AT += aktValue.fValue;
                }
            }

            ResultParagraph45.fP_total = 0;
            foreach (P9Renewable.P9RenewableGenerator aktGenerator in pInputBuilding.UnitRenewable.Generators)
            {
                if (aktGenerator is P9Renewable.P9RenewableGeneratorPV)
                {
                    P9Renewable.P9RenewableGeneratorPV tmpGenerator = aktGenerator as P9Renewable.P9RenewableGeneratorPV;
                    // Unlike the residential path, PV peak power is added in full here.
                    // pAnteilNichtWohngebaeude is not applied to PV or to the battery.
                    ResultParagraph45.fP_total += tmpGenerator.fP_pk;
                }
                else
                {
                    if (aktGenerator is P9Renewable.P9RenewableGeneratorWind)
                    {
                        P9Renewable.P9RenewableGeneratorWind tmpGenerator = aktGenerator as P9Renewable.P9RenewableGeneratorWind;
                        ResultParagraph45.fP_total += tmpGenerator.fP_WEA;
                    }
                }
            }

            ResultParagraph45.fMinimumSizeOfBatteryForBonus = ResultParagraph45.fP_total;
            if (pInputBuilding.UnitRenewable.Battery != null)
                ResultParagraph45.bPV_Battery_large_enough = (pInputBuilding.UnitRenewable.Battery.fC_eff ) >= ResultParagraph45.fMinimumSizeOfBatteryForBonus;
            else
                ResultParagraph45.bPV_Battery_large_enough = false;

            if (ResultParagraph45.bPV_Battery_large_enough == true)
            {
                // Example: an fP_total of 30 gives 6,000 with a large enough battery and 4,500
                // without.
                ResultParagraph45.fEligibleAmount = 200 * ResultParagraph45.fP_total;
            }
            else
            {
                ResultParagraph45.fEligibleAmount = 150 * ResultParagraph45.fP_total;
            }

            // The minimum peak power is 0.01 per m² of non-residential floor area. For example,
            // 2,000 m² needs 20.
            ResultParagraph45.fMinimumSizeOfPeakPowerForBonus = 0.01f * ResultsForNonResidential.fA_NGF;
            // Example: an fP_total of 30 against a minimum of 20 qualifies and adds fQ_e_AT, or
            // 0.7 of it without a large enough battery.
            if (ResultParagraph45.fP_total >= ResultParagraph45.fMinimumSizeOfPeakPowerForBonus)
            {
                ResultParagraph45.bPeakPower_high_enough = true;
                if (ResultParagraph45.bPV_Battery_large_enough == true)
                {
                    ResultParagraph45.fEligibleAmount += ResultParagraph45.fQ_e_AT;
                }
                else
                {
                    ResultParagraph45.fEligibleAmount += 0.7f * ResultParagraph45.fQ_e_AT;
                }
            }
            else
            {
                ResultParagraph45.bPeakPower_high_enough = false;
            }
            // Example: a non-residential reference of 20,000 caps the credit at 9,000 with a large
            // enough battery, or at 6,000 without.
            if (ResultParagraph45.bPV_Battery_large_enough == true)
            {
                ResultParagraph45.fLimit_Q_P_ref = 0.45f * pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max.fValue;
            }
            else
            {
                ResultParagraph45.fLimit_Q_P_ref = 0.3f * pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max.fValue;
            }
            ResultParagraph45.fLimit_Q_P = -1f;
            // The yield limit is 1.8 times the annual on-site production. For example, 5,000 kWh
            // produced gives 9,000.
            ResultParagraph45.fLimit_Q_Ertrag = 1.8f * pInputBuilding.UnitRenewable.ResultsEnergy.Q_f_prod.fValue;

            // The deduction is the smallest of the eligible amount, the reference share and the
            // yield limit.
            ResultParagraph45.fDeduction = Math.Min(ResultParagraph45.fEligibleAmount, Math.Min(ResultParagraph45.fLimit_Q_P_ref, ResultParagraph45.fLimit_Q_Ertrag));

            // Example: an eligible amount of 6,500, a reference cap of 6,000 and a yield limit of
            // 9,000 give a deduction of 6,000, which is stored here.
            ResultsForNonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = ResultParagraph45.fDeduction;
        }



        /// <summary>
        /// This sums each zone's monthly electricity into the building totals and derives the
        /// monthly self-use per part. Self-use is capped by each part's heating, DHW and cooling
        /// electricity and by its share of production.
        /// </summary>
        private void CalculateBonusForPVAndSubstractFromResults(DIN18599Building pInputBuilding, float fShareNonResidential)
        {
            // AddUp is called first so that Q_f_prod.fValue reflects the monthly values before the
            // production guard reads it.
            pInputBuilding.UnitRenewable.ResultsEnergy.AddUp();

            // Without meaningful production (below 0.1) the totals are not touched at all, and
            // self-use stays as it was.
            if (pInputBuilding.UnitRenewable.ResultsEnergy.Q_f_prod.fValue < 0.1f)
                return;

            // The electricity totals are only added to here, so ResultsEnergy must hold empty
            // totals before this method runs.
            foreach (P0Zone aktZone in pInputBuilding.Zones.Values)
            {
                foreach (P1EnergySummary aktEnergySummary in aktZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource aktSrc = pInputBuilding.GetEnergySource(aktEnergySummary.strEnergySourceID);

                    if (aktSrc == null)
                        continue;

                    // Here only the category is tested, not the energy-source type, so this sum
                    // can contain more sources than the electrical sums used for the credits.
                    if ((short)aktSrc.enumCategory == (short)DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                    {
                        for (short month = 0; month < 12; month++)
                        {
                            // Each month adds the source's full electricity to the building and
                            // part totals. The HeatingCooling totals take only heating, DHW and
                            // cooling, and these cap the self-use below.
                            pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityBuilding.fValues[month] += aktEnergySummary.fValues[month];
                            if (aktZone.ResultsParameterZone.bIsNonResidentialZone == false)
                            {
                                pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityResidentialZones.fValues[month] += aktEnergySummary.fValues[month];

                                pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityResidentialZonesHeatingCooling[month] += aktEnergySummary.Heating[month] + aktEnergySummary.DHW[month] + aktEnergySummary.Cooling[month];
                            }
                            else
                            {
                                pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityNonResidentialZones.fValues[month] += aktEnergySummary.fValues[month];
                                pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityNonResidentialZonesHeatingCooling[month] += aktEnergySummary.Heating[month] + aktEnergySummary.DHW[month] + aktEnergySummary.Cooling[month];
                            }
                        }
                    }
                }
            }
            for (short month = 0; month < 12; month++)
            {
                // Example: 500 kWh produced in a month with a non-residential share of 0.3 and 120
                // kWh of non-residential heating, DHW and cooling electricity gives self-use of
                // min(120, 150) = 120 kWh. The residential part then gets min(its demand, 350).
                pInputBuilding.UnitRenewable.ResultsEnergy.Q_selfuse_nonres[month] = Math.Min(pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityNonResidentialZonesHeatingCooling[month],
                                                                                           pInputBuilding.UnitRenewable.ResultsEnergy.Q_f_prod[month] * fShareNonResidential);
                pInputBuilding.UnitRenewable.ResultsEnergy.Q_selfuse_res[month] = Math.Min(pInputBuilding.UnitRenewable.ResultsEnergy.TotalElectricityResidentialZonesHeatingCooling[month],
                                                                                           pInputBuilding.UnitRenewable.ResultsEnergy.Q_f_prod[month] * (1 - fShareNonResidential));
            }

            // Totals are rebuilt after the monthly self-use values are written, so the annual
            // values match the months.
            pInputBuilding.UnitRenewable.ResultsEnergy.AddUp();
        }

        /// <summary>
        /// A linear search by source ID: it returns the first match, or null when no entry has that
        /// ID.
        /// </summary>
        private protected DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy FindFinalEnergyIDInResultsPossiblyNull(List<DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy> pFinalEnergyPerFinalEnergySource, string ID)
        {
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy aktHashtable in pFinalEnergyPerFinalEnergySource)
            {
                if (aktHashtable.strEnergySourceID == ID)
                    return aktHashtable;
            }

            return null;
        }

        /// <summary>
        /// The same search over the residential monthly entries, used to pair each final-energy
        /// entry with its CO2 entry.
        /// </summary>
        private DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly FindFinalEnergyIDInResultsPossiblyNull(List<DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly> pFinalEnergyPerFinalEnergySource, string ID)
        {
            foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly aktHashtable in pFinalEnergyPerFinalEnergySource)
            {
                if (aktHashtable.strEnergySourceID == ID)
                    return aktHashtable;
            }

            return null;
        }

        /// <summary>
        /// This spreads one month's credited on-site electricity (reduceBy, in kWh) over the
        /// categories of one electrical final-energy source. It lowers the per-source monthly
        /// values, the CO2 values, and the building's final, CO2 and primary energy totals by the
        /// same shares.
        /// </summary>
        private protected void ReduceValuesNonResidential(int month, float reduceBy, DIN18599DataModel.EnEV.ResultsGEG20Building pCompleteBuilding, DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy pFinalEnergyUsedForCalculation, DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy pFinalEnergyUsedForCO2Calculation, float conversionFactor, float CO2Factor)
        {
            // Sources with less than 0.01 in this month take no reduction, and none of reduceBy is
            // booked for them.
            if (pFinalEnergyUsedForCalculation[month] < 0.01f)
                return;

            float virtualReferenceValue = 0;
            float savedBy = 0;
            float savedByCO2 = 0;
            // Precomputing the reciprocal turns each category's share into one multiplication.
            // This is only reached after the guard above, so the month total is at least 0.01 and
            // the division is finite.
            float divideBy = 1.0f / pFinalEnergyUsedForCalculation[month];

            // Categories of 0.001 or less are skipped, and their share of reduceBy is not passed
            // on to the other categories.
            if (pFinalEnergyUsedForCalculation.Heating[month] > 0.001f)
            {
                // Each category takes reduceBy in proportion to its share of the month total.
                // Example: Heating 60 and Lighting 40 of a total of 100, with reduceBy 50, gives
                // savedBy 30 for heating and 20 for lighting.
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Heating[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                // A category is never reduced below zero. When the proportional saving exceeds
                // what is there, only the remaining amount counts as saved, so the building totals
                // below drop by no more than was actually removed.
                if (savedBy > pFinalEnergyUsedForCalculation.Heating[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Heating[month];
                    pFinalEnergyUsedForCalculation.Heating[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Heating[month] = pFinalEnergyUsedForCalculation.Heating[month] - savedBy;
                    // Float rounding can leave a tiny remainder after the subtraction. Values
                    // under 0.0001 are forced to zero so later threshold checks treat the month as
                    // empty.
                    if (pFinalEnergyUsedForCalculation.Heating[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Heating[month] = 0;
                }
                // The building-level final energy total is reduced by the same amount as the
                // per-source month, so the two stay consistent until the totals are rebuilt by
                // AddUp in CalculateQuartierParagraph45.
                pCompleteBuilding.NonResidential.FinalEnergy_Exist.fHeating -= savedBy;

                // The CO2 saving is the saved electricity times the CO2 factor passed in, which is
                // already in tonnes per kWh. It is capped separately against the per-source CO2
                // month, which was built with its own factor and so may be smaller.
                savedByCO2 = savedBy * CO2Factor;
                // pFinalEnergyUsedForCO2Calculation is dereferenced without a null check. The
                // caller can pass null when no CO2 entry exists for this source ID, so every
                // electrical final-energy source needs a matching CO2 entry.
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Heating[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Heating[month];
                    pFinalEnergyUsedForCO2Calculation.Heating[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Heating[month] = pFinalEnergyUsedForCO2Calculation.Heating[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Heating[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Heating[month] = 0;
                }
                pCompleteBuilding.NonResidential.CO2_Exist.fHeating -= savedByCO2;

                // Primary energy is reduced by the saved final energy times the electricity
                // conversion factor. For example, 30 kWh saved with factor 1.8 gives 54 kWh. This
                // figure is not capped, and negative totals are cleared afterwards by
                // RemoveValuesBelowZero.
                pCompleteBuilding.NonResidential.PrimaryEnergy_Exist.fHeating -= savedBy * conversionFactor;
            }
            // DHW follows the same steps as heating: a proportional share, a cap at what is there,
            // then the CO2 and primary-energy bookings.
            if (pFinalEnergyUsedForCalculation.DHW[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.DHW[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.DHW[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.DHW[month];
                    pFinalEnergyUsedForCalculation.DHW[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.DHW[month] = pFinalEnergyUsedForCalculation.DHW[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.DHW[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.DHW[month] = 0;
                }
                pCompleteBuilding.NonResidential.FinalEnergy_Exist.fDHW -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.DHW[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.DHW[month];
                    pFinalEnergyUsedForCO2Calculation.DHW[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.DHW[month] = pFinalEnergyUsedForCO2Calculation.DHW[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.DHW[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.DHW[month] = 0;
                }
                pCompleteBuilding.NonResidential.CO2_Exist.fDHW -= savedByCO2;

                pCompleteBuilding.NonResidential.PrimaryEnergy_Exist.fDHW -= savedBy * conversionFactor;
            }
            // Lighting is reduced with the same steps and booked to the lighting fields of the
            // non-residential totals.
            if (pFinalEnergyUsedForCalculation.Lighting[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Lighting[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Lighting[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Lighting[month];
                    pFinalEnergyUsedForCalculation.Lighting[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Lighting[month] = pFinalEnergyUsedForCalculation.Lighting[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Lighting[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Lighting[month] = 0;
                }
                pCompleteBuilding.NonResidential.FinalEnergy_Exist.fLighting -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Lighting[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Lighting[month];
                    pFinalEnergyUsedForCO2Calculation.Lighting[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Lighting[month] = pFinalEnergyUsedForCO2Calculation.Lighting[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Lighting[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Lighting[month] = 0;
                }
                pCompleteBuilding.NonResidential.CO2_Exist.fLighting -= savedByCO2;

                pCompleteBuilding.NonResidential.PrimaryEnergy_Exist.fLighting -= savedBy * conversionFactor;
            }
            if (pFinalEnergyUsedForCalculation.Ventilation[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Ventilation[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Ventilation[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Ventilation[month];
                    pFinalEnergyUsedForCalculation.Ventilation[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Ventilation[month] = pFinalEnergyUsedForCalculation.Ventilation[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Ventilation[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Ventilation[month] = 0;
                }
                pCompleteBuilding.NonResidential.FinalEnergy_Exist.fVentilation -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Ventilation[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Ventilation[month];
                    pFinalEnergyUsedForCO2Calculation.Ventilation[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Ventilation[month] = pFinalEnergyUsedForCO2Calculation.Ventilation[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Ventilation[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Ventilation[month] = 0;
                }
                pCompleteBuilding.NonResidential.CO2_Exist.fVentilation -= savedByCO2;

                pCompleteBuilding.NonResidential.PrimaryEnergy_Exist.fVentilation -= savedBy * conversionFactor;
            }
            // Example: cooling of 5 in a month total of 100, with reduceBy 200, gives a
            // proportional 10. That is capped at 5, cooling is set to 0, the building cooling
            // total drops by 5, and its primary energy drops by 5 times the conversion factor.
            if (pFinalEnergyUsedForCalculation.Cooling[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Cooling[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Cooling[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Cooling[month];
                    pFinalEnergyUsedForCalculation.Cooling[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Cooling[month] = pFinalEnergyUsedForCalculation.Cooling[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Cooling[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Cooling[month] = 0;
                }
                pCompleteBuilding.NonResidential.FinalEnergy_Exist.fCooling -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Cooling[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Cooling[month];
                    pFinalEnergyUsedForCO2Calculation.Cooling[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Cooling[month] = pFinalEnergyUsedForCO2Calculation.Cooling[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Cooling[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Cooling[month] = 0;
                }
                pCompleteBuilding.NonResidential.CO2_Exist.fCooling -= savedByCO2;

                pCompleteBuilding.NonResidential.PrimaryEnergy_Exist.fCooling -= savedBy * conversionFactor;
            }
        }

        /// <summary>
        /// This is the residential counterpart of ReduceValuesNonResidential. Residential results
        /// keep separate auxiliary categories (Aux_Heating, Aux_DHW, Aux_Cooling) but have no
        /// Lighting or Ventilation here, so the shares are taken over this set of categories.
        /// </summary>
        private protected void ReduceValuesResidential(int month, float reduceBy, DIN18599DataModel.EnEV.ResultsGEG20Building pCompleteBuilding, DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly pFinalEnergyUsedForCalculation,
                                                                                        DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly pFinalEnergyUsedForCO2Calculation, float conversionFactor, float CO2Factor)
        {
            // Months whose total is below 0.01 are skipped. This keeps the reciprocal below finite
            // and leaves near-empty months untouched.
            if (pFinalEnergyUsedForCalculation[month] < 0.01f)
                return;

            float virtualReferenceValue = 0;
            float savedBy = 0;
            float savedByCO2 = 0;
            // The reciprocal of the source's month total turns each category's share into one
            // multiplication, as in the non-residential method.
            float divideBy = 1.0f / pFinalEnergyUsedForCalculation[month];

            // Heating follows the non-residential heating step, but the results are booked to
            // Qf_tot, CO2_tot and Q_p_exist of the residential part.
            if (pFinalEnergyUsedForCalculation.Heating[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Heating[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Heating[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Heating[month];
                    pFinalEnergyUsedForCalculation.Heating[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Heating[month] = pFinalEnergyUsedForCalculation.Heating[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Heating[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Heating[month] = 0;
                }
                // Qf_tot drops by the capped saving, so it never falls by more than the source
                // lost this month.
                pCompleteBuilding.Residential.Qf_tot.fHeating -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Heating[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Heating[month];
                    pFinalEnergyUsedForCO2Calculation.Heating[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Heating[month] = pFinalEnergyUsedForCO2Calculation.Heating[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Heating[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Heating[month] = 0;
                }
                pCompleteBuilding.Residential.CO2_tot.fHeating -= savedByCO2;

                pCompleteBuilding.Residential.Q_p_exist.fHeating -= savedBy * conversionFactor;
            }
            // Auxiliary heating energy shares the residential reduction like any other category.
            // Its primary-energy saving is booked to fHeating, because Q_p_exist has no separate
            // auxiliary field.
            if (pFinalEnergyUsedForCalculation.Aux_Heating[month] > 0.001f)
            {
                virtualReferenceValue = (pFinalEnergyUsedForCalculation.Aux_Heating[month]) * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Aux_Heating[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Aux_Heating[month];
                    pFinalEnergyUsedForCalculation.Aux_Heating[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Aux_Heating[month] = pFinalEnergyUsedForCalculation.Aux_Heating[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Aux_Heating[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Aux_Heating[month] = 0;
                }
                pCompleteBuilding.Residential.Qf_tot.fAux_Heating -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Aux_Heating[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Aux_Heating[month];
                    pFinalEnergyUsedForCO2Calculation.Aux_Heating[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Aux_Heating[month] = pFinalEnergyUsedForCO2Calculation.Aux_Heating[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Aux_Heating[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Aux_Heating[month] = 0;
                }
                pCompleteBuilding.Residential.CO2_tot.fAux_Heating -= savedByCO2;

                // Auxiliary heating savings reduce the heating primary energy, matching how
                // auxiliary energy is folded into the heating category here.
                pCompleteBuilding.Residential.Q_p_exist.fHeating -= savedBy * conversionFactor;
            }
            // DHW follows the same steps and books its primary-energy saving to fDHW.
            if (pFinalEnergyUsedForCalculation.DHW[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.DHW[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.DHW[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.DHW[month];
                    pFinalEnergyUsedForCalculation.DHW[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.DHW[month] = pFinalEnergyUsedForCalculation.DHW[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.DHW[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.DHW[month] = 0;
                }
                pCompleteBuilding.Residential.Qf_tot.fDHW -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.DHW[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.DHW[month];
                    pFinalEnergyUsedForCO2Calculation.DHW[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.DHW[month] = pFinalEnergyUsedForCO2Calculation.DHW[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.DHW[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.DHW[month] = 0;
                }
                pCompleteBuilding.Residential.CO2_tot.fDHW -= savedByCO2;

                pCompleteBuilding.Residential.Q_p_exist.fDHW -= savedBy * conversionFactor;
            }
            // Auxiliary DHW is handled like auxiliary heating: its own final-energy and CO2 fields
            // are reduced, while the primary-energy saving goes to fDHW.
            if (pFinalEnergyUsedForCalculation.Aux_DHW[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Aux_DHW[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Aux_DHW[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Aux_DHW[month];
                    pFinalEnergyUsedForCalculation.Aux_DHW[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Aux_DHW[month] = pFinalEnergyUsedForCalculation.Aux_DHW[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Aux_DHW[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Aux_DHW[month] = 0;
                }
                pCompleteBuilding.Residential.Qf_tot.fAux_DHW -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Aux_DHW[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Aux_DHW[month];
                    pFinalEnergyUsedForCO2Calculation.Aux_DHW[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Aux_DHW[month] = pFinalEnergyUsedForCO2Calculation.Aux_DHW[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Aux_DHW[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Aux_DHW[month] = 0;
                }
                pCompleteBuilding.Residential.CO2_tot.fAux_DHW -= savedByCO2;


                pCompleteBuilding.Residential.Q_p_exist.fDHW -= savedBy * conversionFactor;
            }
            // Cooling follows the same steps and books its primary-energy saving to fCooling.
            if (pFinalEnergyUsedForCalculation.Cooling[month] > 0.001f)
            {
                virtualReferenceValue = pFinalEnergyUsedForCalculation.Cooling[month] * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Cooling[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Cooling[month];
                    pFinalEnergyUsedForCalculation.Cooling[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Cooling[month] = pFinalEnergyUsedForCalculation.Cooling[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Cooling[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Cooling[month] = 0;
                }
                pCompleteBuilding.Residential.Qf_tot.fCooling -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Cooling[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Cooling[month];
                    pFinalEnergyUsedForCO2Calculation.Cooling[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Cooling[month] = pFinalEnergyUsedForCO2Calculation.Cooling[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Cooling[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Cooling[month] = 0;
                }
                pCompleteBuilding.Residential.CO2_tot.fCooling -= savedByCO2;


                pCompleteBuilding.Residential.Q_p_exist.fCooling -= savedBy * conversionFactor;
            }
            // Auxiliary cooling follows the same pattern, and its primary-energy saving is booked
            // to fCooling.
            if (pFinalEnergyUsedForCalculation.Aux_Cooling[month] > 0.001f)
            {
                virtualReferenceValue = (pFinalEnergyUsedForCalculation.Aux_Cooling[month]) * divideBy;
                savedBy = reduceBy * virtualReferenceValue;
                if (savedBy > pFinalEnergyUsedForCalculation.Aux_Cooling[month])
                {
                    savedBy = pFinalEnergyUsedForCalculation.Aux_Cooling[month];
                    pFinalEnergyUsedForCalculation.Aux_Cooling[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCalculation.Aux_Cooling[month] = pFinalEnergyUsedForCalculation.Aux_Cooling[month] - savedBy;
                    if (pFinalEnergyUsedForCalculation.Aux_Cooling[month] < 0.0001f)
                        pFinalEnergyUsedForCalculation.Aux_Cooling[month] = 0;
                }
                pCompleteBuilding.Residential.Qf_tot.fAux_Cooling -= savedBy;

                savedByCO2 = savedBy * CO2Factor;
                if (savedByCO2 > pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month])
                {
                    savedByCO2 = pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month];
                    pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month] = 0;
                }
                else
                {
                    pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month] = pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month] - savedByCO2;
                    if (pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month] < 0.0001f)
                        pFinalEnergyUsedForCO2Calculation.Aux_Cooling[month] = 0;
                }
                pCompleteBuilding.Residential.CO2_tot.fAux_Cooling -= savedByCO2;


                pCompleteBuilding.Residential.Q_p_exist.fCooling -= savedBy * conversionFactor;
            }
        }
        /// <summary>
        /// Reduktionsfaktor für die Anforderungswerte des Referenzgebäudes.
        /// </summary>
        private protected virtual float GetReductionFactorForNotionalBuilding()
        { 
            // With 0.75 the limit is 75 % of the reference value. Example: a reference of 100 kWh
            // gives a limit of 75 kWh.
            return 0.75f; 
        }


        //=============================================================    

        private protected void CalculatePrimaryEnergy(DIN18599DataModel.P0GeneralModel.DIN18599Building pCompleteBuilding, bool bIsRef, DIN18599DataModel.EnEV.ResultsGEG20Building pCompleteResults, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy Q_p_exist_OrRef, DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential pResultsNonResidential, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy Q_p_exist_OrRef_Nonresidential, P0Zone pZone, P1EnergySummary pPrimaryEnergyNonRenewable, DIN18599DataModel.EnEV.ResultsEnEV09Zone pResultsEnEVZone, bool bForExistingBuilding, bool bIsSimplifiedCalculation, bool pWithOverrulingByKfW)
        {
            // fQp_AllOverBuilding collects this zone's values at fFaktor_A for the limit totals at
            // the end. It is local, so every call starts from zero.
            float fQp_AllOverBuilding = 0.0f;           //Total
            float fQp_AllOverBuilding_WithFactor = 0.0f;
            float fValue = 0.0f;

            // fFaktor_A scales values for new-building limits and fFaktor_B for existing-building
            // limits. FREF_KonditionierteZoneMultipliziertMitVorgabewert holds whichever of the
            // two applies to this run, and it scales everything booked to the zone and to the
            // totals.
            float fFaktor_A = 1;
            float fFaktor_B = 1;

            float FREF_KonditionierteZoneMultipliziertMitVorgabewert = 1;
            // fFactorCooling stays 1 except for the listed profiles in the reference building.
            float fFactorCooling = 1;

            // All factors stay 1 for the real building, so its primary energy is added unscaled.
            if (bIsRef == true)
            {
                if (bIsSimplifiedCalculation == true)
                {
                    // In the simplified calculation both factors start at 0.9 instead of 1, so the
                    // reference requirement for this zone is reduced by 10 % before the other
                    // factors are applied.
                    fFaktor_A = fFaktor_B = 0.9f;
                }

                // Example without KfW overruling in the simplified calculation: fFaktor_A = 0.9 ×
                // 0.75 = 0.675, and fFaktor_B = 0.9 × 1.4 = 1.26. Without the simplified
                // calculation they are 0.75 and 1.4.
                if (pWithOverrulingByKfW == false)
                    fFaktor_A *= GetReductionFactorForNotionalBuilding();

                // fFaktor_B is raised by 1.4 even with KfW overruling, so the existing-building
                // limit keeps that factor in every case.
                fFaktor_B *= 1.4f;

                // Existing buildings are measured against the reference value times 1.4
                // (fFaktor_B). New buildings are measured against the reduced value (fFaktor_A).
                if (bForExistingBuilding == true)
                {
                    FREF_KonditionierteZoneMultipliziertMitVorgabewert = fFaktor_B;
                }
                else
                    FREF_KonditionierteZoneMultipliziertMitVorgabewert = fFaktor_A;


                // The profile IDs are matched as exact strings. A profile whose ID differs in
                // spelling or case would get full cooling in the reference building.
                switch (pZone.BoundaryCondition.UserProfile.strObjectID) //Nutzungsprofile, deren Kühlung im Referenzgebäude nur zur Hälfte angesetzt wird
                {
                    case "u01_Single_Office":
                    case "u02_office_small":
                    case "u03_office_big":
                    case "u08_classroom_school":
                    case "u18_auxiliary_spaces":
                    case "u19_circulation_area":
                    case "u10_bed_room":
                    case "u16_toilet_sanitary_facilities":
                    case "u20_storage_plant_archive":
                    case "u31_sports_hall":
                        // The halved cooling value feeds into fValue before the factors are
                        // applied. Example: 40 kWh of cooling becomes 20 kWh, and with fFaktor_A
                        // 0.75 that gives 15 kWh.
                        fFactorCooling = 0.5f;
                        break;
                }
            }

            // Area and volume are only counted for conditioned zones. The callers already filter
            // on this flag, so the check here repeats their condition.
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
            {
                pResultsNonResidential.fA_NGF += pZone.ResultsParameterZone.fA_NGF;
                pCompleteResults.fA_NGF += pZone.ResultsParameterZone.fA_NGF;

                pResultsNonResidential.fV_e += pZone.Geometry.fV_e;
                pCompleteResults.fV_e_NonRes += pZone.Geometry.fV_e;
            }

            if (pZone.ResultsEnEV13.bConsiderHeating == true)
            {
                // The zone's heating primary energy, scaled by the selected factor, goes to the
                // zone result, the building total and the part total.
                fValue = pPrimaryEnergyNonRenewable.GetTotalHeating();

                // fQp_AllOverBuilding always uses fFaktor_A. The new-building, reference and
                // existing-building limits below are all derived from it, whichever factor the
                // zone values themselves used.
                fQp_AllOverBuilding += (fValue * fFaktor_A);
                fQp_AllOverBuilding_WithFactor += (fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert);

                // Zone values are assigned with "=", not added, so each call overwrites the
                // previous zone result for that category. Categories that are switched off keep
                // whatever value they had before.
                pResultsEnEVZone.Q_p_zone.fHeating = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fHeating += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Nonresidential.fHeating += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }
            if (pZone.ResultsEnEV13.bConsiderCooling == true)
            {
                // With steam enabled, humidification is added unscaled by the cooling factor. Only
                // the pure cooling part is halved for the listed profiles.
                if (pZone.ResultsEnEV13.bConsiderSteam == true)
                {
                    fValue = pPrimaryEnergyNonRenewable.GetTotalJustCooling() * fFactorCooling + pPrimaryEnergyNonRenewable.GetTotalJustHumidification();
                }
                else
                {
                    fValue = pPrimaryEnergyNonRenewable.GetTotalJustCooling() * fFactorCooling;
                }

                // Cooling below 0.001 adds nothing and leaves the zone's cooling value untouched.
                if (fValue > 0.001f)
                {
                    fQp_AllOverBuilding += (fValue * fFaktor_A);
                    fQp_AllOverBuilding_WithFactor += (fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert);

                    pResultsEnEVZone.Q_p_zone.fCooling = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                    Q_p_exist_OrRef.fCooling += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                    Q_p_exist_OrRef_Nonresidential.fCooling += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;


                    fValue = 0;
                }
            }
            // DHW, lighting and ventilation have no minimum check, so when the category is
            // considered even a value of zero overwrites the zone's field.
            if (pZone.ResultsEnEV13.bConsiderDHW == true)
            {
                fValue = pPrimaryEnergyNonRenewable.GetTotalDHW();

                fQp_AllOverBuilding += (fValue * fFaktor_A);
                fQp_AllOverBuilding_WithFactor += (fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert);

                pResultsEnEVZone.Q_p_zone.fDHW = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fDHW += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Nonresidential.fDHW += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }
            if (pZone.ResultsEnEV13.bConsiderLigthing == true)
            {
                fValue = pPrimaryEnergyNonRenewable.GetTotalLighting();

                fQp_AllOverBuilding += (fValue * fFaktor_A);
                fQp_AllOverBuilding_WithFactor += (fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert);

                pResultsEnEVZone.Q_p_zone.fLighting = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fLighting += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Nonresidential.fLighting += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }
            if (pZone.ResultsEnEV13.bConsiderAuxVentilation == true)
            {
                fValue = pPrimaryEnergyNonRenewable.GetTotalVentilation();

                fQp_AllOverBuilding += (fValue * fFaktor_A);
                fQp_AllOverBuilding_WithFactor += (fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert);

                pResultsEnEVZone.Q_p_zone.fVentilation = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fVentilation += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Nonresidential.fVentilation += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }

            // The zone subtotal has to be rebuilt after the category fields are set, otherwise its
            // fValue would keep the old sum.
            pResultsEnEVZone.Q_p_zone.AddUp();
            // Only the reference pass feeds the three limit totals; for the real building the call
            // ends after the zone subtotal.
            if (bIsRef == true)
            {
                pCompleteResults.fQ_p_max_NewBuildings += fQp_AllOverBuilding;
                pResultsNonResidential.fQ_p_max_NewBuildings += fQp_AllOverBuilding;

                // Dividing by fFaktor_A recovers the unscaled reference value. Example: 75 kWh at
                // fFaktor_A 0.75 gives 100 kWh, and times fFaktor_B 1.4 that is 140 kWh for
                // existing buildings. If fFaktor_A were ever 0 this division would not be finite.
                pCompleteResults.fQ_p_ReferenceBuilding += (fQp_AllOverBuilding / fFaktor_A);
                pResultsNonResidential.fQ_p_ReferenceBuilding += (fQp_AllOverBuilding / fFaktor_A);

                // Example in the simplified calculation for an existing building without KfW: 67.5
                // kWh at fFaktor_A 0.675 gives 100 kWh, and times fFaktor_B 1.26 that is 126 kWh.
                pCompleteResults.fQ_p_max_ExistingBuildings += (fQp_AllOverBuilding / fFaktor_A) * fFaktor_B;
                pResultsNonResidential.fQ_p_max_ExistingBuildings += (fQp_AllOverBuilding / fFaktor_A) * fFaktor_B;
            }
        }

        /// <summary>
        /// This collects net, final, CO2 and primary energy of one non-residential zone of the real
        /// building, per source and in total.
        /// </summary>
        private protected void fillResultsForFinalEnergyAndCo2_OriginalBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pCompleteBuilding, P0Zone pZone, DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential pResultsNonResidential)
        {
            // Callers pass only non-residential zones, so for them this check always holds.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                // Net energy is added as annual values per category, and fValue is added directly
                // instead of being rebuilt by AddUp.
                pResultsNonResidential.NetEnergy_Exist.fValue += (pZone.NetEnergy.fValue);
                pResultsNonResidential.NetEnergy_Exist.fHeating += (pZone.NetEnergy.Heating.fValue);
                pResultsNonResidential.NetEnergy_Exist.fDHW += (pZone.NetEnergy.DHW.fValue);
                pResultsNonResidential.NetEnergy_Exist.fLighting += (pZone.NetEnergy.Lighting.fValue);
                pResultsNonResidential.NetEnergy_Exist.fCooling += (pZone.NetEnergy.Cooling.fValue);

                DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy outputFinalEnergyPerEnergySource;
                DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy outputCo2PerEnergySource;
                DIN18599DataModel.EnEV.ResultsEnEVEnergySummary tmpco2 = pResultsNonResidential.CO2_Exist;
                float fConversionFactor = 1;
                float co2Factor = 0f;

                foreach (P1EnergySummary aktEnergySource in pZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    // Only incoming sources are collected; all other source types are left out of
                    // the per-source tables and totals.
                    if (aktEnergySource.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                        continue;

                    // Final energy is converted from the gross to the net calorific value by
                    // dividing by ff_HS_HI, unless values are already shown on the net basis.
                    // Ratios of 0.01 or less are ignored. Example: 1,110 kWh with a ratio of 1.11
                    // gives 1,000 kWh.
                    if (pZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false && aktEnergySource.ff_HS_HI > 0.01f)
                    {
                        fConversionFactor = 1.0f / (aktEnergySource.ff_HS_HI);
                    }
                    else
                        fConversionFactor = 1;

                    // All zones with the same source ID share one per-source entry, so monthly
                    // values from several zones add up in that entry.
                    outputFinalEnergyPerEnergySource = CreateNewFinalEnergyPerSourceIfNotYetDone(pResultsNonResidential, pResultsNonResidential.htFinalEnergyByEnergySource_Exist, aktEnergySource);

                    // An existing entry of another type would come back null through the "as"
                    // cast, and it is then skipped.
                    if (outputFinalEnergyPerEnergySource == null)
                        continue;

                    // The CO2 entry keeps the fCO2 of the source from the moment the entry was
                    // created, and that value is used for every later zone of the same source.
                    outputCo2PerEnergySource = CreateNewFinalEnergyPerSourceIfNotYetDone(pResultsNonResidential.htCO2ByEnergySource_Exist, aktEnergySource);
                    // The CO2 factor includes the calorific conversion and scales fCO2 by 0.001.
                    co2Factor = fConversionFactor * outputCo2PerEnergySource.fCO2 * 0.001f;

                    // Example: an fCO2 of 200 with a conversion factor of 1 gives a CO2 factor of
                    // 0.2, so 1,000 kWh of heating in a month adds 200 to that month's CO2.
                    for (int month = 0; month < 12; month++)
                    {
                        outputFinalEnergyPerEnergySource.Heating[month] += aktEnergySource.GetTotalHeatingPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.DHW[month] += aktEnergySource.GetTotalDHWPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.Lighting[month] += aktEnergySource.GetTotalLightingPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.Ventilation[month] += aktEnergySource.GetTotalVentilationPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.Cooling[month] += aktEnergySource.GetTotalCoolingIncludingHumidificationPerMonth(month) * fConversionFactor;

                        outputCo2PerEnergySource.Heating[month] += aktEnergySource.GetTotalHeatingPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.DHW[month] += aktEnergySource.GetTotalDHWPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.Lighting[month] += aktEnergySource.GetTotalLightingPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.Ventilation[month] += aktEnergySource.GetTotalVentilationPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.Cooling[month] += aktEnergySource.GetTotalCoolingIncludingHumidificationPerMonth(month) * co2Factor;
                    }

                    // Both entries are totalled after each zone, so their annual values are
                    // current after every zone, not only at the end.
                    outputFinalEnergyPerEnergySource.AddUp();
                    outputCo2PerEnergySource.AddUp();

                    // The sums are done in double before casting back to float, to limit rounding
                    // in large totals.
                    pResultsNonResidential.FinalEnergy_Exist.fValue += (float)((Double)aktEnergySource.fValue * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Exist.fHeating += (float)((Double)(aktEnergySource.Heating.fValue + aktEnergySource.Aux.Heating.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Exist.fDHW += (float)((Double)(aktEnergySource.DHW.fValue + aktEnergySource.Aux.DHW.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Exist.fLighting += (float)((Double)(aktEnergySource.Lighting.fValue + aktEnergySource.Aux.Lighting.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Exist.fVentilation += (float)((Double)(aktEnergySource.Ventilation.fValue + aktEnergySource.Aux.Ventilation.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Exist.fCooling += (float)((Double)(aktEnergySource.Cooling.fValue + aktEnergySource.Aux.Cooling.fValue) * (Double)fConversionFactor);

                    // The CO2 summary adds the main and auxiliary parts for heating, cooling and
                    // DHW, plus production, and it is rebuilt by AddUp after each source.
                    tmpco2.fHeating += aktEnergySource.Heating.fValue * co2Factor;
                    tmpco2.fCooling += aktEnergySource.Cooling.fValue * co2Factor;
                    tmpco2.fCooling += aktEnergySource.Aux.Cooling.fValue * co2Factor;
                    tmpco2.fHeating += aktEnergySource.Aux.Heating.fValue * co2Factor;
                    tmpco2.fDHW += aktEnergySource.DHW.fValue * co2Factor;
                    tmpco2.fDHW += aktEnergySource.Aux.DHW.fValue * co2Factor;
                    tmpco2.fLighting += aktEnergySource.Lighting.fValue * co2Factor;
                    // Ventilation CO2 uses only the auxiliary part.
                    tmpco2.fVentilation += aktEnergySource.Aux.Ventilation.fValue * co2Factor;
                    tmpco2.fQ_prod_x += aktEnergySource.Prod.fValue * co2Factor;
                    tmpco2.AddUp();
                }

                // This zone total becomes part of PrimaryEnergy_Exist, which the detailed method
                // later copies into the non-residential Q_p_exist.
                float primaryEnergyForZone = 0f;

                if (pZone.ResultsEnEV13.bConsiderHeating == true)
                {
                    primaryEnergyForZone += pZone.PrimaryEnergyNonRenewable.GetTotalHeating();

                    pResultsNonResidential.PrimaryEnergy_Exist.fHeating += pZone.PrimaryEnergyNonRenewable.GetTotalHeating();
                }
                if (pZone.ResultsEnEV13.bConsiderDHW == true)
                {
                    primaryEnergyForZone += pZone.PrimaryEnergyNonRenewable.GetTotalDHW();

                    pResultsNonResidential.PrimaryEnergy_Exist.fDHW += pZone.PrimaryEnergyNonRenewable.GetTotalDHW();
                }
                if (pZone.ResultsEnEV13.bConsiderLigthing == true)
                {
                    primaryEnergyForZone += pZone.PrimaryEnergyNonRenewable.GetTotalLighting();

                    pResultsNonResidential.PrimaryEnergy_Exist.fLighting += pZone.PrimaryEnergyNonRenewable.GetTotalLighting();
                }
                if (pZone.ResultsEnEV13.bConsiderAuxVentilation == true)
                {
                    primaryEnergyForZone += pZone.PrimaryEnergyNonRenewable.GetTotalVentilation();

                    pResultsNonResidential.PrimaryEnergy_Exist.fVentilation += pZone.PrimaryEnergyNonRenewable.GetTotalVentilation();
                }
                // Cooling primary energy is booked only when steam is considered, and then
                // includes humidification.
                if (pZone.ResultsEnEV13.bConsiderSteam == true)
                {
                    primaryEnergyForZone += pZone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();

                    pResultsNonResidential.PrimaryEnergy_Exist.fCooling += pZone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
                }

                pResultsNonResidential.PrimaryEnergy_Exist.fValue += primaryEnergyForZone;
            }
        }

        /// <summary>
        /// This is the reference-building counterpart. Its primary energy totals are taken from the
        /// zone without the consider-flags.
        /// </summary>
        private protected void fillResultsForFinalEnergyAndCo2_ReferenceBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pCompleteBuilding, P0Zone pZone, DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential pResultsNonResidential)
        {
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                pResultsNonResidential.NetEnergy_Reference.fValue += (pZone.NetEnergy.fValue);
                pResultsNonResidential.NetEnergy_Reference.fHeating += (pZone.NetEnergy.Heating.fValue);
                pResultsNonResidential.NetEnergy_Reference.fDHW += (pZone.NetEnergy.DHW.fValue);
                pResultsNonResidential.NetEnergy_Reference.fLighting += (pZone.NetEnergy.Lighting.fValue);
                pResultsNonResidential.NetEnergy_Reference.fCooling += (pZone.NetEnergy.Cooling.fValue);


                DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy outputFinalEnergyPerEnergySource;
                DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy outputCo2PerEnergySource;
                // The steps match the real-building routine, but the results go into the
                // _Reference tables and CO2_Reference.
                DIN18599DataModel.EnEV.ResultsEnEVEnergySummary tmpco2 = pResultsNonResidential.CO2_Reference;
                float fConversionFactor = 1;
                float co2Factor = 0f;

                foreach (P1EnergySummary aktEnergySource in pZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    if (aktEnergySource.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                        continue;

                    if (pZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false && aktEnergySource.ff_HS_HI > 0.01f)
                    {
                        fConversionFactor = 1.0f / (aktEnergySource.ff_HS_HI);
                    }
                    else
                        fConversionFactor = 1;

                    outputFinalEnergyPerEnergySource = CreateNewFinalEnergyPerSourceIfNotYetDone(pResultsNonResidential, pResultsNonResidential.htFinalEnergyByEnergySource_Reference, aktEnergySource);

                    if (outputFinalEnergyPerEnergySource == null)
                        continue;

                    outputCo2PerEnergySource = CreateNewFinalEnergyPerSourceIfNotYetDone(pResultsNonResidential.htCO2ByEnergySource_Reference, aktEnergySource);
                    co2Factor = fConversionFactor * outputCo2PerEnergySource.fCO2 * 0.001f;

                    for (int month = 0; month < 12; month++)
                    {
                        outputFinalEnergyPerEnergySource.Heating[month] += aktEnergySource.GetTotalHeatingPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.DHW[month] += aktEnergySource.GetTotalDHWPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.Lighting[month] += aktEnergySource.GetTotalLightingPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.Ventilation[month] += aktEnergySource.GetTotalVentilationPerMonth(month) * fConversionFactor;
                        outputFinalEnergyPerEnergySource.Cooling[month] += aktEnergySource.GetTotalCoolingIncludingHumidificationPerMonth(month) * fConversionFactor;

                        outputCo2PerEnergySource.Heating[month] += aktEnergySource.GetTotalHeatingPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.DHW[month] += aktEnergySource.GetTotalDHWPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.Lighting[month] += aktEnergySource.GetTotalLightingPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.Ventilation[month] += aktEnergySource.GetTotalVentilationPerMonth(month) * co2Factor;
                        outputCo2PerEnergySource.Cooling[month] += aktEnergySource.GetTotalCoolingIncludingHumidificationPerMonth(month) * co2Factor;
                    }

                    outputFinalEnergyPerEnergySource.AddUp();
                    outputCo2PerEnergySource.AddUp();

                    pResultsNonResidential.FinalEnergy_Reference.fValue += (float)((Double)aktEnergySource.fValue * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Reference.fHeating += (float)((Double)(aktEnergySource.Heating.fValue + aktEnergySource.Aux.Heating.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Reference.fDHW += (float)((Double)(aktEnergySource.DHW.fValue + aktEnergySource.Aux.DHW.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Reference.fLighting += (float)((Double)(aktEnergySource.Lighting.fValue + aktEnergySource.Aux.Lighting.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Reference.fVentilation += (float)((Double)(aktEnergySource.Ventilation.fValue + aktEnergySource.Aux.Ventilation.fValue) * (Double)fConversionFactor);
                    pResultsNonResidential.FinalEnergy_Reference.fCooling += (float)((Double)(aktEnergySource.Cooling.fValue + aktEnergySource.Aux.Cooling.fValue) * (Double)fConversionFactor);

                    tmpco2.fHeating += aktEnergySource.Heating.fValue * co2Factor;
                    tmpco2.fCooling += aktEnergySource.Cooling.fValue * co2Factor;
                    tmpco2.fCooling += aktEnergySource.Aux.Cooling.fValue * co2Factor;
                    tmpco2.fHeating += aktEnergySource.Aux.Heating.fValue * co2Factor;
                    tmpco2.fDHW += aktEnergySource.DHW.fValue * co2Factor;
                    tmpco2.fDHW += aktEnergySource.Aux.DHW.fValue * co2Factor;
                    tmpco2.fLighting += aktEnergySource.Lighting.fValue * co2Factor;
                    tmpco2.fVentilation += aktEnergySource.Aux.Ventilation.fValue * co2Factor;
                    tmpco2.fQ_prod_x += aktEnergySource.Prod.fValue * co2Factor;
                    tmpco2.AddUp();
                }



                // fValue comes from the zone's own total, not from the sum of the categories added
                // below.
                pResultsNonResidential.PrimaryEnergy_Reference.fValue += pZone.PrimaryEnergyNonRenewable.fValue;

                pResultsNonResidential.PrimaryEnergy_Reference.fHeating += pZone.PrimaryEnergyNonRenewable.GetTotalHeating();
                pResultsNonResidential.PrimaryEnergy_Reference.fDHW += pZone.PrimaryEnergyNonRenewable.GetTotalDHW();
                pResultsNonResidential.PrimaryEnergy_Reference.fLighting += pZone.PrimaryEnergyNonRenewable.GetTotalLighting();
                pResultsNonResidential.PrimaryEnergy_Reference.fVentilation += pZone.PrimaryEnergyNonRenewable.GetTotalVentilation();
                pResultsNonResidential.PrimaryEnergy_Reference.fCooling += pZone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
            }
        }

        /// <summary>
        /// This returns the per-source entry, creating and registering it on first use, so repeated
        /// zones of the same source add to one entry.
        /// </summary>
        private DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy CreateNewFinalEnergyPerSourceIfNotYetDone(DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential pParent, DIN18599DataModel.P0GeneralModel.SOLRETECHashtable pFinalEnergyPerFinalEnergySource, P1EnergySummary pEnergyDesign)
        {
            // The source ID is the key, so zones using the same source share one entry. That entry
            // keeps the factors of the zone that created it.
            if (pFinalEnergyPerFinalEnergySource.ContainsKey(pEnergyDesign.strEnergySourceID) == true)
            {
                return pFinalEnergyPerFinalEnergySource[pEnergyDesign.strEnergySourceID] as DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy;
            }
            else
            {
                DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy retValue = new DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy();

                retValue.strEnergySourceID = pEnergyDesign.strEnergySourceID;
                retValue.strEnergySourceName = pEnergyDesign.strEnergySourceName;
                retValue.fConversionFactor = pEnergyDesign.fConversionFactor;
                retValue.fConversionFactorTotal = pEnergyDesign.fConversionFactorTotal;
                retValue.ff_HS_HI = pEnergyDesign.ff_HS_HI;
                retValue.fCO2 = pEnergyDesign.fCO2;

                pFinalEnergyPerFinalEnergySource.Add(pEnergyDesign.strEnergySourceID, retValue);
                return retValue;
            }

        }

        /// <summary>
        /// This overload builds the same kind of entry for the CO2 tables, without the parent
        /// results argument.
        /// </summary>
        private DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy CreateNewFinalEnergyPerSourceIfNotYetDone(DIN18599DataModel.P0GeneralModel.SOLRETECHashtable pFinalEnergyPerFinalEnergySource, P1EnergySummary pEnergyDesign)
        {
            if (pFinalEnergyPerFinalEnergySource.ContainsKey(pEnergyDesign.strEnergySourceID) == true)
            {
                return pFinalEnergyPerFinalEnergySource[pEnergyDesign.strEnergySourceID] as DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy;
            }
            else
            {
                DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy retValue = new DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy();
                retValue.strEnergySourceID = pEnergyDesign.strEnergySourceID;
                retValue.strEnergySourceName = pEnergyDesign.strEnergySourceName;
                retValue.fConversionFactor = pEnergyDesign.fConversionFactor;
                retValue.fConversionFactorTotal = pEnergyDesign.fConversionFactorTotal;
                retValue.ff_HS_HI = pEnergyDesign.ff_HS_HI;
                retValue.fCO2 = pEnergyDesign.fCO2;

                pFinalEnergyPerFinalEnergySource.Add(pEnergyDesign.strEnergySourceID, retValue);
                return retValue;
            }
        }





        /// <summary>
        /// Residential Zone
        /// </summary>
        private protected void CalculatePrimaryEnergy_Residential(DIN18599DataModel.P0GeneralModel.DIN18599Building pCompleteBuilding, bool bIsRef, DIN18599DataModel.EnEV.ResultsGEG20Building pCompleteResults, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy Q_p_exist_OrRef,
                                                                                                                                           DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential pResultsResidential, DIN18599DataModel.EnEV.ResultsEnEVPrimaryEnergy Q_p_exist_OrRef_Residential, P0Zone pZone, P1EnergySummary pPrimaryEnergyNonRenewable,
                                                                                                                                           DIN18599DataModel.EnEV.ResultsEnEV09Zone pResultsEnEVZone, bool bForExistingBuilding, bool pWithOverrulingByKfW)
        {
            float fQp_AllOverBuilding = 0.0f;
            float fValue = 0.0f;

            float fFaktor_A = 1;
            float fFaktor_B = 1;
            float FREF_KonditionierteZoneMultipliziertMitVorgabewert = 1;

            if (bIsRef == true)
            {
                // Example for a new building without KfW: the zone values are multiplied by 0.75.
                // For an existing building they are multiplied by 1.4.
                fFaktor_A = GetReductionFactorForNotionalBuilding();
                fFaktor_B = 1.4f;

                if (pWithOverrulingByKfW == true)
                {
                    fFaktor_A = 1f;
                }

                if (bForExistingBuilding == true)
                {
                    FREF_KonditionierteZoneMultipliziertMitVorgabewert = fFaktor_B;
                }
                else
                    FREF_KonditionierteZoneMultipliziertMitVorgabewert = fFaktor_A;
            }

            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
            {
                // Residential zones add their fA_N, which is a different area basis from the
                // fA_NGF used for non-residential zones. The two are kept in separate totals.
                pResultsResidential.fA_N += pZone.ResultsEnEV13.fA_N;
                pCompleteResults.fA_N += pZone.ResultsEnEV13.fA_N;

                pResultsResidential.fV_e += pZone.Geometry.fV_e;
                pCompleteResults.fV_e_Residential += pZone.Geometry.fV_e;
            }

            if (pZone.ResultsEnEV13.bConsiderHeating == true)
            {
                fValue = pPrimaryEnergyNonRenewable.GetTotalHeating();

                fQp_AllOverBuilding += (fValue * fFaktor_A);

                pResultsEnEVZone.Q_p_zone.fHeating = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fHeating += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Residential.fHeating += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }
            if (pZone.ResultsEnEV13.bConsiderCooling == true)
            {
                if (pZone.ResultsEnEV13.bConsiderSteam == true)
                {
                    // Unlike the non-residential path, humidification here comes bundled through
                    // GetTotalCoolingIncludingHumidification, with no separate cooling factor.
                    fValue = pPrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
                }
                else
                {
                    fValue = pPrimaryEnergyNonRenewable.GetTotalJustCooling();
                }

                if (fValue > 0.001f)
                {
                    fQp_AllOverBuilding += (fValue * fFaktor_A);

                    pResultsEnEVZone.Q_p_zone.fCooling = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                    Q_p_exist_OrRef.fCooling += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                    Q_p_exist_OrRef_Residential.fCooling += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                    fValue = 0;
                }
            }
            if (pZone.ResultsEnEV13.bConsiderDHW == true)
            {
                fValue = pPrimaryEnergyNonRenewable.GetTotalDHW();

                fQp_AllOverBuilding += (fValue * fFaktor_A);

                pResultsEnEVZone.Q_p_zone.fDHW = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fDHW += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Residential.fDHW += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }
            if (pZone.ResultsEnEV13.bConsiderAuxVentilation == true)
            {
                fValue = pPrimaryEnergyNonRenewable.GetTotalVentilation();

                fQp_AllOverBuilding += (fValue * fFaktor_A);

                pResultsEnEVZone.Q_p_zone.fVentilation = fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef.fVentilation += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;
                Q_p_exist_OrRef_Residential.fVentilation += fValue * FREF_KonditionierteZoneMultipliziertMitVorgabewert;

                fValue = 0;
            }

            pResultsEnEVZone.Q_p_zone.AddUp();

            if (bIsRef == true)
            {
                pCompleteResults.fQ_p_max_NewBuildings += fQp_AllOverBuilding;
                pResultsResidential.fQ_p_max_NewBuildings += fQp_AllOverBuilding;

                pCompleteResults.fQ_p_ReferenceBuilding += (fQp_AllOverBuilding / fFaktor_A);
                pResultsResidential.fQ_p_ReferenceBuilding += (fQp_AllOverBuilding / fFaktor_A);

                // The existing-building limit uses a fixed 1.4 here, while the non-residential
                // path uses fFaktor_B.
                pCompleteResults.fQ_p_max_ExistingBuildings += (fQp_AllOverBuilding / fFaktor_A) * 1.4f;
                pResultsResidential.fQ_p_max_ExistingBuildings += (fQp_AllOverBuilding / fFaktor_A) * 1.4f;
            }
        }

        /// <summary>
        /// This collects residential final energy and CO2 per source and in total. The totals
        /// include the auxiliary categories and production.
        /// </summary>
        private protected void fillResultsForFinalEnergyAndCo2_Residential_OriginalBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pCompleteBuilding, P0Zone pZone, DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential pResultsResidential)
        {
            // tmp and tmpco2 are the residential totals themselves, so every zone and source adds
            // into the same Qf_tot and CO2_tot.
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergy tmp = pResultsResidential.Qf_tot;
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly outputFinalEnergyPerEnergySource;
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergy tmpco2 = pResultsResidential.CO2_tot;
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly outputCo2PerEnergySource;
            // fConversionFactor is assigned in both branches below before use, so the initial 0 is
            // never applied.
            float fConversionFactor = 0;
            float co2Factor = 0f;

            foreach (P1EnergySummary aktEnergySource in pZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (aktEnergySource.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                    continue;

                if (pZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false && aktEnergySource.ff_HS_HI > 0.01f)
                {
                    fConversionFactor = 1.0f / (aktEnergySource.ff_HS_HI);
                }
                else
                    fConversionFactor = 1;


                outputFinalEnergyPerEnergySource = CreateNewFinalEnergyPerSourceIfNotYetDone(pResultsResidential.htQfByEnergySource, pResultsResidential, aktEnergySource);

                if (outputFinalEnergyPerEnergySource == null)
                    continue;

                outputCo2PerEnergySource = CreateNewFinalEnergyMonthlyPerSourceIfNotYetDone(pResultsResidential.htCO2ByEnergySource, aktEnergySource);
                co2Factor = fConversionFactor * outputCo2PerEnergySource.fCO2 * 0.001f;

                // Example: 1,110 kWh of heating at ff_HS_HI 1.11 adds 1,000 kWh to
                // Qf_tot.fHeating, and with an fCO2 of 200 it adds 200 to CO2_tot.fHeating.
                tmp.fHeating += (float)((Double)aktEnergySource.Heating.fValue * (Double)fConversionFactor);
                tmpco2.fHeating += (float)((Double)aktEnergySource.Heating.fValue * (Double)co2Factor);

                tmp.fCooling += (float)((Double)aktEnergySource.Cooling.fValue * (Double)fConversionFactor);
                tmpco2.fCooling += (float)((Double)aktEnergySource.Cooling.fValue * (Double)co2Factor);

                tmp.fAux_Cooling += (float)((Double)aktEnergySource.Aux.Cooling.fValue * (Double)fConversionFactor);
                tmpco2.fAux_Cooling += (float)((Double)aktEnergySource.Aux.Cooling.fValue * (Double)co2Factor);

                tmp.fAux_Heating += (float)((Double)aktEnergySource.Aux.Heating.fValue * (Double)fConversionFactor);
                tmpco2.fAux_Heating += (float)((Double)aktEnergySource.Aux.Heating.fValue * (Double)co2Factor);

                tmp.fDHW += (float)((Double)aktEnergySource.DHW.fValue * (Double)fConversionFactor);
                tmpco2.fDHW += (float)((Double)aktEnergySource.DHW.fValue * (Double)co2Factor);

                tmp.fAux_DHW += (float)((Double)aktEnergySource.Aux.DHW.fValue * (Double)fConversionFactor);
                tmpco2.fAux_DHW += (float)((Double)aktEnergySource.Aux.DHW.fValue * (Double)co2Factor);

                tmp.fAux_Ventilation += (float)((Double)aktEnergySource.Aux.Ventilation.fValue * (Double)fConversionFactor);
                tmpco2.fAux_Ventilation += (float)((Double)aktEnergySource.Aux.Ventilation.fValue * (Double)co2Factor);

                tmp.fQ_prod_x += (float)((Double)aktEnergySource.Prod.fValue * (Double)fConversionFactor);
                tmpco2.fQ_prod_x += (float)((Double)aktEnergySource.Prod.fValue * (Double)co2Factor);

                // AddUp runs after each source, so the fValue of the totals is current after every
                // one.
                tmp.AddUp();
                tmpco2.AddUp();

                // The monthly values are written directly into the fValues arrays, and the
                // entries' AddUp afterwards rebuilds their annual values.
                for (int month = 0; month < 12; month++)
                {
                    outputFinalEnergyPerEnergySource.Heating.fValues[month] += (float)((Double)aktEnergySource.Heating.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Cooling.fValues[month] += (float)((Double)aktEnergySource.Cooling.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_Cooling.fValues[month] += (float)((Double)aktEnergySource.Aux.Cooling.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_Heating.fValues[month] += (float)((Double)aktEnergySource.Aux.Heating.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.DHW.fValues[month] += (float)((Double)aktEnergySource.DHW.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_DHW.fValues[month] += (float)((Double)aktEnergySource.Aux.DHW.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_Ventilation.fValues[month] += (float)((Double)aktEnergySource.Aux.Ventilation.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.fQ_prod_x.fValues[month] += (float)((Double)aktEnergySource.Prod.fValues[month] * (Double)fConversionFactor);

                    outputCo2PerEnergySource.Heating.fValues[month] += (float)((Double)aktEnergySource.Heating.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Cooling.fValues[month] += (float)((Double)aktEnergySource.Cooling.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_Cooling.fValues[month] += (float)((Double)aktEnergySource.Aux.Cooling.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_Heating.fValues[month] += (float)((Double)aktEnergySource.Aux.Heating.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.DHW.fValues[month] += (float)((Double)aktEnergySource.DHW.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_DHW.fValues[month] += (float)((Double)aktEnergySource.Aux.DHW.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_Ventilation.fValues[month] += (float)((Double)aktEnergySource.Aux.Ventilation.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.fQ_prod_x.fValues[month] += (float)((Double)aktEnergySource.Prod.fValues[month] * (Double)co2Factor);
                }

                outputFinalEnergyPerEnergySource.AddUp();
                outputCo2PerEnergySource.AddUp();
            }
        }

        /// <summary>
        /// The reference counterpart: the same steps write into Qf_tot_Reference, CO2_tot_Reference
        /// and the _Reference per-source tables of the results object passed in.
        /// </summary>
        private protected void fillResultsForFinalEnergyAndCo2_Residential_ReferenceBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pCompleteBuilding, P0Zone pZone, DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential pResultsResidential)
        {
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergy tmp = pResultsResidential.Qf_tot_Reference;
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly outputFinalEnergyPerEnergySource;
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergy tmpco2 = pResultsResidential.CO2_tot_Reference;
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly outputCo2PerEnergySource;
            float fConversionFactor = 0;
            float co2Factor = 0f;

            foreach (P1EnergySummary aktEnergySource in pZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (aktEnergySource.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                    continue;

                if (pZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false && aktEnergySource.ff_HS_HI > 0.01f)
                {
                    fConversionFactor = 1.0f / (aktEnergySource.ff_HS_HI);
                }
                else
                    fConversionFactor = 1;

                outputFinalEnergyPerEnergySource = CreateNewFinalEnergyPerSourceIfNotYetDone(pResultsResidential.htQfByEnergySource_Reference, pResultsResidential, aktEnergySource);

                if (outputFinalEnergyPerEnergySource == null)
                    continue;

                outputCo2PerEnergySource = CreateNewFinalEnergyMonthlyPerSourceIfNotYetDone(pResultsResidential.htCO2ByEnergySource_Reference, aktEnergySource);
                co2Factor = fConversionFactor * outputCo2PerEnergySource.fCO2 * 0.001f;

                tmp.fHeating += (float)((Double)aktEnergySource.Heating.fValue * (Double)fConversionFactor);
                tmpco2.fHeating += (float)((Double)aktEnergySource.Heating.fValue * (Double)co2Factor);

                tmp.fCooling += (float)((Double)aktEnergySource.Cooling.fValue * (Double)fConversionFactor);
                tmpco2.fCooling += (float)((Double)aktEnergySource.Cooling.fValue * (Double)co2Factor);

                tmp.fAux_Cooling += (float)((Double)aktEnergySource.Aux.Cooling.fValue * (Double)fConversionFactor);
                tmpco2.fAux_Cooling += (float)((Double)aktEnergySource.Aux.Cooling.fValue * (Double)co2Factor);

                tmp.fAux_Heating += (float)((Double)aktEnergySource.Aux.Heating.fValue * (Double)fConversionFactor);
                tmpco2.fAux_Heating += (float)((Double)aktEnergySource.Aux.Heating.fValue * (Double)co2Factor);

                tmp.fDHW += (float)((Double)aktEnergySource.DHW.fValue * (Double)fConversionFactor);
                tmpco2.fDHW += (float)((Double)aktEnergySource.DHW.fValue * (Double)co2Factor);

                tmp.fAux_DHW += (float)((Double)aktEnergySource.Aux.DHW.fValue * (Double)fConversionFactor);
                tmpco2.fAux_DHW += (float)((Double)aktEnergySource.Aux.DHW.fValue * (Double)co2Factor);

                tmp.fAux_Ventilation += (float)((Double)aktEnergySource.Aux.Ventilation.fValue * (Double)fConversionFactor);
                tmpco2.fAux_Ventilation += (float)((Double)aktEnergySource.Aux.Ventilation.fValue * (Double)co2Factor);

                tmp.fQ_prod_x += (float)((Double)aktEnergySource.Prod.fValue * (Double)fConversionFactor);
                tmpco2.fQ_prod_x += (float)((Double)aktEnergySource.Prod.fValue * (Double)co2Factor);

                tmp.AddUp();
                tmpco2.AddUp();

                for (int month = 0; month < 12; month++)
                {
                    outputFinalEnergyPerEnergySource.Heating.fValues[month] += (float)((Double)aktEnergySource.Heating.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Cooling.fValues[month] += (float)((Double)aktEnergySource.Cooling.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_Cooling.fValues[month] += (float)((Double)aktEnergySource.Aux.Cooling.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_Heating.fValues[month] += (float)((Double)aktEnergySource.Aux.Heating.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.DHW.fValues[month] += (float)((Double)aktEnergySource.DHW.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_DHW.fValues[month] += (float)((Double)aktEnergySource.Aux.DHW.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.Aux_Ventilation.fValues[month] += (float)((Double)aktEnergySource.Aux.Ventilation.fValues[month] * (Double)fConversionFactor);
                    outputFinalEnergyPerEnergySource.fQ_prod_x.fValues[month] += (float)((Double)aktEnergySource.Prod.fValues[month] * (Double)fConversionFactor);

                    outputCo2PerEnergySource.Heating.fValues[month] += (float)((Double)aktEnergySource.Heating.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Cooling.fValues[month] += (float)((Double)aktEnergySource.Cooling.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_Cooling.fValues[month] += (float)((Double)aktEnergySource.Aux.Cooling.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_Heating.fValues[month] += (float)((Double)aktEnergySource.Aux.Heating.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.DHW.fValues[month] += (float)((Double)aktEnergySource.DHW.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_DHW.fValues[month] += (float)((Double)aktEnergySource.Aux.DHW.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.Aux_Ventilation.fValues[month] += (float)((Double)aktEnergySource.Aux.Ventilation.fValues[month] * (Double)co2Factor);
                    outputCo2PerEnergySource.fQ_prod_x.fValues[month] += (float)((Double)aktEnergySource.Prod.fValues[month] * (Double)co2Factor);
                }

                outputFinalEnergyPerEnergySource.AddUp();
                outputCo2PerEnergySource.AddUp();
            }
        }

        /// <summary>
        /// Returns the residential monthly entry for the source ID, or creates one, keyed the same
        /// way as the non-residential tables.
        /// </summary>
        private DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly CreateNewFinalEnergyPerSourceIfNotYetDone(DIN18599DataModel.P0GeneralModel.SOLRETECHashtable pFinalEnergyPerFinalEnergySource,
                                                                                                                                        DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential pResultsResidential, P1EnergySummary pEnergyDesign)
        {
            if (pFinalEnergyPerFinalEnergySource.ContainsKey(pEnergyDesign.strEnergySourceID) == true)
            {
                return pFinalEnergyPerFinalEnergySource[pEnergyDesign.strEnergySourceID] as DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly;
            }
            else
            {
                DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly retValue = new DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly();

                retValue.strEnergySourceID = pEnergyDesign.strEnergySourceID;
                retValue.strEnergySourceName = pEnergyDesign.strEnergySourceName;
                retValue.fConversionFactor = pEnergyDesign.fConversionFactor;
                retValue.fConversionFactorTotal = pEnergyDesign.fConversionFactorTotal;
                retValue.ff_HS_HI = pEnergyDesign.ff_HS_HI;
                retValue.fCO2 = pEnergyDesign.fCO2;

                pFinalEnergyPerFinalEnergySource.Add(pEnergyDesign.strEnergySourceID, retValue);
                return retValue;
            }
        }

        /// <summary>
        /// The CO2 counterpart of the lookup above; it creates the same kind of monthly entry,
        /// keyed by source ID.
        /// </summary>
        private DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly CreateNewFinalEnergyMonthlyPerSourceIfNotYetDone(DIN18599DataModel.P0GeneralModel.SOLRETECHashtable pFinalEnergyPerFinalEnergySource, P1EnergySummary pEnergyDesign)
        {
            if (pFinalEnergyPerFinalEnergySource.ContainsKey(pEnergyDesign.strEnergySourceID) == true)
            {
                return pFinalEnergyPerFinalEnergySource[pEnergyDesign.strEnergySourceID] as DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly;
            }
            else
            {
                DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly retValue = new DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly();

                retValue.strEnergySourceID = pEnergyDesign.strEnergySourceID;
                retValue.strEnergySourceName = pEnergyDesign.strEnergySourceName;
                retValue.fConversionFactor = pEnergyDesign.fConversionFactor;
                retValue.fConversionFactorTotal = pEnergyDesign.fConversionFactorTotal;
                retValue.ff_HS_HI = pEnergyDesign.ff_HS_HI;
                retValue.fCO2 = pEnergyDesign.fCO2;

                pFinalEnergyPerFinalEnergySource.Add(pEnergyDesign.strEnergySourceID, retValue);
                return retValue;
            }

        }

        //=============================================================    

        private protected void CopyResultsGEG20(DIN18599DataModel.EnEV.ResultsGEG20Building OriginalResultsGEG20, DIN18599DataModel.EnEV.ResultsGEG20Building ReferenceResultsGEG20,
                                                                                                DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential OriginalResultsGEG20Residential, DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential ReferenceResultsGEG20Residential,
                                                                                                DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential OriginalResultsGEG20NonResidential, DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential ReferenceResultsGEG20NonResidential)
        {
            // fImportValue carries each scalar, so a single read feeds the fields of both
            // buildings.
            float fImportValue;

            // The scalar and the detailed total are copied together, so fQ_p_exist always equals
            // Q_p_exist.fValue afterwards.
            ReferenceResultsGEG20.fQ_p_exist = fImportValue = OriginalResultsGEG20.Q_p_exist.fValue;
            OriginalResultsGEG20.fQ_p_exist = fImportValue;
            ReferenceResultsGEG20.Q_p_exist.fValue = OriginalResultsGEG20.Q_p_exist.fValue;
            ReferenceResultsGEG20.Q_p_exist.fHeating = OriginalResultsGEG20.Q_p_exist.fHeating;
            ReferenceResultsGEG20.Q_p_exist.fDHW = OriginalResultsGEG20.Q_p_exist.fDHW;
            ReferenceResultsGEG20.Q_p_exist.fLighting = OriginalResultsGEG20.Q_p_exist.fLighting;
            ReferenceResultsGEG20.Q_p_exist.fVentilation = OriginalResultsGEG20.Q_p_exist.fVentilation;
            ReferenceResultsGEG20.Q_p_exist.fCooling = OriginalResultsGEG20.Q_p_exist.fCooling;
            ReferenceResultsGEG20.Q_p_exist.fProd = OriginalResultsGEG20.Q_p_exist.fProd;
            ReferenceResultsGEG20.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = OriginalResultsGEG20.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG;

            // The max values flow the other way, from the reference building into the real
            // building, so each side keeps what it calculated and receives what the other side
            // calculated.
            OriginalResultsGEG20.fQ_p_max = fImportValue = ReferenceResultsGEG20.Q_p_max.fValue;
            ReferenceResultsGEG20.fQ_p_max = fImportValue;
            OriginalResultsGEG20.Q_p_max.fValue = ReferenceResultsGEG20.Q_p_max.fValue;
            OriginalResultsGEG20.Q_p_max.fHeating = ReferenceResultsGEG20.Q_p_max.fHeating;
            OriginalResultsGEG20.Q_p_max.fDHW = ReferenceResultsGEG20.Q_p_max.fDHW;
            OriginalResultsGEG20.Q_p_max.fLighting = ReferenceResultsGEG20.Q_p_max.fLighting;
            OriginalResultsGEG20.Q_p_max.fVentilation = ReferenceResultsGEG20.Q_p_max.fVentilation;
            OriginalResultsGEG20.Q_p_max.fCooling = ReferenceResultsGEG20.Q_p_max.fCooling;
            OriginalResultsGEG20.Q_p_max.fProd = ReferenceResultsGEG20.Q_p_max.fProd;
            OriginalResultsGEG20.Q_p_max.fDeductionPVFromAdditionalCalculationOfGEG = ReferenceResultsGEG20.Q_p_max.fDeductionPVFromAdditionalCalculationOfGEG;

            //CO2
            ReferenceResultsGEG20.fCO2_exist = OriginalResultsGEG20.fCO2_exist;
            OriginalResultsGEG20.fCO2_max = ReferenceResultsGEG20.fCO2_max;

            // The residential and non-residential parts are mirrored with the same pattern as the
            // building totals.
            ReferenceResultsGEG20Residential.fQ_p_exist = fImportValue = OriginalResultsGEG20Residential.Q_p_exist.fValue;
            OriginalResultsGEG20Residential.fQ_p_exist = fImportValue;
            ReferenceResultsGEG20Residential.Q_p_exist.fValue = OriginalResultsGEG20Residential.Q_p_exist.fValue;
            ReferenceResultsGEG20Residential.Q_p_exist.fHeating = OriginalResultsGEG20Residential.Q_p_exist.fHeating;
            ReferenceResultsGEG20Residential.Q_p_exist.fDHW = OriginalResultsGEG20Residential.Q_p_exist.fDHW;
            ReferenceResultsGEG20Residential.Q_p_exist.fLighting = OriginalResultsGEG20Residential.Q_p_exist.fLighting;
            ReferenceResultsGEG20Residential.Q_p_exist.fVentilation = OriginalResultsGEG20Residential.Q_p_exist.fVentilation;
            ReferenceResultsGEG20Residential.Q_p_exist.fCooling = OriginalResultsGEG20Residential.Q_p_exist.fCooling;
            ReferenceResultsGEG20Residential.Q_p_exist.fProd = OriginalResultsGEG20Residential.Q_p_exist.fProd;
            ReferenceResultsGEG20Residential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = OriginalResultsGEG20Residential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG;

            OriginalResultsGEG20Residential.fQ_p_max = fImportValue = ReferenceResultsGEG20Residential.Q_p_max.fValue;
            ReferenceResultsGEG20Residential.fQ_p_max = fImportValue;
            OriginalResultsGEG20Residential.Q_p_max.fValue = ReferenceResultsGEG20Residential.Q_p_max.fValue;
            OriginalResultsGEG20Residential.Q_p_max.fHeating = ReferenceResultsGEG20Residential.Q_p_max.fHeating;
            OriginalResultsGEG20Residential.Q_p_max.fDHW = ReferenceResultsGEG20Residential.Q_p_max.fDHW;
            OriginalResultsGEG20Residential.Q_p_max.fLighting = ReferenceResultsGEG20Residential.Q_p_max.fLighting;
            OriginalResultsGEG20Residential.Q_p_max.fVentilation = ReferenceResultsGEG20Residential.Q_p_max.fVentilation;
            OriginalResultsGEG20Residential.Q_p_max.fCooling = ReferenceResultsGEG20Residential.Q_p_max.fCooling;
            OriginalResultsGEG20Residential.Q_p_max.fProd = ReferenceResultsGEG20Residential.Q_p_max.fProd;
            OriginalResultsGEG20Residential.Q_p_max.fDeductionPVFromAdditionalCalculationOfGEG = ReferenceResultsGEG20Residential.Q_p_max.fDeductionPVFromAdditionalCalculationOfGEG;

            // Residential final energy is copied category by category and then totalled, so the
            // reference side shows the real building's final energy.
            ReferenceResultsGEG20Residential.Qf_tot.fHeating = OriginalResultsGEG20Residential.Qf_tot.fHeating;
            ReferenceResultsGEG20Residential.Qf_tot.fCooling = OriginalResultsGEG20Residential.Qf_tot.fCooling;
            ReferenceResultsGEG20Residential.Qf_tot.fDHW = OriginalResultsGEG20Residential.Qf_tot.fDHW;
            ReferenceResultsGEG20Residential.Qf_tot.fAux_Heating = OriginalResultsGEG20Residential.Qf_tot.fAux_Heating;
            ReferenceResultsGEG20Residential.Qf_tot.fAux_DHW = OriginalResultsGEG20Residential.Qf_tot.fAux_DHW;
            ReferenceResultsGEG20Residential.Qf_tot.fAux_Ventilation = OriginalResultsGEG20Residential.Qf_tot.fAux_Ventilation;
            ReferenceResultsGEG20Residential.Qf_tot.fAux_Cooling = OriginalResultsGEG20Residential.Qf_tot.fAux_Cooling;
            ReferenceResultsGEG20Residential.Qf_tot.fQ_prod_x = OriginalResultsGEG20Residential.Qf_tot.fQ_prod_x;
            ReferenceResultsGEG20Residential.Qf_tot.AddUp();

            //Dieser Hash-Table muss kopiert werden:
            DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly tmpEnergySource;
            // The per-source tables are added by key. Calling this twice on the same reference
            // results would add duplicate keys to the same table.
            foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly aktValue in OriginalResultsGEG20Residential.htQfByEnergySource.Values)
            {
                tmpEnergySource = new DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly(aktValue);
                ReferenceResultsGEG20Residential.htQfByEnergySource.Add(tmpEnergySource.strEnergySourceID, tmpEnergySource);
            }

            foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly aktValue in OriginalResultsGEG20Residential.htCO2ByEnergySource.Values)
            {
                tmpEnergySource = new DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly(aktValue);
                ReferenceResultsGEG20Residential.htCO2ByEnergySource.Add(tmpEnergySource.strEnergySourceID, tmpEnergySource);
            }


            //CO2

            OriginalResultsGEG20Residential.fCO2_max = ReferenceResultsGEG20Residential.fCO2_max;

            ReferenceResultsGEG20NonResidential.fQ_p_exist = fImportValue = OriginalResultsGEG20NonResidential.Q_p_exist.fValue;
            OriginalResultsGEG20NonResidential.fQ_p_exist = fImportValue;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fValue = OriginalResultsGEG20NonResidential.Q_p_exist.fValue;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fHeating = OriginalResultsGEG20NonResidential.Q_p_exist.fHeating;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fDHW = OriginalResultsGEG20NonResidential.Q_p_exist.fDHW;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fLighting = OriginalResultsGEG20NonResidential.Q_p_exist.fLighting;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fVentilation = OriginalResultsGEG20NonResidential.Q_p_exist.fVentilation;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fCooling = OriginalResultsGEG20NonResidential.Q_p_exist.fCooling;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fProd = OriginalResultsGEG20NonResidential.Q_p_exist.fProd;
            ReferenceResultsGEG20NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG = OriginalResultsGEG20NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG;

            OriginalResultsGEG20NonResidential.fQ_p_max = fImportValue = ReferenceResultsGEG20NonResidential.Q_p_max.fValue;
            ReferenceResultsGEG20NonResidential.fQ_p_max = fImportValue;
            OriginalResultsGEG20NonResidential.Q_p_max.fValue = ReferenceResultsGEG20NonResidential.Q_p_max.fValue;
            OriginalResultsGEG20NonResidential.Q_p_max.fHeating = ReferenceResultsGEG20NonResidential.Q_p_max.fHeating;
            OriginalResultsGEG20NonResidential.Q_p_max.fDHW = ReferenceResultsGEG20NonResidential.Q_p_max.fDHW;
            OriginalResultsGEG20NonResidential.Q_p_max.fLighting = ReferenceResultsGEG20NonResidential.Q_p_max.fLighting;
            OriginalResultsGEG20NonResidential.Q_p_max.fVentilation = ReferenceResultsGEG20NonResidential.Q_p_max.fVentilation;
            OriginalResultsGEG20NonResidential.Q_p_max.fCooling = ReferenceResultsGEG20NonResidential.Q_p_max.fCooling;
            OriginalResultsGEG20NonResidential.Q_p_max.fProd = ReferenceResultsGEG20NonResidential.Q_p_max.fProd;
            OriginalResultsGEG20NonResidential.Q_p_max.fDeductionPVFromAdditionalCalculationOfGEG = ReferenceResultsGEG20NonResidential.Q_p_max.fDeductionPVFromAdditionalCalculationOfGEG;

            // Real net energy goes to the reference results, and reference net energy goes back to
            // the real results.
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fValue = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fValue;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fHeating = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fHeating;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fDHW = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fDHW;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fLighting = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fLighting;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fVentilation = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fVentilation;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fCooling = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fCooling;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fQ_f_x = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fQ_f_x;
            ReferenceResultsGEG20NonResidential.NetEnergy_Exist.fQ_prod_x = OriginalResultsGEG20NonResidential.NetEnergy_Exist.fQ_prod_x;

            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fValue = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fValue;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fHeating = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fHeating;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fDHW = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fDHW;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fLighting = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fLighting;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fVentilation = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fVentilation;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fCooling = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fCooling;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fQ_f_x = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fQ_f_x;
            OriginalResultsGEG20NonResidential.NetEnergy_Reference.fQ_prod_x = ReferenceResultsGEG20NonResidential.NetEnergy_Reference.fQ_prod_x;

            // Final energy is exchanged in the same two directions.
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fValue = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fValue;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fHeating = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fHeating;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fDHW = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fDHW;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fLighting = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fLighting;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fVentilation = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fVentilation;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fCooling = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fCooling;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fQ_f_x = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fQ_f_x;
            ReferenceResultsGEG20NonResidential.FinalEnergy_Exist.fQ_prod_x = OriginalResultsGEG20NonResidential.FinalEnergy_Exist.fQ_prod_x;

            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fValue = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fValue;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fHeating = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fHeating;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fDHW = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fDHW;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fLighting = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fLighting;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fVentilation = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fVentilation;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fCooling = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fCooling;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fQ_f_x = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fQ_f_x;
            OriginalResultsGEG20NonResidential.FinalEnergy_Reference.fQ_prod_x = ReferenceResultsGEG20NonResidential.FinalEnergy_Reference.fQ_prod_x;


            DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy outputFinalEnergyPerEnergySource;
            //Diese Hash-Tables müssen kopiert werden:
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy aktValue in OriginalResultsGEG20NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                outputFinalEnergyPerEnergySource = new DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy(aktValue);
                ReferenceResultsGEG20NonResidential.htFinalEnergyByEnergySource_Exist.Add(outputFinalEnergyPerEnergySource.strEnergySourceID, outputFinalEnergyPerEnergySource);
            }

            // This loop reads the reference results and writes into the real results, the reverse
            // of the loop above.
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy aktValue in ReferenceResultsGEG20NonResidential.htFinalEnergyByEnergySource_Reference.Values)
            {
                outputFinalEnergyPerEnergySource = new DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy(aktValue);
                OriginalResultsGEG20NonResidential.htFinalEnergyByEnergySource_Reference.Add(outputFinalEnergyPerEnergySource.strEnergySourceID, outputFinalEnergyPerEnergySource);
            }

            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fValue = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fValue;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fHeating = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fHeating;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fDHW = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fDHW;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fLighting = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fLighting;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fVentilation = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fVentilation;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fCooling = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fCooling;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fQ_f_x = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fQ_f_x;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fQ_prod_x = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fQ_prod_x;
            ReferenceResultsGEG20NonResidential.PrimaryEnergy_Exist.fDeductionPVFromAdditionalCalculationOfGEG = OriginalResultsGEG20NonResidential.PrimaryEnergy_Exist.fDeductionPVFromAdditionalCalculationOfGEG;

            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fValue = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fValue;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fHeating = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fHeating;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fDHW = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fDHW;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fLighting = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fLighting;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fVentilation = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fVentilation;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fCooling = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fCooling;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fQ_f_x = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fQ_f_x;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fQ_prod_x = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fQ_prod_x;
            OriginalResultsGEG20NonResidential.PrimaryEnergy_Reference.fDeductionPVFromAdditionalCalculationOfGEG = ReferenceResultsGEG20NonResidential.PrimaryEnergy_Reference.fDeductionPVFromAdditionalCalculationOfGEG;

            // Only the reference pass accumulates the three limit totals, and only in the
            // reference results, so they are copied to the real building here.
            OriginalResultsGEG20.fQ_p_max_NewBuildings = ReferenceResultsGEG20.fQ_p_max_NewBuildings;
            OriginalResultsGEG20.Residential.fQ_p_max_NewBuildings = ReferenceResultsGEG20.Residential.fQ_p_max_NewBuildings;
            OriginalResultsGEG20.NonResidential.fQ_p_max_NewBuildings = ReferenceResultsGEG20.NonResidential.fQ_p_max_NewBuildings;

            OriginalResultsGEG20.fQ_p_max_ExistingBuildings = ReferenceResultsGEG20.fQ_p_max_ExistingBuildings;
            OriginalResultsGEG20.Residential.fQ_p_max_ExistingBuildings = ReferenceResultsGEG20.Residential.fQ_p_max_ExistingBuildings;
            OriginalResultsGEG20.NonResidential.fQ_p_max_ExistingBuildings = ReferenceResultsGEG20.NonResidential.fQ_p_max_ExistingBuildings;

            OriginalResultsGEG20.fQ_p_ReferenceBuilding = ReferenceResultsGEG20.fQ_p_ReferenceBuilding;
            OriginalResultsGEG20.Residential.fQ_p_ReferenceBuilding = ReferenceResultsGEG20.Residential.fQ_p_ReferenceBuilding;
            OriginalResultsGEG20.NonResidential.fQ_p_ReferenceBuilding = ReferenceResultsGEG20.NonResidential.fQ_p_ReferenceBuilding;

            //CO2
            ReferenceResultsGEG20NonResidential.fCO2_exist = OriginalResultsGEG20.fCO2_exist;
            OriginalResultsGEG20NonResidential.fCO2_max = ReferenceResultsGEG20NonResidential.fCO2_max;

            // The reference CO2 summary is replaced with a new copy, so later changes on either
            // side do not affect the other.
            OriginalResultsGEG20NonResidential.CO2_Reference = new DIN18599DataModel.EnEV.ResultsEnEVEnergySummary(ReferenceResultsGEG20NonResidential.CO2_Reference);
            DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy outputCo2PerEnergySource = null;
            // Per-source reference CO2 is added to the real building's table by key.
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy aktValue in ReferenceResultsGEG20NonResidential.htCO2ByEnergySource_Reference.Values)
            {
                outputCo2PerEnergySource = new DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy(aktValue);
                OriginalResultsGEG20NonResidential.htCO2ByEnergySource_Reference.Add(outputCo2PerEnergySource.strEnergySourceID, outputCo2PerEnergySource);
            }
        }

        #endregion
    }
}
