/*
 * Builds the QNG life-cycle input lists on a DIN18599Building from its envelope, technical
 * systems, energy results and extra components. GetAllCodesFromBuilding is the single public entry
 * point. It runs five passes in a fixed order: envelope materials and windows, technical systems,
 * energy carriers, additional components, then elevators. Each pass writes into a list under
 * building.EnergyResultsLCA, and most passes empty their list first. The first pass creates
 * EnergyResultsLCA when it is missing, and the elevator pass appends to the list that the
 * additional-components pass has just emptied. dicEnergySources is the only state shared between
 * methods: the energy-carrier pass fills it, and the name lookup reads it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P7Cooling;
using CalreBex.Admin;
using CalreBex.DataModel.Database;
using DIN18599DataModel.LCA;

namespace CalreBex.Parser
{
    /// <summary>
    /// Apart from the two injected references, the only state an instance keeps between runs is
    /// dicEnergySources, and the energy-carrier pass rebuilds that on every run.
    /// </summary>
    public class AssignQNGDataSets
    {
        /// <summary>
        /// Supplies the Rechenwert records looked up by QNG code, and the active table's dataset ID
        /// for grid electricity.
        /// </summary>
        private DataAdminQNG dataAdminQNG { get; set; }
        /// <summary>
        /// Used only to report errors; the null-conditional call at the catch lets this be null.
        /// </summary>
        private AdditionalInterfaces additionalInterfaces { get; set; }
        /// <summary>
        /// Maps each demand key (a QNG design code, a source ID, or "id_Electrical") to a display
        /// name. ParseEnergySourceQNG fills it and GetNameFromEnergysource reads it while the same
        /// pass builds its output.
        /// </summary>
        private Dictionary<string, string> dicEnergySources = new Dictionary<string, string>();

        /// <summary>
        /// Erzeugt die Zuordnung der QNG-Datensätze mit den Schnittstellen für Meldungen und der QNG-Datenverwaltung
        /// </summary>
        /// <param name="additionalInterfaces"></param>
        /// <param name="lDataAdmin"></param>
        public AssignQNGDataSets(AdditionalInterfaces additionalInterfaces, DataAdminQNG lDataAdmin)
        {
            // Both references are stored without checks. A null dataAdminQNG fails only later, at
            // the first Rechenwert lookup.
            this.additionalInterfaces = additionalInterfaces;
            dataAdminQNG         = lDataAdmin;
        }
        /// <summary>
        /// Gibt alle QNG-Keys nach Vorlage QNG 2.0.8 aus. Wird QNG 2.1.1 benötigt, werden die QNG-Keys nach der Tabelle RechenwertTabelle ergänzt
        /// </summary>
        /// <param name="pBuilding"></param>
        public void GetAllCodesFromBuilding(DIN18599Building pBuilding)
        {
            // A single try covers all five passes. An exception in one pass skips the passes after
            // it, and lists already filled in this run stay as they are.
            try
            {
                // Must run first, because it creates building.EnergyResultsLCA when it is null and
                // the later passes use it without checking.
                this.ParsePropertiesQNG(pBuilding);
                this.ParseHVACDataQNG(pBuilding);
                this.ParseEnergySourceQNG(pBuilding);
                // Empties theLCACalculationData_Additional before refilling it, so it has to run
                // before the elevator pass, which only appends to that list.
                this.ParseAdditionalComponentsQNG(pBuilding);
                this.ParseElevatorDataQNG(pBuilding);
            }
            catch (Exception ex)
            {
                // The exception is swallowed and reported through the event interface with a
                // general error code and its message. The caller gets no other sign that the run
                // stopped early.
                additionalInterfaces?.theEvents?.TriggerError((short)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.general_error_0001, "QNG", "Fehler bei ParseQNG: " + ex.Message, false);
            }
        }

        /// <summary>
        /// Getrennte Auflistung der Energieträger (nach QNG 2.0.8)
        /// </summary>
        /// <param name="building"></param>
        /// <returns></returns>
        private List<LCACalculationData> ParseEnergySourceQNG(DIN18599Building building)
        {
            // The building's own list is held by reference, so clearing it and adding to it change
            // the building directly. The return value is that same list.
            List<DIN18599DataModel.LCA.LCACalculationData> theLCACalculationData_Energysources = building.EnergyResultsLCA.theLCACalculationData_Energysources;
            theLCACalculationData_Energysources.Clear();
            // The names are emptied as well as the list. Otherwise a second run on the same
            // instance would repeat the Add of "id_Electrical" below, which throws on an existing
            // key.
            dicEnergySources.Clear();

            // Every demand figure in this pass comes from the as-is result set.
            DIN18599DataModel.LCA.ResultSetLCA results = building.EnergyResultsLCA.theResultsBuildingAsIs;
            // Local totals per demand key; they only exist for this call until they are turned
            // into LCACalculationData entries.
            Dictionary<string, float> pDictionary_EnergySourcesAndDemand = new Dictionary<string, float>();

            // Walks the per-carrier values in the HI result list. Each item gives a source ID and
            // an amount.
            foreach (var le in results.OtherEnergySourcesByEnergyCarrier_HI)
            {
                // The source found here is used without a null check, so every ID in the result
                // list must resolve to a source.
                P1EnergySource energySource = building.GetEnergySource(le.strEnergySourceID);
                // A non-empty design code groups the carrier under that code. An empty code keeps
                // the carrier under its own source ID.
                if (energySource.strQNGCode_design != "")
                {
                    // Carriers that share the same design code are summed under that code. A source
                    // ID that equals another source's code can still make Add below fail.
                    // GetAllCodesFromBuilding then catches and reports the exception.
                    if (pDictionary_EnergySourcesAndDemand.ContainsKey(energySource.strQNGCode_design))
                    {
                        pDictionary_EnergySourcesAndDemand[energySource.strQNGCode_design] += le.fValue;
                    }
                    else
                    {
                        pDictionary_EnergySourcesAndDemand.Add(energySource.strQNGCode_design, le.fValue);
                    }
                    // The name for a code is looked up in the Rechenwert table only once. If the
                    // table has no record for the code, no name is stored, and the entry later
                    // gets an empty name.
                    if (dicEnergySources.ContainsKey(energySource.strQNGCode_design) == false)
                    {
                        DBRechenwerttabelle rw = dataAdminQNG.GetRechenwertByCode(energySource.strQNGCode_design);
                        if (rw != null)
                        {
                            dicEnergySources.Add(energySource.strQNGCode_design, rw.name);
                        }
                    }
                }
                else
                {
                    // Carriers without a design code are kept as one entry per source ID and are
                    // never merged with each other.
                    pDictionary_EnergySourcesAndDemand.Add(le.strEnergySourceID, le.fValue);
                    if (dicEnergySources.ContainsKey(le.strEnergySourceID) == false)
                    {
                        // Without a design code, the display name falls back to the source's own
                        // name.
                        dicEnergySources.Add(le.strEnergySourceID, energySource.strName);
                    }
                }
            }

            // Runs after the carrier totals exist, because it subtracts from those entries by key,
            // and before the electricity keys are added. It may add "b 1" and "b 4".
            CorrectDemandBasedOnQNGRules(building, pDictionary_EnergySourcesAndDemand);

            // Grid electricity is the total electrical final energy less the part produced and
            // used on site. Example: 5000 − 1200 = 3800.
            float fElectricityFromPowerPlantAndUsedOnSite = results.fFinalEnergy_ElectricalPower_B6 - results.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite;
            // On-site production that is not used on site. Example: 2000 produced and 1200 used on
            // site gives 800.
            float fResultingElectricP_W = results.fFinalEnergy_ElectricalPower_ProducedOnSite - results.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite;

            // Grid electricity is always added under this fixed key. GetQNGCodeFromEnergysource
            // translates the key into a code that depends on the QNG version.
            pDictionary_EnergySourcesAndDemand.Add("id_Electrical", fElectricityFromPowerPlantAndUsedOnSite);
            // The name comes from the electricity dataset of the active table. If no record
            // matches, ?.name stores null as the name.
            this.dicEnergySources.Add("id_Electrical", this.dataAdminQNG.GetRechenwertByCode(this.dataAdminQNG.activePValueTable.DatasetID_Electrical)?.name);

            // Only a positive surplus is listed. With production equal to or below the on-site
            // use, no "Prod_PVorWind" entry is added.
            if (fResultingElectricP_W > 0)
            {
                pDictionary_EnergySourcesAndDemand.Add("Prod_PVorWind", fResultingElectricP_W);
            }

            // Creates one output entry per demand key, in the dictionary's enumeration order.
            foreach (string sKey in pDictionary_EnergySourcesAndDemand.Keys)
            {
                // GetLCACalculationDataFromEnergysource returns null in every case, so execution
                // always continues to the generic entry built below.
                LCACalculationData calcData = GetLCACalculationDataFromEnergysource(building,sKey);
                if(calcData != null)
                {
                    calcData.fAmount = pDictionary_EnergySourcesAndDemand[sKey];
                    theLCACalculationData_Energysources.Add(calcData);
                    continue;
                }
                
                // Amount, version-dependent QNG code and stored name are set for each key. A key
                // the mapping does not know gets an empty code.
                theLCACalculationData_Energysources.Add(new LCACalculationData()
                {
                    fAmount = pDictionary_EnergySourcesAndDemand[sKey],
                    strQNGCode = GetQNGCodeFromEnergysource(sKey, building.InputEnEV.enumVersionQNGDefinition),
                    strName = GetNameFromEnergysource(sKey)
                });
            }

            return theLCACalculationData_Energysources;
        }


        /// <summary>
        /// Zur Anwendung der QNG-Regeln enthält folgendes Mapping
        /// Beim Abgleich mit QNG werden folgende Einträge in die Rechenwerttabelle eingepasst
        /// Zweck sind REGELN im SKRIPT parseEnergyDemand in QNG_QNG2_0_8_für_Anwender.xlsm
        /// Elektrische Überschüsse der Stromerzeugung werden von QNG nicht berücksichtigt.
        /// </summary>
        /// <param name="building"></param>
        /// <param name="pDictionary_EnergySourcesAndDemand"></param>
        private void CorrectDemandBasedOnQNGRules(DIN18599Building building, Dictionary<string, float> pDictionary_EnergySourcesAndDemand)
        {
            // Scans heating units first and DHW units after, using the same two rules. A carrier
            // fed by several boilers has every one of their outputs subtracted.
            foreach (P5HeatGenerationUnit pu in building.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent gc in pu.Generators)
                {
                    // Only boiler components are considered; all other generators leave the totals
                    // unchanged.
                    if (gc is P58HeatGeneratorBoilerComponent)
                    {
                        // The carrier and the boiler data are resolved for each component. b is
                        // read by the biomass check below without a null check.
                        P1EnergySource es = building.GetEnergySource(gc.strEnergySource);
                        P58HeatGeneratorBoiler b = gc.Generator as P58HeatGeneratorBoiler;

                        //BZW Kondensationstechnik
                        if ((gc as P58HeatGeneratorBoilerComponent).bCondensingBoilerGas)
                        {
                            // The generator output is divided by the carrier's ff_HS_HI factor.
                            // Example: 11000 / 1.11 ≈ 9910, which is moved from the carrier onto
                            // "b 1". The carrier is looked up under its design code when it has
                            // one, otherwise under its ID. ff_HS_HI must not be zero.
                            float fReduced = gc.fQ_outg_g.fValue / es.ff_HS_HI;

                            // Uses the indexer, so the carrier must already have an entry in the
                            // totals. The key is chosen the same way as in ParseEnergySourceQNG.
                            pDictionary_EnergySourcesAndDemand[es.strQNGCode_design != "" ? es.strQNGCode_design : gc.strEnergySource] -= fReduced;

                            // "b 1" is created at zero on first use and then collects the amounts
                            // from every condensing boiler, across heating and DHW.
                            if (pDictionary_EnergySourcesAndDemand.ContainsKey("b 1") == false)
                            {
                                pDictionary_EnergySourcesAndDemand.Add("b 1", 0);
                            }
                            pDictionary_EnergySourcesAndDemand["b 1"] += fReduced;
                        }


                        //Wood
                        if (b.enumBoilerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler)
                        {
                            // Applies only to biomass boilers with one of these three burner
                            // types. Other biomass burners keep their demand on their own carrier.
                            // This check is separate from the condensing check, so one component
                            // could meet both.
                            if (b.enumBiomassBurnerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.Standard
                                || b.enumBiomassBurnerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.LogMultiple
                                || b.enumBiomassBurnerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.PelletManualFeed)
                            {
                                // Same division as the condensing rule, here moved onto "b 4".
                                // Example: output 6000 with ff_HS_HI 1.2 moves 5000.
                                float fReduced = gc.fQ_outg_g.fValue / es.ff_HS_HI;

                                // Subtracts from the carrier's entry under its design code or,
                                // without one, its source ID. The entry must already exist.
                                pDictionary_EnergySourcesAndDemand[es.strQNGCode_design != "" ? es.strQNGCode_design : gc.strEnergySource] -= fReduced;
                                // "b 4" is created at zero on first use and collects the amounts
                                // from all matching biomass boilers.
                                if (pDictionary_EnergySourcesAndDemand.ContainsKey("b 4") == false)
                                {
                                    pDictionary_EnergySourcesAndDemand.Add("b 4", 0);
                                }
                                pDictionary_EnergySourcesAndDemand["b 4"] += fReduced;
                            }
                        }
                    }
                }
            }
            // DHW generators get the same condensing and biomass rules as the heating loop above,
            // and add to the same "b 1" and "b 4" totals.
            foreach (P8DHWGenerationUnit pu in building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent gc in pu.Generators)
                {
                    // As in the heating loop, only boiler components change the totals.
                    if (gc is P58HeatGeneratorBoilerComponent)
                    {
                        P1EnergySource es = building.GetEnergySource(gc.strEnergySource);
                        P58HeatGeneratorBoiler b = gc.Generator as P58HeatGeneratorBoiler;

                        //BZW Kondensationstechnik
                        if ((gc as P58HeatGeneratorBoilerComponent).bCondensingBoilerGas)
                        {
                            // Same division by ff_HS_HI as in the heating loop, so ff_HS_HI must
                            // not be zero here either.
                            float fReduced = gc.fQ_outg_g.fValue / es.ff_HS_HI;

                            // The carrier's entry must already exist, under its design code or its
                            // source ID.
                            pDictionary_EnergySourcesAndDemand[es.strQNGCode_design != "" ? es.strQNGCode_design : gc.strEnergySource] -= fReduced;

                            if (pDictionary_EnergySourcesAndDemand.ContainsKey("b 1") == false)
                            {
                                pDictionary_EnergySourcesAndDemand.Add("b 1", 0);
                            }
                            pDictionary_EnergySourcesAndDemand["b 1"] += fReduced;
                        }


                        //Wood
                        if (b.enumBoilerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler)
                        {
                            // The same three burner types as in the heating loop qualify.
                            if (b.enumBiomassBurnerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.Standard
                                || b.enumBiomassBurnerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.LogMultiple
                                || b.enumBiomassBurnerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.PelletManualFeed)
                            {
                                float fReduced = gc.fQ_outg_g.fValue / es.ff_HS_HI;

                                // Removes the converted amount from the carrier before it is added
                                // to "b 4" below.
                                pDictionary_EnergySourcesAndDemand[es.strQNGCode_design != "" ? es.strQNGCode_design : gc.strEnergySource] -= fReduced;

                                if (pDictionary_EnergySourcesAndDemand.ContainsKey("b 4") == false)
                                {
                                    pDictionary_EnergySourcesAndDemand.Add("b 4", 0);
                                }
                                pDictionary_EnergySourcesAndDemand["b 4"] += fReduced;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Ermittelt den QNG-Code aus dem Energieträger in DIN18599Building (bei Änderungen ggf. hierher und in CorrectDemandBasedOnQNGRules anpassen)
        /// </summary>
        /// <param name="energySourceKey"></param>
        /// <param name="enumVersion"></param>
        /// <returns></returns>
        private string GetQNGCodeFromEnergysource(string energySourceKey, DIN18599DataModel.DIN18599Enumerations.EnEVEnums.VersionQNGDefinition enumVersion)
        {
            // Picks one of two mapping tables by the building's QNG version. Both tables return "b
            // …" keys unchanged and translate the "id_…" and "Prod_PVorWind" keys.
            switch (enumVersion)
            {
                // Both 1.2 variants use the first table, marked by its inline QNG2_0_8 comment.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.VersionQNGDefinition.QNGVersion_1_2_2023_08_10:
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.VersionQNGDefinition.QNGVersion_1_2_2023_08_10_AdditionKFWInfoletter:
                    switch (energySourceKey) //QNG2_0_8
                    {
                        case "b 1"://Natural Gas condensing boiler
                            return "b 1"; //b 1 Erdgas
                        case "b 2":
                            return "b 2";//Flüssiggas/Butan/Propan
                        case "b 3":
                            return "b 3";//Holzpellets
                        case "b 4":
                            return "b 4";//sonstige Festbrennstoffe
                        case "b 5":
                            return "b 5";//Heizöl
                        case "b 6":
                            return "b 6";//Fernwärme
                        case "b 7":
                            return "b 7";//Fernwärme wie 6
                        case "b 8":
                            return "b 8";
                        case "b 9"://Biogas
                            return "b 9";//b 11 Biogas
                        case "b 10":
                            return "b 10";
                        case "b 11": //PV oder Windstrom
                            return "b 11";//b 25 PV-oder Windstrom
                        // In this table natural gas and liquid gas both map to "b 2". "b 1" is
                        // reached only through the key that the condensing-boiler correction adds.
                        case "id_NaturalGas":
                            return "b 2";//Erdgas
                        case "id_LiquidGas":
                            return "b 2"; //Flüssiggas/Butan/Propan
                        case "id_Wood":
                            return "b 3";//Holzpellets
                        case "id_FuelOil":
                            return "b 5"; //Heizöl
                        case "id_HeatPlant_Fossil":
                            return "b 6";//Fernwärme fossil
                        case "id_HeatPlant_General":
                            return "b 7";//Fernwärme wie 6
                        // Grid electricity maps to "b 8" here, and to "b 18" in the second table.
                        case "id_Electrical":
                            return "b 8";
                        case "id_CoGen_Renewable":
                            return "b 9";//Biogas
                        case "id_CoGen_Fossil":
                            return "b 10";
                        // Exported on-site power maps to "b 11" here, and to "b 25" in the second
                        // table.
                        case "Prod_PVorWind":
                            return "b 11";//b 25 PV- oder Windstrom
                        // Unknown keys get an empty code instead of an exception.
                        default:
                            return "";
                    }
                // Version 1.3.1 and every version not listed above use the second table.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.VersionQNGDefinition.QNGVersion_1_3_1_2023_04_14:
                default:
                    // Pass-through keys are "b 1" to "b 16", "b 18" and "b 25". Other "b" keys
                    // such as "b 17" fall to the default and get an empty code.
                    switch (energySourceKey) //QNG2_1_0
                    {
                        case "b 1"://Natural Gas condensing boiler
                            return "b 1"; //b 1 Erdgas
                        case "b 2":
                            return "b 2";//Flüssiggas/Butan/Propan
                        case "b 3":
                            return "b 3";//Holzpellets
                        case "b 4":
                            return "b 4";//sonstige Festbrennstoffe
                        case "b 5":
                            return "b 5";//Heizöl
                        case "b 6":
                            return "b 6";//Fernwärme
                        case "b 7":
                            return "b 7";//Fernwärme wie 6
                        case "b 8":
                            return "b 8";
                        case "b 9":
                            return "b 9";//Biogas
                        case "b 10":
                            return "b 10";
                        case "b 11":
                            return "b 11"; //b 11 Stromnetz
                        case "b 12":
                            return "b 12";
                        case "b 13":
                            return "b 13";
                        case "b 14":
                            return "b 14";
                        case "b 15":
                            return "b 15";
                        case "b 16":
                            return "b 16";
                        case "b 18":
                            return "b 18"; //b 18 PV- oder Windstrom
                        case "b 25":
                            return "b 25";
                        case "id_NaturalGas":
                            return "b 2";//Erdgas
                        case "id_LiquidGas":
                            return "b 2"; //Flüssiggas/Butan/Propan
                        case "id_Wood":
                            return "b 3";//Holzpellets
                        case "id_FuelOil":
                            return "b 5"; //Heizöl
                        case "id_HeatPlant_Fossil":
                            // Both district-heat keys share "b 15" in this table, while the first
                            // table keeps them apart as "b 6" and "b 7".
                            return "b 15";//Fernwärme fossil
                        case "id_HeatPlant_General":
                            return "b 15";//Fernwärme wie 6
                        case "id_Electrical":
                            return "b 18";
                        // The cogeneration keys map to "b 6" and "b 9" here, the reverse order of
                        // the first table's "b 9" and "b 10".
                        case "id_CoGen_Renewable":
                            return "b 6";
                        case "id_CoGen_Fossil":
                            return "b 9";
                        case "Prod_PVorWind":
                            return "b 25";
                        // As in the first table, unmatched keys return an empty code.
                        default:
                            return "";
                    }
            }
        }

        /// <summary>
        /// Liefert derzeit keine vorbelegten Berechnungsdaten für den Energieträger
        /// </summary>
        /// <param name="building"></param>
        /// <param name="energySourceKey"></param>
        /// <returns></returns>
        private LCACalculationData GetLCACalculationDataFromEnergysource(DIN18599Building building, string energySourceKey)
        {
            // Returns null for every key, so callers always build the entry themselves.
            return null;
        }

        /// <summary>
        /// Ermittelt den Namen für den übergebenen Energieträger (Typ Modelledaten in DIN18599Building) aus der Dictionary
        /// </summary>
        /// <param name="energySourceKey"></param>
        /// <returns></returns>
        private string GetNameFromEnergysource(string energySourceKey)
        {
            // A key with no stored name gives an empty string instead of throwing.
            if (this.dicEnergySources.ContainsKey(energySourceKey))
            {
                return this.dicEnergySources[energySourceKey];
            }
            return "";
        }

        #region PARSE QNG
        /// <summary>
        /// Erzeugt die Codelist Parameter für den QNG-Nachweis.
        /// 
        /// Übergibt die QNG-Treiber:
        ///Liste Flächen für QNG-Nachweis in pBuilding.EnergyResultsLCA.theLCACalculationData_Windows
        ///Liste Bauteilmengen für QNG-Nachweis in pBuilding.EnergyResultsLCA.theLCACalculationData_Materials
        /// </summary>
        /// <param name="building">Alle relevanten Inputobjekte, werden hier aufgesplittet</param>
        private void ParsePropertiesQNG(DIN18599Building building)
        {
            // The result container is created only here, so this pass must run before the others
            // that use it.
            if (building.EnergyResultsLCA == null)
            {
                building.EnergyResultsLCA = new DIN18599DataModel.LCA.ResultsLCABuilding();
            }
            // Each list is created when missing or emptied when present, so repeated runs do not
            // pile up entries.
            if (building.EnergyResultsLCA.theLCACalculationData_Windows == null)
            {
                building.EnergyResultsLCA.theLCACalculationData_Windows = new List<LCACalculationData>();
            }
            else
            {
                building.EnergyResultsLCA.theLCACalculationData_Windows.Clear();
            }

            // The materials list is handled the same way as the windows list.
            if (building.EnergyResultsLCA.theLCACalculationData_Materials == null)
            {
                building.EnergyResultsLCA.theLCACalculationData_Materials = new List<LCACalculationData>();
            }
            else
            {
                building.EnergyResultsLCA.theLCACalculationData_Materials.Clear();
            }


            // Fills the two lists just prepared. Called directly, that method does not empty them.
            this.Collect_ConstructionsAndConstructionElements(building);
        }

        /// <summary>
        /// Traversiert alle Bauteile und Konstruktionen anhand der Strukturstufe pBuilding
        /// In der Folge wird der ConstructionsAndConstructionElementsParser für das Gebäude bzw. je Zone sowie für die Zusatzbauteile gerufen.
        /// </summary>
        /// <param name="pBuilding"></param>
        public void Collect_ConstructionsAndConstructionElements(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // Elements from the simplified building geometry, when there are any, are used instead
            // of the zones' elements. The zones are read only when that collection is null or
            // empty, so no element is counted twice.
            if (pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements != null && pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
            {
                this.ConstructionsAndConstructionElementsParser(pBuilding, pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements, dataAdminQNG);
            }
            else
            {
                // Each zone's elements go through the same parser into the shared materials and
                // windows lists.
                foreach (P0Zone zone in pBuilding.Zones.Values)
                {
                    this.ConstructionsAndConstructionElementsParser(pBuilding, zone.ConstructionElements, dataAdminQNG);
                }
            }

            //falls Zusatzbauteile definiert sind, dann auch bewerten
            if (pBuilding.AdditionalBuildingEnvelopeElementsForLCA != null)
            {
                if (pBuilding.AdditionalBuildingEnvelopeElementsForLCA.ConstructionElements != null && pBuilding.AdditionalBuildingEnvelopeElementsForLCA.ConstructionElements.Count > 0)
                {
                    // These elements get fresh result objects first, because the parser writes
                    // into pce.ResultsParameter and passes pfs.ResultsParameter on. Zone elements
                    // are expected to bring their own.
                    foreach (P0ConstructionElement pce in pBuilding.AdditionalBuildingEnvelopeElementsForLCA.ConstructionElements.Values)
                    {
                        pce.ResultsParameter = new DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement();
                        foreach (P0FenestrationSystem pfs in pce.FenestrationSystems)
                        {
                            pfs.ResultsParameter = new DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem();
                        }
                    }
                    this.ConstructionsAndConstructionElementsParser(pBuilding, pBuilding.AdditionalBuildingEnvelopeElementsForLCA.ConstructionElements, dataAdminQNG);
                }
            }
        }

        /// <summary>
        /// Ruft den ConstructionElementParser und den FenestrationSystemParser für jedes Bauteil der übergebenen Auflistung auf
        /// </summary>
        /// <param name="building">Gebäude-Eingabedatenstruktur</param>
        /// <param name="constructionElements">enthält die Bauteilen und Öffnungen</param>
        /// <param name="dataAdmin">enthält die Parameter für den QNG Nachweis</param>
        private void ConstructionsAndConstructionElementsParser(DIN18599Building building, SOLRETECHashtable constructionElements, DataAdminQNG dataAdmin)
        {
            // A null or empty collection adds nothing.
            if (constructionElements == null)
            {
                return;
            }
            if (constructionElements.Count < 1)
            {
                return;
            }
            foreach (P0ConstructionElement pce in constructionElements.Values)
            {
                #region ERG: alle Bauteilweise übergeben
                // Each element's own list is replaced on every run. Its entries are the same
                // objects that are added to the building-wide materials list.
                pce.ResultsParameter.theLCACalculationData = new List<LCACalculationData>();
                // The element's area fA is passed as the area for all of its layers.
                this.ConstructionElementParser(pce, pce.ResultsParameter.theLCACalculationData, building.theAdditionalInputLCA, building.EnergyResultsLCA.theLCACalculationData_Materials, dataAdmin, pce.fA);
                #endregion

                foreach (P0FenestrationSystem pfs in pce.FenestrationSystems)
                {
                    //Dachflächenfenster nicht bewerten
                    if (pfs is P0RoofLightDome == false && pfs is P0RoofLightShed == false)
                    {
                        #region ERG: alle Öffnungen
                        // The opening's own list is appended to as it stands and is not replaced
                        // first, unlike the element list above.
                        this.FenestrationSystemParser(pce, pfs, pfs.ResultsParameter.theLCACalculationData, building.theAdditionalInputLCA, building.EnergyResultsLCA.theLCACalculationData_Windows, pfs.fA);
                        #endregion
                    }


                }
            }
        }

        /// <summary>
        /// Erzeugt Baustoff + Mengen je Bauteil für den QNG Nachweis.
        /// ... verwendet pce.Construction.LayerOfConstructions
        /// </summary>
        /// <param name="constructionElement">Eingabedatenstruktur mit Bauteilen</param>
        /// <param name="elementCalcData">Berechnungsdaten des Bauteils</param>
        /// <param name="additionalInputLCA">enthält die Baustoffe</param>
        /// <param name="materialsCalcData">Gesamtliste der Bauteilmengen</param>
        /// <param name="dataAdmin">Parameter des QNG-Nachweises</param>
        /// <param name="area">Fläche des Bauteils</param>
        private void ConstructionElementParser(P0ConstructionElement constructionElement, List<LCACalculationData> elementCalcData, DIN18599DataModel.LCA.AdditionalInputLCA additionalInputLCA, List<LCACalculationData> materialsCalcData, DataAdminQNG dataAdmin, float area)
        {

            LCACalculationData lca = null;


            //falls Definition existent ist, hat diese Vorrang vor der Bestimmung über die Konstruktion
            if (constructionElement.theLCACalculationElements != null && constructionElement.theLCACalculationElements.Count > 0)
            {
                foreach (LCACalculationData l1 in constructionElement.theLCACalculationElements)
                {
                    lca = new LCACalculationData(l1);
                    elementCalcData.Add(lca);
                    materialsCalcData.Add(lca);
                }

            }

            // Elements under 0.1 area keep only their explicit entries and get no layer entries.
            if (area < 0.1f)
            {
                return;
            }

            if (constructionElement.Construction == null)
            {
                return;
            }

            LCAMaterial material = null;
            LCAMaterial zp3 = null;
            // Defaults mean a normal layer counts fully as its first material.
            float material1_percentage = 1;
            float material2_percentage = 0;


            foreach (LCALayerOfConstruction l in constructionElement.Construction.LayerOfConstructions)
            {
                // Reset for each layer, so a split from a divided layer does not carry over to the
                // next one.
                material1_percentage = 1;
                material2_percentage = 0;

                material = additionalInputLCA.GetMaterialByID(l.IDOfMaterial);
                // For a divided layer the second material's share is clamped to 0..1 and the first
                // gets the rest. If the second material is not found, the first keeps the full
                // volume.
                if (l.IsCompartmentedlayer)
                {
                    zp3 = additionalInputLCA.GetMaterialByID(l.IDOfMaterial2);
                    if (zp3 != null)
                    {
                        // Example: share 0.15, thickness 0.2 and area 10 give volumes 0.2 × 10 ×
                        // 0.85 = 1.7 and 0.2 × 10 × 0.15 = 0.3.
                        material2_percentage = l.FractionOfMaterial2;
                        if (material2_percentage > 1)
                        {
                            material2_percentage = 1;
                        }
                        if (material2_percentage < 0)
                        {
                            material2_percentage = 0;
                        }
                        material1_percentage = 1 - material2_percentage;
                        if (material1_percentage > 1)
                        {
                            material1_percentage = 1;
                        }
                        if (material1_percentage < 0)
                        {
                            material1_percentage = 0;
                        }

                    }
                }

                // A first material that cannot be found gives no entry, but the layer's second
                // material is still handled below.
                if (material != null)
                {
                    // Volume is thickness × area × share. The additional-info fields record the
                    // element ID, element name, material ID and layer name.
                    lca = new LCACalculationData()
                    {
                        strObjectID = material.strObjectID,
                        strName = material.strName,
                        fThickness = l.Thickness,
                        fArea = area,
                        fVolume = l.Thickness * area * material1_percentage,
                        iTechnicalLifetime = l.TechnicalLifeTime,
                        strQNGCode = material.strQNGCode,
                        strAdditionalInfo = constructionElement.strObjectID,
                        strAdditionalInfo2 = constructionElement.strName,
                        strAdditionalInfo3 = l.IDOfMaterial,
                        strAdditionalInfo4 = l.strName,
                        sCostGroupDIN276 = constructionElement.sCostGroupDIN276,
                        ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA,
                        ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA
                    };
                    elementCalcData.Add(lca);
                    materialsCalcData.Add(lca);
                    // Runs after the entry is added, so the unit and amount it sets are visible in
                    // both lists through the shared object.
                    this.CalculateAmountHullComponentInFunctionalUnit(dataAdmin, lca);

                }

                // The second-material entry does not set strAdditionalInfo4.
                if (l.IsCompartmentedlayer && zp3 != null)
                {
                    lca = new LCACalculationData()
                    {
                        strObjectID = zp3.strObjectID,
                        strName = zp3.strName,
                        fThickness = l.Thickness,
                        fArea = area,
                        fVolume = l.Thickness * area * material2_percentage,
                        iTechnicalLifetime = l.TechnicalLifeTime,
                        strQNGCode = zp3.strQNGCode,
                        strAdditionalInfo = constructionElement.strObjectID,
                        strAdditionalInfo2 = constructionElement.strName,
                        strAdditionalInfo3 = l.IDOfMaterial2,
                        sCostGroupDIN276 = constructionElement.sCostGroupDIN276,
                        ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA,
                        ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA
                    };
                    // The second-material entry is added to both lists and converted like the
                    // first.
                    elementCalcData.Add(lca);
                    materialsCalcData.Add(lca);
                    this.CalculateAmountHullComponentInFunctionalUnit(dataAdmin, lca);
                }
            }

        }


        /// <summary>
        /// Erzeugt die Fenstermaterialien pro FenestrationSystem (Bauteil-Öffnung-Kombination)
        /// </summary>
        /// <param name="constructionElement">enthält das Bauteil der Öffnung</param>
        /// <param name="fenestrationSystem">enthält die aktuelle Öffnung</param>
        /// <param name="fenestrationCalcData">Berechnungsdaten der Öffnung</param>
        /// <param name="additionalInputLCA"></param>
        /// <param name="windowsCalcData">Gesamtliste der Fenstermaterialien</param>
        /// <param name="area"></param>
        private void FenestrationSystemParser(P0ConstructionElement constructionElement, P0FenestrationSystem fenestrationSystem, List<LCACalculationData> fenestrationCalcData, DIN18599DataModel.LCA.AdditionalInputLCA additionalInputLCA, List<LCACalculationData> windowsCalcData, float area)
        {
            LCACalculationData lca = null;

            //falls Definition existent ist, hat diese Vorrang vor der Bestimmung über das Fenster
            if (fenestrationSystem.theLCACalculationElements != null && fenestrationSystem.theLCACalculationElements.Count > 0)
            {
                foreach (LCACalculationData l1 in fenestrationSystem.theLCACalculationElements)
                {
                    lca = new LCACalculationData(l1);
                    fenestrationCalcData.Add(lca);
                    windowsCalcData.Add(lca);
                }

            }

            // Without a window, only the explicit entries are kept.
            if (fenestrationSystem.Window == null)
            {
                return;
            }


            // The glazing share is read from the opening's results. If that value is below 0.01,
            // the window's value is used; if that is also below 0.01, 0.7 is used. The result is
            // then clamped to 0..1. Example: 0 and 0.005 give 0.7, and 1.3 becomes 1.
            float fArea_Glazing = fenestrationSystem.ResultsParameter.fF_F;

            if (fArea_Glazing < 0.01f && fenestrationSystem.Window != null)
            {
                fArea_Glazing = fenestrationSystem.Window.fF_F;
            }
            if (fArea_Glazing < 0.01f)
            {
                fArea_Glazing = 0.7f;
            }
            if (fArea_Glazing < 0f)
            {
                fArea_Glazing = 0f;
            }
            if (fArea_Glazing > 1f)
            {
                fArea_Glazing = 1f;
            }



            // Glazing gets area and amount equal to the opening area times the glazing share.
            // Example: 2.5 × 0.7 = 1.75.
            if (fenestrationSystem.Window?.theLCACalculationElements_Glazing != null)
            {
                lca = new LCACalculationData(fenestrationSystem.Window.theLCACalculationElements_Glazing);
                lca.strAdditionalInfo = fenestrationSystem.strObjectID + "_Glazing";
                lca.strAdditionalInfo2 = fenestrationSystem.strName + " (Verglasung)";
                lca.strAdditionalInfo3 = fenestrationSystem.Window.strObjectID;
                lca.strAdditionalInfo4 = fenestrationSystem.Window.strName;
                fenestrationCalcData.Add(lca);
                windowsCalcData.Add(lca);

                // Set after adding; both lists hold the same object, so both see the values.
                lca.fArea = fenestrationSystem.fA * fArea_Glazing;
                lca.fAmount = fenestrationSystem.fA * fArea_Glazing;

                lca.sCostGroupDIN276 = constructionElement.sCostGroupDIN276;
                lca.ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA;
                lca.ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA;
            }

            // Frame area is the rest of the opening, 2.5 × 0.3 = 0.75 in the example above. Its
            // amount is taken from the full opening area, 2.5 / 1.8204 × 5.42 ≈ 7.44, and does not
            // depend on the glazing share.
            if (fenestrationSystem.Window?.theLCACalculationElements_Frame != null)
            {
                lca = new LCACalculationData(fenestrationSystem.Window.theLCACalculationElements_Frame);
                lca.strAdditionalInfo = fenestrationSystem.strObjectID + "_Frame";
                lca.strAdditionalInfo2 = fenestrationSystem.strName + " (Rahmen)";
                lca.strAdditionalInfo3 = fenestrationSystem.Window.strObjectID;
                lca.strAdditionalInfo4 = fenestrationSystem.Window.strName;
                fenestrationCalcData.Add(lca);
                windowsCalcData.Add(lca);
                lca.fArea = fenestrationSystem.fA * (1 - fArea_Glazing);
                lca.sCostGroupDIN276 = constructionElement.sCostGroupDIN276;
                lca.ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA;
                lca.ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA;
                lca.fAmount = fenestrationSystem.fA / 1.8204f * 5.42f;
            }

            if (fenestrationSystem.Window?.theLCACalculationElements_Frame2 != null)
            {
                // The second frame gets the same area and amount formulas as the first frame.
                lca = new LCACalculationData(fenestrationSystem.Window.theLCACalculationElements_Frame2);
                lca.strAdditionalInfo = fenestrationSystem.strObjectID + "_Frame2";
                lca.strAdditionalInfo2 = fenestrationSystem.strName + " (Rahmen2)";
                lca.strAdditionalInfo3 = fenestrationSystem.Window.strObjectID;
                lca.strAdditionalInfo4 = fenestrationSystem.Window.strName;

                lca.sCostGroupDIN276 = constructionElement.sCostGroupDIN276;
                lca.ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA;
                lca.ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA;
                fenestrationCalcData.Add(lca);
                windowsCalcData.Add(lca);
                lca.fArea = fenestrationSystem.fA * (1 - fArea_Glazing);
                lca.fAmount = fenestrationSystem.fA / 1.8204f * 5.42f;
            }

            // The spacer uses the frame formulas but does not set strAdditionalInfo3 or
            // strAdditionalInfo4.
            if (fenestrationSystem.Window?.theLCACalculationElements_Spacer != null)
            {
                lca = new LCACalculationData(fenestrationSystem.Window.theLCACalculationElements_Spacer);
                lca.strAdditionalInfo = fenestrationSystem.strObjectID + "_Spacer";
                lca.strAdditionalInfo2 = fenestrationSystem.strName + " (Abstandshalter)";
                lca.sCostGroupDIN276 = constructionElement.sCostGroupDIN276;
                lca.ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA;
                lca.ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA;
                fenestrationCalcData.Add(lca);
                windowsCalcData.Add(lca);
                lca.fArea = fenestrationSystem.fA * (1 - fArea_Glazing);
                lca.fAmount = fenestrationSystem.fA / 1.8204f * 5.42f;
            }

            // Each extra window entry is copied and tagged with the opening and the element's cost
            // group and flags. Its amount is copied unchanged from the source entry.
            if (fenestrationSystem.Window?.theAdditionalLCACalculationElements != null)
            {
                foreach (LCACalculationData l1 in fenestrationSystem.Window.theAdditionalLCACalculationElements)
                {
                    lca = new LCACalculationData(l1);
                    lca.strAdditionalInfo = fenestrationSystem.strObjectID;
                    lca.strAdditionalInfo2 = fenestrationSystem.strName;
                    lca.sCostGroupDIN276 = constructionElement.sCostGroupDIN276;
                    lca.ConsideredAsNewForKG300_LCA = constructionElement.ConsideredAsNewForKG300_LCA;
                    lca.ConsideredAsExistingForKG300_LCA = constructionElement.ConsideredAsExistingForKG300_LCA;
                    fenestrationCalcData.Add(lca);
                    windowsCalcData.Add(lca);
                    lca.fAmount = l1.fAmount;
                }

            }

        }

        /// <summary>
        /// Looks up the entry's QNG code and converts its volume or area into the functional unit
        /// of the matching Rechenwert record.
        /// </summary>
        public void CalculateAmountHullComponentInFunctionalUnit(DataAdminQNG dataAdminQNG, LCACalculationData pCalcData)
        {

            // With no matching record the entry stays as it is, and neither its unit nor its
            // amount is set.
            CalreBex.DataModel.Database.DBRechenwerttabelle rw = dataAdminQNG.GetRechenwertByCode(pCalcData.strQNGCode);
            if (rw == null)
            {
                return; //QNG-Code nicht vorhanden
            }

            // The unit is stored on the entry even for units the switch does not handle. For those
            // units fAmount is left unchanged.
            string sFunctionalUnit = pCalcData.strUnit = rw.functionalUnit;
            switch (sFunctionalUnit)
            {
                // Example: volume 1.7 with density 2000 gives 3400.
                case "kg":
                    pCalcData.fAmount = pCalcData.fVolume * rw.density;
                    break;
                // The same example in "t" gives 3400 / 1000 = 3.4.
                case "t":
                    pCalcData.fAmount = (pCalcData.fVolume * rw.density) / 1000f;
                    break;
                // The area is used when it is above 0.01. Otherwise volume is divided by the
                // record's defined thickness, for example 0.3 / 0.15 = 2. If neither applies,
                // fAmount stays unchanged.
                case "m²":
                    if (pCalcData.fArea > 0.01f)
                    {
                        pCalcData.fAmount = pCalcData.fArea;
                        break;
                    }
                    if (rw.definedThickness > 0.01f && pCalcData != null)
                    {
                        pCalcData.fAmount = pCalcData.fVolume / rw.definedThickness;
                    }
                    break;
                case "m³":
                    pCalcData.fAmount = pCalcData.fVolume;
                    break;
                // Matches the unit text exactly, trailing period included, and counts the entry as
                // one piece.
                case "Stück.":
                    pCalcData.fAmount = 1;
                    break;
            }
        }

        /// <summary>
        /// Erfasst die Berechnungsdaten der Anlagentechnik (Erzeuger, Lüftung, Photovoltaik, Batterie) in theLCACalculationData_HVAC
        /// </summary>
        /// <param name="building">Ziel ist building.EnergyResultsLCA.theLCACalculationData_HVAC</param>
        private void ParseHVACDataQNG(DIN18599Building building)
        {
            // Rebuilt from scratch on every run, so entries from an earlier run are dropped.
            building.EnergyResultsLCA.theLCACalculationData_HVAC.Clear();
            foreach (P5HeatGenerationUnit pu in building.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent gc in pu.Generators)
                {

                    // Missing data objects are created on the components themselves, so this pass
                    // changes the building. The name is overwritten with the component name each
                    // time.
                    if (gc.theLCACalculationData == null)
                    {
                        gc.theLCACalculationData = new DIN18599DataModel.LCA.LCACalculationData();
                    }
                    gc.theLCACalculationData.strName = gc.strName;
                    // Only a design code of "-1" keeps an entry out of the list. Any other value,
                    // an empty one included, puts it in.
                    if (gc.theLCACalculationData.strQNGCode_design != "-1")
                    {
                        building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(gc.theLCACalculationData);
                    }

                    //kleine Rohre bei Wärmepumpen bis zum Index.....00450
                    if (gc is P58HeatGeneratorHeatPumpComponent)
                    {
                        if ((gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes == null)
                        {
                            (gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes = new LCACalculationData();
                        }
                        (gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes.strName = "Rohre für " + gc.strName;

                        if ((gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes.strQNGCode_design != "-1")
                        {
                            building.EnergyResultsLCA.theLCACalculationData_HVAC.Add((gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes);
                        }
                    }
                }
            }


            // DHW generators follow the same rules as the heating loop, including the extra pipes
            // entry for heat pumps.
            foreach (P8DHWGenerationUnit pu in building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent gc in pu.Generators)
                {
                    if (gc.theLCACalculationData == null)
                    {
                        gc.theLCACalculationData = new DIN18599DataModel.LCA.LCACalculationData();
                    }
                    gc.theLCACalculationData.strName = gc.strName;
                    if (gc.theLCACalculationData.strQNGCode_design != "-1")
                    {
                        building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(gc.theLCACalculationData);
                    }

                    //kleine Rohre bei Wärmepumpen bis zum Index.....00450
                    if (gc is P58HeatGeneratorHeatPumpComponent)
                    {
                        if ((gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes == null)
                        {
                            (gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes = new LCACalculationData();
                        }

                        (gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes.strName = "Rohre für " + gc.strName;
                        if ((gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes.strQNGCode_design != "-1")
                        {
                            building.EnergyResultsLCA.theLCACalculationData_HVAC.Add((gc as P58HeatGeneratorHeatPumpComponent).theLCACalculationDataPipes);
                        }
                    }
                }
            }


            // Cooling generators get a data object and name in the same way, but no pipes entry.
            foreach (P7ColdGenerationUnit pu in building.UnitCooling.Values)
            {
                foreach (P7ColdGeneratorComponent cg in pu.Generators)
                {
                    if (cg.theLCACalculationData == null)
                    {
                        cg.theLCACalculationData = new DIN18599DataModel.LCA.LCACalculationData();
                    }
                    cg.theLCACalculationData.strName = cg.strName;

                    if (cg.theLCACalculationData.strQNGCode_design != "-1")
                    {
                        building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(cg.theLCACalculationData);
                    }
                }
            }

            //Lüftung-Unit
            foreach (P7ACSystemUnit vu in building.UnitAC.Values)
            {
                // Air-conditioning units are handled at unit level, not per generator.
                if (vu.theLCACalculationData == null)
                {
                    vu.theLCACalculationData = new DIN18599DataModel.LCA.LCACalculationData();
                }
                vu.theLCACalculationData.strName = vu.strName;
                if (vu.theLCACalculationData.strQNGCode_design != "-1")
                {
                    building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(vu.theLCACalculationData);
                }
            }

            foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit vu in building.UnitRV.Values)
            {
                // Residential ventilation units follow the same pattern.
                if (vu.theLCACalculationData == null)
                {
                    vu.theLCACalculationData = new DIN18599DataModel.LCA.LCACalculationData();
                }
                vu.theLCACalculationData.strName = vu.strName;
                if (vu.theLCACalculationData.strQNGCode_design != "-1")
                {
                    building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(vu.theLCACalculationData);
                }
            }

            //Photovoltaik + Batterie

            foreach (DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV pv in building.UnitRenewable.GetPVGenerators())
            {
                // Each PV generator's entry follows the same create, name and "-1" pattern.
                if (pv.theLCACalculationData == null)
                {
                    pv.theLCACalculationData = new DIN18599DataModel.LCA.LCACalculationData();
                }
                pv.theLCACalculationData.strName = pv.strName;
                if (pv.theLCACalculationData.strQNGCode_design != "-1")
                {
                    building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(pv.theLCACalculationData);
                }

                // Sits inside the PV loop, so with a battery one entry is added for each PV
                // generator, and none when there are no PV generators. The entry has code "10.50",
                // the battery's fC_eff as its amount and lifetimes of 40 and 20.
                if (building.UnitRenewable.bHasBattery)
                {
                    building.EnergyResultsLCA.theLCACalculationData_HVAC.Add(new LCACalculationData()
                    {
                        strName = "Batterie",
                        iTechnicalLifetime_design = 20,
                        strQNGCode = "10.50", fAmount = building.UnitRenewable.Battery.fC_eff,
                        iTechnicalLifetime = 40
                    });
                }
            }

        }

        /// <summary>
        /// Übernimmt die Zusatzbauteile (Treppen, Öltanks usw.) in theLCACalculationData_Additional
        /// </summary>
        /// <param name="building"></param>
        private void ParseAdditionalComponentsQNG(DIN18599Building building)
        {
            // Refilled with the input objects themselves rather than copies, so later changes to
            // these entries also change the input.
            building.EnergyResultsLCA.theLCACalculationData_Additional.Clear();
            foreach (LCACalculationData l1 in building.theAdditionalInputLCA.StairsOilTanks_Etc)
            {
                building.EnergyResultsLCA.theLCACalculationData_Additional.Add(l1);
            }

        }



        /// <summary>
        /// Ergänzt die Aufzugsdaten in theLCACalculationData_Additional
        /// </summary>
        /// <param name="building"></param>
        private void ParseElevatorDataQNG(DIN18599Building building)
        {
            // Appends to the list emptied by the additional-components pass. It adds each
            // elevator's base and floor-dependent entries by reference and skips the ones that are
            // null.
            foreach (LCAElevator ecla in building.theAdditionalInputLCA.Elevators)
            {
                if (ecla.theLCACalculationElements_BaseComponent != null)
                {
                    building.EnergyResultsLCA.theLCACalculationData_Additional.Add(ecla.theLCACalculationElements_BaseComponent);
                }
                if (ecla.theLCACalculationElements_FloorDepending != null)
                {
                    building.EnergyResultsLCA.theLCACalculationData_Additional.Add(ecla.theLCACalculationElements_FloorDepending);
                }
            }

        }
        #endregion
    }
}
