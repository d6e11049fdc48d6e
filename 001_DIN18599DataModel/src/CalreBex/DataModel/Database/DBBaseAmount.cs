/*
 * Pairs an LCA class and a QNG level of requirement with per-module base amount impact values.
 */
using DIN18599DataModel.LCA;
using static DIN18599DataModel.LCA.LCAEnums;
using System;

namespace CalreBex.DataModel.Database
{
    [Serializable]
    public class DBBaseAmount
    {
        public LCAClass lcaClass { get; set; }
        public LevelQNG levelOfRequirement { get; set; }

        public ResultsLCAPerModule baseAmountPerImpactCategoryModule { get; set; }
    }
}
