/*
 * Describes one value-table entry: its identifiers and category, reference lifecycle, per-module
 * GWP and PENRT indicators, functional unit, weight, density, three search fields and a defined
 * thickness.
 */
using DIN18599DataModel.LCA;
using System;

namespace CalreBex.DataModel.Database
{
    [Serializable]
    public class DBRechenwerttabelle
    {
        public string id { get; set; }
        public string strCategory { get; set; }
        public string name { get; set; }
        public string UUID { get; set; }
        // Referenzlebensdauer
        public DBLifecycle lifecycle { get; set; } = new DBLifecycle();
        /// <summary>
        /// Both indicator sets start as empty objects rather than null.
        /// </summary>
        public ResultsLCAPerModule impactIndicators_GWP { get; set; } = new ResultsLCAPerModule();
        public ResultsLCAPerModule impactIndicators_PENRT { get; set; } = new ResultsLCAPerModule();
        public string functionalUnit { get; set; }
        public float weight { get; set; }
        public float density { get; set; }
        // Search1: KG
        public string Search1 { get; set; }
        // Search2: DIN18599-Bauteilgruppen/Anlagengruppen
        public string Search2 { get; set; }
        // Search3: Bauteilbezeichnung/Anlagenbezeichnung
        public string Search3 { get; set; }

        public float definedThickness { get; set; }

        public short sCategory { get; set; }

        /// <summary>
        /// NavigatorQNG copies this name into unnamed energy sources and into strQNGName.
        /// </summary>
        public override string ToString()
        {
            return name;
        }
    }
}
