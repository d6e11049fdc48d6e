using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// Codes of the facade model of a fenestration system or its Simple2D substitute
    /// (P0FenestrationSystem.enumP4FacadeModel, P4FenestrationSystemSubstituteForSimple2D.enumP4FacadeModel,
    /// both short): the numbering of P4Enums.FacadeModel as short constants, so the daylight
    /// calculators can compare the short properties with them directly.
    /// </summary>
    public static class P4FacadeModel
    {
        public const short Tabular = (short)P4Enums.FacadeModel.Tabular;
        public const short Analytical = (short)P4Enums.FacadeModel.Analytical;
        public const short Detailed = (short)P4Enums.FacadeModel.Detailed;
    }
}
