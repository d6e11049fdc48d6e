/*
 * Records one ID change in the value table between two versions, defaulting to versions 1_2 and
 * 1_3 with empty IDs.
 */
using System;

namespace CalreBex.DataModel.Database
{
    [Serializable]
    public class DBRechenwertChangeItem
    {
        public string OldVersionID { get; set; } = "1_2";
        public string NewVersionID { get; set; } = "1_3";

        public string OldID { get; set; } = "";
        public string NewID { get; set; } = "";
    }
}
