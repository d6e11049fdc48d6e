/*
 * Computes, for one zone, the monthly transmission heat sinks and sources of a heating case and of
 * a cooling case, plus the zone's summed transmission coefficients H_T_h and H_T_c. The entry
 * points loop over the zone's construction elements. Each element goes to one per-element routine,
 * picked by its adjacency (zone, outside air, unconditioned zone, ground) and by its FX flag. That
 * routine adds every month's flow to the zone's sink or source bucket in pQ_b_a and writes the
 * element's and its fenestration systems' result rows. A first iteration fills every part. Later
 * iterations clear and recompute only the unconditioned-zone part. Reference buildings under the
 * EnEV07 flag use one zone-wide coefficient instead of the element loop.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// this class only encapsulates functions
    /// for the calculators that calculate the conductive heat transfer,
    /// which is ones for the heating and for the cooling phase.
    /// </summary>
    class P2CalculatorTransmission
    {
        /// <summary>
        /// <para Typ="Dependency">An AdditionalInterfaces object is referenced</para>
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// No other state is set up here. Every calculation method below reads its inputs from the
        /// building, zone, annual-energy and element objects passed to it, not from fields.
        /// </summary>
        internal P2CalculatorTransmission(AdditionalInterfaces pAdditionalInterfaces)
        {
            //a reference is only referenced and not NEW defined. So a client can use the
            //instance or the method without having to create a P2Calculator by itself...
            this.theAdditionalInterfaces = pAdditionalInterfaces;
        }

        #region CalculateSpecificHeatTransferCoefficients for TRANSMISSION - INDEPENT FOR HC OR CC
        /// <summary>
        /// Builds H_T_h and H_T_c for the zone. Each element's heating and cooling parts are added
        /// into the field for its adjacency (fH_T_iz, fH_T_D, fH_T_iu or fH_T_s), then AddUp is
        /// called on both coefficients. The sums use +=, so they build on whatever the fields hold
        /// on entry. fH_T_WB, which the thermal-bridge routines read later, is not written here.
        /// The reference-building paths of the sink/source routines read H_T_h.fValue and
        /// H_T_c.fValue.
        /// </summary>
        protected internal virtual void CalculateSpecificHeatTransferCoefficientsForTransmission(DIN18599Building pBuild, P0Zone pZone, bool pForEnev, bool pForEnEV09)
        {
            // Shortcut for a zone in a reference building under the EnEV flag without the EnEV09
            // flag, as long as the zone is heated, cooled or both. The per-element sums are
            // skipped entirely. A zone that is neither heated nor cooled falls through to the
            // element loop below, as does any zone under EnEV09.
            if ((pForEnev) && (!pForEnEV09) && (pBuild.IsReferenceBuilding) && (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled))
            {//then it's a zone in the reference building that should be heated or cooled. but they are set in the baselevel already
                // The coefficient is fH_T_ref times the zone area A. For example, fH_T_ref 0.5 and
                // A 200 give fValue 100. Heated and cooled are tested separately, so a zone that
                // is both gets the same value in both coefficients.
                if (pZone.ResultsParameterZone.IsHeated)
                    pZone.P2Results.H_T_h.fValue = pZone.ResultsEnEV07.fH_T_ref * pZone.ResultsEnEV07.A.fValue;
                // Only fValue of the cooling coefficient is assigned. Its per-adjacency fields
                // keep what they held.
                if (pZone.ResultsParameterZone.IsCooled)
                    pZone.P2Results.H_T_c.fValue = pZone.ResultsEnEV07.fH_T_ref * pZone.ResultsEnEV07.A.fValue;
                // Returning here also skips the two AddUp calls at the end of the method, so the
                // assigned fValue entries are left as set.
                return;
            }

            // Declared outside the loop and reassigned for each element; only the transmission
            // part is read below.
            P2ResultsParameterConstructionElement lCEResults = null;
            P2ResultsTransmissionAndSolar lCE_FS_TransmissionPart = null;
            // Results are fetched by this zone's ID. The same element therefore yields this zone's
            // side of its heating and cooling data, and an element bordering two zones contributes
            // to each of them separately.
            foreach (P0ConstructionElement lCE in pZone.ConstructionElements.Values)
            {
                // Assigned for each element, but the sums below use only the combined
                // element-and-fenestration result.
                lCEResults = lCE.ResultsParameter;                

                #region THE HEATING CASE
                //just where to add the values 
                lCE_FS_TransmissionPart = lCE.GetResultsForCeAndFs(pZone.strObjectID);
                // The combined element-and-fenestration result carries one adjacency for heating
                // and one for cooling. They can differ, so each case has its own switch and an
                // element may land in different fields for heating and cooling.
                switch(lCE_FS_TransmissionPart.enAdjacentToCaseHeating)
                {
                    // Only the field matching the element's heating adjacency grows. Adjacency
                    // values not listed in this switch, such as Internal, add nothing to H_T_h.
                    case P2Enums.AdjacentTo.ZoneZone:
                        pZone.P2Results.H_T_h.fH_T_iz += lCE_FS_TransmissionPart.Heating.fH_T_iz;
                        break;
                    case P2Enums.AdjacentTo.ZoneOutside:
                        // Outside-air adjacency adds the element's heating fH_T_D share to the
                        // zone's fH_T_D.
                        pZone.P2Results.H_T_h.fH_T_D += lCE_FS_TransmissionPart.Heating.fH_T_D;
                        break;
                    case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        // Unconditioned-zone adjacency adds to fH_T_iu, kept apart from
                        // zone-to-zone fH_T_iz so the two can be told apart later.
                        pZone.P2Results.H_T_h.fH_T_iu += lCE_FS_TransmissionPart.Heating.fH_T_iu;
                        break;
                    case P2Enums.AdjacentTo.ZoneGround:
                        // Ground adjacency adds to fH_T_s.
                        pZone.P2Results.H_T_h.fH_T_s += lCE_FS_TransmissionPart.Heating.fH_T_s;
                        break;
                }
                #endregion
                #region THE COOLING CASE
                // Mirrors the heating switch but reads enAdjacentToCaseCooling and the Cooling
                // part, adding into H_T_c. Unlisted adjacencies again add nothing.
                switch (lCE_FS_TransmissionPart.enAdjacentToCaseCooling)
                {
                    case P2Enums.AdjacentTo.ZoneZone:
                        pZone.P2Results.H_T_c.fH_T_iz += lCE_FS_TransmissionPart.Cooling.fH_T_iz;
                        break;
                    case P2Enums.AdjacentTo.ZoneOutside:
                        // Outside-air share for cooling, taken from the Cooling part of the same
                        // combined result.
                        pZone.P2Results.H_T_c.fH_T_D += lCE_FS_TransmissionPart.Cooling.fH_T_D;
                        break;
                    case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        pZone.P2Results.H_T_c.fH_T_iu += lCE_FS_TransmissionPart.Cooling.fH_T_iu;
                        break;
                    case P2Enums.AdjacentTo.ZoneGround:
                        // Ground share for cooling.
                        pZone.P2Results.H_T_c.fH_T_s += lCE_FS_TransmissionPart.Cooling.fH_T_s;
                        break;
                }
                #endregion
            }
            // AddUp runs only once, after every element has been added to the four per-adjacency
            // fields of both coefficients.
            pZone.P2Results.H_T_h.AddUp();
            pZone.P2Results.H_T_c.AddUp();
        }
        #endregion

        #region calculate Sinks And Sources Transmission for all construction elements AND thermal bridges
        /// <summary>
        /// Fills the heating-case transmission buckets of pQ_b_a for all twelve months of one zone.
        /// The order is fixed: the per-element routines add their shares into fQ_T_e, fQ_T_z,
        /// fQ_T_u and fQ_T_s, then the thermal-bridge share goes into fQ_T_WB, then AddUp runs for
        /// each month. The element and bridge routines add with += and -=, so the buckets must
        /// start cleared for the result to reflect this call alone.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionForFirstIterationCaseHeating(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, bool pIsForEnEV, bool pIsForEnEv07, bool pForEnEV09)
        {
            // A reference building with the EnEV07 flag takes no per-element path. The whole zone
            // uses H_T_h.fValue times the inside-to-outside difference, written straight into the
            // sink or source fValue.
            if ((pIsForEnEv07) && (pBuild.IsReferenceBuilding))
            {
                float lCeH_T_h = pZone.P2Results.H_T_h.fValue;
                float lTemperatureDiff;
                P2ResultsSinksAndSources lSinkOrSource;
                // Example: H_T_h.fValue 100, ftheta_i 20, outside 5 give 100*15*0.024 = 36 as the
                // sink fValue. With outside 25 the difference is -5, and the source fValue becomes
                // 100*(-5)*(-0.024) = 12, a positive number.
                for (short i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lTemperatureDiff = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                    // Only one of sink or source is assigned in a month; the other keeps its
                    // earlier value. A difference of exactly zero takes the source branch and
                    // writes 0.
                    if (lTemperatureDiff > 0)
                        lSinkOrSource.Q_sink.Q_T.fValue = lCeH_T_h * lTemperatureDiff * 0.024f;
                    else
                        lSinkOrSource.Q_source.Q_T.fValue = lCeH_T_h * lTemperatureDiff * -0.024f;
                    // The non-operating (we) branch runs only in months with d_we[i] > 0. It uses
                    // that branch's own inside temperature ftheta_i against the same outside
                    // temperature.
                    if (pZone.ResultsParameterZone.d_we[i] > 0)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lTemperatureDiff = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                        if (lTemperatureDiff > 0)
                            lSinkOrSource.Q_sink.Q_T.fValue = lCeH_T_h * lTemperatureDiff * 0.024f;
                        else
                            lSinkOrSource.Q_source.Q_T.fValue = lCeH_T_h * lTemperatureDiff * -0.024f;
                    }
                }
                // Returning skips the element loop, the thermal bridges and the AddUp loop at the
                // end of this method.
                return;
            }

            // If the zone has no element collection, both the element routines and the thermal
            // bridges are skipped, but the AddUp loop below still runs for every month.
            if (pZone.ConstructionElements != null)
            {
                foreach (P0ConstructionElement lCE in pZone.ConstructionElements.Values)
                {
                    // Each element is routed by its heating adjacency and its heating FX flag.
                    // pForEnEV09 is passed on and used only by the non-FX ground routine.
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration(pBuild, pZone, pQ_b_a, lCE, pForEnEV09);
                }
                // Thermal bridges are added once per zone, after all elements, from the zone
                // coefficient H_T_h.fH_T_WB rather than from any element.
                CalculateSinksAndSourcesTransmissionThermalBridgesForCaseHeating(pBuild, pZone, pQ_b_a);
            }

            // Index 0 to 11 matches the twelve entries of Q_b_mth, the outside temperatures and
            // d_we.
            for (short i = 0; i < 12; i++)
            {//for nutz must be done on own branch 
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.AddUp();
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_T.AddUp();

                // The we totals are formed only for months whose d_we[i] is positive, the same
                // test the reference shortcut uses.
                if (pZone.ResultsParameterZone.d_we[i] > 0)
                {//for we only if second function is based on it.
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_sink.Q_T.AddUp();
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_source.Q_T.AddUp();
                }
            }
        }

        /// <summary>
        /// Later-iteration pass for heating. Only the unconditioned-zone part fQ_T_u is rebuilt, so
        /// each pass reflects the neighbour temperatures held at the time of the call. fQ_T_e,
        /// fQ_T_z, fQ_T_s and fQ_T_WB from the first iteration stay as they are. That is why the
        /// per-element routine called below skips every adjacency other than unconditioned zone,
        /// and why the thermal bridges are not redone.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionForSecondAndMoreIterationCaseHeating(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, bool pIsForEnEV, bool pIsForEnEv07)
        {
            // An EnEV07 reference building took the single-coefficient shortcut in the first
            // iteration and has no per-element part to redo.
            if ((pIsForEnEv07) && (pBuild.IsReferenceBuilding))
                return;

            // fQ_T_u has to be zeroed before the element loop. The element routines add with +=
            // and -=, so without this each pass would stack on the previous one. Both branches are
            // zeroed in every month, whatever d_we holds.
            for (short i = 0; i < 12; i++)
            {//reset temperature dependant coefficient
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_T.fQ_T_u = 0;
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.fQ_T_u = 0;
                pQ_b_a.Q_b_mth[i].Q_b_we.Q_source.Q_T.fQ_T_u = 0;
                pQ_b_a.Q_b_mth[i].Q_b_we.Q_sink.Q_T.fQ_T_u = 0;
            }
           
            if (pZone.ConstructionElements != null)
            {
                foreach (P0ConstructionElement lCE in pZone.ConstructionElements.Values)
                {
                    // Elements of other adjacencies return from this call without touching any
                    // bucket.
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingSecondOrMoreIteration(pBuild,pZone, pQ_b_a, lCE);
                }
            }            

            // AddUp runs again so the monthly totals include the fresh fQ_T_u values alongside the
            // kept first-iteration parts.
            for (short i = 0; i < 12; i++)
            {
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.AddUp();
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_T.AddUp();

                if (pZone.ResultsParameterZone.d_we[i] > 0)
                {
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_sink.Q_T.AddUp();
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_source.Q_T.AddUp();
                }
            }
        }

        /// <summary>
        /// this function does not only calculate the heat flow with water contents but also
        /// those without water contents! so if only the ones with water contents are needed,
        /// one would have to call this function and then the CalculateSinksAndSourcesTransmissionForSecondAndMoreIterationCaseHeating
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        /// <param name="pForEnEV09"></param>
        private void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pForEnEV09)
        {
            #region 0.5) general ifs and cases that shall be ignored generally
            // The combined element-and-fenestration result supplies both the heating adjacency and
            // the heating FX flag that select the routine for this element.
            P2ResultsTransmissionAndSolar lTransmisssion = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            // An Internal element stops here, reaches no routine and adds nothing to any bucket or
            // result row.
            if (lTransmisssion.enAdjacentToCaseHeating == P2Enums.AdjacentTo.Internal)
                return;// no transmisson heat exchange for inner walls
            #endregion
            
            // With the FX flag set, the _FX_ routines are used. For unconditioned-zone and ground
            // adjacency, those scale the inside-to-outside difference by the element's fFx instead
            // of reading the neighbour's temperature or the ground data.
            if (lTransmisssion.bCalculateWithFXCaseHeating)
            {
                switch (lTransmisssion.enAdjacentToCaseHeating)
                {
                    case P2Enums.AdjacentTo.ZoneZone:
                        CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneZone(pBuild, pZone, pQ_b_a, pCE);
                        break;
                    case P2Enums.AdjacentTo.ZoneOutside:
                        CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneOutside(pBuild, pZone, pQ_b_a, pCE);
                        break;
                    case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        // false marks a first pass, so the routine does not reset the element's
                        // and its fenestration systems' heating rows before writing.
                        CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, false);
                        break;
                    case P2Enums.AdjacentTo.ZoneGround:
                        CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneGround(pBuild, pZone, pQ_b_a, pCE);
                        break;
                }
            }
            else

            switch(lTransmisssion.enAdjacentToCaseHeating)
            {
                // This switch is the body of the else above, so exactly one of the two switches
                // runs for an element. The non-FX routines compare against the neighbour zone's
                // inside temperature, the neighbour's Theta_u_h, outside air, or ground data.
                case P2Enums.AdjacentTo.ZoneZone:
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneZone(pBuild, pZone, pQ_b_a, pCE);
                    break;
                case P2Enums.AdjacentTo.ZoneOutside:
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneOutside(pBuild, pZone, pQ_b_a, pCE);
                    break;
                case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    // Also a first pass; the same routine runs with true in later iterations.
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, false);
                    break;
                case P2Enums.AdjacentTo.ZoneGround:
                    // Only the ground routine takes pForEnEV09. With that flag set and a reference
                    // building, it reads the element's reference-building ground property.
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneGround(pBuild, pZone, pQ_b_a, pCE, pForEnEV09);
                    break;
            }
        }

        /// <summary>
        /// Per-element step of the later heating iterations. Only unconditioned-zone adjacency does
        /// work, and it passes true. The routine therefore resets the element's, the combined and
        /// the fenestration heating rows before rewriting them, and adds a fresh fQ_T_u share.
        /// Zone, outside and ground adjacency keep their first-iteration values.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionCEForCaseHeatingSecondOrMoreIteration(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            P2ResultsTransmissionAndSolar lTransmisssion = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            // Internal elements stop here, as in the first iteration.
            if (lTransmisssion.enAdjacentToCaseHeating == P2Enums.AdjacentTo.Internal)
                return;//no transmisson heat exchange for inner walls

            // The same FX split as in the first iteration, so the element is recomputed by the
            // routine family that first filled its rows.
            if (lTransmisssion.bCalculateWithFXCaseHeating)
            {
                switch (lTransmisssion.enAdjacentToCaseHeating)
                {
                    case P2Enums.AdjacentTo.ZoneZone:
                        break;
                    case P2Enums.AdjacentTo.ZoneOutside:
                        break;
                    case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        // true makes the FX routine clear its rows first, so its += additions do
                        // not stack on the previous pass.
                        CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, true);
                        break;
                    case P2Enums.AdjacentTo.ZoneGround:
                        break;
                }
            }
            else

            switch (lTransmisssion.enAdjacentToCaseHeating)
            {
                // The empty cases leave zone-to-zone, outside and ground flows at their
                // first-iteration values; their buckets were not zeroed by the caller.
                case P2Enums.AdjacentTo.ZoneZone:
                    break;
                case P2Enums.AdjacentTo.ZoneOutside:
                    break;
                case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    // true clears the non-FX routine's rows before it recomputes them against the
                    // neighbour's current Theta_u_h.
                    CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, true);
                    break;
                case P2Enums.AdjacentTo.ZoneGround:
                    break;
            }
        }


        /// <summary>
        /// for those heat sinks that are independent of construction elemnts, but depend on the building thermal conductance
        /// the thermal bridges...
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        private void CalculateSinksAndSourcesTransmissionThermalBridgesForCaseHeating(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a)
        {
            // Each month's bridge flow is fH_T_WB times (ftheta_i - outside) times 0.024. Here,
            // unlike the element routines, temperatureDiff holds the plain difference, and the
            // factor is applied separately in lTemperatureDiffFactor.
            short i;
            float lTemperatureDiffFactor;
            float lHeatFlow;
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff;
            temperatureDiff = new float[12];
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: fH_T_WB 10, ftheta_i 20, outside -2 give a difference of 22, a factor
                // of 0.528 and a flow of 5.28, added to the sink fQ_T_WB. With outside 24 the flow
                // is -0.96, and subtracting it adds 0.96 to the source.
                temperatureDiff[i] = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                lTemperatureDiffFactor = temperatureDiff[i] * 0.024f;
                lHeatFlow = pZone.P2Results.H_T_h.fH_T_WB * lTemperatureDiffFactor;
                // The sign test uses the raw difference, whose sign matches the flow while fH_T_WB
                // is positive. The source branch subtracts the negative flow, so the source bucket
                // grows by the flow's magnitude.
                if (temperatureDiff[i] > 0f)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_WB += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_WB -= lHeatFlow;
            }
            // The we branch is gated on the zone's bHasNonOperatingTimes rather than on d_we. It
            // repeats the calculation with the we inside temperature, reusing the same array.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                    lTemperatureDiffFactor = temperatureDiff[i] * 0.024f;
                    lHeatFlow = pZone.P2Results.H_T_h.fH_T_WB * lTemperatureDiffFactor;
                    if (temperatureDiff[i] > 0f)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_WB += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_WB -= lHeatFlow;
                }
            }
        }

        /// <summary>
        /// Cooling counterpart of the heating first-iteration entry, with the same order: elements,
        /// then thermal bridges, then AddUp for each month. Elements are routed by
        /// enAdjacentToCaseCooling and the cooling FX flag, and the zone-wide coefficient is H_T_c.
        /// The per-element routines add with += and -=, so the Q_T buckets of pQ_b_a must start
        /// cleared.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionForFirstIterationCaseCooling(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, bool pIsForEnEV, bool pIsForEnEv07, bool pForEnEV09)
        {
            // Single-coefficient shortcut for an EnEV07 reference building, using H_T_c.fValue in
            // place of H_T_h.
            if ((pIsForEnEv07) && (pBuild.IsReferenceBuilding))
            {
                float lCeH_T_c = pZone.P2Results.H_T_c.fValue;
                float lTemperatureDiff;
                P2ResultsSinksAndSources lSinkOrSource;
                // Example: H_T_c.fValue 80, ftheta_i 26, outside 30 give a difference of -4, so
                // the source fValue becomes 80*(-4)*(-0.024) = 7.68. With outside 20, the sink
                // fValue is 80*6*0.024 = 11.52.
                for (short i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lTemperatureDiff = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                    // As in heating, only one side is written in a month; a zero difference writes
                    // 0 to the source.
                    if(lTemperatureDiff > 0)
                        lSinkOrSource.Q_sink.Q_T.fValue = lCeH_T_c * lTemperatureDiff * 0.024f;
                    else
                        lSinkOrSource.Q_source.Q_T.fValue = lCeH_T_c * lTemperatureDiff * -0.024f;
                    // The we branch is done only for months with non-operating days, with that
                    // branch's inside temperature.
                    if (pZone.ResultsParameterZone.d_we[i] > 0)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lTemperatureDiff = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                        if (lTemperatureDiff > 0)
                            lSinkOrSource.Q_sink.Q_T.fValue = lCeH_T_c * lTemperatureDiff * 0.024f;
                        else
                            lSinkOrSource.Q_source.Q_T.fValue = lCeH_T_c * lTemperatureDiff * -0.024f;
                    }
                }
                // Returning skips the element loop, the thermal bridges and the AddUp loop below.
                return;
            }

            // A null element collection skips elements and thermal bridges; the AddUp loop still
            // runs.
            if (pZone.ConstructionElements != null)
            {
                foreach (P0ConstructionElement lCE in pZone.ConstructionElements.Values)
                {
                    // pForEnEV09 is passed on and used only by the non-FX cooling ground routine.
                    CalculateSinksAndSourcesTransmissionCEForCaseCoolingFirstIteration(pBuild, pZone, pQ_b_a, lCE, pForEnEV09);
                }
                // Bridges are added once per zone after the elements, from H_T_c.fH_T_WB.
                CalculateSinksAndSourcesTransmissionThermalBridgesForCaseCooling(pBuild, pZone, pQ_b_a);
            }

            // Monthly AddUp after every element and the bridges have added their shares.
            for (short i = 0; i < 12; i++)
            {//for nutz 
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.AddUp();
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_T.AddUp();

                // we totals are formed only for months whose d_we[i] is positive.
                if (pZone.ResultsParameterZone.d_we[i] > 0)
                {//for WE
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_sink.Q_T.AddUp();
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_source.Q_T.AddUp();
                }
            }
        }

        /// <summary>
        /// Later-iteration pass for cooling. It zeroes fQ_T_u in both branches of every month, lets
        /// each element routine add its fresh unconditioned-zone share, and re-runs AddUp. All
        /// other transmission parts keep their first-iteration values.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionForSecondAndMoreIterationCaseCooling(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, bool pIsForEnEV, bool pIsForEnEv07)
        {
            // An EnEV07 reference building has no per-element cooling part to redo.
            if ((pIsForEnEv07) && (pBuild.IsReferenceBuilding))
                return;

            // The zeroing is needed because the element routines only add to fQ_T_u. Without it,
            // every pass would stack on the last one.
            for (short i = 0; i < 12; i++)//reset temperature dependant coefficient
            {
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_T.fQ_T_u = 0;
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.fQ_T_u = 0;
                pQ_b_a.Q_b_mth[i].Q_b_we.Q_source.Q_T.fQ_T_u = 0;
                pQ_b_a.Q_b_mth[i].Q_b_we.Q_sink.Q_T.fQ_T_u = 0;
            }

            if (pZone.ConstructionElements != null)
            {
                foreach (P0ConstructionElement lCE in pZone.ConstructionElements.Values)
                {
                    // Only unconditioned-zone elements do work in this call; the others return
                    // without writing.
                    CalculateSinksAndSourcesTransmissionCECaseCoolingSecondOrMoreIteration(pBuild, pZone, pQ_b_a, lCE);
                }
            }

            // The totals are redone so they include the new fQ_T_u values.
            for (short i = 0; i < 12; i++)
            {
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.AddUp();
                pQ_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_T.AddUp();

                if (pZone.ResultsParameterZone.d_we[i] > 0)
                {//for wE only, if depending function demands it
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_sink.Q_T.AddUp();
                    pQ_b_a.Q_b_mth[i].Q_b_we.Q_source.Q_T.AddUp();
                }
            }
        }

        /// <summary>
        /// this function only calculates for the cooling case. there is no violation of the ifs for vap pressures or adiabatic or so no
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        /// <param name="pForEnEV09"></param>
        private void CalculateSinksAndSourcesTransmissionCEForCaseCoolingFirstIteration(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pForEnEV09)
        {
            #region 0.5) general ifs and cases that shall be ignored generally
            // The cooling adjacency and the cooling FX flag come from the combined
            // element-and-fenestration result for this zone. They can differ from the heating
            // ones.
            P2ResultsTransmissionAndSolar lTransmisssion = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            // An Internal element adds nothing to the cooling buckets.
            if (lTransmisssion.enAdjacentToCaseCooling == P2Enums.AdjacentTo.Internal)
                return;//no transmisson heat exchange for inner walls
            #endregion
            // With the FX flag set, the _FX_ cooling routines are used. For unconditioned-zone and
            // ground adjacency, they apply fFx to the outside difference instead of using
            // neighbour temperatures or ground data.
            if (lTransmisssion.bCalculateWithFXCaseCooling)
            {
                switch (lTransmisssion.enAdjacentToCaseCooling)
                {
                    case P2Enums.AdjacentTo.ZoneZone:
                        CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneZone(pBuild, pZone, pQ_b_a, pCE);
                        break;
                    case P2Enums.AdjacentTo.ZoneOutside:
                        CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneOutside(pBuild, pZone, pQ_b_a, pCE);
                        break;
                    case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        // false: first pass, no reset of the element's cooling rows.
                        CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, false);
                        break;
                    case P2Enums.AdjacentTo.ZoneGround:
                        CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneGround(pBuild, pZone, pQ_b_a, pCE);
                        break;
                }
            }
            else

            switch (lTransmisssion.enAdjacentToCaseCooling)
            {
                // Body of the else above, so exactly one of the two switches runs. The non-FX
                // routines use the neighbour's Q_c_b_a temperatures, outside air, the neighbour's
                // unconditioned-zone results, or ground data.
                case P2Enums.AdjacentTo.ZoneZone:
                    CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneZone(pBuild, pZone, pQ_b_a, pCE);
                    break;
                case P2Enums.AdjacentTo.ZoneOutside:
                    CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneOutside(pBuild, pZone, pQ_b_a, pCE);
                    break;
                case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    // First pass of the non-FX unconditioned-zone routine. Later iterations call
                    // it with true.
                    CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, false);
                    break;
                case P2Enums.AdjacentTo.ZoneGround:
                    // With pForEnEV09 and a reference building, the ground routine switches to the
                    // reference-building ground property.
                    CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneGround(pBuild, pZone, pQ_b_a, pCE, pForEnEV09);
                    break;
            }
        }

        /// <summary>
        /// Per-element step of the later cooling iterations. Only unconditioned-zone adjacency is
        /// recomputed, with true, so its rows are cleared first. Every other adjacency keeps its
        /// first-iteration cooling flows and rows.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionCECaseCoolingSecondOrMoreIteration(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            P2ResultsTransmissionAndSolar lTransmisssion = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            // Internal elements stop here.
            if (lTransmisssion.enAdjacentToCaseCooling == P2Enums.AdjacentTo.Internal)
                return;//no transmisson heat exchange for inner walls

            // The same FX split as the first cooling iteration.
            if (lTransmisssion.bCalculateWithFXCaseCooling)
            {
                switch (lTransmisssion.enAdjacentToCaseCooling)
                {
                    case P2Enums.AdjacentTo.ZoneZone:
                        break;
                    case P2Enums.AdjacentTo.ZoneOutside:
                        break;
                    case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        // true: the FX routine resets the element, combined and fenestration
                        // cooling rows before adding fresh values.
                        CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, true);
                        break;
                    case P2Enums.AdjacentTo.ZoneGround:
                        break;
                }
            }
            else

            switch (lTransmisssion.enAdjacentToCaseCooling)
            {
                // The empty cases leave zone-to-zone, outside and ground cooling flows untouched.
                case P2Enums.AdjacentTo.ZoneZone:
                    break;
                case P2Enums.AdjacentTo.ZoneOutside:
                    break;
                case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    // true: the non-FX routine clears its rows, then recomputes.
                    CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneUnconditionedZone(pBuild, pZone, pQ_b_a, pCE, true);
                    break;
                case P2Enums.AdjacentTo.ZoneGround:
                    break;

            }
        }

        /// <summary>
        /// The body is empty, so a call on this class changes nothing. Being virtual, it lets a
        /// derived calculator supply the correction values.
        /// </summary>
        public virtual void GetTemperatureCorrectionValues(DIN18599Building pBuilding)
        {
            //this must be overriden since it depends on the yearly results of air temperature 
        }

        /// <summary>
        /// additionally summing works...
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE">the ce that the heat flow shall be calculated for in specific to the adjacent zone defined byte the ce.</param>
        private void CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            // Cooling flow between this zone and a conditioned neighbour, added to fQ_T_z. The
            // neighbour's monthly inside temperatures come from its cooling annual results. The
            // element's own coefficient gives the element flow, and each fenestration system's
            // coefficient gives its share with the same temperature difference.
            short i; //month index

            //proof for adiabatic or heated/cooled
            P0Zone lZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
            // If no neighbour is found for this zone's ID, the element contributes nothing and its
            // rows are left as they were.
            if (lZoneAdjacent == null)
                return;
            // Cooling compares against the neighbour's Q_c_b_a, and heating against its Q_h_b_a,
            // so each case uses the neighbour's temperatures of the same case.
            P2NetEnergyAnnual lQ_b_a_ADJACENT = lZoneAdjacent.P2Results.Q_c_b_a;//only for readability
            // If the neighbour has no cooling annual results yet, there is no temperature to
            // compare with, and the element contributes nothing.
            if (lZoneAdjacent.P2Results.Q_c_b_a == null)
                return;


            float lHeatFlow;
            P2ResultsParameterConstructionElement lCEResults = pCE.ResultsParameter;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff;
            temperatureDiff = new float[12];
            // temperatureDiff already includes the 0.024 factor. Example: this zone at 26 and the
            // neighbour at 22 give 4*0.024 = 0.096, and a coefficient of 50 makes a flow of 4.8
            // into the sink fQ_T_z.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_nutz.ftheta_i) * 0.024f;
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)//if souce heat flow falls below 0 source building no one is upset-> cooling case gives positiv source heat flow
                    lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                // Month i of the element and combined rows is assigned, which discards any earlier
                // value. The fenestration and we loops below then add onto it.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsParameterFenestrationSystem lFensysResults = null;
            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Each fenestration system on the element uses its own cooling coefficient with the
            // same temperatureDiff and adds into the same fQ_T_z bucket. Its flow goes into its
            // own rows and into the combined rows, not into the element-only rows.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                lFensysResults = lFensysSingle.ResultsParameter;
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);

                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                    // The fenestration rows are only added to in this method, so their month
                    // values are right only if the rows start from zero.
                    lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;

                    // The combined rows end up holding element plus every fenestration system.
                    // Example: an element flow of 4.8 and one window flow of 1.2 leave 6.0 in the
                    // combined Q_T for that month.
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                }
                // AddUp on a fenestration system's rows runs after all twelve of its months are
                // in.
                lTransmissionCE_FS.Cooling.Q_T.AddUp();
                lTransmissionCE_FS.Cooling.Q_T_op.AddUp();
            }

            // The non-operating branch overwrites temperatureDiff in place with the we
            // differences. The operating fenestration loop above reads the operating values, so it
            // has to run before this block.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    // The we difference uses the we inside temperature of both zones for the same
                    // month.
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_we.ftheta_i) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)//if souce heat flow falls below 0 source building no one is upset-> cooling case gives positiv source heat flow
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                    // we flows are added to Q_T and Q_T_we but not to Q_T_op. Q_T thus becomes
                    // operating plus non-operating for the month: 4.8 operating and 1.5 we give
                    // 6.3.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration systems repeat their share for the we branch, using the we
                // differences just computed.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Cooling.Q_T.AddUp();
                    lTransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
                // AddUp on all three rows of the element and combined results, after both branches
                // have written their months.
                lCETransmissionCE.Cooling.Q_T.AddUp();
                lCETransmissionCE.Cooling.Q_T_op.AddUp();
                lCETransmissionCE.Cooling.Q_T_we.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// Cooling flow through an element to outside air, added to fQ_T_e. The difference is
        /// ftheta_i minus the climatic zone's outside temperature of the month, times 0.024. No
        /// neighbour is looked up, so the routine never returns early. Row handling matches the
        /// zone-to-zone routine.
        /// </summary>
        private void CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneOutside(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff;
            temperatureDiff = new float[12];
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: ftheta_i 26 and outside 18 give 8*0.024 = 0.192. With a Cooling
                // coefficient of 40, the month's flow is 7.68, added to the sink fQ_T_e.
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                // Assigning month i resets the element and combined rows for this month. The later
                // loops add onto this value.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Each fenestration system adds its own coefficient times the same difference, to the
            // bucket, to its own rows and to the combined rows.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Cooling.Q_T.AddUp();
                lTransmissionCE_FS.Cooling.Q_T_op.AddUp();
            }

            // The we branch recomputes temperatureDiff from the we inside temperature against the
            // same outside value.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                    // Non-operating flow is added to Q_T and Q_T_we of the element and combined
                    // rows; Q_T_op keeps only the operating part.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration systems add their non-operating share, with the we differences now
                // in temperatureDiff.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Cooling.Q_T.AddUp();
                    lTransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
                // The element and combined rows are totalled after both branches.
                lCETransmissionCE.Cooling.Q_T.AddUp();
                lCETransmissionCE.Cooling.Q_T_op.AddUp();
                lCETransmissionCE.Cooling.Q_T_we.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// Cooling counterpart of the heating thermal-bridge routine. It reads fH_T_WB from H_T_c
        /// and writes only fQ_T_WB of the sink or source. It runs once per zone from the cooling
        /// entry point.
        /// </summary>
        private void CalculateSinksAndSourcesTransmissionThermalBridgesForCaseCooling(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a)
        {
            short i; //month index
            float lTemperatureDiffFactor, lHeatFlow;
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff;
            temperatureDiff = new float[12];
            // temperatureDiff holds the plain inside-outside difference; the 0.024 factor goes
            // into lTemperatureDiffFactor.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: fH_T_WB 8, ftheta_i 26, outside 31 give a difference of -5 and a flow
                // of 8*(-0.12) = -0.96. Subtracting it adds 0.96 to the source fQ_T_WB.
                temperatureDiff[i] = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                lTemperatureDiffFactor = temperatureDiff[i] * 0.024f;
                lHeatFlow = pZone.P2Results.H_T_c.fH_T_WB * lTemperatureDiffFactor;
                // The raw difference decides the side, and a zero difference falls to the source
                // with a zero flow.
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_WB += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_WB -= lHeatFlow;
            }
            //calculate wohnen ( with non operating times)
            if (pZone.bHasNonOperatingTimes)
            {
                // The we months are done only when the zone has non-operating times, with that
                // branch's inside temperature.
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                    lTemperatureDiffFactor = temperatureDiff[i] * 0.024f;
                    lHeatFlow = pZone.P2Results.H_T_c.fH_T_WB * lTemperatureDiffFactor;
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_WB += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_WB -= lHeatFlow;
                }
            }
        }

        /// <summary>
        /// additionally summing works..
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        /// <param name="pSecondIteration"></param>
        private void CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneUnconditionedZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pSecondIteration)
        {
            // Cooling flow to an unconditioned neighbour, added to fQ_T_u. The difference is taken
            // against the neighbour's monthly Theta_u_c value. The routine runs in the first
            // iteration with pSecondIteration false and in later ones with true.
            short i; //month index

            //proof for adiabatic or heated/cooled
            P0Zone lZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
            // If no neighbour is found for this zone, the element contributes nothing.
            if (lZoneAdjacent == null)
                return;
            // If the neighbour has no Theta_u_h results, the routine stops before any row is reset
            // or written.
            if (lZoneAdjacent.P2Results.Theta_u_h == null)
                return;

            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff;
            temperatureDiff = new float[12];
            //if this COOLING calculation is the second iteration of the function, then be sure that the previous iteration does not auffaddiert //temp Koeffzienten
            if(pSecondIteration)
            {
                // On later iterations the element, combined and fenestration cooling rows are
                // cleared first, because the fenestration and we loops below add with +=. On the
                // first pass nothing is cleared.
                lCETransmissionCE.Cooling.Q_T.Reset();
                lCETransmissionCE.Cooling.Q_T_op.Reset();
                lCETransmissionCE.Cooling.Q_T_we.Reset();
                lCETransmissionCE_FS.Cooling.Q_T.Reset();
                lCETransmissionCE_FS.Cooling.Q_T_op.Reset();
                lCETransmissionCE_FS.Cooling.Q_T_we.Reset();
                
                // Each fenestration system's rows for this zone are cleared too, since they are
                // only added to below.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    P2ResultsTransmissionAndSolar lFensysThermalPart = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    lFensysThermalPart.Cooling.Q_T.Reset();
                    lFensysThermalPart.Cooling.Q_T_op.Reset();
                    lFensysThermalPart.Cooling.Q_T_we.Reset();
                }
            }
            // The difference uses the neighbour's Theta_u_c value of month i. Example: 26 - 30 =
            // -4 gives -0.096, and a coefficient of 25 gives -2.4, which adds 2.4 to the source
            // fQ_T_u.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - lZoneAdjacent.P2Results.Theta_u_c.theta_u_c[i].fValue) * 0.024f;//this difference between above is the key
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                // Month i of the element and combined rows is assigned, so the operating value
                // always starts fresh for the month.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Fenestration systems share the element's difference and add their own coefficient's
            // flow to fQ_T_u and to their rows.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {//Berechnungsstand_Referenzgebculeude (17).pdf[Seite 89 ] -> (x) 7.2.1.11 Operative		Transmissionswärmefluss durch Bauteile des adiabaten Zonennachbarn	
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Cooling.Q_T.AddUp();
                lTransmissionCE_FS.Cooling.Q_T_op.AddUp();
            }

            // The we branch uses the we inside temperature against the same neighbour value
            // Theta_u_c for month i.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - lZoneAdjacent.P2Results.Theta_u_c.theta_u_c[i].fValue) * 0.024f;//this difference between above is the key
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                    // The we flow adds onto Q_T and Q_T_we of the element and combined rows.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration systems repeat for the we branch, with the we differences now
                // stored in temperatureDiff.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Cooling.Q_T.AddUp();
                    lTransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
                // The element and combined rows are totalled once both branches are in.
                lCETransmissionCE.Cooling.Q_T.AddUp();
                lCETransmissionCE.Cooling.Q_T_op.AddUp();
                lCETransmissionCE.Cooling.Q_T_we.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// Cooling flow to the ground, added to fQ_T_s, by one of two methods chosen by
        /// DIN13370Ground.bHasHighLosses. With high losses, the month's flow is Phi_m_cooling[i]
        /// times 0.024, with no coefficient and no inside temperature. Otherwise it is the
        /// element's Cooling coefficient times (ftheta_i - outside) times 0.024. This routine does
        /// not process fenestration systems.
        /// </summary>
        private void CalculateSinksAndSourcesTransmissionCEForCaseCooling_ZoneGround(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pForEnEV09)
        {
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            // The ground property defaults to the element's own. Only with pForEnEV09 and a
            // reference building is the reference-building property used.
            P2HeatTransmissionCoefficientDIN13370 lTempForRefBuilding = pCE.HeatTransferToGroundProperty;
            if ((pForEnEV09) && (pBuild.IsReferenceBuilding))
            {
                lTempForRefBuilding = pCE.HeatTransferToGroundProperty_ReferenceBuilding;
            }

            // The flag comes from the element's ground data, so each ground element can take a
            // different method.
            if (pCE.DIN13370Ground.bHasHighLosses)//detailed calculation of heat transfer to ground was needed 
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    // Example: Phi_m_cooling[i] 500 gives 12 in the sink, while -250 gives -6,
                    // which adds 6 to the source. The monthly value is used as the flow without
                    // any element coefficient.
                    temperatureDiff[i] = lTempForRefBuilding.Phi_m_cooling[i] * 0.024f;
                    lHeatFlow = temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                    // Month i of the element and combined rows is assigned from the ground flow.
                    // Only these two result objects are written, since there is no fenestration
                    // loop here.
                    lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                    lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
                }
                // The we branch adds its ground flow onto Q_T and Q_T_we for each month.
                if (pZone.bHasNonOperatingTimes)
                {
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        temperatureDiff[i] = lTempForRefBuilding.Phi_m_cooling[i] * 0.024f;
                        lHeatFlow = temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                        lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                        
                        lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    // Totals for the element and combined rows.
                    lCETransmissionCE.Cooling.Q_T.AddUp();
                    lCETransmissionCE.Cooling.Q_T_op.AddUp();
                    lCETransmissionCE.Cooling.Q_T_we.AddUp();
                    lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                    lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                    lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
            }
            else//simple method was used
            {
                //Berechnungsstand_Referenzgebculeude (17).pdf[Seite 82 ] -> (x) 7.2.1.8 Operative		Transmissionswärmefluss durch Bauteile an das Erdreich
                for (i = 0; i < 12; i++)
                {
                    // Simple method. Example: ftheta_i 26, outside 22 and a coefficient of 15 give
                    // 15*4*0.024 = 1.44 in the sink.
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                    // The operating month value is assigned, to be added onto by the we branch.
                    lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                    lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
                }
                // The we branch repeats the simple method with the we inside temperature.
                if (pZone.bHasNonOperatingTimes)
                {
                    for (i = 0; i < 12; i++)
                    {//for nutz must be done on own branch -> minMaxValues 
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                        lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                        // The we flow adds to Q_T and Q_T_we.
                        lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                        
                        lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    // Totals after both branches.
                    lCETransmissionCE.Cooling.Q_T.AddUp();
                    lCETransmissionCE.Cooling.Q_T_op.AddUp();
                    lCETransmissionCE.Cooling.Q_T_we.AddUp();
                    lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                    lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                    lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
            }
        }

        /// <summary>
        /// FX variant for zone-to-zone cooling. Its body matches the non-FX zone-to-zone routine:
        /// it compares with the neighbour's Q_c_b_a inside temperatures and applies no fFx. Being
        /// virtual, a derived calculator can replace it while the dispatcher stays the same.
        /// </summary>
        private void CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            // The element and combined result rows are fetched before the neighbour check, but
            // nothing is written if the check fails.
            P0Zone lZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
            // If there is no neighbour for this zone's ID, the element contributes nothing.
            if (lZoneAdjacent == null)
                return;
            P2NetEnergyAnnual lQ_b_a_ADJACENT = lZoneAdjacent.P2Results.Q_c_b_a;//only for readability
            // If the neighbour has no cooling annual results, the element contributes nothing.
            if (lZoneAdjacent.P2Results.Q_c_b_a == null)
                return;

            // Example: this zone at 25 and the neighbour at 27 give -2*0.024 = -0.048. A
            // coefficient of 40 gives -1.92, which adds 1.92 to the source fQ_T_z.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_nutz.ftheta_i) * 0.024f;
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)//if souce heat flow falls below 0 source building no one is upset-> cooling case gives positiv source heat flow
                    lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                // Assigning month i gives each call a fresh operating value for the element and
                // combined rows.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Every fenestration system adds its coefficient times the same difference, to the
            // bucket, its own rows and the combined rows.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Cooling.Q_T.AddUp();
                lTransmissionCE_FS.Cooling.Q_T_op.AddUp();
            }

            // The non-operating branch overwrites temperatureDiff with the we differences. The
            // operating fenestration loop above must run first.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_we.ftheta_i) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)//if souce heat flow falls below 0 source building no one is upset-> cooling case gives positiv source heat flow
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                    // The we flow goes into Q_T and Q_T_we, leaving Q_T_op as the operating part
                    // only.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares, using the we differences.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Cooling.Q_T.AddUp();
                    lTransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
                // Totals for the element and combined rows after both branches.
                lCETransmissionCE.Cooling.Q_T.AddUp();
                lCETransmissionCE.Cooling.Q_T_op.AddUp();
                lCETransmissionCE.Cooling.Q_T_we.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// additionally summing works..
        /// NOT Validated for more than one FenSys on one CE. in this case the auffaddieren must not produce wrong results !
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneOutside(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            // Same flow and row handling as the non-FX outside routine. It uses the difference to
            // the outside temperature with no fFx factor and adds into fQ_T_e. Being virtual, it
            // can be replaced by a derived calculator.
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            //Berechnungsstand_Referenzgebculeude (17).pdf[Seite 72 ] -> (x) 7.2.1.6 Berechnung Transmissionswärmefluss Fenster an die Außenluft					
            for (i = 0; i < 12; i++)
            {
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: ftheta_i 26, outside 14 give 12*0.024 = 0.288. A coefficient of 20
                // makes a sink flow of 5.76.
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)//if souce heat flow falls below 0 source building no one is upset-> cooling case gives positiv source heat flow
                    lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                // The operating value for month i is assigned for the element and combined rows.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;                
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Fenestration systems add their own shares with the same difference.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                    // The window's rows and the combined rows are both increased. The element-only
                    // rows stay with the opaque part.
                    lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Cooling.Q_T.AddUp();
                lTransmissionCE_FS.Cooling.Q_T_op.AddUp();
            }

            // The we branch recomputes the difference with the we inside temperature.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                    // Non-operating flow is added onto Q_T and Q_T_we.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Cooling.Q_T.AddUp();
                    lTransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
                // Totals after both branches.
                lCETransmissionCE.Cooling.Q_T.AddUp();
                lCETransmissionCE.Cooling.Q_T_op.AddUp();
                lCETransmissionCE.Cooling.Q_T_we.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// NOT Validated for more than one FenestrationSystems ON ONE EXTERIOR WALL WITH WINDOW IN ADJACENCT  to an UNCONDITIONED ZONE !!. 
        /// The Results might be wrong then
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        /// <param name="pSecondIteration"></param>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneUnconditionedZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pSecondIteration)
        {
            // In the FX unconditioned case, no neighbour temperature is read. The inside-outside
            // difference is multiplied by the element's fFx, and no adjacent zone is looked up, so
            // the routine never returns early. The flows go to fQ_T_u.
            short i; //month index

            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];
            
            // On later iterations, the element, combined and fenestration cooling rows are
            // cleared, because the loops below add onto them.
            if (pSecondIteration)
            {//if this COOLING calculation is the second iteration of the function, then be sure that the previous iteration does not auffaddiert
                lCETransmissionCE.Cooling.Q_T.Reset();
                lCETransmissionCE.Cooling.Q_T_op.Reset();
                lCETransmissionCE.Cooling.Q_T_we.Reset();
                lCETransmissionCE_FS.Cooling.Q_T.Reset();
                lCETransmissionCE_FS.Cooling.Q_T_op.Reset();
                lCETransmissionCE_FS.Cooling.Q_T_we.Reset();
                

                // The fenestration rows for this zone are cleared as well.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    P2ResultsTransmissionAndSolar lFensysThermalPart = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    lFensysThermalPart.Cooling.Q_T.Reset();
                    lFensysThermalPart.Cooling.Q_T_op.Reset();
                    lFensysThermalPart.Cooling.Q_T_we.Reset();
                }
            }

            // Example: fFx 0.5, ftheta_i 26, outside 30 give 0.5*(-4)*0.024 = -0.048. A
            // coefficient of 60 makes -2.88, which adds 2.88 to the source fQ_T_u.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = pCE.ResultsParameter.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                // The operating month value is assigned for the element and combined rows.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Fenestration systems take the same fFx-scaled difference with their own
            // coefficients.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {//Berechnungsstand_Referenzgebculeude (17).pdf[Seite 93 ] -> (x) 7.2.1.13 Operative		Transmissionswärmefluss durch Fenster und Glastüren an unbeheizten bzw. unklimatisierten Zonen	
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);                
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                    lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Cooling.Q_T.AddUp();
                lTransmissionCE_FS.Cooling.Q_T_op.AddUp();
            }

            // The we branch recomputes the fFx-scaled difference with the we inside temperature,
            // overwriting the operating values.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = pCE.ResultsParameter.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                    // Non-operating flow is added onto Q_T of the element and combined rows.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                     
                    lCETransmissionCE.Cooling.Q_T_we[i] = lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] = lHeatFlow;
                }

                // Fenestration we shares, added to the bucket, their own rows and the combined
                // rows.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Cooling.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                        lTransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Cooling.Q_T.AddUp();
                    lTransmissionCE_FS.Cooling.Q_T_we.AddUp();
                }
            }
            // Totals are formed for the element and for the combined result after all parts
            // are in, with or without non-operating times.
            lCETransmissionCE.Cooling.Q_T.AddUp();
            lCETransmissionCE.Cooling.Q_T_op.AddUp();
            lCETransmissionCE.Cooling.Q_T_we.AddUp();

            lCETransmissionCE_FS.Cooling.Q_T.AddUp();
            lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
            lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
        }

        /// <summary>
        /// additionally summing works..
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneGround(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            // FX ground case for cooling. The flow is the Cooling coefficient times fFx times
            // (ftheta_i - outside) times 0.024, added into fQ_T_s. There is no ground property, no
            // high-loss split and no fenestration loop.
            short i; //month index

            float lHeatFlow;
            // The element's parameter results supply fFx for both branches.
            P2ResultsParameterConstructionElement lCEResults = pCE.ResultsParameter;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: fFx 0.6, ftheta_i 26, outside 16 give 0.6*10*0.024 = 0.144. A
                // coefficient of 30 gives 4.32 in the sink.
                temperatureDiff[i] = lCEResults.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                // Month i of the element and combined rows is assigned from the operating flow.
                lCETransmissionCE.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Cooling.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Cooling.Q_T_op[i] = lHeatFlow;
            }
            // The we branch repeats with the we inside temperature.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = lCEResults.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Cooling.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                    // The we flow adds onto Q_T and Q_T_we.
                    lCETransmissionCE.Cooling.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Cooling.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Cooling.Q_T_we[i] += lHeatFlow;
                }
                // Totals for both result objects.
                lCETransmissionCE.Cooling.Q_T.AddUp();
                lCETransmissionCE.Cooling.Q_T_op.AddUp();
                lCETransmissionCE.Cooling.Q_T_we.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_op.AddUp();
                lCETransmissionCE_FS.Cooling.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// additionally summing works..
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        private void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            // Heating counterpart of the cooling zone-to-zone routine. The neighbour's inside
            // temperatures come from its heating annual results Q_h_b_a. The element flow and each
            // fenestration system's flow go into fQ_T_z.
            short i; //month index
            float lHeatFlow;
            // Holds the current fenestration system's results; it is reassigned in each loop.
            P2ResultsTransmissionAndSolar lWindow = null;
            P0Zone lZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            // If no neighbour is found for this zone's ID, the element contributes nothing.
            if (lZoneAdjacent == null)
                return;
            P2NetEnergyAnnual lQ_b_a_ADJACENT = lZoneAdjacent.P2Results.Q_h_b_a;//only for readability
            // If the neighbour's heating annual results are missing, there is nothing to compare
            // with, so nothing is written.
            if (lZoneAdjacent.P2Results.Q_h_b_a == null)
                return;
            
            // Example: ftheta_i 20 against a neighbour at 17 gives 3*0.024 = 0.072. With a Heating
            // coefficient of 50, the sink fQ_T_z grows by 3.6.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_nutz.ftheta_i) * 0.024f;
                lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)//if souce heat flow falls below 0 source building no one is upset-> cooling case gives positiv source heat flow
                    lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                // Month i of the element and combined rows is assigned, so the operating value
                // restarts on each call.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }

            // Every fenestration system adds its own heating coefficient times the same
            // difference.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                lWindow = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lWindow.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                    // The window rows and the combined rows are added to, but the element-only
                    // rows are not.
                    lWindow.Heating.Q_T[i] += lHeatFlow;
                    lWindow.Heating.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;
                }
                lWindow.Heating.Q_T.AddUp();
                lWindow.Heating.Q_T_op.AddUp();
            }

            // The non-operating branch overwrites temperatureDiff with the we differences of both
            // zones.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_we.ftheta_i) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                    // The we flow adds onto Q_T and Q_T_we of the element and combined rows.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares, using the we differences.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lWindow = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lWindow.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                        lWindow.Heating.Q_T[i] += lHeatFlow;
                        lWindow.Heating.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }
                    lWindow.Heating.Q_T.AddUp();
                    lWindow.Heating.Q_T_we.AddUp();
                }
                // Totals after both branches.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();
                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// Heating flow through an element to outside air, added to fQ_T_e. The element's
        /// coefficient is read once into lCE_H_T_D and reused for both branches. No neighbour is
        /// needed, so the routine always writes.
        /// </summary>
        private void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneOutside(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            short i; //month index
            float lCE_H_T_D;
            float lHeatFlow;      
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            // Reading the coefficient once keeps the operating and we loops on the same value.
            lCE_H_T_D = lCETransmissionCE.Heating.fValue;
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];
            
            //Berechnungsstand_Referenzgebculeude (17).pdf[Seite 74 ] -> (x) 7.2.1.6 Berechnung Transmissionswärmefluss Fenster an die Außenluft					
            for (i = 0; i < 12; i++)
            {
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: ftheta_i 20, outside 0 give 20*0.024 = 0.48. With lCE_H_T_D 120, the
                // sink grows by 57.6 for that month.
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                lHeatFlow = lCE_H_T_D * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                // The operating value for month i is assigned for the element and combined rows.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }

            // Each fenestration system adds its own coefficient times the same difference.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                P2ResultsTransmissionAndSolar lWindow = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lWindow.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                    // The window rows and the combined rows grow. The element rows keep only the
                    // opaque part.
                    lWindow.Heating.Q_T[i] += lHeatFlow;
                    lWindow.Heating.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;
                }
                lWindow.Heating.Q_T.AddUp();
                lWindow.Heating.Q_T_op.AddUp();
            }

            // The we branch recomputes the difference with the we inside temperature, overwriting
            // the operating values.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                    lHeatFlow = lCE_H_T_D * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                    // Non-operating flow is added onto Q_T and Q_T_we.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    P2ResultsTransmissionAndSolar lWindow = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lWindow.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                        lWindow.Heating.Q_T[i] += lHeatFlow;
                        lWindow.Heating.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }
                    lWindow.Heating.Q_T.AddUp();
                    lWindow.Heating.Q_T_we.AddUp();
                }
                // Totals after both branches.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();
                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// additionally summing works..
        /// NOT Validated for more than one FenSys on one CE. in this case the auffaddieren must not produce wrong results !
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        /// <param name="pSecondIteration"></param>
        private void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneUnconditionedZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pSecondIteration)
        {
            // Heating flow to an unconditioned neighbour, added to fQ_T_u. The difference is
            // against the neighbour's monthly Theta_u_h. The routine runs once with
            // pSecondIteration false in the first iteration and again with true in each later one.
            short i; //month index
            float lCE_H_T_iu;
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lWindow = null;
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            //proof for adiabatic or heated/cooled
            P0Zone lZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
            // If no neighbour is found, the element contributes nothing.
            if (lZoneAdjacent == null)
                return;
            // If the neighbour's Theta_u_h results are missing, the routine stops before any reset
            // or write.
            if (lZoneAdjacent.P2Results.Theta_u_h == null)
                return;
            // On later iterations, the element, combined and fenestration heating rows are cleared
            // first, because the fenestration and we loops only add.
            if(pSecondIteration)
            {//if this heating calculation is the second iteration of the function, then be sure that the previous iteration does not auffaddiert //temp Koeffzienten
                lCETransmissionCE.Heating.Q_T.Reset();
                lCETransmissionCE.Heating.Q_T_op.Reset();
                lCETransmissionCE.Heating.Q_T_we.Reset();
                lCETransmissionCE_FS.Heating.Q_T.Reset();
                lCETransmissionCE_FS.Heating.Q_T_op.Reset();
                lCETransmissionCE_FS.Heating.Q_T_we.Reset();

                
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    P2ResultsTransmissionAndSolar lFensysThermalPart = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    lFensysThermalPart.Heating.Q_T.Reset();
                    lFensysThermalPart.Heating.Q_T_op.Reset();
                    lFensysThermalPart.Heating.Q_T_we.Reset();
                }
            }
            // The element's heating coefficient is read after the reset block and used for both
            // branches.
            lCE_H_T_iu = lCETransmissionCE.Heating.fValue;
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: ftheta_i 20 and Theta_u_h 8 give 12*0.024 = 0.288. A coefficient of 35
                // gives 10.08 into the sink fQ_T_u.
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - lZoneAdjacent.P2Results.Theta_u_h.theta_u_h[i].fValue) * 0.024f;//this difference between above is the key
                lHeatFlow = lCE_H_T_iu * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                // Month i of the element and combined rows is assigned from the operating flow.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }

            // Fenestration systems share the difference and add their own coefficient's flow to
            // fQ_T_u and their rows.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {//Berechnungsstand_Referenzgebculeude (17).pdf[Seite 93 ] -> (x) 7.2.1.13 Operative		Transmissionswärmefluss durch Fenster und Glastüren an unbeheizten bzw. unklimatisierten Zonen	
                lWindow = lFensysSingle.GetResultsForFs(pZone.strObjectID);                
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lWindow.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;
                    lWindow.Heating.Q_T[i] += lHeatFlow;
                    lWindow.Heating.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;
                }
                lWindow.Heating.Q_T.AddUp();
                lWindow.Heating.Q_T_op.AddUp();
            }

            // The we branch uses the we inside temperature against the same Theta_u_h value of the
            // month.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - lZoneAdjacent.P2Results.Theta_u_h.theta_u_h[i].fValue) * 0.024f;//this difference between above is the key
                    lHeatFlow = lCE_H_T_iu * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                    // Non-operating flow adds onto Q_T and Q_T_we.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                     
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares, using the we differences.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lWindow = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lWindow.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;
                        lWindow.Heating.Q_T[i] += lHeatFlow;
                        lWindow.Heating.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }
                    lWindow.Heating.Q_T.AddUp();
                    lWindow.Heating.Q_T_we.AddUp();
                }
                // Totals for the element and combined rows.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();

                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// Heating flow to the ground, into fQ_T_s, split by bHasHighLosses as in cooling. With
        /// high losses, the operating months take Phi_m_heating and the we branch takes
        /// Phi_m_heating_we, each times 0.024 and used directly as the flow. Otherwise the flow is
        /// the element's Heating coefficient times the inside-outside difference times 0.024. No
        /// fenestration systems are processed.
        /// </summary>
        private void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_ZoneGround(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pForEnEV09)
        {
            short i; //month index
            float lHeatFlow;            
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            // The element's own ground property is the default.
            P2HeatTransmissionCoefficientDIN13370 lTempForRefBuilding = pCE.HeatTransferToGroundProperty;             

            // Only with pForEnEV09 and a reference building is the reference-building ground
            // property read instead.
            if ((pForEnEV09) && (pBuild.IsReferenceBuilding))
            {
                lTempForRefBuilding = pCE.HeatTransferToGroundProperty_ReferenceBuilding;
            }

            // The method follows the element's ground data flag.
            if (pCE.DIN13370Ground.bHasHighLosses)//detailed calculation of heat transfer to ground was needed 
            {                
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    // Example: Phi_m_heating[i] 1000 gives 24 in the sink, and -100 gives -2.4,
                    // which adds 2.4 to the source.
                    temperatureDiff[i] = lTempForRefBuilding.Phi_m_heating[i] * 0.024f;
                    lHeatFlow = temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                    // The operating month value is assigned for the element and combined rows.
                    lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                    lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
                }
                // Non-operating months are computed only when the zone has non-operating times.
                if (pZone.bHasNonOperatingTimes)
                {
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        // The we branch reads its own monthly array, Phi_m_heating_we.
                        temperatureDiff[i] = lTempForRefBuilding.Phi_m_heating_we[i] * 0.024f;
                        lHeatFlow = temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                        // The we flow adds onto Q_T and Q_T_we.
                        lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                        
                        lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }

                    // Element totals after both branches.
                    lCETransmissionCE.Heating.Q_T.AddUp();
                    lCETransmissionCE.Heating.Q_T_op.AddUp();
                    lCETransmissionCE.Heating.Q_T_we.AddUp();

                    lCETransmissionCE_FS.Heating.Q_T.AddUp();
                    lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                    lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
                }
            }
            else//simple method was used
            {
                // Simple method for the operating branch.
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    // Example: ftheta_i 20, outside 4 and a coefficient of 25 give 25*16*0.024 =
                    // 9.6 in the sink.
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                    // The operating value is assigned for month i.
                    lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                    lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
                }
                // The we branch of the simple method, using the we inside temperature.
                if (pZone.bHasNonOperatingTimes)
                {
                    for (i = 0; i < 12; i++)
                    {//for nutz must be done on own branch -> minMaxValues 
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                        lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                        // The we flow adds onto Q_T and Q_T_we.
                        lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                        
                        lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }

                    // Totals for both result objects.
                    lCETransmissionCE.Heating.Q_T.AddUp();
                    lCETransmissionCE.Heating.Q_T_op.AddUp();
                    lCETransmissionCE.Heating.Q_T_we.AddUp();
                    lCETransmissionCE_FS.Heating.Q_T.AddUp();
                    lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                    lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
                }
            }
        }

        /// <summary>
        /// FX variant for zone-to-zone heating. The body matches the non-FX routine: it compares
        /// with the neighbour's Q_h_b_a inside temperatures, applies no fFx and adds into fQ_T_z.
        /// Being virtual, a derived calculator can replace it.
        /// </summary>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;            
            float[] temperatureDiff = new float[12];

            // The neighbour is looked up by this zone's ID, as in the non-FX routine.
            P0Zone lZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
            // If there is no neighbour, nothing is written.
            if (lZoneAdjacent == null)
                return;
            P2NetEnergyAnnual lQ_b_a_ADJACENT = lZoneAdjacent.P2Results.Q_h_b_a;//only for readability
            // If the neighbour's heating annual results are missing, the element contributes
            // nothing.
            if (lZoneAdjacent.P2Results.Q_h_b_a == null)
                return;

            // Example: ftheta_i 21 and a neighbour at 18 give 0.072. A coefficient of 40 gives
            // 2.88 in the sink fQ_T_z.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_nutz.ftheta_i) * 0.024f;
                lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                // Month i of the element and combined rows is assigned.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Fenestration systems add their own coefficient times the same difference.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {//Berechnungsstand_Referenzgebculeude (17).pdf[Seite 74 ] -> (x) 7.2.1.7 Operative		Transmissionswärmefluss durch Fenster an die nicht zur beheizten Zone
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                    lTransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Heating.Q_T.AddUp();
                lTransmissionCE_FS.Heating.Q_T_op.AddUp();
            }

            // The we branch overwrites temperatureDiff with the we differences of both zones.
            if(pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - lQ_b_a_ADJACENT.Q_b_mth[i].Q_b_we.ftheta_i) * 0.024f;//this difference between above is the key
                    lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;

                    // Non-operating flow adds onto Q_T and Q_T_we.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                     
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_z += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_z -= lHeatFlow;
                        lTransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                        
                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Heating.Q_T.AddUp();
                    lTransmissionCE_FS.Heating.Q_T_we.AddUp();
                }
                // Totals after both branches.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();
                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// FX variant for outside-air heating. It matches the non-FX outside routine: the
        /// coefficient is read once into lCE_H_T_D, there is no fFx factor, and the flows go to
        /// fQ_T_e. Being virtual, it can be replaced by a derived calculator.
        /// </summary>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneOutside(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {                        
            short i; //month index
            float lCE_H_T_D;
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            // The same coefficient serves the operating and we branches.
            lCE_H_T_D = lCETransmissionCE.Heating.fValue;
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            //Berechnungsstand_Referenzgebculeude (17).pdf[Seite 72 ] -> (x) 7.2.1.6 Berechnung Transmissionswärmefluss Fenster an die Außenluft					
            for (i = 0; i < 12; i++)
            {
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                // Example: ftheta_i 20, outside -5 give 25*0.024 = 0.6. With lCE_H_T_D 80, the
                // month's sink flow is 48.
                temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                lHeatFlow = lCE_H_T_D * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                // The operating value is assigned for the element and combined rows.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lFensys = null;
            // Each fenestration system adds its own coefficient times the same difference.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {
                lFensys = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lFensys.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                    lFensys.Heating.Q_T[i] += lHeatFlow;
                    lFensys.Heating.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;
                }
                lFensys.Heating.Q_T.AddUp();
                lFensys.Heating.Q_T_op.AddUp();
            }

            // The we branch recomputes the difference with the we inside temperature.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * 0.024f;
                    lHeatFlow = lCE_H_T_D * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;

                    // Non-operating flow adds onto Q_T and Q_T_we.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lFensys = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lFensys.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_e += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_e -= lHeatFlow;
                        lFensys.Heating.Q_T[i] += lHeatFlow;
                        lFensys.Heating.Q_T_we[i] += lHeatFlow;

                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }
                    lFensys.Heating.Q_T.AddUp();
                    lFensys.Heating.Q_T_we.AddUp();
                }
                // Totals after both branches.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();
                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();

            }
        }

        /// <summary>
        /// additionally summing works..
        /// NOT Validated for more than one FenSys on one CE. in this case the auffaddieren must not produce wrong results !
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        /// <param name="pSecondIteration"></param>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneUnconditionedZone(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE, bool pSecondIteration)
        {
            // FX unconditioned case for heating. The inside-outside difference is scaled by the
            // element's fFx, and no neighbour is read, so the routine always writes. The flows go
            // to fQ_T_u. With pSecondIteration true, the element, combined and fenestration rows
            // are cleared first.
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            // The clearing is needed on later passes because the fenestration and we loops below
            // only add onto the rows.
            if (pSecondIteration)
            {
                lCETransmissionCE.Heating.Q_T.Reset();
                lCETransmissionCE.Heating.Q_T_op.Reset();
                lCETransmissionCE.Heating.Q_T_we.Reset();
                lCETransmissionCE_FS.Heating.Q_T.Reset();
                lCETransmissionCE_FS.Heating.Q_T_op.Reset();
                lCETransmissionCE_FS.Heating.Q_T_we.Reset();
                
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    P2ResultsTransmissionAndSolar lFensysThermalPart = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    lFensysThermalPart.Heating.Q_T.Reset();
                    lFensysThermalPart.Heating.Q_T_op.Reset();
                    lFensysThermalPart.Heating.Q_T_we.Reset();
                }
            }

            // Example: fFx 0.5, ftheta_i 20, outside 0 give 0.5*20*0.024 = 0.24. A coefficient of
            // 40 gives 9.6 in the sink fQ_T_u.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] = pCE.ResultsParameter.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                // The operating month value is assigned for the element and combined rows.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;

                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }

            P2ResultsTransmissionAndSolar lTransmissionCE_FS = null;
            // Fenestration systems use the same fFx-scaled difference with their own heating
            // coefficients.
            foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
            {//Berechnungsstand_Referenzgebculeude (17).pdf[Seite 93 ] -> (x) 7.2.1.13 Operative		Transmissionswärmefluss durch Fenster und Glastüren an unbeheizten bzw. unklimatisierten Zonen
                lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                for (i = 0; i < 12; i++)
                {
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                    lHeatFlow = lTransmissionCE_FS.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                    lTransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lTransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;

                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_op[i] += lHeatFlow;
                }
                lTransmissionCE_FS.Heating.Q_T.AddUp();
                lTransmissionCE_FS.Heating.Q_T_op.AddUp();
            }

            // The we branch recomputes the fFx-scaled difference with the we inside temperature.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = pCE.ResultsParameter.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                    lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                    // Non-operating flow adds onto Q_T and Q_T_we.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Fenestration we shares.
                foreach (P0FenestrationSystem lFensysSingle in pCE.FenestrationSystems)
                {
                    lTransmissionCE_FS = lFensysSingle.GetResultsForFs(pZone.strObjectID);
                    for (i = 0; i < 12; i++)
                    {//Berechnungsstand_Referenzgebculeude (17).pdf[Seite 93 ] -> (x) 7.2.1.13 Operative		Transmissionswärmefluss durch Fenster und Glastüren an unbeheizten bzw. unklimatisierten Zonen
                        lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                        lHeatFlow = lTransmissionCE_FS.Heating.fValue * temperatureDiff[i];
                        if (temperatureDiff[i] > 0)
                            lSinkOrSource.Q_sink.Q_T.fQ_T_u += lHeatFlow;
                        else
                            lSinkOrSource.Q_source.Q_T.fQ_T_u -= lHeatFlow;

                        lTransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lTransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                        lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                    }
                    lTransmissionCE_FS.Heating.Q_T.AddUp();
                    lTransmissionCE_FS.Heating.Q_T_we.AddUp();
                }
                // Totals after both branches.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();
                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();
            }
        }

        /// <summary>
        /// additionally summing works..
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pQ_b_a"></param>
        /// <param name="pCE"></param>
        protected internal virtual void CalculateSinksAndSourcesTransmissionCEForCaseHeatingFirstIteration_FX_ZoneGround(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a, P0ConstructionElement pCE)
        {
            // FX ground case for heating. The flow is the Heating coefficient times fFx times
            // (ftheta_i - outside) times 0.024, added into fQ_T_s. There is no ground property, no
            // high-loss split and no fenestration loop.
            short i; //month index
            float lHeatFlow;
            P2ResultsTransmissionAndSolar lCETransmissionCE = pCE.GetResultsForCe(pZone.strObjectID);
            P2ResultsTransmissionAndSolar lCETransmissionCE_FS = pCE.GetResultsForCeAndFs(pZone.strObjectID);
            P2ResultsSinksAndSources lSinkOrSource;
            float[] temperatureDiff = new float[12];

            // Example: fFx 0.6, ftheta_i 20, outside 5 give 0.6*15*0.024 = 0.216. A coefficient of
            // 30 gives 6.48 in the sink.
            for (i = 0; i < 12; i++)
            {//for nutz must be done on own branch -> minMaxValues 
                lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_nutz;
                temperatureDiff[i] =pCE.ResultsParameter.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                if (temperatureDiff[i] > 0)
                    lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                else
                    lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                // Month i of the element and combined rows is assigned from the operating flow.
                lCETransmissionCE.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE.Heating.Q_T_op[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T[i] = lHeatFlow;
                lCETransmissionCE_FS.Heating.Q_T_op[i] = lHeatFlow;
            }
            // Non-operating months are done only when the zone has non-operating times.
            if (pZone.bHasNonOperatingTimes)
            {
                for (i = 0; i < 12; i++)
                {//for nutz must be done on own branch -> minMaxValues 
                    lSinkOrSource = pQ_b_a.Q_b_mth[i].Q_b_we;
                    temperatureDiff[i] = pCE.ResultsParameter.fFx * (lSinkOrSource.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i])* 0.024f;
                    lHeatFlow = lCETransmissionCE.Heating.fValue * temperatureDiff[i];
                    if (temperatureDiff[i] > 0)
                        lSinkOrSource.Q_sink.Q_T.fQ_T_s += lHeatFlow;
                    else
                        lSinkOrSource.Q_source.Q_T.fQ_T_s -= lHeatFlow;

                    // The we flow adds onto Q_T and Q_T_we.
                    lCETransmissionCE.Heating.Q_T[i] += lHeatFlow;                    
                    lCETransmissionCE.Heating.Q_T_we[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T[i] += lHeatFlow;
                    lCETransmissionCE_FS.Heating.Q_T_we[i] += lHeatFlow;
                }

                // Totals for the element and combined rows.
                lCETransmissionCE.Heating.Q_T.AddUp();
                lCETransmissionCE.Heating.Q_T_op.AddUp();
                lCETransmissionCE.Heating.Q_T_we.AddUp();
                lCETransmissionCE_FS.Heating.Q_T.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_op.AddUp();
                lCETransmissionCE_FS.Heating.Q_T_we.AddUp();

            }
        }
        #endregion
    }
}
