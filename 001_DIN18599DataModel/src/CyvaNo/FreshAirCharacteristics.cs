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
  public class FreshAirCharacteristics
  {

    private float flowPerAirVolumeField;

    private float flowPerAreaField;

    private float meanVolumeFlowMininumField;

    private float meanWindowAirExchangeField;

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float FlowPerAirVolume
    {
      get
      {
        return this.flowPerAirVolumeField;
      }
      set
      {
        this.flowPerAirVolumeField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float FlowPerArea
    {
      get
      {
        return this.flowPerAreaField;
      }
      set
      {
        this.flowPerAreaField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float MeanVolumeFlowMininum
    {
      get
      {
        return this.meanVolumeFlowMininumField;
      }
      set
      {
        this.meanVolumeFlowMininumField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float MeanWindowAirExchange
    {
      get
      {
        return this.meanWindowAirExchangeField;
      }
      set
      {
        this.meanWindowAirExchangeField = value;
      }
    }
  }
}
