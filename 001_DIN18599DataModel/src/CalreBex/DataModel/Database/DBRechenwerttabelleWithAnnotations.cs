/*
 * Describes one value table version: its version text and date, the dataset IDs for electrical
 * power and feed-in, and its list of ID changes. All of these start empty rather than null.
 */
using System;
using System.Collections.Generic;

namespace CalreBex.DataModel.Database
{
    [Serializable]
    public class DBRechenwerttabelleWithAnnotations
    {
        public override string ToString()
        {
            return Version;
        }

        public string Version { get; set; } = "";
        public string Date { get; set; } = "";
        public string DatasetID_Electrical { get; set; } = "";
        public string DatasetID_FeedIn { get; set; } = "";
        public List<DBRechenwertChangeItem> Changes { get; set; } = new List<DBRechenwertChangeItem>();
    }
}
