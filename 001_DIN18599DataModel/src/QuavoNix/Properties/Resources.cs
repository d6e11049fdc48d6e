using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;

namespace QuavoNix.Properties
{
  [DebuggerNonUserCode]
  [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
  public class Resources
  {
    private static System.Resources.ResourceManager resourceMan;
    private static CultureInfo resourceCulture;

    internal Resources()
    {
    }

    [EditorBrowsable(EditorBrowsableState.Advanced)]
    public static System.Resources.ResourceManager ResourceManager
    {
      get
      {
        if (object.ReferenceEquals((object) Properties.Resources.resourceMan, (object) null))
        {
          System.Resources.ResourceManager resourceManager = new System.Resources.ResourceManager("QuavoNix.Properties.Resources", typeof (Properties.Resources).Assembly);
          Properties.Resources.resourceMan = resourceManager;
        }
        return Properties.Resources.resourceMan;
      }
    }

    [EditorBrowsable(EditorBrowsableState.Advanced)]
    public static CultureInfo Culture
    {
      get => Properties.Resources.resourceCulture;
      set => Properties.Resources.resourceCulture = value;
    }

    /// <summary>
    ///   Looks up a localized resource of type System.Byte[].
    /// </summary>
    public static byte[] DataBase2011DAT
    {
      get => DIN18599DataModel.DIN18599MethodParameters.StandardDataBase.GetSerialized(DIN18599DataModel.DIN18599MethodParameters.StandardDataBaseEdition.DIN18599_2011);
    }

    /// <summary>
    ///   Looks up a localized string.
    /// </summary>
    public static string DataBase2011JSON => Properties.Resources.ResourceManager.GetString(nameof (DataBase2011JSON), Properties.Resources.resourceCulture);
  }
}
