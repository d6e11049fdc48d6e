/*
 * Adds solar heat gains and losses for one zone into its monthly heating and cooling balances and
 * into the July and September peak cooling-load sums. DetermineSolarHeatGainsAndLosses sends zones
 * that are neither heated nor cooled to one routine, which only looks at windows to outside. It
 * sends heated or cooled zones to another routine, which classifies each element with solar gains,
 * calls an opaque, transparent-insulation or window routine for it, and then totals each month.
 * Every window routine first calls DetermineEffectiveTransmission, which writes the effective g
 * values that the routine then reads. All results are added with += into the zone's result
 * objects, so each call adds to whatever those fields already hold.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;
using System;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Klimadaten, Bestrahlung
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P2CalculatorRadiation
    {
        /// <summary>
        /// Supplies the warning events used when tau_ue is missing and the method-parameter lookups
        /// Get_fF_h, Get_fF_0, Get_fF_f and Get_fa used for shading and blind factors. theEvents is
        /// null-checked before each warning. theP2MethodParameters is called directly whenever
        /// obstruction shading or slat-blind factors are computed.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
        
        /// <summary>
        /// Stores the interfaces object as given; every later lookup and warning in this class goes
        /// through this one reference.
        /// </summary>
        public P2CalculatorRadiation(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Determines the solar heat gains and losses.
        /// </summary>
        /// <param name="pBuild">The p build.</param>
        /// <param name="pZone">The p zone.</param>
        /// <param name="pForEnEV">if set to <c>true</c> [p for en ev].</param>
        internal void DetermineSolarHeatGainsAndLosses(DIN18599Building pBuild, P0Zone pZone, bool pForEnEV, bool pForEnEV07)
        {
            // Berechnung nur für unkonditioniert-beheizt-gekühlte Zonen
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            { //Unkonditioniert
                // Zones that are neither heated nor cooled only collect radiation through their
                // windows to outside. This path receives pForEnEV, and pForEnEV07 is not passed
                // on.
                DetermineSolarHeatGainsAndLosses_UnheatedZone(pBuild, pZone, pForEnEV);
            }
            else
            { //Beheizt oder gekühlt
                // Heated or cooled zones get the element-by-element treatment. Only pForEnEV07 is
                // passed here; in the opaque routines it fixes the U-value of a reference building
                // at 0.5.
                DetermineSolarHeatGainsAndLosses_HeatedZone(pBuild, pZone, pForEnEV07);
            }
        }

        /// <summary>
        /// Sorts each element that has solar gains into one of three cases and calls the matching
        /// routine. It faces outside (transmitting), or it is computed with FX against an unheated
        /// space, or it borders an unconditioned neighbour zone. The routines add into the zone's
        /// month records, so the totalling loop at the end must run after every element has been
        /// handled.
        /// </summary>
        internal void DetermineSolarHeatGainsAndLosses_HeatedZone(DIN18599Building pBuild, P0Zone pZone, bool pForEnEV07)
        {
            float[] fRadiationN = new float[12];
            // July and September maxima for the element's orientation and incline; they feed only
            // the peak cooling-load sums, never the monthly balances.
            float fRadiationJuly, fRadiationSep;
            // Per-element flags. Transmitting means the element and its windows take radiation
            // from outside directly. Adiabatic here means the element's construction carries
            // transparent thermal insulation.
            bool bThisIsATransmittingSideOfThe = false;
            bool bIsAdiabatic = false;
            bool bIsUnheatedZone;
            // Set only in the non-FX branch when the element borders an unconditioned zone. It is
            // later handed to the glazed-buffer routine as the neighbour whose temperature sums
            // receive a share of the gains.
            P0Zone theAdjacentZone = null;
            P2ResultsTransmissionAndSolar theResCEandFS = null;
            P2NetEnergyPerMonth P2NetEnergyPerMonth;

            // Verification of all construction elements if there are solar gains:
            foreach (P0ConstructionElement theCE in pZone.ConstructionElements.Values)
            {
                // Elements not flagged with solar gains contribute nothing in this routine, not
                // even an opaque radiation loss.
                if (theCE.ResultsParameter.bHasSolarGains == true)
                {
                    // Both flags are reset for each element, so a classification never carries
                    // over from the previous element.
                    bThisIsATransmittingSideOfThe = false;
                    bIsUnheatedZone = false;
                    // Result record for this element together with its windows, as seen from this
                    // zone and keyed by the zone's ID. It supplies the FX flag and the adjacency
                    // used below.
                    theResCEandFS = theCE.GetResultsForCeAndFs(pZone.strObjectID);
                    // A missing construction counts as having no transparent insulation, so such
                    // an element can only reach the plain opaque routine.
                    if (theCE.Construction == null)
                    { bIsAdiabatic = false; }
                    else
                    { bIsAdiabatic = theCE.Construction.bHasTransparentThermalInsulation; }

                    // Direkte Strahlung über transparente Gebäudehülle:
                    if (theResCEandFS.bCalculateWithFXCaseHeating == true)
                    {
                        // In the FX case, element types 0 and 1 count as outside-facing and types
                        // 5 to 7 as bordering an unheated space. Any other type hits continue,
                        // which leaves the switch and moves the foreach on to the next element, so
                        // that element gets no radiation at all.
                        switch (theCE.Fx.enumConstructionElementType)
                        {
                            case 0:
                            case 1:
                                bThisIsATransmittingSideOfThe = true;
                                break;
                            case 5:
                            case 6:
                            case 7:
                                bIsUnheatedZone = true;
                                break;
                            default:
                                continue;
                        }
                    }
                    else
                    {
                        // Without FX, only an adjacency of ZoneUnconditionedZone can make the
                        // element non-transmitting. Every other adjacency, outside included, ends
                        // up in the transmitting branch below.
                        if (theResCEandFS.enAdjacentToCaseHeating == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone)
                        {
                            theAdjacentZone = theCE.GetAdjacentZone(pZone.strObjectID);
                            if (theAdjacentZone != null)
                            {
                                // Unconditioned neighbour types 1 and 2 both mark the element as
                                // bordering an unheated zone. A neighbour of any other type, or no
                                // neighbour found, leaves the element transmitting.
                                if (theAdjacentZone.enumTypeUnconditionedZone == 1)
                                { bIsUnheatedZone = true; }
                                if (theAdjacentZone.enumTypeUnconditionedZone == 2)
                                { bIsUnheatedZone = true; }
                            }
                        }
                        // An element bordering an unheated zone never takes the
                        // transparent-insulation path, because bIsAdiabatic is cleared here. In
                        // the FX branch above, bIsAdiabatic keeps the construction's value, so FX
                        // types 0 and 1 can still reach the insulation routine.
                        if (bIsUnheatedZone)
                        {
                            bIsAdiabatic = false;
                            bThisIsATransmittingSideOfThe = false;
                        }
                        else
                        { bThisIsATransmittingSideOfThe = true; }
                    }

                    // Radiation is chosen by the element's orientation and incline: twelve monthly
                    // values indexed 0 to 11, plus the two peak maxima. All windows of the element
                    // share these values.
                    fRadiationN = pBuild.ResultsParameterBuilding.ClimaticZone.GetRadiation(theCE.enumOrientation, theCE.enumIncline);
                    fRadiationJuly = pBuild.ResultsParameterBuilding.ClimaticZone.GetMaxRadiationJuly(theCE.enumOrientation, theCE.enumIncline);
                    fRadiationSep = pBuild.ResultsParameterBuilding.ClimaticZone.GetMaxRadiationSeptember(theCE.enumOrientation, theCE.enumIncline);

                    // ## Due to transparent thermal Insulation
                    if (bThisIsATransmittingSideOfThe)
                    {
                        // == Bestimmung von Qs aus Strahlung gegen Solarfaktor Fs des transparenten Anteils (Wand)
                        if (bIsAdiabatic)
                        {  // Adiabate Umfassungsflächen!
                            // Elements with transparent thermal insulation get a gain-only
                            // calculation instead of the gain-and-loss one. Their windows are
                            // still handled by the loop below.
                            DetermineSolarHeatGainsViaOpaqueConstructionElementWithTransparentThermalInsulation(pBuild, pZone, theCE, fRadiationN, fRadiationJuly, fRadiationSep, pForEnEV07);
                        }
                        else
                        {  // Aussenwand
                            // Plain opaque element to outside: absorbed radiation minus a
                            // long-wave emission term, which turns into a loss in months with low
                            // radiation.
                            DetermineSolarHeatGainsAndLossesViaOpaqueConstructionElementToOutside(pBuild, pZone, theCE, fRadiationN, fRadiationJuly, fRadiationSep, pForEnEV07);
                        }
                        // Windows of a transmitting element are treated as windows to outside,
                        // whichever opaque routine ran above.
                        if (theCE.FenestrationSystems != null)
                        {
                            foreach (P0FenestrationSystem theFS in theCE.FenestrationSystems)
                            { // == Bestimmung von Qs aus Strahlung gegen Solarfaktor Fs des transparenten Anteils (Fenster)
                                // Each window adds its own monthly sources, and its own peak
                                // sources if the zone is cooled, on top of the element's opaque
                                // contribution.
                                DetermineSolarHeatGainsViaFenestrationSystemsToOutside_HeatedZone(pBuild, pZone, theCE, theFS, fRadiationN, fRadiationJuly, fRadiationSep);
                            }
                        }
                    }
                    else if (theResCEandFS.bCalculateWithFXCaseHeating == true)
                    { // TF == 1,0:  all heat to unconditioned spaces
                      
                        // -------------------
                        // Things adjacent to an unheated or unrefrigerated building room that is NOT a glazed buffer zone
                        if (theCE.FenestrationSystems != null)
                        {
                            // FX types 5 to 7 land here. The opaque part of the element adds no
                            // solar term; only its windows pass radiation through the unheated
                            // space.
                            foreach (P0FenestrationSystem theFS in theCE.FenestrationSystems)
                            { // == Bestimmung von Qs aus Strahlung gegen Solarfaktor Fs des transparenten Anteils (Fenster)
                                DetermineSolarHeatGainsViaFenestrationSystemsToGlazedBuffer_HeatedZone_CalcultedWithFX(pBuild, pZone, theCE, theFS, fRadiationN, fRadiationJuly, fRadiationSep);
                            }
                        }
                    }
                    else
                    { // radiation through windows into an adjacent unconditioned room
                        if (theCE.FenestrationSystems != null)
                        {
                            foreach (P0FenestrationSystem theFS in theCE.FenestrationSystems)
                            { // == Bestimmung von Qs aus Strahlung gegen Solarfaktor Fs des transparenten Anteils (Fenster)
                                // Reached only when the neighbour was found and has type 1 or 2,
                                // so theAdjacentZone is non-null here. IsGlazedBuffer is always
                                // true on this call, which makes 0.9 the default for a missing
                                // fF_F_ue.
                                DetermineSolarHeatGainsViaFenestrationSystemsToGlazedBuffer_HeatedZone(pBuild, pZone, theCE, theFS, fRadiationN, fRadiationJuly, fRadiationSep, true, theAdjacentZone);
                            }
                        }
                    }
                }
            }
            // == Monthly steps
            for (short month = 0; month < 12; month++)
            {
                // * solar gains heating operation
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    // AddUp runs once per month after every element has added its parts, on both
                    // the sink and the source Q_S of the heating balance.
                    P2NetEnergyPerMonth = pZone.P2Results.Q_h_b_a[month];
                    P2NetEnergyPerMonth.Q_b_nutz.Q_sink.Q_S.AddUp();
                    P2NetEnergyPerMonth.Q_b_nutz.Q_source.Q_S.AddUp();
                    // The second balance set, Q_b_we, is kept only for zones with non-operating
                    // times, in the same way the routines above write it only then.
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        P2NetEnergyPerMonth = pZone.P2Results.Q_h_b_a[month];
                        P2NetEnergyPerMonth.Q_b_we.Q_sink.Q_S.AddUp();
                        P2NetEnergyPerMonth.Q_b_we.Q_source.Q_S.AddUp();
                    }
                }
                // * solar gains cooling operation
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    // The same totalling for the cooling balance. A zone that is both heated and
                    // cooled gets both sets totalled.
                    P2NetEnergyPerMonth = pZone.P2Results.Q_c_b_a[month];
                    P2NetEnergyPerMonth.Q_b_nutz.Q_sink.Q_S.AddUp();
                    P2NetEnergyPerMonth.Q_b_nutz.Q_source.Q_S.AddUp();
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        P2NetEnergyPerMonth = pZone.P2Results.Q_c_b_a[month];
                        P2NetEnergyPerMonth.Q_b_we.Q_sink.Q_S.AddUp();
                        P2NetEnergyPerMonth.Q_b_we.Q_source.Q_S.AddUp();
                    }
                }
            }
        }

        /// <summary>
        /// Determines the solar heat gains through windows to outside for an unconditioned zone.
        /// </summary>
        /// <param name="pBuild">The build.</param>
        /// <param name="pZone">The zone.</param>
        /// <param name="pForEnev">if set to <c>true</c> [p for en ev].</param>
        internal void DetermineSolarHeatGainsAndLosses_UnheatedZone(DIN18599Building pBuild, P0Zone pZone, bool pForEnev)
        {
            // The default F_V fraction is 0.9 unless the zone's user profile exists, in which case
            // the profile's fF_v becomes the default.
            float fF_v_Default = 0.9f;
            float fF_v = 0.9f;
            if (pZone.BoundaryCondition.UserProfile != null)
            { fF_v_Default = pZone.BoundaryCondition.UserProfile.fF_v; }
            float[] fRadiationN = new float[12];
            float fRadiationJuly, fRadiationSep;
            P2ResultsTransmissionAndSolar theResCEandFS = null;

            // No bHasSolarGains check is made here. Every element is examined, and radiation is
            // fetched for each one even if it has no windows to outside.
            foreach (P0ConstructionElement theCE in pZone.ConstructionElements.Values)
            {
                fRadiationN = pBuild.ResultsParameterBuilding.ClimaticZone.GetRadiation(theCE.enumOrientation, theCE.enumIncline);
                fRadiationJuly = pBuild.ResultsParameterBuilding.ClimaticZone.GetMaxRadiationJuly(theCE.enumOrientation, theCE.enumIncline);
                fRadiationSep = pBuild.ResultsParameterBuilding.ClimaticZone.GetMaxRadiationSeptember(theCE.enumOrientation, theCE.enumIncline);
                theResCEandFS = theCE.GetResultsForCeAndFs(pZone.strObjectID);
                // Only elements adjacent to outside in the heating case that carry windows
                // contribute. Opaque surfaces of an unconditioned zone add nothing.
                if (theResCEandFS.enAdjacentToCaseHeating == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside && theCE.FenestrationSystems != null)
                {
                    foreach (P0FenestrationSystem theFS in theCE.FenestrationSystems)
                    {
                        // A window's own fF_V below 0.0001 counts as not entered and is replaced
                        // by the default. For example, 0 becomes 0.9, or the profile value when a
                        // profile exists.
                        fF_v = theFS.fF_V;
                        if (fF_v < 0.0001f)
                        { fF_v = fF_v_Default; }
                        // The chosen F_V is passed separately from the window's result parameters;
                        // the called routine uses it only for the peak cooling sums.
                        DetermineSolarHeatGainsViaFenestrationSystemsToOutside_UnheatedZone(pBuild, pZone, theCE, theFS, fRadiationN, fF_v, fRadiationJuly, fRadiationSep, pForEnev);
                    }
                }
            }
        }

        /// <summary>
        /// Adds the common factor times (alpha × radiation minus an emission term) to the zone.
        /// Monthly amounts go to the sources or the sinks by their sign; the July and September
        /// peaks get the signed value. Example for a wall: R_se 0.04, U 0.3 and A 10 give a factor
        /// of 0.12; alpha 0.5 and epsilon 0.9 give an emission term of 22.5. With monthly radiation
        /// 100 this yields 0.12 × (50 − 22.5) × 0.024 = 0.0792 as a source.
        /// </summary>
        internal void DetermineSolarHeatGainsAndLossesViaOpaqueConstructionElementToOutside(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, float[] pI_s, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept, bool pForEnEV07)
        {
            P2ResultsParameterConstructionElement theResParCE = pCE.ResultsParameter;
            P2ResultsTransmissionAndSolar theResCE = pCE.GetResultsForCe(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            P2ResultsTransmissionAndSolar theResCEandFS = pCE.GetResultsForCeAndFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            float fR_se, fAlpha, fepsilon, fQ_s_op, fHeatIncurred;

            // Here fR_se holds the product R_se × U × A_net, the common factor for all twelve
            // months and both peaks.
            fR_se = theResParCE.fR_se * theResParCE.fU * theResParCE.fA_net;
            // For a reference building under the EnEV07 flag, the element's U is replaced by a
            // fixed 0.5.
            if (pForEnEV07 == true && pBuild.IsReferenceBuilding == true)
            {
                fR_se = theResParCE.fR_se * 0.5f * theResParCE.fA_net;
            }
            // Für unverglaste Bauteile
            fAlpha = theResParCE.fAlpha;
            // Incline codes below 3 count as roof areas and get the doubled emission term, 50 ×
            // epsilon instead of 25 × epsilon. For epsilon 0.9 that is 45 instead of 22.5.
            if (pCE.enumIncline < 3)
            {   // Dachflächen
                fepsilon = 50.0f * theResParCE.fepsilon;
            }
            else
            {   // Sonstige Bauteile
                fepsilon = 25.0f * theResParCE.fepsilon;
            }
            // Solarwärme, direkt an Wand absorbiert, Kapazitäts-Berechnung Juli/September!
            if (pZone.ResultsParameterZone.IsCooled == true)
            {
                // Peak sums use the factor 0.001 without hours and take the signed value, so a
                // negative result lowers the July or September source instead of becoming a sink.
                pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_S.fQ_s_op += fR_se * (fAlpha * pI_s_MaxCooling_Jul - fepsilon) * 0.001f;
                pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_S.fQ_s_op += fR_se * (fAlpha * pI_s_MaxCooling_Sept - fepsilon) * 0.001f;
            }

            //Bestimmung der monatsweisen Ergebnisse und Addition
            for (short month = 0; month < 12; month++)
            {
                // 0.024 combines the factor 24 and the 0.001 scaling that the window routines
                // apply as two separate factors.
                fHeatIncurred = fR_se * (fAlpha * pI_s[month] - fepsilon) * 0.024f;
                // A negative value is a loss, and subtracting it adds its size to the sink. For
                // example, radiation 30 with the wall above gives 0.12 × (15 − 22.5) × 0.024 =
                // −0.0216, which raises Q_sink by 0.0216.
                if (fHeatIncurred < 0)
                {// Heat loss
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.Q_sink.Q_S.fQ_s_op -= fHeatIncurred;
                        if (pZone.bHasNonOperatingTimes == true)
                        {
                            pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_we.Q_sink.Q_S.fQ_s_op -= fHeatIncurred;
                        }
                    }
                    if (pZone.ResultsParameterZone.IsCooled == true)
                    {
                        pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.Q_sink.Q_S.fQ_s_op -= fHeatIncurred;
                        if (pZone.bHasNonOperatingTimes == true)
                        {
                            pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we.Q_sink.Q_S.fQ_s_op -= fHeatIncurred;
                        }
                    }
                }
                else
                {   // Heat gain
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_op += fHeatIncurred;
                        if (pZone.bHasNonOperatingTimes == true)
                        {
                            pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_op += fHeatIncurred;
                        }
                    }
                    if (pZone.ResultsParameterZone.IsCooled == true)
                    {
                        pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_op += fHeatIncurred;
                        if (pZone.bHasNonOperatingTimes == true)
                        {
                            pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_op += fHeatIncurred;
                        }
                    }
                }
                // The element records keep the signed value, so a loss lowers the element's total
                // here while the zone balance shows it as a sink.
                theResCE.Q_S.fValues[month] += fHeatIncurred;
                theResCEandFS.Q_S.fValues[month] += fHeatIncurred;
            }
            // Response values for a construction element
            theResCE.Q_S.AddUp();
            // Respone values for a construction element on a zone.
            theResCEandFS.Q_S.AddUp();
        }

        /// <summary>
        /// Gain-only solar input for an opaque element with transparent thermal insulation. It
        /// first refreshes the insulation's seasonal shading factors, which the summer and winter
        /// products below read. It then adds each month's value to the heating and cooling sources
        /// and to the element records.
        /// </summary>
        internal void DetermineSolarHeatGainsViaOpaqueConstructionElementWithTransparentThermalInsulation(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, float[] pI_s, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept, bool pForEnEV07)
        {
            P2ResultsParameterConstructionElement theResParCE = pCE.ResultsParameter;
            P2ResultsTransmissionAndSolar theResCE = pCE.GetResultsForCe(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            P2ResultsTransmissionAndSolar theResCEandFS = pCE.GetResultsForCeAndFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            float fValueOpaque, fSummerHeating, fWinterHeating;

            // Global shading correction factor for transparent thermal insulation.
            DetermineShadingCorrectionFactorForTI(pCE);

            // Undurchsichtige Bauteile mit transparenter Wärmedämmung:
            fValueOpaque = theResParCE.fR_e * theResParCE.fU * pCE.fA * theResParCE.fF_F * theResParCE.fAlpha * 0.001f;
            // The base factor is R_e × U × A × F_F × alpha × 0.001; for a reference building under
            // EnEV07, U is fixed at 0.5. Example: R_e 0.04, U 0.5, A 10, F_F 0.8 and alpha 0.9
            // give 0.000144.
            if (pForEnEV07 == true && pBuild.IsReferenceBuilding == true)
            {
                fValueOpaque = theResParCE.fR_e * 0.5f * pCE.fA * theResParCE.fF_F * theResParCE.fAlpha * 0.001f;
            }
            // Solarwärme, direkt an Wand absorbiert, Kapazitäts-Berechnung Juli/September!
            if (pZone.ResultsParameterZone.IsCooled == true)
            {
                // Peak cooling uses only the base factor times the maximum radiation, without the
                // shading factor, F_w or g_TI that the monthly values apply.
                pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_S.fQ_s_op_TI += fValueOpaque * pI_s_MaxCooling_Jul;
                pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_S.fQ_s_op_TI += fValueOpaque * pI_s_MaxCooling_Sept;
            }
            // The summer and winter products differ only in the seasonal shading factor set by
            // DetermineShadingCorrectionFactorForTI; both include F_w and the factor 24.
            fSummerHeating = fValueOpaque * pCE.TransparentThermalInsulation.F_s_summer.fValue * theResParCE.fF_w * 24;
            fWinterHeating = fValueOpaque * pCE.TransparentThermalInsulation.F_s_winter.fValue * theResParCE.fF_w * 24;

            //Bestimmung der monatsweisen Ergebnisse und Addition
            for (short month = 0; month < 12; month++)
            {
                // Month indices 0–2 and 9–11 use the winter product, and 3–8 the summer product.
                // fValueOpaque is reused for the monthly value; the base factor has already gone
                // into both products.
                if (month < 3 || month > 8) // Winterhalbjahr
                {
                    fValueOpaque = fWinterHeating * pI_s[month] * theResParCE.fg_TI;
                }
                else // Sommerhalbjahr
                {
                    fValueOpaque = fSummerHeating * pI_s[month] * theResParCE.fg_TI;
                }
                // Transparent insulation adds only to sources, never to sinks, so no monthly loss
                // is computed for these elements.
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_op_TI += fValueOpaque;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_op_TI += fValueOpaque;
                    }
                }
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_op_TI += fValueOpaque;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_op_TI += fValueOpaque;
                    }
                }
                // The element record and the element-with-windows record receive the same monthly
                // value.
                theResCE.Q_S.fValues[month] += fValueOpaque;
                theResCEandFS.Q_S.fValues[month] += fValueOpaque;
            }
            // Response values for a construction element
            theResCE.Q_S.AddUp();
            // Respone values for a construction element on a zone.
            theResCEandFS.Q_S.AddUp();
        }

        /// <summary>
        /// Berechnet die monatlichen Gewinne aus Solarstrahlung für Konstruktionstypen mit Fenstern.
        /// </summary>
        /// <param name="pBuild">Das Rechenmodell.</param>
        /// <param name="pZone">Die zu berechnende Zone.</param>
        /// <param name="pCE">Das zu berechnende Bauteil.</param>
        /// <param name="pFS">Das zu berechnende Fenster.</param>
        /// <param name="pI_s">Die monatliche Strahlung.</param>
        /// <param name="pI_s_MaxCooling_Jul">Die maximale Strahlung im Juli</param>
        /// <param name="pI_s_MaxCooling_Sept">Die maximale Strahlung im September</param>
        protected internal virtual void DetermineSolarHeatGainsViaFenestrationSystemsToOutside_HeatedZone(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, float[] pI_s, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept)
        {
            P2ResultsParameterFenestrationSystem theResParFS = pFS.ResultsParameter;
            P2ResultsTransmissionAndSolar theResFS = pFS.GetResultsForFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            P2ResultsTransmissionAndSolar theResCEandFS = pCE.GetResultsForCeAndFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            float fValueOpaque, fSummerHeating, fSummerCooling, fWinterHeating, fWinterCooling;
            float fCooling;

            // Must run before any g_eff value below is read, because it overwrites F_s, fg_tot and
            // fValue in these result parameters for this window.
            DetermineEffectiveTransmission(pBuild, pZone, pFS, theResParFS);

            // Solarwärme, direkt an Wand absorbiert, Kapazitäts-Berechnung Juli/September!
            fValueOpaque = pFS.fA * theResParFS.fF_F * 0.001f;// Fläche * FRahmen / 1000
            // The factor above is A × F_F × 0.001, using the result parameter's frame fraction.
            // For A 2 and F_F 0.7 it is 0.0014.
            if (pZone.ResultsParameterZone.IsCooled == true)
            {
                float fRadiation, fMinRadiation;
                // Without solar protection the glazing g is used; with any protection type the
                // cooling g_tot is used, so protection can lower the peak.
                if (pFS.enumTypeSolarProtection == 0)
                { fRadiation = theResParFS.fg * pI_s_MaxCooling_Jul; }
                else
                { fRadiation = theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Jul; }
                // The July peak never uses less than g × 139. For example, g 0.6 and protection
                // g_tot 0.15 with maximum radiation 200 give 30, which is raised to 83.4 and then
                // multiplied by A × F_F × 0.001 × F_V.
                fMinRadiation = theResParFS.fg * 139.0f;
                if (fRadiation < fMinRadiation)
                {
                    pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_S.fQ_s_tr += fValueOpaque * theResParFS.fF_V * fMinRadiation;
                }
                else
                {
                    pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_S.fQ_s_tr += fValueOpaque * theResParFS.fF_V * fRadiation;
                }

                if (pFS.enumTypeSolarProtection == 0)
                { fRadiation = theResParFS.fg * pI_s_MaxCooling_Sept; }
                else
                { fRadiation = theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Sept; }
                // September uses the same rule with a floor of g × 108.
                fMinRadiation = theResParFS.fg * 108.0f;
                if (fRadiation < fMinRadiation)
                {
                    pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_S.fQ_s_tr += fValueOpaque * theResParFS.fF_V * fMinRadiation;
                }
                else
                {
                    pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_S.fQ_s_tr += fValueOpaque * theResParFS.fF_V * fRadiation;
                }
            }
            // Each monthly factor includes 24 and the effective g of one season-and-mode pair.
            // With 0.0014 and g_eff 0.5 the factor is 0.0168, so radiation 50 gives 0.84.
            fSummerHeating = fValueOpaque * theResParFS.g_eff_summer_heating.fValue * 24;
            fSummerCooling = fValueOpaque * theResParFS.g_eff_summer_cooling.fValue * 24;
            fWinterHeating = fValueOpaque * theResParFS.g_eff_winter_heating.fValue * 24;
            fWinterCooling = fValueOpaque * theResParFS.g_eff_winter_cooling.fValue * 24;

            //Bestimmung der monatsweisen Ergebnisse und Addition
            for (short month = 0; month < 12; month++)
            {
                // Indices 0–2 and 9–11 take the winter factors and 3–8 the summer factors. Heating
                // and cooling get separate amounts because their g_eff objects are filled
                // separately.
                if (month < 3 || month > 8) // Winterhalbjahr
                {
                    fValueOpaque = fWinterHeating * pI_s[month];
                    fCooling = fWinterCooling * pI_s[month];
                }
                else // Sommerhalbjahr
                {
                    fValueOpaque = fSummerHeating * pI_s[month];
                    fCooling = fSummerCooling * pI_s[month];
                }
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_tr += fValueOpaque;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_tr += fValueOpaque;
                    }
                }
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_tr += fCooling;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_tr += fCooling;
                    }
                }
                // The window and element records receive only the heating-mode amount, also for
                // zones that are only cooled.
                theResFS.Q_S.fValues[month] += fValueOpaque;
                theResCEandFS.Q_S.fValues[month] += fValueOpaque;
            }
            // Response values for a construction element
            theResFS.Q_S.AddUp();
            // Respone values for a construction element on a zone.
            theResCEandFS.Q_S.AddUp();
        }

        /// <summary>
        /// Calculate solar heat gains for a heated zone to a glazed buffer.
        /// </summary>
        /// <param name="pBuild">The build.</param>
        /// <param name="pZone">The zone.</param>
        /// <param name="pCE">The ce.</param>
        /// <param name="pFS">The FS.</param>
        /// <param name="pI_s">The i_s.</param>
        /// <param name="pI_s_MaxCooling_Jul">The i_s_max cooling jul.</param>
        /// <param name="pI_s_MaxCooling_Sept">The i_s_max cooling sept.</param>
        internal void DetermineSolarHeatGainsViaFenestrationSystemsToGlazedBuffer_HeatedZone(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, float[] pI_s, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept, bool IsGlazedBuffer, P0Zone pZoneAdj)
        {
            // The window sits between a conditioned zone and an unconditioned neighbour, and
            // radiation first passes the neighbour's outer glazing. So the factor multiplies area,
            // frame, fF_F_ue and tau_ue. The amounts go to this zone's sources and, divided by 24,
            // to the neighbour's temperature sums.
            P2ResultsParameterFenestrationSystem theResParFS = pFS.ResultsParameter;
            P2ResultsTransmissionAndSolar theResFS = pFS.GetResultsForFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            P2ResultsTransmissionAndSolar theResCEandFS = pCE.GetResultsForCeAndFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            float fValueOpaque, fSummerHeating, fSummerCooling, fWinterHeating, fWinterCooling;
            // 0.7 is the frame fraction used when the window has none entered.
            float fF_F_ue = pFS.fF_F_ue, WindowFrame = 0.7f;

            DetermineEffectiveTransmission(pBuild, pZone, pFS, theResParFS);

            // Prescribed value taking from DIN V 18599-2:2018 in case there are no entries.
            if (fF_F_ue < 0.01f)
            {
                // fF_F_ue below 0.01 counts as not entered: it becomes 0.9 for a glazed buffer and
                // 0.95 otherwise.
                if (IsGlazedBuffer)
                { fF_F_ue = 0.9f; }
                else
                { fF_F_ue = 0.95f; }
            }
            // The frame fraction here comes from pFS.Window.fF_F, not from the result-parameter
            // fF_F used for windows to outside. Values up to 0.0001 keep 0.7.
            if (pFS.Window.fF_F > 0.0001f)
            { WindowFrame = pFS.Window.fF_F; }

            // A tau_ue below 0.01 only raises warning P2_Calculator_Warning_0011. The calculation
            // continues with that value, so these gains come out at or near zero.
            if (pFS.ftau_ue < 0.01f)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pCE.strObjectID, pCE.strName, (short)(ChangeType.RadiationGains), "P2_Calculator_Warning_0011", "tau_ue");
                }
            }

            // Solarwärme, durch unkonditionierten Raumanteil absorbiert. 
            fValueOpaque = pFS.fA * WindowFrame * fF_F_ue * pFS.ftau_ue * 0.001f;// Fläche * FRahmen * FRaum * TauVerglasung, umgerechnet in m² (/1000)

            // Capacity-Berechnung Juli/September!
            if (pZone.ResultsParameterZone.IsCooled == true)
            {
                // Peak gains use the cooling g_tot whatever the protection type and have no lower
                // bound, unlike windows to outside. Example factor: A 3 × frame 0.7 × fF_F_ue 0.9
                // × tau_ue 0.8 × 0.001 = 0.001512.
                float fQdot = fValueOpaque * theResParFS.fF_V * theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Jul;
                pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_S.fQ_s_tr += fQdot;
                // The same peak amount is added to the neighbour's July cooling temperature sum
                // when that zone takes part in the uncooled-zone calculation; the September value
                // follows the same rule.
                if (pZoneAdj.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                {
                    pZoneAdj.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.fSum_Q_s_tr_t += fQdot;
                }
                fQdot = fValueOpaque * theResParFS.fF_V * theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Sept;
                pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_S.fQ_s_tr += fQdot;
                if (pZoneAdj.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                {
                    pZoneAdj.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.fSum_Q_s_tr_t += fQdot;
                }
            }

            // The same 24-hour factors as for windows to outside, applied to the reduced
            // transmission factor.
            fSummerHeating = fValueOpaque * theResParFS.g_eff_summer_heating.fValue * 24;
            fSummerCooling = fValueOpaque * theResParFS.g_eff_summer_cooling.fValue * 24;
            fWinterHeating = fValueOpaque * theResParFS.g_eff_winter_heating.fValue * 24;
            fWinterCooling = fValueOpaque * theResParFS.g_eff_winter_cooling.fValue * 24;

            //Bestimmung der monatsweisen Ergebnisse und Addition
            for (short month = 0; month < 12; month++)
            {
                float fQs, fQc;
                if (month < 3 || month > 8) // Winterhalbjahr
                {
                    fQs = fWinterHeating * pI_s[month];
                    fQc = fWinterCooling * pI_s[month];
                }
                else // Sommerhalbjahr
                {
                    fQs = fSummerHeating * pI_s[month];
                    fQc = fSummerCooling * pI_s[month];
                }
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_tr += fQs;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_tr += fQs;
                    }
                    // The neighbour's heating temperature sum gets fQs / 24 only when the
                    // neighbour is not heated. A monthly 0.84, for example, adds 0.035.
                    if (pZoneAdj != null && pZoneAdj.ResultsParameterZone.IsHeated == false)
                    {
                        pZoneAdj.P2Results.Theta_u_h.theta_u_h[month].Phi_U.fSum_Q_s_tr_t += (fQs / 24.0f);
                    }
                }
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_tr += fQc;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_tr += fQc;
                    }
                    // The cooling share goes to the neighbour only if it is uncooled and
                    // considered in the uncooled-zone calculation.
                    if (pZoneAdj != null && pZoneAdj.ResultsParameterZone.IsCooled == false && pZoneAdj.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                    {
                        pZoneAdj.P2Results.Theta_u_c.theta_u_c[month].Phi_U.fSum_Q_s_tr_t += (fQc / 24.0f);
                    }
                }
                // The records keep only the heating-mode amount.
                theResFS.Q_S.fValues[month] += fQs;
                theResCEandFS.Q_S.fValues[month] += fQs;
            }
            // Response values for a construction element
            theResFS.Q_S.AddUp();
            // Respone values for a construction element on a zone.
            theResCEandFS.Q_S.AddUp();
        }

        /// <summary>
        /// Calculate solar heat gains for a heated zone to a glazed buffer.
        /// </summary>
        /// <param name="pBuild">The build.</param>
        /// <param name="pZone">The zone.</param>
        /// <param name="pCE">The ce.</param>
        /// <param name="pFS">The FS.</param>
        /// <param name="pI_s">The i_s.</param>
        /// <param name="pI_s_MaxCooling_Jul">The i_s_max cooling jul.</param>
        /// <param name="pI_s_MaxCooling_Sept">The i_s_max cooling sept.</param>
        internal void DetermineSolarHeatGainsViaFenestrationSystemsToGlazedBuffer_HeatedZone_CalcultedWithFX(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, float[] pI_s, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept)
        {
            // Same calculation as the glazed-buffer routine, but for an element computed with FX.
            // fF_F_ue defaults to 0.9 in every case, and no neighbour zone receives any share,
            // since none is passed in.
            P2ResultsParameterFenestrationSystem theResParFS = pFS.ResultsParameter;
            P2ResultsTransmissionAndSolar theResFS = pFS.GetResultsForFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            P2ResultsTransmissionAndSolar theResCEandFS = pCE.GetResultsForCeAndFs(pZone.strObjectID); // Bestimmung der Ergebniswerte aus der Baukörpergeometrie
            float fValueOpaque, fSummerHeating, fSummerCooling, fWinterHeating, fWinterCooling;
            float fF_F_ue = pFS.fF_F_ue, WindowFrame = 0.7f;

            // Must run before the g_eff values read below.
            DetermineEffectiveTransmission(pBuild, pZone, pFS, theResParFS);

            // Prescribed value taking from DIN V 18599-2:2018 in case there are no entries.
            if (fF_F_ue < 0.01f) { fF_F_ue = 0.9f; }
            // Frame fraction from the window record, defaulting to 0.7 as in the glazed-buffer
            // routine.
            if (pFS.Window.fF_F > 0.0001f)
            { WindowFrame = pFS.Window.fF_F; }

            // A missing tau_ue raises the same warning and leaves the gains at or near zero.
            if (pFS.ftau_ue < 0.01f)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pCE.strObjectID, pCE.strName, (short)(ChangeType.RadiationGains), "P2_Calculator_Warning_0011", "tau_ue");
                }
            }

            // Solarwärme, durch unkonditionierten Raumanteil absorbiert. 
            fValueOpaque = pFS.fA * WindowFrame * fF_F_ue * pFS.ftau_ue * 0.001f;// Fläche * FRahmen * FRaum * TauVerglasung, umgerechnet in m² (/1000)

            // Capacity-Berechnung Juli/September!
            if (pZone.ResultsParameterZone.IsCooled == true)
            {
                // Peaks use the cooling g_tot without a floor and are added only to this zone.
                float fQdot = fValueOpaque * theResParFS.fF_V * theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Jul;
                pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_S.fQ_s_tr += fQdot;

                fQdot = fValueOpaque * theResParFS.fF_V * theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Sept;
                pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_S.fQ_s_tr += fQdot;
            }

            fSummerHeating = fValueOpaque * theResParFS.g_eff_summer_heating.fValue * 24;
            fSummerCooling = fValueOpaque * theResParFS.g_eff_summer_cooling.fValue * 24;
            fWinterHeating = fValueOpaque * theResParFS.g_eff_winter_heating.fValue * 24;
            fWinterCooling = fValueOpaque * theResParFS.g_eff_winter_cooling.fValue * 24;

            //Bestimmung der monatsweisen Ergebnisse und Addition
            for (short month = 0; month < 12; month++)
            {
                float fQs, fQc;
                if (month < 3 || month > 8) // Winterhalbjahr
                {
                    fQs = fWinterHeating * pI_s[month];
                    fQc = fWinterCooling * pI_s[month];
                }
                else // Sommerhalbjahr
                {
                    fQs = fSummerHeating * pI_s[month];
                    fQc = fSummerCooling * pI_s[month];
                }
                // Monthly amounts go only to this zone's balances; the records below again keep
                // the heating-mode amount.
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_tr += fQs;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_tr += fQs;
                    }
                }
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.Q_source.Q_S.fQ_s_tr += fQc;
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we.Q_source.Q_S.fQ_s_tr += fQc;
                    }
                }
                theResFS.Q_S.fValues[month] += fQs;
                theResCEandFS.Q_S.fValues[month] += fQs;
            }
            // Response values for a construction element
            theResFS.Q_S.AddUp();
            // Respone values for a construction element on a zone.
            theResCEandFS.Q_S.AddUp();
        }

        /// <summary>
        /// Berechnet die monatlichen Gewinne aus Solarstrahlung für Konstruktionstypen mit Fenstern.
        /// </summary>
        /// <param name="pBuild">Das Rechenmodell.</param>
        /// <param name="pZone">Die zu berechnende Zone.</param>
        /// <param name="pCE">Das zu berechnende Bauteil.</param>
        /// <param name="pFS">Das zu berechnende Fenster.</param>
        /// <param name="pI_s">Die monatliche Strahlung.</param>
        /// <param name="pI_s_MaxCooling_Jul">Die maximale Strahlung im Juli</param>
        /// <param name="pI_s_MaxCooling_Sept">Die maximale Strahlung im September</param>
        protected internal virtual void DetermineSolarHeatGainsViaFenestrationSystemsToOutside_UnheatedZone(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, float[] pI_s, float pF_v, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept, bool pForEnEV)
        {
            // Window to outside of an unconditioned zone. Instead of balance terms, the amounts
            // become the zone's own solar inputs for its temperature calculation, as power values
            // without the factor 24.
            P2ResultsParameterFenestrationSystem theResParFS = pFS.ResultsParameter;

            DetermineEffectiveTransmission(pBuild, pZone, pFS, theResParFS);

            float fValueOpaque, fSummerHeating, fSummerCooling, fWinterHeating, fWinterCooling;

            float WindowFrame = 0.7f;
            // The frame fraction defaults to 0.7 and is replaced by the window's fF_F when that is
            // above 0.0001.
            if (pFS.Window.fF_F > 0.0001f)
            { WindowFrame = pFS.Window.fF_F; }

            // Solarwärme, direkt an Wand absorbiert, Kapazitäts-Berechnung Juli/September!
            fValueOpaque = pFS.fA * WindowFrame * 0.001f;// Fläche * FRahmen / 1000

            // Cooling temperature sums are optional, so both the peak adds and the monthly cooling
            // adds are guarded by this null test.
            if (pZone.P2Results.Theta_u_c != null)
            {
                // Peaks here use the caller's pF_v with the cooling g_tot. The monthly values
                // below rely on g_eff, which already contains the window's result-parameter fF_V.
                pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.fSum_Phi_S_u += fValueOpaque * pF_v * theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Jul;
                pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.fSum_Phi_S_u += fValueOpaque * pF_v * theResParFS.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Sept;
            }

            // No factor 24 here. For example, factor 0.0014 with g_eff 0.5 and radiation 50 gives
            // 0.035, the same value the glazed-buffer routine adds to a neighbour after dividing
            // by 24.
            fSummerHeating = fValueOpaque * theResParFS.g_eff_summer_heating.fValue;
            fSummerCooling = fValueOpaque * theResParFS.g_eff_summer_cooling.fValue;
            fWinterHeating = fValueOpaque * theResParFS.g_eff_winter_heating.fValue;
            fWinterCooling = fValueOpaque * theResParFS.g_eff_winter_cooling.fValue;

            //Bestimmung der monatsweisen Ergebnisse und Addition
            for (short month = 0; month < 12; month++)
            {
                float fQs, fQc;
                if (month < 3 || month > 8) // Winterhalbjahr
                {
                    fQs = fWinterHeating * pI_s[month];
                    fQc = fWinterCooling * pI_s[month];
                }
                else // Sommerhalbjahr
                {
                    fQs = fSummerHeating * pI_s[month];
                    fQc = fSummerCooling * pI_s[month];
                }
                // Monthly heating and cooling inputs go into the zone's own Phi_U sums; nothing is
                // added to balances or element records.
                pZone.P2Results.Theta_u_h.theta_u_h[month].Phi_U.fSum_Phi_S_u += fQs;
                if (pZone.P2Results.Theta_u_c != null) { pZone.P2Results.Theta_u_c.theta_u_c[month].Phi_U.fSum_Phi_S_u += fQc; }
            }
        }

        /// <summary>
        /// Determines the reduction factors for radiation (Solarstrahlungsreduktion) and effective total energy transmittance of window g_eff
        /// </summary>
        /// <param name="pZone"></param>
        /// <param name="pFS"></param>
        /// <param name="pResFS"></param>
        protected internal virtual void DetermineEffectiveTransmission(DIN18599Building pBuild, P0Zone pZone, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResFS)
        {
            // Fills four transmittance objects: summer and winter for heating (egs, egw) and for
            // cooling (egsc, egwc). It sets the shading factor F_s first, then g_tot, then fValue
            // by protection type. Each lookup returns two values; the first goes to both summer
            // objects and the second to both winter ones. So the heating and cooling objects of a
            // season end up with identical numbers.
            P2EffectiveTotalEnergyTransmittance egs = pResFS.g_eff_summer_heating;
            P2EffectiveTotalEnergyTransmittance egw = pResFS.g_eff_winter_heating;
            P2EffectiveTotalEnergyTransmittance egsc = pResFS.g_eff_summer_cooling;
            P2EffectiveTotalEnergyTransmittance egwc = pResFS.g_eff_winter_cooling;
            float tmpValue1, tmpValue2;

            // == Bestimmung der Reduktionsfaktoren für die Solarstrahlung, F_S
            switch (pFS.enumCalculationShadingByBuildings)
            {
                // No shading: factor 1.0 in all four objects.
                case 0:
                    egs.F_s.fValue = 1.00f;
                    egw.F_s.fValue = 1.00f;
                    egsc.F_s.fValue = 1.00f;
                    egwc.F_s.fValue = 1.00f;
                    break;
                // A fixed 0.9 for all four, the same value case 2 uses when no obstruction is
                // entered.
                case 1:
                    egs.F_s.fValue = 0.90f;
                    egw.F_s.fValue = 0.90f;
                    egsc.F_s.fValue = 0.90f;
                    egwc.F_s.fValue = 0.90f;
                    break;
                case 2: // ==>> Berechnung und Zuweisung FF
                    // Without an obstruction record, case 2 falls back to 0.9.
                    if (pFS.Obstruction == null)
                    {
                        egs.F_s.fValue = 0.90f;
                        egw.F_s.fValue = 0.90f;
                        egsc.F_s.fValue = 0.90f;
                        egwc.F_s.fValue = 0.90f;
                    }
                    else
                    { // Reduktion aus Horizontal aus DIN V 18599-2
                        // The lookups are keyed by an obstruction angle plus the incline and
                        // orientation of the containing element, not of the window itself.
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_h(pFS.Obstruction.fgamma_V_lV, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out tmpValue1, out tmpValue2);
                        egs.F_s.fF_h = tmpValue1;
                        egw.F_s.fF_h = tmpValue2;
                        egsc.F_s.fF_h = tmpValue1;
                        egwc.F_s.fF_h = tmpValue2;
                        // Reduktion aus Vertikal-Unendlich aus DIN V 18599-2
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_0(pFS.Obstruction.fgamma_V_hA, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out tmpValue1, out tmpValue2);
                        egs.F_s.fF_O = tmpValue1;
                        egw.F_s.fF_O = tmpValue2;
                        egsc.F_s.fF_O = tmpValue1;
                        egwc.F_s.fF_O = tmpValue2;
                        // Reduktion aus Vertikal-Endlich aus DIN V 18599-2
                        // #### Achtung: Werte Seiten, können unterschiedlich sein! ####
                        float fgamma_V = pFS.Obstruction.fgamma_V_vA_left;
                        // The larger of the left and right angles is used; 20 and 35, for example,
                        // give 35.
                        if (fgamma_V < pFS.Obstruction.fgamma_V_vA_right) { fgamma_V = pFS.Obstruction.fgamma_V_vA_right; }
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_f(fgamma_V, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out tmpValue1, out tmpValue2);
                        egs.F_s.fF_f = tmpValue1;
                        egw.F_s.fF_f = tmpValue2;
                        egsc.F_s.fF_f = tmpValue1;
                        egwc.F_s.fF_f = tmpValue2;
                        // F_S (Fs gerundet (Winter & Sommer):  = (FF + FH + F0) / 3 aus DIN V 18599-10
                        if (pFS.ContainedIn.bIsLargeComponent == true)
                        {
                            // Large components average the three factors; 0.9, 0.8 and 0.95 give
                            // 0.883. All other components take the smallest, 0.8.
                            egs.F_s.fValue = (egs.F_s.fF_f + egs.F_s.fF_h + egs.F_s.fF_O) / 3.0f;
                            egw.F_s.fValue = (egw.F_s.fF_f + egw.F_s.fF_h + egw.F_s.fF_O) / 3.0f;
                            egsc.F_s.fValue = (egsc.F_s.fF_f + egsc.F_s.fF_h + egsc.F_s.fF_O) / 3.0f;
                            egwc.F_s.fValue = (egwc.F_s.fF_f + egwc.F_s.fF_h + egwc.F_s.fF_O) / 3.0f;
                        }
                        else
                        {   // Minimum der Einzelfaktoren
                            egs.F_s.fValue = Utilities.GetMin3Vals(egs.F_s.fF_f, egs.F_s.fF_h, egs.F_s.fF_O);
                            egw.F_s.fValue = Utilities.GetMin3Vals(egw.F_s.fF_f, egw.F_s.fF_h, egw.F_s.fF_O);
                            egsc.F_s.fValue = Utilities.GetMin3Vals(egsc.F_s.fF_f, egsc.F_s.fF_h, egsc.F_s.fF_O);
                            egwc.F_s.fValue = Utilities.GetMin3Vals(egwc.F_s.fF_f, egwc.F_s.fF_h, egwc.F_s.fF_O);
                        }
                    }
                    // Any other enum value sets no F_s at all, so the F_s values already stored in
                    // these objects stay in use.
                    break;
            }

            // g_tot normally comes from the window. A reference building with solar protection
            // uses fg_tot_Reference instead when that is above 0.001.
            float fg_tot_in_operation_time = pFS.fg_tot;
            if (pBuild.IsReferenceBuilding && pFS.enumTypeSolarProtection != 0 && pFS.fg_tot_Reference > 0.001f)
            { fg_tot_in_operation_time = pFS.fg_tot_Reference; }

            // g-Wert beim direkten Energiedurchlass in die konditionierte Zone
            egs.fg_tot = fg_tot_in_operation_time;
            egw.fg_tot = fg_tot_in_operation_time;
            egsc.fg_tot = fg_tot_in_operation_time;
            egwc.fg_tot = fg_tot_in_operation_time;

            // fValue is set by protection type; any other type leaves fValue unchanged.
            switch (pFS.enumTypeSolarProtection)
            {
                case 0: // Berechnung mit dem g-Wert der Verglasung
                    {   // DIN V 18599-2:2018-09 Formular 21
                        // No protection: F_s × F_w × F_V × g of the glazing, for example 0.9 × 0.9
                        // × 0.9 × 0.6 = 0.4374.
                        egw.fValue = egw.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                        egs.fValue = egs.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                        egwc.fValue = egwc.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                        egsc.fValue = egsc.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                        break;
                    }
                case 1: // Berechnung mit variablem g-Wert
                    {   // DIN V 18599-2:2018-09 Formular 21
                        // Variable g: the same product with g_tot in place of g.
                        egw.fValue = egw.F_s.fValue * pFS.fF_w * pResFS.fF_V * egw.fg_tot;
                        egs.fValue = egs.F_s.fValue * pFS.fF_w * pResFS.fF_V * egs.fg_tot;
                        egwc.fValue = egwc.F_s.fValue * pFS.fF_w * pResFS.fF_V * egwc.fg_tot;
                        egsc.fValue = egsc.F_s.fValue * pFS.fF_w * pResFS.fF_V * egsc.fg_tot;
                        break;
                    }
                case 2: // Berechnung mit Raffstore mit g-Wert
                    {   // DIN V 18599-2:2018-09 Formular 22
                        float fA, fA_c
                        ;
                        // Get_fa returns one fraction per season; the first goes to the summer
                        // objects and the second to the winter ones.
                        theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fA, out fA_c);
                        egs.fa = fA;
                        egw.fa = fA_c;
                        egsc.fa = fA;
                        egwc.fa = fA_c;

                        // Blends g_tot and g by that fraction, caps the result at F_s × g, then
                        // multiplies by F_w and F_V. Example: fraction 0.6, g_tot 0.1 and g 0.6
                        // give 0.30; the cap 0.9 × 0.6 = 0.54 is larger, so the result is 0.30 ×
                        // 0.9 × 0.9 = 0.243.
                        egw.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(egw.fa * egw.fg_tot + (1.0f - egw.fa) * pResFS.fg, egw.F_s.fValue * pResFS.fg);
                        egs.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(egs.fa * egs.fg_tot + (1.0f - egs.fa) * pResFS.fg, egs.F_s.fValue * pResFS.fg);
                        egwc.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(egwc.fa * egwc.fg_tot + (1.0f - egwc.fa) * pResFS.fg, egwc.F_s.fValue * pResFS.fg);
                        egsc.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(egsc.fa * egsc.fg_tot + (1.0f - egsc.fa) * pResFS.fg, egsc.F_s.fValue * pResFS.fg);
                        break;
                    }
            }
        }

        /// <summary>
        /// Determines the shadow correction factor for transparent thermal insulation.
        /// </summary>
        /// <param name="pCE">Constuction element.</param>
        protected internal virtual void DetermineShadingCorrectionFactorForTI(P0ConstructionElement pCE)
        {
            // New objects are built on every call and replace the insulation's stored factors, so
            // no value from an earlier call survives. For an enum value outside 0 to 2 they are
            // stored without fValue being set.
            P2ReductionFactorsForRadiation theRed = new P2ReductionFactorsForRadiation();
            P2ReductionFactorsForRadiation theRedSummerHalfYear = new P2ReductionFactorsForRadiation();

            switch (pCE.TransparentThermalInsulation.enumCalculationShadingByBuildings)
            {
                // No shading: factor 1.0 for both seasons.
                case 0:
                    theRed.fValue = 1.0f;
                    theRedSummerHalfYear.fValue = 1.0f;
                    break;
                // A fixed 0.9, the same value case 2 uses without an obstruction record.
                case 1:
                    theRed.fValue = 0.90f;
                    theRedSummerHalfYear.fValue = 0.90f;
                    break;
                case 2:
                    if (pCE.TransparentThermalInsulation.Obstruction == null)
                    {
                        theRed.fValue = 0.90f;
                        theRedSummerHalfYear.fValue = 0.90f;
                    }
                    else
                    { // Reduktion aus Horizontal aus DIN V 18599-2
                        float tmpValue1, tmpValue2;
                        // The same lookups as for windows, but with the element's own incline and
                        // orientation.
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_h(pCE.TransparentThermalInsulation.Obstruction.fgamma_V_lV, pCE.enumIncline, pCE.enumOrientation, out tmpValue1, out tmpValue2);
                        theRed.fF_h = tmpValue1;
                        theRedSummerHalfYear.fF_h = tmpValue2;
                        // Reduktion aus Vertikal-Unendlich aus DIN V 18599-2
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_0(pCE.TransparentThermalInsulation.Obstruction.fgamma_V_hA, pCE.enumIncline, pCE.enumOrientation, out tmpValue1, out tmpValue2);
                        theRed.fF_O = tmpValue1;
                        theRedSummerHalfYear.fF_O = tmpValue2;
                        // Reduktion aus Vertikal-Endlich aus DIN V 18599-2
                        // #### Achtung: Werte Seiten, können unterschiedlich sein! ####
                        float fgamma_V = pCE.TransparentThermalInsulation.Obstruction.fgamma_V_vA_left;
                        // The larger of the left and right angles is used.
                        if (fgamma_V < pCE.TransparentThermalInsulation.Obstruction.fgamma_V_vA_right) { fgamma_V = pCE.TransparentThermalInsulation.Obstruction.fgamma_V_vA_right; }
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_f(fgamma_V, pCE.enumIncline, pCE.enumOrientation, out tmpValue1, out tmpValue2);
                        theRed.fF_f = tmpValue1;
                        theRedSummerHalfYear.fF_f = tmpValue2;
                        // F_S (Fs gerundet (Winter & Sommer):  = (FF + FH + F0) / 3 aus DIN V 18599-10
                        if (pCE.TransparentThermalInsulation.bIsLargeComponent == true)
                        {
                            // Large components average the three factors; all others take the
                            // smallest of them.
                            theRed.fValue = (theRed.fF_f + theRed.fF_h + theRed.fF_O) / 3.0f;
                            theRedSummerHalfYear.fValue = (theRedSummerHalfYear.fF_f + theRedSummerHalfYear.fF_h + theRedSummerHalfYear.fF_O) / 3.0f;
                        }
                        else
                        {   // Minimum der Einzelfaktoren
                            theRed.fValue = Utilities.GetMin3Vals(theRed.fF_f, theRed.fF_h, theRed.fF_O);
                            theRedSummerHalfYear.fValue = Utilities.GetMin3Vals(theRedSummerHalfYear.fF_f, theRedSummerHalfYear.fF_h, theRedSummerHalfYear.fF_O);
                        }
                    }
                    break;
            }
            // F_s_summer receives the object filled from each lookup's first value, and F_s_winter
            // the one filled from the second. The insulation routine reads both right after this
            // call.
            pCE.TransparentThermalInsulation.F_s_summer = theRed;
            pCE.TransparentThermalInsulation.F_s_winter = theRedSummerHalfYear;
        }
    }
}
