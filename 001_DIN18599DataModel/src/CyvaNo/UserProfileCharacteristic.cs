using System.Xml.Serialization;

namespace CyvaNo
{
  /// <remarks/>
  [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
  [System.SerializableAttribute()]
  [System.ComponentModel.DesignerCategoryAttribute("code")]
  [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
  [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
  [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
  [System.Runtime.InteropServices.ComVisibleAttribute(true)]
  public class UserProfileCharacteristic
  {

    private bool isAdaptedUserProfileField;

    private bool isFreeDefinitionField;

    private bool isModifiedNormProfileField;

    private bool isStandardUserProfileField;

    private string numberOfUserProfileField;

    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public bool IsResidential { get; set; }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public bool IsAdaptedUserProfile
    {
      get
      {
        return this.isAdaptedUserProfileField;
      }
      set
      {
        this.isAdaptedUserProfileField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public bool IsFreeDefinition
    {
      get
      {
        return this.isFreeDefinitionField;
      }
      set
      {
        this.isFreeDefinitionField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public bool IsModifiedNormProfile
    {
      get
      {
        return this.isModifiedNormProfileField;
      }
      set
      {
        this.isModifiedNormProfileField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public bool IsStandardUserProfile
    {
      get
      {
        return this.isStandardUserProfileField;
      }
      set
      {
        this.isStandardUserProfileField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string NumberOfUserProfile
    {
      get
      {
        return this.numberOfUserProfileField;
      }
      set
      {
        this.numberOfUserProfileField = value;
      }
    }
  }
}
