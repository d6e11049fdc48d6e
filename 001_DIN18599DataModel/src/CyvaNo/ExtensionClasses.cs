namespace CyvaNo
{
#pragma warning disable 1591

  using System.Xml.Serialization;

  [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
  [System.SerializableAttribute()]
  [System.ComponentModel.DesignerCategoryAttribute("code")]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
  [System.Runtime.InteropServices.ComVisible(true)]
  [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
  [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnvelopeCharacteristic))]
  [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
  public class Envelope
  {
    private float airTightnessPerArea_q_50Field;

    private float airTightnessPerVolume_n_50Field;


    private float buildingVolumeField;

    private float meanTransmissionHeatLossField;


    private float thermalBridgesSurchargeField;


    private float thermalHullAreaField;

    private float volumeField;

    private CompactnessRatios compactnessField;

    private WindowAreaRatios windowAreaSharesField;

    public Envelope()
    {
      windowAreaSharesField = new WindowAreaRatios();
      compactnessField = new CompactnessRatios();
    }

    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public float fThermalHullArea
    {
      get
      {
        return ThermalHullArea;
      }
      set
      {
        ThermalHullArea = value;
      }
    }

    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public float fVolume
    {
      get
      {
        return Volume;
      }
      set
      {
        Volume = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float AirTightnessPerArea_q_50
    {
      get
      {
        return airTightnessPerArea_q_50Field;
      }
      set
      {
        airTightnessPerArea_q_50Field = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float AirTightnessPerVolume_n_50
    {
      get
      {
        return airTightnessPerVolume_n_50Field;
      }
      set
      {
        airTightnessPerVolume_n_50Field = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float BuildingVolume
    {
      get
      {
        return buildingVolumeField;
      }
      set
      {
        buildingVolumeField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float MeanTransmissionHeatLoss
    {
      get
      {
        return meanTransmissionHeatLossField;
      }
      set
      {
        meanTransmissionHeatLossField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float ThermalBridgesSurcharge
    {
      get
      {
        return thermalBridgesSurchargeField;
      }
      set
      {
        thermalBridgesSurchargeField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float ThermalHullArea
    {
      get
      {
        return thermalHullAreaField;
      }
      set
      {
        thermalHullAreaField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public float Volume
    {
      get
      {
        return volumeField;
      }
      set
      {
        volumeField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public CompactnessRatios Compactness
    {
      get
      {
        return compactnessField;
      }
      set
      {
        compactnessField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public WindowAreaRatios WindowAreaShares
    {
      get
      {
        return windowAreaSharesField;
      }
      set
      {
        windowAreaSharesField = value;
      }
    }
  }

  [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
  [System.SerializableAttribute()]
  [System.ComponentModel.DesignerCategoryAttribute("code")]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
  [System.Runtime.InteropServices.ComVisible(true)]
  [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
  [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
  public class Lighting : InformationCategory
  {
    private int fullOperatingTimeOfLightingField;

    private int numberOfLightingAreasField;

    private int numberOfZonesField;

    private System.Collections.Generic.List<LightingArea> areasField;

    private LightingCharacteristics characteristicsField;

    private LightingEnergyBalance energyBalanceField;

    public Lighting()
    {
      energyBalanceField = new LightingEnergyBalance();
      characteristicsField = new LightingCharacteristics();
      areasField = new System.Collections.Generic.List<LightingArea>();
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public int FullOperatingTimeOfLighting
    {
      get
      {
        return fullOperatingTimeOfLightingField;
      }
      set
      {
        fullOperatingTimeOfLightingField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public int NumberOfLightingAreas
    {
      get
      {
        return numberOfLightingAreasField;
      }
      set
      {
        numberOfLightingAreasField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public int NumberOfZones
    {
      get
      {
        return numberOfZonesField;
      }
      set
      {
        numberOfZonesField = value;
      }
    }

    [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [System.Xml.Serialization.XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
    [System.Runtime.InteropServices.ComVisible(false)]
    public System.Collections.Generic.List<LightingArea> Areas
    {
      get
      {
        return areasField;
      }
      set
      {
        areasField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public LightingCharacteristics Characteristics
    {
      get
      {
        return characteristicsField;
      }
      set
      {
        characteristicsField = value;
      }
    }

    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public LightingEnergyBalance EnergyBalance
    {
      get
      {
        return energyBalanceField;
      }
      set
      {
        energyBalanceField = value;
      }
    }

    public void CalculateValuesAndValidateValues(bool bRecursive = true)
    {
      if (EnergyBalance == null)
        return;

      //calculation EnergyPerConditionedArea
      calcPerArea(EnergyBalance.EnergyAbsolute,
                  EnergyBalance.EnergyPerConditionedArea = new BaseEnergyForConditionedAreas(),
                  energyBalanceField.TotalConditionedArea);

      // calculation EnvergyPerTotalArea
      calcPerArea(EnergyBalance.EnergyAbsolute,
                  EnergyBalance.EnergyPerTotalArea = new BaseEnergyForConditionedAreas(),
                  EnergyBalance.TotalServicedArea);

      // calculation ExpenditureNumber
      calcExpenditureNumber(EnergyBalance.EnergyAbsolute,
                            EnergyBalance.ExpenditureNumber = new BaseEnergyForConditionedAreas());
    }

    private void calcPerArea(BaseEnergyForConditionedAreas source, BaseEnergyForConditionedAreas target, float pArea)
    {
      if (pArea < 0.001f)
        return;

      target.b = source.b/pArea;
      target.f = source.f/pArea;
      target.f_in = source.f_in/pArea;
      target.f_self = source.f_self/pArea;
      target.OverheadOfSystem = source.OverheadOfSystem/pArea;
    }

    private void calcExpenditureNumber(BaseEnergyForConditionedAreas source, BaseEnergyForConditionedAreas target)
    {
      if (source.b < 0.001f)
        return;

      target.f_in = source.f_in / source.b;
    }
  }

#pragma warning restore 1591
}
