using Kontrollsystem_GEG_2020;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7GenerationModel;

using BeldeRen;
using BeldeRen.P21Calculator;


using VelteVo.MethodParameters2025;


namespace VelsaNex.IxbeLor26.MethodParameters
{
    /// <summary>
    /// Method parameters for this edition, taken over unchanged from the 2025 set.
    /// </summary>
    public class MethodParametersIxbeLor26 : MethodParameters2025
    {
        public MethodParametersIxbeLor26(AdditionalInterfaces theAdditionalInterfaces) : base(theAdditionalInterfaces)
        {
        }
    }
}
