using DIN18599DataModel.DIN18599MethodParameters;

namespace VelteVo.Properties
{
  /// <summary>
  ///   The calculation databases of the 2025 and GModG 2026 kernels: each property is the serialized
  ///   DataTablesAndStructures of its edition (see DIN18599MethodParameters.StandardDataBase).
  /// </summary>
  public class Resources
  {
    internal Resources()
    {
    }

    /// <summary>
    ///   Database of DIN V 18599:2025 (KernelNavigator2025).
    /// </summary>
    public static byte[] DIN18599_Database_v4p0 => StandardDataBase.GetSerialized(StandardDataBaseEdition.DIN18599_2025);

    /// <summary>
    ///   Database of the GModG 2026 kernel (KernelGModG26).
    /// </summary>
    public static byte[] DIN18599_DataBase => StandardDataBase.GetSerialized(StandardDataBaseEdition.GModG2026);
  }
}
