/*
 * Fills the energy-source table of the database and names the default source IDs for one edition,
 * as Build calls it among the other Fill steps. FillP1 picks the edition-dependent values first,
 * then adds each row through AddEnergySource, which builds a P1EnergySource and appends it. The
 * grid electricity factor depends on the edition, and Is2018OrLater decides both the factor for
 * exported electricity and which produced-energy rows become the defaults. Each default ID
 * assigned at the end is a plain string that must match an ID added above, so renaming a row means
 * changing both places.
 */
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Energy sources (m_P1_EnergySources) and the default source IDs (theStandardEnergySources).
        /// Primary energy factors f_p total / non-renewable and H_s/H_i: DIN V 18599-1 Tabelle A.1
        /// (2007, 2011, 2018); the non-renewable factor of grid electricity as the ordinance sets it:
        /// EnEV 2007 2.7, EnEV 2009 2.6 (id_Electrical_EnEV09), EnEV 2014 2.4, DIN V 18599-1:2018 and
        /// GEG Anlage 4 1.8, displaced electricity (feed-in) 2.8. CO2 equivalents in g/kWh (the unit
        /// P1EnergySource.fCO2 holds): GEG Anlage 9. District heating and cooling have no table CO2
        /// value (0 here); the supplier's factors are entered per building.
        /// </summary>
        private static void FillP1(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // fElectrical is the non-renewable primary energy factor of grid electricity; the
            // total factor of id_Electrical is derived from it as fElectrical + 1.0, so for 2011
            // the row gets 3.4 total and 2.4 non-renewable.
            float fElectrical;
            switch (pEdition)
            {
                // The 2011 edition gets 2.4 (EnEV 2014) rather than the 2.6 of EnEV 2009, which
                // has its own fixed row, id_Electrical_EnEV09.
                case StandardDataBaseEdition.DIN18599_2007: fElectrical = 2.7f; break;
                case StandardDataBaseEdition.DIN18599_2011: fElectrical = 2.4f; break;
                // The default branch covers 2018, GEG, 2025 and GModG2026, so every later edition
                // gets 1.8 non-renewable and 2.8 total.
                default: fElectrical = 1.8f; break;
            }
            // b2018 is false only for DIN18599_2007 and DIN18599_2011, and it switches the
            // displaced-electricity factor and three of the default produced-energy IDs.
            bool b2018 = Is2018OrLater(pEdition);

            //                  ID                                 name                                          category                                        type                           f_p,tot  f_p,ne   Hs/Hi   CO2
            AddEnergySource(db, "id_FuelOil",                      "Heizöl EL",                                  CategoryEnergySource.Oil,                       TypeOfEnergySource.In,         1.1f,    1.1f,    1.06f,  310f);
            // The gas and oil rows differ only in H_s/H_i and CO2; all of these fossil fuels share
            // 1.1 for both primary energy factors.
            AddEnergySource(db, "id_NaturalGas",                   "Erdgas H",                                   CategoryEnergySource.Gas,                       TypeOfEnergySource.In,         1.1f,    1.1f,    1.11f,  240f);
            AddEnergySource(db, "id_LiquidGas",                    "Flüssiggas",                                 CategoryEnergySource.Gas,                       TypeOfEnergySource.In,         1.1f,    1.1f,    1.09f,  270f);
            AddEnergySource(db, "id_MineralCoal",                  "Steinkohle",                                 CategoryEnergySource.SolidFossilFuel,           TypeOfEnergySource.In,         1.1f,    1.1f,    1.04f,  400f);
            AddEnergySource(db, "id_BrownCoal",                    "Braunkohle",                                 CategoryEnergySource.SolidFossilFuel,           TypeOfEnergySource.In,         1.2f,    1.2f,    1.07f,  430f);
            // Wood and the two solid biomass rows carry identical values: 1.2 total but only 0.2
            // non-renewable, the renewable share being the difference.
            AddEnergySource(db, "id_Wood",                         "Holz",                                       CategoryEnergySource.Biomass,                   TypeOfEnergySource.In,         1.2f,    0.2f,    1.08f,   20f);
            AddEnergySource(db, "id_Biomass",                      "Biomasse (fest)",                            CategoryEnergySource.Biomass,                   TypeOfEnergySource.In,         1.2f,    0.2f,    1.08f,   20f);
            AddEnergySource(db, "id_Biomass_EEWG",                 "Biomasse nach EEWärmeG",                     CategoryEnergySource.Biomass,                   TypeOfEnergySource.In,         1.2f,    0.2f,    1.08f,   20f);
            // These biogas and bio oil rows keep the reduced non-renewable factor 0.5; the GEG
            // rows below use 1.1 for both factors with the same H_s/H_i and CO2.
            AddEnergySource(db, "id_Biomass_Gaseous",              "Biogas",                                     CategoryEnergySource.Biogas,                    TypeOfEnergySource.In,         1.5f,    0.5f,    1.11f,  140f);
            AddEnergySource(db, "id_Biomass_Liquid",               "Bioöl",                                      CategoryEnergySource.Biooil,                    TypeOfEnergySource.In,         1.5f,    0.5f,    1.06f,  210f);
            // GEG Anlage 4 Nr. 7/8: biogas and bio oil count 1.1 (the lower values only under § 22 GEG).
            AddEnergySource(db, "id_Biomass_BioGas",               "Biogas (GEG)",                               CategoryEnergySource.Biogas,                    TypeOfEnergySource.In,         1.1f,    1.1f,    1.11f,  140f);
            AddEnergySource(db, "id_Biomass_BioOil",               "Bioöl (GEG)",                                CategoryEnergySource.Biooil,                    TypeOfEnergySource.In,         1.1f,    1.1f,    1.06f,  210f);
            // The total factor is computed from fElectrical, while CO2 stays 560 g/kWh in every
            // edition.
            AddEnergySource(db, "id_Electrical",                   "Strom-Mix",                                  CategoryEnergySource.Electrical,                TypeOfEnergySource.In,         fElectrical + 1.0f, fElectrical, 1.0f, 560f);
            // This row is fixed at 2.9 / 2.6 and does not follow pEdition, so it is present in
            // every edition's database.
            AddEnergySource(db, "id_Electrical_EnEV09",            "Strom-Mix (EnEV 2009)",                      CategoryEnergySource.Electrical,                TypeOfEnergySource.In,         2.9f,    2.6f,    1.0f,   560f);
            AddEnergySource(db, "id_CoGen_Fossil",                 "Nah-/Fernwärme aus KWK, fossil",             CategoryEnergySource.DistrictHeating_Cogeneration, TypeOfEnergySource.In,      0.7f,    0.7f,    1.0f,     0f);
            // Renewable district heating differs from the fossil row only by its non-renewable
            // factor, 0.0 here and 0.1 for heat plants below.
            AddEnergySource(db, "id_CoGen_Renewable",              "Nah-/Fernwärme aus KWK, erneuerbar",         CategoryEnergySource.DistrictHeating_Cogeneration, TypeOfEnergySource.In,      0.7f,    0.0f,    1.0f,     0f);
            AddEnergySource(db, "id_HeatPlant_Fossil",             "Nah-/Fernwärme aus Heizwerken, fossil",      CategoryEnergySource.DistrictHeating_HeatPlant, TypeOfEnergySource.In,         1.3f,    1.3f,    1.0f,     0f);
            AddEnergySource(db, "id_HeatPlant_Renewable",          "Nah-/Fernwärme aus Heizwerken, erneuerbar",  CategoryEnergySource.DistrictHeating_HeatPlant, TypeOfEnergySource.In,         1.3f,    0.1f,    1.0f,     0f);
            AddEnergySource(db, "id_Environmental",                "Umweltenergie (Solar, Umgebungswärme)",      CategoryEnergySource.Environmental,             TypeOfEnergySource.In,         1.0f,    0.0f,    1.0f,     0f);
            // Electricity generated at the building (photovoltaics, wind) and heat or cold taken
            // from the environment, as produced energy.
            AddEnergySource(db, "id_RenewableElectrical",          "Strom, gebäudenah erneuerbar erzeugt",       CategoryEnergySource.Electrical,                TypeOfEnergySource.Produced,   1.0f,    0.0f,    1.0f,     0f);
            AddEnergySource(db, "id_RenewableElectricalProduced",  "Strom, gebäudenah erzeugt",                  CategoryEnergySource.Electrical,                TypeOfEnergySource.Produced,   1.0f,    0.0f,    1.0f,     0f);
            AddEnergySource(db, "id_Prod_PVorWind",                "Strom aus Photovoltaik oder Wind",           CategoryEnergySource.Electrical,                TypeOfEnergySource.Produced,   1.0f,    0.0f,    1.0f,     0f);
            AddEnergySource(db, "id_Prod_Environmental_Heat",      "Umweltwärme",                                CategoryEnergySource.Environmental,             TypeOfEnergySource.Produced,   1.0f,    0.0f,    1.0f,     0f);
            AddEnergySource(db, "id_Prod_Environmental_Cooling",   "Umweltkälte",                                CategoryEnergySource.Environmental,             TypeOfEnergySource.Produced,   1.0f,    0.0f,    1.0f,     0f);
            // Waste heat is the only produced source with a nonzero CO2 value, 40 g/kWh, matched
            // by the exported waste heat row.
            AddEnergySource(db, "id_Prod_WasteHeat",               "Abwärme",                                    CategoryEnergySource.Environmental,             TypeOfEnergySource.Produced,   1.0f,    0.0f,    1.0f,    40f);
            // Exported energy is credited with the factor of the displaced electricity mix
            // (Verdrängungsstrommix, DIN V 18599-1:2018 Tabelle A.1, GEG Anlage 4 Nr. 15; before 2018 the grid mix).
            float fDisplaced = b2018 ? 2.8f : fElectrical;
            // Both exported electricity rows use fDisplaced for total and non-renewable alike,
            // without the +1.0 applied to id_Electrical; for 2011 that gives 2.4 / 2.4, from 2018
            // on 2.8 / 2.8.
            AddEnergySource(db, "id_FeedIn_PVorWind",              "Eingespeister Strom (PV, Wind)",             CategoryEnergySource.Electrical,                TypeOfEnergySource.Exported,   fDisplaced, fDisplaced, 1.0f, 860f);
            AddEnergySource(db, "id_FeedIn_MicroCHP",              "Eingespeister Strom (KWK)",                  CategoryEnergySource.Electrical,                TypeOfEnergySource.Exported,   fDisplaced, fDisplaced, 1.0f, 860f);
            // Exported heat is credited with the same 1.3 factors as fossil heat-plant district
            // heating.
            AddEnergySource(db, "id_FeedIn_Heat",                  "Exportierte Wärme",                          CategoryEnergySource.DistrictHeating_HeatPlant, TypeOfEnergySource.Exported,   1.3f,    1.3f,    1.0f,     0f);
            // Exported cooling is the only row in the DistrictCooling category.
            AddEnergySource(db, "id_FeedIn_Cooling",               "Exportierte Kälte",                          CategoryEnergySource.DistrictCooling,           TypeOfEnergySource.Exported,   1.0f,    0.0f,    1.0f,     0f);
            AddEnergySource(db, "id_FeedIn_WasteHeat",             "Exportierte Abwärme",                        CategoryEnergySource.Environmental,             TypeOfEnergySource.Exported,   1.0f,    0.0f,    1.0f,    40f);

            // The assignments below change the standard-sources object held by db, so they land in
            // the database without being stored back.
            P1StandardEnergySources std = db.theStandardEnergySources;
            std.strStandardEnergySourceForElectricalEnergy = "id_Electrical";
            std.strStandardEnergySourceForHeating = "id_NaturalGas";
            std.strStandardEnergySourceForDistrictHeating = "id_CoGen_Fossil";
            std.strStandardEnergySourceForProducedElectricalEnergy = b2018 ? "id_RenewableElectricalProduced" : "id_RenewableElectrical";
            // Before 2018 produced heating and produced cooling both point to the single
            // id_Environmental input row; from 2018 on each has its own produced row.
            std.strStandardEnergySourceForProducedThermalHeatingEnergy = b2018 ? "id_Prod_Environmental_Heat" : "id_Environmental";
            std.strStandardEnergySourceForProducedThermalCoolingEnergy = b2018 ? "id_Prod_Environmental_Cooling" : "id_Environmental";
            std.strStandardEnergySourceForProducedWasteHeat = "id_Prod_WasteHeat";
            std.strStandardEnergySourceForFeedInPVOrWind = "id_FeedIn_PVorWind";
            std.strStandardEnergySourceForFeedInHeat = "id_FeedIn_Heat";
            std.strStandardEnergySourceForFeedInCHP = "id_FeedIn_MicroCHP";
            std.strStandardEnergySourceForFeedInCooling = "id_FeedIn_Cooling";
            std.strStandardEnergySourceForFeedInWasteHeat = "id_FeedIn_WasteHeat";
        }

        /// <summary>
        /// Every row of m_P1_EnergySources is added through this helper, so the table order is the
        /// order of the calls in FillP1.
        /// </summary>
        private static void AddEnergySource(DataTablesAndStructures db, string pID, string pName, CategoryEnergySource pCategory, TypeOfEnergySource pType,
            float pf_p_total, float pf_p_notRenewable, float pf_HS_HI, float pCO2)
        {
            P1EnergySource source = new P1EnergySource(pID, pName, pCategory, pType, pf_p_total, pf_p_notRenewable, pf_HS_HI);
            // CO2 is set after construction because the P1EnergySource constructor used here takes
            // no CO2 argument.
            source.fCO2 = pCO2;
            // Rows are appended without a check for an existing ID, so a repeated call with the
            // same pID would leave two rows with that ID.
            db.m_P1_EnergySources.Add(source);
        }
    }
}
