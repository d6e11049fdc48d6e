/*
 * Runs the QNG life-cycle assessment for a building. Init builds the helpers and loads data.
 * StartCalculationQNG then resets the building's LCA results and runs the LCA kernel, sets the
 * ratio of fQ_p_exist to fQ_p_max, selects the data version, assigns codes and parses the building
 * into lists of LCACalculationData. Each entry is looked up by its QNG code in DataAdmin's value
 * table and passed to the impact and mass calculators, which add into the shared
 * theResultsBuildingAsIs set. After base amounts and required maximums by building type and the
 * final totals, the lists are sorted, materials and windows are grouped, and names are filled.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CalreBex;
using CalreBex.Parser;
using CalreBex.Admin;
using CalreBex.Assign;
using DIN18599DataModel.P0GeneralModel;
using CalreBex.DataModel.Database;
using TalveLio;
using CalreBex.Calculation;
using DIN18599DataModel.LCA;

namespace CalreBex
{
    public class NavigatorQNG : INavigatorQNG
    {
        #region Attributes
        /// <summary>
        /// Holds the value tables. SetVersion, every code lookup and both base amount methods go
        /// through it, and AssignDataSets receives the same instance.
        /// </summary>
        internal Admin.DataAdminQNG DataAdmin;
        /// <summary>
        /// Created with the instance rather than in Init, so ReplaceEventHandler and
        /// GetEventHandling work before Init. StartCalculationQNG checks theEvents for null before
        /// handing it to the kernel and before reporting an error.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces ExtraInterfaces = new BeldeRen.AdditionalInterfaces();
        internal AssignQNGCodes AssignCodes;
        internal AssignQNGDataSets AssignDataSets;
        internal TalveLio.KernelLCA LcaKernel;
        internal CalculateBuildingMass BuildingMassCalculator;
        internal CalculateImpact ImpactCalculator;

        #endregion
        #region Methods
        /// <summary>
        /// Must run before StartCalculationQNG, which uses every field set here. DataAdmin is
        /// created first because AssignQNGDataSets takes it. The result is whatever DataAdmin.Init
        /// reports, and the helpers stay in place even when that is false.
        /// </summary>
        public bool Init()
        {
            DataAdmin = new DataAdminQNG();
            AssignCodes = new AssignQNGCodes(ExtraInterfaces);
            AssignDataSets = new AssignQNGDataSets(ExtraInterfaces, DataAdmin);
            LcaKernel = new TalveLio.KernelLCA();
            BuildingMassCalculator = new CalculateBuildingMass();
            ImpactCalculator = new CalculateImpact();
            return DataAdmin.Init();
        }

        /// <summary>
        /// Always returns 0, including when a step inside the try block fails; such a failure shows
        /// only through the event handler.
        /// </summary>
        public int StartCalculationQNG(DIN18599Building pBuilding, DIN18599Building pReferenceBuilding)
        {
            pBuilding.EnergyResultsLCA = new DIN18599DataModel.LCA.ResultsLCABuilding();
            // The LCA kernel reports to the navigator's handler, so that a failed energy calculation
            // (an empty building, say) reaches the host.
            if (ExtraInterfaces.theEvents != null)
            {
                LcaKernel.ReplaceEventHandler(ExtraInterfaces.theEvents);
            }
            // The LCA kernel replaces EnergyResultsLCA, so it runs before the ratio is set on it.
            LcaKernel.CalculateForQNG(pBuilding);

            // Both stay 0, and the ratio stays 1, when the building has no GEG residential
            // results.
            float f_Qh_GEG_exist = 0;
            float f_Qh_GEG_max = 0;
            pBuilding.EnergyResultsLCA.RatioResidentialBuildingAsIsToReferenceBuilding = 1;
            if (pBuilding?.ResultsGEG20?.Residential != null)
            {
                f_Qh_GEG_exist = pBuilding.ResultsGEG20.Residential.fQ_p_exist;
                f_Qh_GEG_max = pBuilding.ResultsGEG20.Residential.fQ_p_max;
                // Example: fQ_p_exist 44 and fQ_p_max 55 give a ratio of 0.8. A maximum of 0.1 or
                // less keeps the default of 1.
                if (f_Qh_GEG_max > 0.1f) // Division by 0 may occur
                {
                    pBuilding.EnergyResultsLCA.RatioResidentialBuildingAsIsToReferenceBuilding = f_Qh_GEG_exist / f_Qh_GEG_max;
                }
            }

            {
                //Read data if not already done!
                DataAdmin.SetVersion(pBuilding.InputEnEV.enumVersionQNGDefinition);
            }

            // Codes are assigned before the parse inside the try block collects them. This call
            // and SetVersion sit outside that block, so their exceptions go to the caller instead
            // of the event handler.
            AssignQNGCodes(pBuilding);

            // Reused across the loops. Only the material and energy source loops test it for null.
            DBRechenwerttabelle rechenwert = null;

            try
            {
                ParseBuildingForLCAData(pBuilding);
                //In the parseBuildingForLCAData all used codes are extracted and counted. This is done once. All further calculations are done from the lists.
                foreach (LCACalculationData pData in pBuilding.EnergyResultsLCA.theLCACalculationData_Materials)
                {
                    // Empty codes and codes starting with "b" get no impact and no mass. A code
                    // the lookup does not resolve is skipped as well.
                    if (pData.strQNGCode == "" || pData.strQNGCode.StartsWith("b"))
                    {
                        continue;
                    }
                    rechenwert = DataAdmin.GetRechenwertByCode(pData.strQNGCode);
                    if (rechenwert != null)
                    {
                        ImpactCalculator.CalculateImpactProducts(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, rechenwert, pData, false);
                        BuildingMassCalculator.CalculateBuildingMassTotalAndOnlyRenewable(pBuilding, pData);
                    }
                }
                // The window, HVAC and additional loops pass the lookup result straight on,
                // without the null test used for materials.
                foreach (LCACalculationData pData in pBuilding.EnergyResultsLCA.theLCACalculationData_Windows)
                {
                    ImpactCalculator.CalculateImpactProducts(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, DataAdmin.GetRechenwertByCode(pData.strQNGCode), pData, false);
                    BuildingMassCalculator.CalculateBuildingMassTotalAndOnlyRenewable(pBuilding, pData);
                }
                foreach (LCACalculationData pData in pBuilding.EnergyResultsLCA.theLCACalculationData_HVAC)
                {
                    //Photovoltaik:
                    if (pData.strQNGCode == "10.23" || pData.strQNGCode == "10.24" || pData.strQNGCode == "10.48" || pData.strQNGCode == "10.49" || pData.strQNGCode == "10.50")
                    {
                        //Divide by amount of self consumed pv energy
                        pData.fAmount *= pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite / pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedOnSite;
                    }
                    ImpactCalculator.CalculateImpactProducts(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, DataAdmin.GetRechenwertByCode(pData.strQNGCode), pData, false);
                    BuildingMassCalculator.CalculateBuildingMassTotalAndOnlyRenewable(pBuilding, pData);
                }
                foreach (LCACalculationData pData in pBuilding.EnergyResultsLCA.theLCACalculationData_Additional)
                {
                    // Only the additional entries pass true as the last argument; the other
                    // product loops pass false.
                    ImpactCalculator.CalculateImpactProducts(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, DataAdmin.GetRechenwertByCode(pData.strQNGCode), pData, true);
                    BuildingMassCalculator.CalculateBuildingMassTotalAndOnlyRenewable(pBuilding, pData);
                }
                // Every energy source found in the table gets B6_1. Only the source whose code
                // equals the active table's DatasetID_Electrical also gets B6_2 and B6_3, both
                // with the electrical dataset.
                foreach (LCACalculationData pData in pBuilding.EnergyResultsLCA.theLCACalculationData_Energysources)
                {
                    rechenwert = DataAdmin.GetRechenwertByCode(pData.strQNGCode);
                    if (rechenwert != null)
                    {
                        // An unnamed source takes the table entry's name, which the sort by
                        // strName below then uses.
                        if (pData.strName == "")
                        {
                            pData.strName = rechenwert.name;
                        }
                        ImpactCalculator.CalculateImpactEnergyDemandB6_1(pBuilding.EnergyResultsLCA, pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, rechenwert, DataAdmin.activePValueTable, pData);
                        if (pData.strQNGCode == DataAdmin.activePValueTable.DatasetID_Electrical)
                        {
                            ImpactCalculator.CalculateImpactEnergyDemandB6_2(pBuilding, pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, DataAdmin.GetRechenwertByCode(DataAdmin.activePValueTable.DatasetID_Electrical), pData);
                            ImpactCalculator.CalculateImpactEnergyDemandB6_3(pBuilding.EnergyResultsLCA, pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, DataAdmin.GetRechenwertByCode(DataAdmin.activePValueTable.DatasetID_Electrical), pData);
                        }
                    }
                }

                // Runs once after all sources, with the electrical dataset, whether or not an
                // electrical source was in the list.
                ImpactCalculator.CalculateImpactEnergyDemandB6(pBuilding.EnergyResultsLCA, pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, DataAdmin.GetRechenwertByCode(DataAdmin.activePValueTable.DatasetID_Electrical));
                // B1 comes from the building's cooling fluid input, not from the parsed lists.
                ImpactCalculator.CalculateImpactB1(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, pBuilding.theAdditionalInputLCA.CoolingFluids);

                // The residential and non-residential checks are separate. A building that matches
                // neither gets no base amount and no required maximum from here.
                if (pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding)
                {
                    //Hierbei sind für die Klimawirkung des Gebäudes die Baukonstruktionen sowie die technischen Anlagen zu berücksichtigen.
                    //Dagegen werden Außenanlagen weder für die Ist-Gebäude noch für die Vergleichsgebäude berücksichtigt.
                    //Zunächst sind die Grundbeträge zu wählen, die für die Klimawirkung des gleichartigen Vergleichsgebäudes Durchschnittswerte darstellen.
                    //Für die Ermittlung der relevanten Stoffe für Wohngebäude wurde beispielhaft als Bezugsobjekt ein Gebäude mit
                    //einer Gebäudegeometrie und einem Endenergiebedarf von Qh=55 kWh/m²a gemäß Referenzgebäude ausgewählt.
                    //Ist hierbei für ein reales Wohngebäude das Verhältnis der Endenergiebedarfe Ist-Gebäude zu Referenzgebäude mit z.T. erheblich großen Abweichungen kleiner 0.8,
                    //so ist ein Anpassungsfaktor K = E_Bemessung(real) / E_Bemessung(Referenz) bzw. E_Bemessung(real) / E_Bemessung(Referenz) zu berechnen.
                    DataAdmin.GetBaseAmount_Residential(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, pBuilding.EnergyResultsLCA.RatioResidentialBuildingAsIsToReferenceBuilding, pBuilding);
                    //The stuff is stored at the building. We just need to calculate it.
                    ImpactCalculator.CalculateRequiredMaximumImpactsResidentialBuildings(pBuilding.theAdditionalInputLCA, pBuilding.EnergyResultsLCA);
                }

                if (pBuilding.ResultsParameterBuilding.IsPureNonResidentialBuilding)
                {
                    //Non residential buildings use another base amount definition.
                    DataAdmin.GetBaseAmountByLCAClass_LevelOfRequirementAndModule_NonResidential(pBuilding, pBuilding.EnergyResultsLCA.theResultsBuildingAsIs, pBuilding.EnergyResultsLCA.RatioResidentialBuildingAsIsToReferenceBuilding, pBuilding.theAdditionalInputLCA);
                    // Besides the electrical dataset, the non-residential maximum also receives
                    // the table entry for code "b 1", one of the codes the material loop skips.
                    ImpactCalculator.CalculateRequiredMaximumImpactsNonResidentialBuildings(pBuilding, ExtraInterfaces.theEvents, pBuilding.theAdditionalInputLCA, pBuilding.EnergyResultsLCA, DataAdmin.GetRechenwertByCode(DataAdmin.activePValueTable.DatasetID_Electrical), DataAdmin.GetRechenwertByCode("b 1"));
                }

                // Runs after every step above that receives theResultsBuildingAsIs, so the sums
                // include what those steps stored. It is skipped when an exception ends the try
                // block early.
                GetTotalImpactsToBeCompared(pBuilding.EnergyResultsLCA.theResultsBuildingAsIs);
            }
            catch (Exception e)
            {
                // The exception is swallowed. Without a handler it leaves no trace, and the method
                // still sorts, groups and returns 0. Module values added before the failure stay
                // in the results.
                if (ExtraInterfaces?.theEvents != null)
                {
                    //Should never happen. Anyways keep it...
                    ExtraInterfaces.theEvents.TriggerErrorAndGetDescriptionFromErrorCode(0, "QNG_Error_0001", "Fehler bei QNG-Berechnung: " + e.Message, false);
                }
            }
            // Sorting also runs after an exception and replaces each list with a new sorted list.
            // The additional list keeps its original order.
            pBuilding.EnergyResultsLCA.theLCACalculationData_Materials = pBuilding.EnergyResultsLCA.theLCACalculationData_Materials.OrderBy(dt => dt.strName).ToList();
            pBuilding.EnergyResultsLCA.theLCACalculationData_Windows = pBuilding.EnergyResultsLCA.theLCACalculationData_Windows.OrderBy(dt => dt.strName).ToList();
            pBuilding.EnergyResultsLCA.theLCACalculationData_HVAC = pBuilding.EnergyResultsLCA.theLCACalculationData_HVAC.OrderBy(dt => dt.strName).ToList();
            pBuilding.EnergyResultsLCA.theLCACalculationData_Energysources = pBuilding.EnergyResultsLCA.theLCACalculationData_Energysources.OrderBy(dt => dt.strName).ToList();

            // Grouping works on the sorted lists, so groups come in the order of their first
            // member by name. HVAC and energy sources are not grouped.
            pBuilding.EnergyResultsLCA.theLCACalculationData_GroupedMaterials = GetGroupedLCAData(pBuilding.EnergyResultsLCA.theLCACalculationData_Materials);
            pBuilding.EnergyResultsLCA.theLCACalculationData_GroupedWindows = GetGroupedLCAData(pBuilding.EnergyResultsLCA.theLCACalculationData_Windows);

            // Names are filled after sorting, so strQNGName does not affect the order.
            SetQNGNames(pBuilding.EnergyResultsLCA.theLCACalculationData_HVAC);
            SetQNGNames(pBuilding.EnergyResultsLCA.theLCACalculationData_Energysources);
            return 0;
        }
        /// <summary>
        /// Looks up strQNGCode_design first and falls back to strQNGCode only when the design code
        /// is empty. Entries whose code the table does not resolve keep their current strQNGName.
        /// Null and empty lists are left alone.
        /// </summary>
        private void SetQNGNames(List<LCACalculationData> pDatas)
        {
            if (pDatas == null)
            {
                return;
            }
            if (pDatas.Count < 1)
            {
                return;
            }
            string curQNGCode = "";
            DBRechenwerttabelle rechenwert = null;
            foreach (LCACalculationData pData in pDatas)
            {
                curQNGCode = pData.strQNGCode_design;
                if (curQNGCode == "")
                {
                    curQNGCode = pData.strQNGCode;
                }
                rechenwert = DataAdmin.GetRechenwertByCode(curQNGCode);
                if (rechenwert != null)
                {
                    pData.strQNGName = rechenwert.name;
                }
            }
        }
        /// <summary>
        /// Sums entries that share QNG code, technical lifetime and cost group into one new entry,
        /// leaving out entries with an empty code. Example: two entries with code 1.1, lifetime 50
        /// and cost group 330 weighing 100 and 50 give one entry weighing 150. A null or empty
        /// input yields a new empty list.
        /// </summary>
        private List<LCACalculationData> GetGroupedLCAData(List<LCACalculationData> pDatas)
        {
            if (pDatas == null)
            {
                return new List<LCACalculationData>();
            }
            if (pDatas.Count < 1)
            {
                return new List<LCACalculationData>();
            }
            List<LCACalculationData> theGroupedMaterials = new List<LCACalculationData>();
            foreach (LCACalculationData oData in pDatas)
            {
                if (oData.strQNGCode == "")
                {
                    continue;
                }
                LCACalculationData nData = GetMaterialFromQNGCode(theGroupedMaterials, oData);

                nData.fAmount += oData.fAmount;
                nData.fWeight += oData.fWeight;
                nData.fArea += oData.fArea;
                nData.fVolume += oData.fVolume;
                nData.fPENRT += oData.fPENRT;
                nData.fGWP += oData.fGWP;
            }
            return theGroupedMaterials;
        }

        /// <summary>
        /// Uses a linear search, so grouping n entries takes up to n×n comparisons. On a miss it
        /// adds a copy of pData with every summed value and both info strings cleared, so the
        /// caller's additions start from 0.
        /// </summary>
        private LCACalculationData GetMaterialFromQNGCode(List<LCACalculationData> pDatas, LCACalculationData pData)
        {
            foreach (LCACalculationData lAC in pDatas)
            {
                if (lAC.strQNGCode == pData.strQNGCode && lAC.iTechnicalLifetime == pData.iTechnicalLifetime && lAC.sCostGroupDIN276 == pData.sCostGroupDIN276)
                {
                    return lAC;
                }
            }
            LCACalculationData nData = new LCACalculationData(pData);
            pDatas.Add(nData);

            nData.fAmount = 0;
            nData.fWeight = 0;
            nData.fArea = 0;
            nData.fVolume = 0;
            nData.fPENRT = 0;
            nData.fGWP = 0;
            nData.strAdditionalInfo = "";
            nData.strAdditionalInfo2 = "";

            return nData;
        }
        /// <summary>
        /// Returns the handler set through ReplaceEventHandler, or the one ExtraInterfaces started
        /// with.
        /// </summary>
        public DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling()
        {
            return ExtraInterfaces.theEvents;
        }

        public void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            ExtraInterfaces.theEvents = DIN18599DataModel.DIN18599EventHandling.EventHandling.ForHost(pEventHandling);
        }

        public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Passes DataAdmin along, so Init must have run first.
        /// </summary>
        public void AssignQNGCodes(DIN18599Building pBuilding)
        {
            AssignCodes.DoTheAssign(pBuilding, DataAdmin);
        }

        public void ParseBuildingForLCAData(DIN18599Building pBuilding)
        {
            AssignDataSets.GetAllCodesFromBuilding(pBuilding);
        }


        public void CreateError(string message)
        {
        }

        public void CreateWarning(string message)
        {
        }
        /// <summary>
        /// Calculates thetotal impacts to be compared with the minimum and premium requirements (for QNG certification).
        /// </summary>
        /// <param name="resultSetLCA"></param>
        public void GetTotalImpactsToBeCompared(DIN18599DataModel.LCA.ResultSetLCA resultSetLCA)
        {
            // The Plus and Premium totals share the module sum A1_3 + B1 + B4 + B6 + C3 + C4 and
            // differ only in the base amount added. Example: modules summing to 400 with a
            // baseAmount_Plus_A_C of 100 give a Total_Plus of 500.
            resultSetLCA.GWP.Total_Plus = resultSetLCA.GWP.A1_3 + resultSetLCA.GWP.B1 + resultSetLCA.GWP.B4 + resultSetLCA.GWP.B6 + resultSetLCA.GWP.C3 + resultSetLCA.GWP.C4 + resultSetLCA.GWP.baseAmount_Plus_A_C;
            resultSetLCA.PENRT.Total_Plus = resultSetLCA.PENRT.A1_3 + resultSetLCA.PENRT.B1 + resultSetLCA.PENRT.B4 + resultSetLCA.PENRT.B6 + resultSetLCA.PENRT.C3 + resultSetLCA.PENRT.C4 + resultSetLCA.PENRT.baseAmount_Plus_A_C;
            resultSetLCA.GWP.Total_Premium = resultSetLCA.GWP.A1_3 + resultSetLCA.GWP.B1 + resultSetLCA.GWP.B4 + resultSetLCA.GWP.B6 + resultSetLCA.GWP.C3 + resultSetLCA.GWP.C4 + resultSetLCA.GWP.baseAmount_Premium_A_C;
            resultSetLCA.PENRT.Total_Premium = resultSetLCA.PENRT.A1_3 + resultSetLCA.PENRT.B1 + resultSetLCA.PENRT.B4 + resultSetLCA.PENRT.B6 + resultSetLCA.PENRT.C3 + resultSetLCA.PENRT.C4 + resultSetLCA.PENRT.baseAmount_Premium_A_C;
        }

        #endregion

    }
}
