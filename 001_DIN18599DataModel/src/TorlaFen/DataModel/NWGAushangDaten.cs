using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace TorlaFen.DataModel
{
  [GeneratedCode("xsd", "4.6.1055.0")]
  [Serializable]
  [DebuggerStepThrough]
  [DesignerCategory("code")]
  [XmlType("NWG-Aushang-Daten", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
  [ComVisible(true)]
  [ClassInterface(ClassInterfaceType.AutoDual)]
  public class NWGAushangDaten
  {
    private Decimal nutzenergiebedarfHeizungDiagrammField;
    private Decimal nutzenergiebedarfTrinkwarmwasserDiagrammField;
    private Decimal nutzenergiebedarfBeleuchtungDiagrammField;
    private Decimal nutzenergiebedarfLueftungDiagrammField;
    private Decimal nutzenergiebedarfKuehlungBefeuchtungDiagrammField;
    private Decimal endenergiebedarfHeizungDiagrammField;
    private Decimal endenergiebedarfTrinkwarmwasserDiagrammField;
    private Decimal endenergiebedarfBeleuchtungDiagrammField;
    private Decimal endenergiebedarfLueftungDiagrammField;
    private Decimal endenergiebedarfKuehlungBefeuchtungDiagrammField;
    private Decimal primaerenergiebedarfHeizungDiagrammField;
    private Decimal primaerenergiebedarfTrinkwarmwasserDiagrammField;
    private Decimal primaerenergiebedarfBeleuchtungDiagrammField;
    private Decimal primaerenergiebedarfLueftungDiagrammField;
    private Decimal primaerenergiebedarfKuehlungBefeuchtungDiagrammField;

    [XmlElement("Nutzenergiebedarf-Heizung-Diagramm")]
    public Decimal NutzenergiebedarfHeizungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.nutzenergiebedarfHeizungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.nutzenergiebedarfHeizungDiagrammField = value;
    }

    [XmlElement("Nutzenergiebedarf-Trinkwarmwasser-Diagramm")]
    public Decimal NutzenergiebedarfTrinkwarmwasserDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.nutzenergiebedarfTrinkwarmwasserDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.nutzenergiebedarfTrinkwarmwasserDiagrammField = value;
    }

    [XmlElement("Nutzenergiebedarf-Beleuchtung-Diagramm")]
    public Decimal NutzenergiebedarfBeleuchtungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.nutzenergiebedarfBeleuchtungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.nutzenergiebedarfBeleuchtungDiagrammField = value;
    }

    [XmlElement("Nutzenergiebedarf-Lueftung-Diagramm")]
    public Decimal NutzenergiebedarfLueftungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.nutzenergiebedarfLueftungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.nutzenergiebedarfLueftungDiagrammField = value;
    }

    [XmlElement("Nutzenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
    public Decimal NutzenergiebedarfKuehlungBefeuchtungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.nutzenergiebedarfKuehlungBefeuchtungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.nutzenergiebedarfKuehlungBefeuchtungDiagrammField = value;
    }

    [XmlElement("Endenergiebedarf-Heizung-Diagramm")]
    public Decimal EndenergiebedarfHeizungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.endenergiebedarfHeizungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.endenergiebedarfHeizungDiagrammField = value;
    }

    [XmlElement("Endenergiebedarf-Trinkwarmwasser-Diagramm")]
    public Decimal EndenergiebedarfTrinkwarmwasserDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.endenergiebedarfTrinkwarmwasserDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.endenergiebedarfTrinkwarmwasserDiagrammField = value;
    }

    [XmlElement("Endenergiebedarf-Beleuchtung-Diagramm")]
    public Decimal EndenergiebedarfBeleuchtungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.endenergiebedarfBeleuchtungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.endenergiebedarfBeleuchtungDiagrammField = value;
    }

    [XmlElement("Endenergiebedarf-Lueftung-Diagramm")]
    public Decimal EndenergiebedarfLueftungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.endenergiebedarfLueftungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.endenergiebedarfLueftungDiagrammField = value;
    }

    [XmlElement("Endenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
    public Decimal EndenergiebedarfKuehlungBefeuchtungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.endenergiebedarfKuehlungBefeuchtungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.endenergiebedarfKuehlungBefeuchtungDiagrammField = value;
    }

    [XmlElement("Primaerenergiebedarf-Heizung-Diagramm")]
    public Decimal PrimaerenergiebedarfHeizungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.primaerenergiebedarfHeizungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.primaerenergiebedarfHeizungDiagrammField = value;
    }

    [XmlElement("Primaerenergiebedarf-Trinkwarmwasser-Diagramm")]
    public Decimal PrimaerenergiebedarfTrinkwarmwasserDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.primaerenergiebedarfTrinkwarmwasserDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.primaerenergiebedarfTrinkwarmwasserDiagrammField = value;
    }

    [XmlElement("Primaerenergiebedarf-Beleuchtung-Diagramm")]
    public Decimal PrimaerenergiebedarfBeleuchtungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.primaerenergiebedarfBeleuchtungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.primaerenergiebedarfBeleuchtungDiagrammField = value;
    }

    [XmlElement("Primaerenergiebedarf-Lueftung-Diagramm")]
    public Decimal PrimaerenergiebedarfLueftungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.primaerenergiebedarfLueftungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.primaerenergiebedarfLueftungDiagrammField = value;
    }

    [XmlElement("Primaerenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
    public Decimal PrimaerenergiebedarfKuehlungBefeuchtungDiagramm
    {
      [return: MarshalAs(UnmanagedType.Currency)]
      get => this.primaerenergiebedarfKuehlungBefeuchtungDiagrammField;
      [param: MarshalAs(UnmanagedType.Currency)]
      set => this.primaerenergiebedarfKuehlungBefeuchtungDiagrammField = value;
    }
  }
}
