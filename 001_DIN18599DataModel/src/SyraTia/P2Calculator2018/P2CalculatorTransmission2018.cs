/*
 * Extends the base transmission calculator with three overrides that work on one zone. The first
 * sums the transmission coefficient parts of each construction element into the zone's heating and
 * cooling totals. A reference building has a shortcut that skips this. The other two turn an
 * element's cooling coefficient into monthly heat sinks or sources using a shared
 * temperature-difference table by element type. Each monthly amount is written into the zone's
 * monthly balance pQ_b_a (operating record, plus the non-operating record when the zone has
 * non-operating times) and into the per-element, per-fenestration-system and combined result
 * series. Yearly totals of those series are refreshed with AddUp only after every monthly value is
 * written, so that call order must be kept.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;
using System;
using AdjacentTo = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo;
using ConstructionElementType = DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType;

namespace SyraTia.P2Calculator2018
{
    /// <summary>
    /// Klasse zum 2. Teil der Berechnungen DIN V 18599. Hier die verschiedenen Berechnungen zur Transmission.
    /// </summary>
    class P2CalculatorTransmission2018 : DIN18599P2Calculator.P2CalculatorTransmission
    {
        #region Constructors and Destructors

        /// <summary>
        /// Basis-Konstruktor.
        /// </summary>
        /// <param name="additionalInterfaces">Verweis auf weitere Schnittstellen.</param>
        internal P2CalculatorTransmission2018(AdditionalInterfaces additionalInterfaces)
            : base(additionalInterfaces)
        {
        }

        #endregion

        #region Public methods and operators

        /// <summary>Berechnet die flächenspezifischen Wärmedurchgangskoeffizienten (H'_T) in der jeweiligen Zone.</summary>
        /// <param name="pBuild">Parameter pBuild.</param>
        /// <param name="pZone">Parameter pZone.</param>
        /// <param name="pForEnev">Zeigt an, ob nach EnEV zu rechnen ist.</param>
        /// <param name="pForEnEV09">Parameter pForEnEV09.</param>
        protected internal override void CalculateSpecificHeatTransferCoefficientsForTransmission(
            DIN18599Building pBuild,
            P0Zone pZone,
            bool pForEnev,
            bool pForEnEV09)
        {
            P2ResultsParameterConstructionElement resultsParameter = null;
            P2ResultsTransmissionAndSolar resultsTransmissionAndSolar = null;

            // Shortcut for a reference building under EnEV but not EnEV09 whose zone is heated or
            // cooled: the coefficient is the reference specific value times the zone area, e.g.
            // fH_T_ref 0.5 and A 200 give 100. Heating and cooling each get it only if the zone
            // has that use. The early return skips the per-element sums and both AddUp calls
            // below.
            if (pForEnev && !pForEnEV09 && pBuild.IsReferenceBuilding && !pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    pZone.P2Results.H_T_h.fValue = pZone.ResultsEnEV07.fH_T_ref * pZone.ResultsEnEV07.A.fValue;
                }

                if (pZone.ResultsParameterZone.IsCooled)
                {
                    pZone.P2Results.H_T_c.fValue = pZone.ResultsEnEV07.fH_T_ref * pZone.ResultsEnEV07.A.fValue;
                }

                return;
            }

            // Every element of the zone contributes. The parts are added with +=, so the zone's
            // H_T_h and H_T_c parts grow from whatever they held before this call.
            foreach (P0ConstructionElement ce in pZone.ConstructionElements.Values)
            {
                resultsParameter = ce.ResultsParameter;
                // Looks up the element's combined element-and-fenestration record for this zone by
                // the zone's object ID.
                resultsTransmissionAndSolar = ce.GetResultsForCeAndFs(pZone.strObjectID);

                // Heating and cooling are switched separately because the record carries its own
                // adjacency case for each. Each conditioned case adds one partial coefficient (iz,
                // D, iu or s) plus the fH_T_WB part. UnconditionedZoneUnconditionedZone and any
                // enum value not listed add nothing.
                switch (resultsTransmissionAndSolar.enAdjacentToCaseHeating)
                {
                    case AdjacentTo.ZoneZone:
                        pZone.P2Results.H_T_h.fH_T_iz += resultsTransmissionAndSolar.Heating.fH_T_iz;
                        pZone.P2Results.H_T_h.fH_T_WB += resultsTransmissionAndSolar.Heating.fH_T_WB;
                        break;
                    case AdjacentTo.ZoneOutside:
                        pZone.P2Results.H_T_h.fH_T_D += resultsTransmissionAndSolar.Heating.fH_T_D;
                        pZone.P2Results.H_T_h.fH_T_WB += resultsTransmissionAndSolar.Heating.fH_T_WB;
                        break;
                    case AdjacentTo.ZoneUnconditionedZone:
                        pZone.P2Results.H_T_h.fH_T_iu += resultsTransmissionAndSolar.Heating.fH_T_iu;
                        pZone.P2Results.H_T_h.fH_T_WB += resultsTransmissionAndSolar.Heating.fH_T_WB;
                        break;
                    case AdjacentTo.ZoneGround:
                        pZone.P2Results.H_T_h.fH_T_s += resultsTransmissionAndSolar.Heating.fH_T_s;
                        pZone.P2Results.H_T_h.fH_T_WB += resultsTransmissionAndSolar.Heating.fH_T_WB;
                        break;
                    case AdjacentTo.UnconditionedZoneUnconditionedZone:
                        break;
                }

                // Same mapping for cooling, reading the Cooling record into H_T_c. The same
                // element can land in a different case here than for heating.
                switch (resultsTransmissionAndSolar.enAdjacentToCaseCooling)
                {
                    case AdjacentTo.ZoneZone:
                        pZone.P2Results.H_T_c.fH_T_iz += resultsTransmissionAndSolar.Cooling.fH_T_iz;
                        pZone.P2Results.H_T_c.fH_T_WB += resultsTransmissionAndSolar.Cooling.fH_T_WB;
                        break;
                    case AdjacentTo.ZoneOutside:
                        pZone.P2Results.H_T_c.fH_T_D += resultsTransmissionAndSolar.Cooling.fH_T_D;
                        pZone.P2Results.H_T_c.fH_T_WB += resultsTransmissionAndSolar.Cooling.fH_T_WB;
                        break;
                    case AdjacentTo.ZoneUnconditionedZone:
                        pZone.P2Results.H_T_c.fH_T_iu += resultsTransmissionAndSolar.Cooling.fH_T_iu;
                        pZone.P2Results.H_T_c.fH_T_WB += resultsTransmissionAndSolar.Cooling.fH_T_WB;
                        break;
                    case AdjacentTo.ZoneGround:
                        pZone.P2Results.H_T_c.fH_T_s += resultsTransmissionAndSolar.Cooling.fH_T_s;
                        pZone.P2Results.H_T_c.fH_T_WB += resultsTransmissionAndSolar.Cooling.fH_T_WB;
                        break;
                    case AdjacentTo.UnconditionedZoneUnconditionedZone:
                        break;
                }
            }

            // AddUp runs once, after the loop, so it sees the contribution of every element.
            pZone.P2Results.H_T_h.AddUp();
            pZone.P2Results.H_T_c.AddUp();
        }

        /// <summary>Berechnet die Wärmesenken und Wärmequellen für die Transmission für den Fall Kühlen pro Bauteil im Fall FX = Zone-unkonditionierte Zone.</summary>
        /// <param name="pBuild">Parameter pBuild.</param>
        /// <param name="pZone">Parameter pZone.</param>
        /// <param name="pQ_b_a">Parameter pQ_b_a.</param>
        /// <param name="pCE">Parameter pCE.</param>
        /// <param name="pSecondIteration">Parameter pSecondIteration.</param>
        protected internal override void CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneUnconditionedZone(
            DIN18599Building pBuild,
            P0Zone pZone,
            P2NetEnergyAnnual pQ_b_a,
            P0ConstructionElement pCE,
            bool pSecondIteration)
        {
            Int16 im;
            float fQ_T;

            // Only outside-facing element types read the climate zone's monthly outside
            // temperatures.
            var climaticZone = pBuild.ResultsParameterBuilding.ClimaticZone;

            P2ResultsSinksAndSources nq_b_nutz;

            // The record from GetResultsForCe holds the element alone. The record from
            // GetResultsForCeAndFs is the combined series that this method fills with the element
            // plus all its fenestration systems.
            P2ResultsTransmissionAndSolar resultsTransmissionAndSolarCE = pCE.GetResultsForCe(
                pZone.strObjectID);
            P2ResultsTransmissionAndSolar resultsTransmissionAndSolarCEandFs = pCE.GetResultsForCeAndFs(
                pZone.strObjectID);
            P2ResultsTransmissionAndSolar resultsTransmissionAndSolar = null;

            // Monthly difference between the inside temperature and a reference temperature chosen
            // by element type. The array starts at zero, so for a type not in the switch fQ_T is 0
            // every month and each month falls into the source branch without changing anything.
            float[] fDeltaThetaMonth = new float[12];

            // The switch uses the type of pCE.Fx. The inside temperature always comes from the
            // operating record Q_b_nutz, also when the non-operating loops below reuse these
            // differences.
            switch (pCE.Fx.enConstructionElementType)
            {
                case ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                case ConstructionElementType.Roof_SystemBoundary:
                case ConstructionElementType.NotDefined:
                    for (im = 0; im < 12; im++)
                    {
                        // Outside-facing elements use the monthly outside temperature, e.g. inside
                        // 24 and outside 18.5 give 5.5.
                        fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i -
                                               climaticZone.OutsideTemperatures.fValues[im];
                    }

                    break;
                case ConstructionElementType.Ceiling_2_UnheatedAttic:
                case ConstructionElementType.Wall_Ceiling_2_Abseite:
                case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                case ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                    for (im = 0; im < 12; im++)
                    {
                        // Fixed 35 for attics, Abseite, glazed buffers and roof spaces. Inside 24
                        // gives -11, so such months become sources.
                        fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 35;
                    }

                    break;
                case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                    for (im = 0; im < 12; im++)
                    {
                        // Fixed 30 for unheated spaces; inside 24 gives -6.
                        fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 30;
                    }

                    break;
                case ConstructionElementType.HeatedBasementFloor_2_Ground:
                case ConstructionElementType.HeatedBasementWall_2_Ground:
                case ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                case ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                case ConstructionElementType.Elevated_Floor:
                case ConstructionElementType.Baseplate_Low_Heated_Spaces:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                case ConstructionElementType.SimplifiedToGround:
                case ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                    // Ground, basement and low-heated types use 18 when the element's fRx is above
                    // 1 and 21 otherwise. For example, inside 24 with fRx 1.2 gives 6, and with
                    // fRx 1.0 gives 3.
                    if (pCE.Fx.fRx > 1)
                    {
                        for (im = 0; im < 12; im++)
                        {
                            fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 18.0f;
                        }
                    }
                    else
                    {
                        for (im = 0; im < 12; im++)
                        {
                            fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 21.0f;
                        }
                    }

                    break;
            }

            // On a second pass the result series are zeroed first. The fenestration and
            // non-operating loops add with +=, so without the reset the first pass's values would
            // be counted twice. The sink and source fields in pQ_b_a are not reset here.
            if (pSecondIteration)
            {
                resultsTransmissionAndSolarCE.Cooling.Q_T.Reset();
                resultsTransmissionAndSolarCE.Cooling.Q_T_op.Reset();
                resultsTransmissionAndSolarCE.Cooling.Q_T_we.Reset();
                resultsTransmissionAndSolarCEandFs.Cooling.Q_T.Reset();
                resultsTransmissionAndSolarCEandFs.Cooling.Q_T_op.Reset();
                resultsTransmissionAndSolarCEandFs.Cooling.Q_T_we.Reset();

                // Each fenestration system keeps its own per-zone record, which is reset the same
                // way.
                foreach (P0FenestrationSystem pFx in pCE.FenestrationSystems)
                {
                    resultsTransmissionAndSolar = pFx.GetResultsForFs(pZone.strObjectID);
                    resultsTransmissionAndSolar.Cooling.Q_T.Reset();
                    resultsTransmissionAndSolar.Cooling.Q_T_op.Reset();
                    resultsTransmissionAndSolar.Cooling.Q_T_we.Reset();
                }
            }

            // Operating period for the element alone: fQ_T is its cooling coefficient times the
            // month's difference times 0.024, e.g. coefficient 10 and difference 5 give 1.2.
            for (im = 0; im < 12; im++)
            {
                nq_b_nutz = pQ_b_a.Q_b_mth[im].Q_b_nutz;

                fQ_T = resultsTransmissionAndSolarCE.Cooling.fValue * fDeltaThetaMonth[im] * 0.024f;


                // A positive difference adds fQ_T to the fQ_T_u sink. Otherwise fQ_T is negative
                // or zero, and subtracting it raises the source by its magnitude, e.g. -1.2 adds
                // 1.2 to the source.
                if (fDeltaThetaMonth[im] > 0)
                {
                    nq_b_nutz.Q_sink.Q_T.fQ_T_u += fQ_T;
                }
                else
                {
                    nq_b_nutz.Q_source.Q_T.fQ_T_u -= fQ_T;
                }

                // These lines assign with = rather than +=. This loop must therefore run before
                // the fenestration loop, which adds onto the combined series; in the reverse order
                // the element's value would overwrite the systems' share.
                resultsTransmissionAndSolarCE.Cooling.Q_T[im] = fQ_T;
                resultsTransmissionAndSolarCE.Cooling.Q_T_op[im] = fQ_T;

                resultsTransmissionAndSolarCEandFs.Cooling.Q_T[im] = fQ_T;
                resultsTransmissionAndSolarCEandFs.Cooling.Q_T_op[im] = fQ_T;
            }

            // Each fenestration system uses its own cooling coefficient with the same monthly
            // differences and feeds the same sink or source. Its amount goes both into its own
            // series and onto the combined series, so the combined series ends as the element plus
            // all systems.
            foreach (P0FenestrationSystem pFx in pCE.FenestrationSystems)
            {
                resultsTransmissionAndSolar = pFx.GetResultsForFs(pZone.strObjectID);

                for (im = 0; im < 12; im++)
                {
                    nq_b_nutz = pQ_b_a.Q_b_mth[im].Q_b_nutz;

                    fQ_T = resultsTransmissionAndSolar.Cooling.fValue * fDeltaThetaMonth[im] * 0.024f;

                    if (fDeltaThetaMonth[im] > 0)
                    {
                        nq_b_nutz.Q_sink.Q_T.fQ_T_u += fQ_T;
                    }
                    else
                    {
                        nq_b_nutz.Q_source.Q_T.fQ_T_u -= fQ_T;
                    }

                    resultsTransmissionAndSolar.Cooling.Q_T[im] += fQ_T;
                    resultsTransmissionAndSolar.Cooling.Q_T_op[im] += fQ_T;

                    resultsTransmissionAndSolarCEandFs.Cooling.Q_T[im] += fQ_T;
                    resultsTransmissionAndSolarCEandFs.Cooling.Q_T_op[im] += fQ_T;
                }

                // Only the system's Q_T and Q_T_op totals are refreshed here; its Q_T_we total is
                // summed in the non-operating branch.
                resultsTransmissionAndSolar.Cooling.Q_T.AddUp();
                resultsTransmissionAndSolar.Cooling.Q_T_op.AddUp();
            }


            // With non-operating times the same monthly differences are booked a second time, into
            // the non-operating record Q_b_we. Q_T then holds operating plus non-operating
            // amounts, while Q_T_op and Q_T_we keep the two periods apart.
            if (pZone.bHasNonOperatingTimes)
            {
                for (im = 0; im < 12; im++)
                {
                    // The variable is reused for the non-operating record, so sinks and sources
                    // below land in Q_b_we, not Q_b_nutz.
                    nq_b_nutz = pQ_b_a.Q_b_mth[im].Q_b_we;
                    fQ_T = resultsTransmissionAndSolarCE.Cooling.fValue * fDeltaThetaMonth[im] * 0.024f;

                    if (fDeltaThetaMonth[im] > 0)
                    {
                        nq_b_nutz.Q_sink.Q_T.fQ_T_u += fQ_T;
                    }
                    else
                    {
                        nq_b_nutz.Q_source.Q_T.fQ_T_u -= fQ_T;
                    }

                    resultsTransmissionAndSolarCE.Cooling.Q_T[im] += fQ_T;
                    // Q_T_we of the element and of the combined series is assigned here, so this
                    // loop has to come before the fenestration loop that adds onto the combined
                    // Q_T_we.
                    resultsTransmissionAndSolarCE.Cooling.Q_T_we[im] = fQ_T;

                    resultsTransmissionAndSolarCEandFs.Cooling.Q_T[im] += fQ_T;
                    resultsTransmissionAndSolarCEandFs.Cooling.Q_T_we[im] = fQ_T;
                }

                // Fenestration systems add their non-operating amounts onto their own series and
                // onto the combined series, in the same way as in the operating loop.
                foreach (P0FenestrationSystem pFx in pCE.FenestrationSystems)
                {
                    resultsTransmissionAndSolar = pFx.GetResultsForFs(pZone.strObjectID);

                    for (im = 0; im < 12; im++)
                    {
                        nq_b_nutz = pQ_b_a.Q_b_mth[im].Q_b_we;
                        fQ_T = resultsTransmissionAndSolar.Cooling.fValue * fDeltaThetaMonth[im] * 0.024f;

                        if (fDeltaThetaMonth[im] > 0)
                        {
                            nq_b_nutz.Q_sink.Q_T.fQ_T_u += fQ_T;
                        }
                        else
                        {
                            nq_b_nutz.Q_source.Q_T.fQ_T_u -= fQ_T;
                        }

                        resultsTransmissionAndSolar.Cooling.Q_T[im] += fQ_T;
                        resultsTransmissionAndSolar.Cooling.Q_T_we[im] += fQ_T;

                        resultsTransmissionAndSolarCEandFs.Cooling.Q_T[im] += fQ_T;
                        resultsTransmissionAndSolarCEandFs.Cooling.Q_T_we[im] += fQ_T;
                    }

                    resultsTransmissionAndSolar.Cooling.Q_T.AddUp();
                    resultsTransmissionAndSolar.Cooling.Q_T_we.AddUp();
                }
            }

            // The element's totals are summed after this branch, so the element and CE-and-FS
            // series get their yearly totals refreshed with or without non-operating times.
            resultsTransmissionAndSolarCE.Cooling.Q_T.AddUp();
            // Q_T_op and Q_T_we are refreshed even when only one of them was written this pass.
            resultsTransmissionAndSolarCE.Cooling.Q_T_op.AddUp();
            resultsTransmissionAndSolarCE.Cooling.Q_T_we.AddUp();

            resultsTransmissionAndSolarCEandFs.Cooling.Q_T.AddUp();
            resultsTransmissionAndSolarCEandFs.Cooling.Q_T_op.AddUp();
            resultsTransmissionAndSolarCEandFs.Cooling.Q_T_we.AddUp();
        }

        /// <summary>Berechnet die Wärmesenken und Wärmequellen für die Transmission für den Fall Kühlen pro Bauteil im Fall FX = Zone-Erdreich.</summary>
        /// <param name="pBuild">Parameter pBuild.</param>
        /// <param name="pZone">Parameter pZone.</param>
        /// <param name="pQ_b_a">Parameter pQ_b_a.</param>
        /// <param name="pCE">Parameter pCE.</param>
        protected internal override void CalculateSinksAndSourcesTransmissionCEForCaseCooling_FX_ZoneGround(
            DIN18599Building pBuild,
            P0Zone pZone,
            P2NetEnergyAnnual pQ_b_a,
            P0ConstructionElement pCE)
        {
            Int16 im;
            float fQ_T;

            // Only outside-facing element types read the monthly outside temperatures from this
            // climate zone.
            var climaticZone = pBuild.ResultsParameterBuilding.ClimaticZone;

            P2ResultsSinksAndSources nq_b_nutz;

            P2ResultsParameterConstructionElement resultsParameter = pCE.ResultsParameter;
            P2ResultsTransmissionAndSolar resultsTransmissionAndSolarCE = pCE.GetResultsForCe(
                pZone.strObjectID);
            P2ResultsTransmissionAndSolar resultsTransmissionAndSolarCEandFs = pCE.GetResultsForCeAndFs(
                pZone.strObjectID);

            // Uses the same temperature-difference table as the unconditioned-zone method. It
            // stays zero for types not listed, so those months add nothing and fall into the
            // source branch.
            float[] fDeltaThetaMonth = new float[12];

            switch (pCE.Fx.enConstructionElementType)
            {
                case ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                case ConstructionElementType.Roof_SystemBoundary:
                case ConstructionElementType.NotDefined:
                    for (im = 0; im < 12; im++)
                    {
                        fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i -
                                               climaticZone.OutsideTemperatures.fValues[im];
                    }

                    break;
                case ConstructionElementType.Ceiling_2_UnheatedAttic:
                // As in the unconditioned-zone method, this list also maps Abseite to 35 degrees
                // C.
                case ConstructionElementType.Wall_Ceiling_2_Abseite:
                case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                case ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                    for (im = 0; im < 12; im++)
                    {
                        fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 35;
                    }

                    break;
                case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                    for (im = 0; im < 12; im++)
                    {
                        fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 30;
                    }

                    break;
                case ConstructionElementType.HeatedBasementFloor_2_Ground:
                case ConstructionElementType.HeatedBasementWall_2_Ground:
                case ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                case ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                case ConstructionElementType.Elevated_Floor:
                case ConstructionElementType.Baseplate_Low_Heated_Spaces:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                case ConstructionElementType.SimplifiedToGround:
                case ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                    // Same choice as above: 18 when fRx is above 1, otherwise 21.
                    if (pCE.Fx.fRx > 1)
                    {
                        for (im = 0; im < 12; im++)
                        {
                            fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 18.0f;
                        }
                    }
                    else
                    {
                        for (im = 0; im < 12; im++)
                        {
                            fDeltaThetaMonth[im] = pQ_b_a.Q_b_mth[im].Q_b_nutz.ftheta_i - 21.0f;
                        }
                    }

                    break;
            }

            // Only the element's own coefficient is used. Fenestration systems are not visited and
            // nothing is reset first, so the combined series receives exactly the element's values
            // by assignment. For example, coefficient 8 and difference 3 give 0.576, booked as a
            // sink.
            for (im = 0; im < 12; im++)
            {
                nq_b_nutz = pQ_b_a.Q_b_mth[im].Q_b_nutz;
                fQ_T = resultsTransmissionAndSolarCE.Cooling.fValue * fDeltaThetaMonth[im] * 0.024f;

                // Amounts go to the fQ_T_s sink or source instead of fQ_T_u. A negative fQ_T is
                // subtracted and so raises the source by its magnitude.
                if (fDeltaThetaMonth[im] > 0)
                {
                    nq_b_nutz.Q_sink.Q_T.fQ_T_s += fQ_T;
                }
                else
                {
                    nq_b_nutz.Q_source.Q_T.fQ_T_s -= fQ_T;
                }

                // Assigning with = overwrites the operating values of both series each call, so no
                // reset flag is needed for Q_T and Q_T_op.
                resultsTransmissionAndSolarCE.Cooling.Q_T[im] = fQ_T;
                resultsTransmissionAndSolarCE.Cooling.Q_T_op[im] = fQ_T;

                resultsTransmissionAndSolarCEandFs.Cooling.Q_T[im] = fQ_T;
                resultsTransmissionAndSolarCEandFs.Cooling.Q_T_op[im] = fQ_T;
            }

            // The non-operating period books the same amounts into Q_b_we. Here Q_T_we is added
            // onto with += in both series, so its monthly values build on what the series already
            // held.
            if (pZone.bHasNonOperatingTimes)
            {
                for (im = 0; im < 12; im++)
                {
                    nq_b_nutz = pQ_b_a.Q_b_mth[im].Q_b_we;
                    fQ_T = resultsTransmissionAndSolarCE.Cooling.fValue * fDeltaThetaMonth[im] * 0.024f;

                    if (fDeltaThetaMonth[im] > 0)
                    {
                        nq_b_nutz.Q_sink.Q_T.fQ_T_s += fQ_T;
                    }
                    else
                    {
                        nq_b_nutz.Q_source.Q_T.fQ_T_s -= fQ_T;
                    }

                    // Q_T gets the non-operating amount on top of the operating amount assigned
                    // above, so it holds the sum of both periods.
                    resultsTransmissionAndSolarCE.Cooling.Q_T[im] += fQ_T;
                    resultsTransmissionAndSolarCE.Cooling.Q_T_we[im] += fQ_T;

                    resultsTransmissionAndSolarCEandFs.Cooling.Q_T[im] += fQ_T;
                    resultsTransmissionAndSolarCEandFs.Cooling.Q_T_we[im] += fQ_T;
                }
            }

            // As above, the yearly totals are summed with or without non-operating times.
            resultsTransmissionAndSolarCE.Cooling.Q_T.AddUp();
            resultsTransmissionAndSolarCE.Cooling.Q_T_op.AddUp();
            resultsTransmissionAndSolarCE.Cooling.Q_T_we.AddUp();

            resultsTransmissionAndSolarCEandFs.Cooling.Q_T.AddUp();
            resultsTransmissionAndSolarCEandFs.Cooling.Q_T_op.AddUp();
            resultsTransmissionAndSolarCEandFs.Cooling.Q_T_we.AddUp();
        }

        #endregion
    }
}
