using System;
using System.Xml.Serialization;

namespace FenreRia
{
  [System.SerializableAttribute()]
  [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
  [System.ComponentModel.DesignerCategoryAttribute("code")]
  [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
  [System.Runtime.InteropServices.ComVisibleAttribute(true)]
  [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
  [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
  public class EnergyResults
  {

    private EnergyResults byCalorificValueAsRequiredForEPC;

    private DeliveredEnergy deliveredEnergyField;
    private DeliveredEnergy deliveredEnergyHsField;
    private EnergyResult energyNeedField;
    private EnergyResultConversionAggregates primaryEnergyField;
    private EnergyResultConversionAggregates cO2Field;
    private RawEnergyResultsBySource rawEnergyResultsBySourceField;

    public EnergyResults()
    {
      this.rawEnergyResultsBySourceField = new RawEnergyResultsBySource();
      this.cO2Field = new EnergyResultConversionAggregates();
      this.primaryEnergyField = new EnergyResultConversionAggregates();
      this.energyNeedField = new EnergyResult();
      this.deliveredEnergyHsField = new DeliveredEnergy();
      this.deliveredEnergyField = new DeliveredEnergy();
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public DeliveredEnergy DeliveredEnergy
    {
      get
      {
        return this.deliveredEnergyField;
      }
      set
      {
        this.deliveredEnergyField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public DeliveredEnergy DeliveredEnergyHs
    {
      get
      {
        return this.deliveredEnergyHsField;
      }
      set
      {
        this.deliveredEnergyHsField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public EnergyResult EnergyNeed
    {
      get
      {
        return this.energyNeedField;
      }
      set
      {
        this.energyNeedField = value;
      }
    }
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public EnergyResultConversionAggregates PrimaryEnergy
    {
      get
      {
        return this.primaryEnergyField;
      }
      set
      {
        this.primaryEnergyField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public EnergyResultConversionAggregates CO2
    {
      get
      {
        return this.cO2Field;
      }
      set
      {
        this.cO2Field = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public RawEnergyResultsBySource RawEnergyResultsBySource
    {
      get
      {
        return this.rawEnergyResultsBySourceField;
      }
      set
      {
        this.rawEnergyResultsBySourceField = value;
      }
    }
  }
}
