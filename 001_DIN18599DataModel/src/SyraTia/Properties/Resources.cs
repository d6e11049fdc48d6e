using DIN18599DataModel.DIN18599MethodParameters;

namespace SyraTia.Properties
{
  /// <summary>
  ///   The calculation databases of the 2018 and GEG kernels: each property is the serialized
  ///   DataTablesAndStructures of its edition (see DIN18599MethodParameters.StandardDataBase).
  /// </summary>
  public class Resources
  {
    internal Resources()
    {
    }

    /// <summary>
    ///   Database of DIN V 18599:2018 (KernelNavigator2018).
    /// </summary>
    public static byte[] DataBase => StandardDataBase.GetSerialized(StandardDataBaseEdition.DIN18599_2018);

    /// <summary>
    ///   Database of the GEG 2020 kernel (KernelGEG20).
    /// </summary>
    public static byte[] DataBaseGEG20 => StandardDataBase.GetSerialized(StandardDataBaseEdition.GEG);

    /// <summary>
    ///   Database of the GEG 2023 kernel (KernelGEG23).
    /// </summary>
    public static byte[] Output => StandardDataBase.GetSerialized(StandardDataBaseEdition.GEG);

    /// <summary>
    ///   Database of the GEG 2024 and LCA kernels (KernelGEG24, KernelLCA).
    /// </summary>
    public static byte[] db_obj_GEG2023 => StandardDataBase.GetSerialized(StandardDataBaseEdition.GEG);
  }
}
