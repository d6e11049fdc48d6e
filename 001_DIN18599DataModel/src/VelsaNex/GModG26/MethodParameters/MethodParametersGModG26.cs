/*
 * Method parameters for GModG26 that add nothing to MethodParameters2025 and pass the additional
 * interfaces straight to its constructor.
 */
using Kontrollsystem_GEG_2020;

using DIN18599DataModel.P0GeneralModel;

using BeldeRen;


using VelteVo.MethodParameters2025;


namespace VelsaNex.GModG26.MethodParameters
{
    public class MethodParametersGModG26 : MethodParameters2025
    {
        public MethodParametersGModG26(AdditionalInterfaces theAdditionalInterfaces) : base(theAdditionalInterfaces)
        {
        }
    }
}
