/*
 * Adapts the 2011 P1 calculation for EnEV'13: it installs an EnEV13 consistency check, changes the
 * primary energy factor of electrical sources, recomputes the specific transmission heat loss per
 * zone and for the building, and turns off the additional electricity demand. GetHt writes its
 * results into the zone and building result parameters, and it reads transmission results that
 * must already be present on zones, construction elements and fenestration systems.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;
using QuavoNix.P1Calculator2011;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;

namespace VelvaFen.P1CalculatorEnEV13
{
    public class P1CalcEnEV13 : P1Calc2011
    {
        public P1CalcEnEV13(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
          : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            CheckConsistency = new P1CheckConsistencyEnEV13(pAdditionalInterfaces, pCalculatorsInterfaces);
        }

        /// <summary>
        /// For electrical sources the factor type is ignored: a building calculated according to
        /// EnEV16 gets 1.8, and any other building gets the source's ff_p_notRenewable.
        /// Non-electrical sources follow the base rule.
        /// </summary>
        protected internal override float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            if (pESrc.enumCategory == (short)P1Enums.CategoryEnergySource.Electrical)
            {
                if (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16")
                    return 1.8f;
                return pESrc.ff_p_notRenewable;
            }
            return base.GetPrimaryEnergyFactor(pBuilding, pESrc, pTypeOfPrimaryEnergyFactor);
        }

        /// <summary>
        /// Two sums run side by side. fHTMnFX weights fH_T_s by fFx unless the DIN 13370 value is
        /// used, and never weights fH_T_iu. fHTAnFX always weights fH_T_iu and weights fH_T_s under
        /// the same condition. fH_T_D is never weighted. Example: one wall of 100 with fH_T_D 20,
        /// fH_T_iu 10, fFx 0.5 and no fH_T_s gives 30 and 25, so the zone values are 0.3 and 0.25.
        /// </summary>
        protected internal override void GetHt(DIN18599Building pBuilding)
        {
            float fNFAGes = 0.0f, fAWGes = 0.0f, fHTBnFXAdd = 0.0f, fHTBGes = 0.0f, fHTMnFX = 0, fHTAnFX = 0, fFxWert;
            fFxWert = 1;
            P2ResultsParameterConstructionElement pResultsPCe = null;
            P2ResultsTransmissionAndSolar pResultsCETrans = null;
            P2ResultsTransmissionAndSolar pResultsFTrans = null;

            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    // The zone's fH_T_WB enters both building sums but not the zone ratios below.
                    fHTBnFXAdd = fHTBnFXAdd + zone.P2Results.H_T_h.fH_T_WB;
                    fHTBGes = fHTBGes + zone.P2Results.H_T_h.fH_T_WB;
                    fAWGes = 0;
                    fHTMnFX = 0;
                    fHTAnFX = 0;

                    foreach (P0ConstructionElement pCe in zone.ConstructionElements.Values)
                    {
                        pResultsPCe = pCe.ResultsParameter;
                        fFxWert = pResultsPCe.fFx;
                        pResultsCETrans = pCe.GetResultsForCe(zone.strObjectID);

                        // Elements adjacent to internal space are skipped together with their
                        // windows. The EnEV element type excludes only the element's own values,
                        // not its fenestration systems.
                        if (pResultsCETrans.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal)
                        {
                            if (pCe.enumEnEV09ConstructionElementType != (short)EnEV09ConstructionElementType.NotYetDefined && pCe.enumEnEV09ConstructionElementType != (short)EnEV09ConstructionElementType.NotToBeConsideredForEnEV && pCe.enumEnEV09ConstructionElementType != (short)EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                            {
                                fHTMnFX = fHTMnFX + pResultsCETrans.Heating.fH_T_D;
                                fHTAnFX = fHTAnFX + pResultsCETrans.Heating.fH_T_D;
                                fHTMnFX = fHTMnFX + pResultsCETrans.Heating.fH_T_iu;
                                fHTAnFX = fHTAnFX + (fFxWert * pResultsCETrans.Heating.fH_T_iu);
                                if (pResultsCETrans.bUseValueOfDIN13370)
                                {
                                    fHTMnFX = fHTMnFX + pResultsCETrans.Heating.fH_T_s;
                                    fHTAnFX = fHTAnFX + pResultsCETrans.Heating.fH_T_s;
                                }
                                else
                                {
                                    fHTMnFX = fHTMnFX + (fFxWert * pResultsCETrans.Heating.fH_T_s);
                                    fHTAnFX = fHTAnFX + (fFxWert * pResultsCETrans.Heating.fH_T_s);
                                }
                                fAWGes = fAWGes + pCe.fA;
                            }

                            // Fenestration systems use the fFx of the construction element they
                            // belong to.
                            foreach (P0FenestrationSystem fs in pCe.FenestrationSystems)
                            {
                                pResultsFTrans = fs.GetResultsForFs(zone.strObjectID);
                                if (fs.enumEnEV09FenestrationSystemType != (short)EnEV09FenestrationSystemType.NotYetDefined && fs.enumEnEV09FenestrationSystemType != (short)EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                                {
                                    fHTMnFX = fHTMnFX + pResultsFTrans.Heating.fH_T_D;
                                    fHTAnFX = fHTAnFX + pResultsFTrans.Heating.fH_T_D;
                                    fHTMnFX = fHTMnFX + pResultsFTrans.Heating.fH_T_iu;
                                    fHTAnFX = fHTAnFX + (fFxWert * pResultsFTrans.Heating.fH_T_iu);
                                    fAWGes = fAWGes + fs.fA;
                                }
                            }
                        }
                    }

                    // A zone with no counted area keeps its previous ratios; the same holds for
                    // the building below.
                    if (fAWGes > 0.0001f)
                    {
                        zone.ResultsParameterZone.fH_T_rel_18599 = fHTMnFX / fAWGes;
                        zone.ResultsParameterZone.fH_T_rel_IncludingFX = fHTAnFX / fAWGes;
                    }

                    fNFAGes = fNFAGes + fAWGes;
                    fHTBGes = fHTBGes + fHTMnFX;
                    fHTBnFXAdd = fHTBnFXAdd + fHTAnFX;
                }
            }

            if (fNFAGes > 0.0001f)
            {
                pBuilding.ResultsParameterBuilding.fH_T_rel_18599 = fHTBGes / fNFAGes;
                pBuilding.ResultsParameterBuilding.fH_T_rel_IncludingFX = fHTBnFXAdd / fNFAGes;
            }
        }

        internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            return false;
        }

        protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
        }
    }
}
