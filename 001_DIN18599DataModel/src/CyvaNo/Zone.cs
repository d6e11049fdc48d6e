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
  public class Zone : Designation
  {

    private ConstructionWeight constructionWeightField;

    private EnergyResults energyResultsField;

    private Envelope envelopeField;

    private ListOfZoneEnvelopeElements envelopeElementsField;

    private ThermalDemandCharacteristics thermalDemandField;

    private UsageBoundaryCondition usageBoundaryConditionField;

    private UserProfileCharacteristic userProfileField;

    private ZoneCharateristics charateristicsField;

    private ZoneGeometry geometryField;

    /// <remarks/>
    public Zone()
    {
      this.geometryField = new ZoneGeometry();
      this.charateristicsField = new ZoneCharateristics();
      this.userProfileField = new UserProfileCharacteristic();
      this.usageBoundaryConditionField = new UsageBoundaryCondition();
      this.thermalDemandField = new ThermalDemandCharacteristics();
      this.envelopeElementsField = new ListOfZoneEnvelopeElements();
      this.envelopeField = new Envelope();
      this.energyResultsField = new EnergyResults();
      this.constructionWeightField = new ConstructionWeight();
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ConstructionWeight ConstructionWeight
    {
      get
      {
        return this.constructionWeightField;
      }
      set
      {
        this.constructionWeightField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public EnergyResults EnergyResults
    {
      get
      {
        return this.energyResultsField;
      }
      set
      {
        this.energyResultsField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public Envelope Envelope
    {
      get
      {
        return this.envelopeField;
      }
      set
      {
        this.envelopeField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ListOfZoneEnvelopeElements EnvelopeElements
    {
      get
      {
        return this.envelopeElementsField;
      }
      set
      {
        this.envelopeElementsField = value;
      }
    }

    /// <summary>
    /// Number of opaque and transparent envelope elements of the zone. Not part of the schema.
    /// </summary>
    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public int NumberOfElements
    {
      get
      {
        return this.envelopeElementsField.OpaqueElements.ListOfElements.Count + this.envelopeElementsField.TransparentElements.ListOfElements.Count;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ThermalDemandCharacteristics ThermalDemand
    {
      get
      {
        return this.thermalDemandField;
      }
      set
      {
        this.thermalDemandField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public UsageBoundaryCondition UsageBoundaryCondition
    {
      get
      {
        return this.usageBoundaryConditionField;
      }
      set
      {
        this.usageBoundaryConditionField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public UserProfileCharacteristic UserProfile
    {
      get
      {
        return this.userProfileField;
      }
      set
      {
        this.userProfileField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ZoneCharateristics Charateristics
    {
      get
      {
        return this.charateristicsField;
      }
      set
      {
        this.charateristicsField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ZoneGeometry Geometry
    {
      get
      {
        return this.geometryField;
      }
      set
      {
        this.geometryField = value;
      }
    }
    #region own code
    public void CalculateValuesAndValidateValues()
    {
      float f = AreaFactor.Reciprocal(Geometry.NetFloorArea);

      ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(EnergyResults.EnergyNeed, EnergyResults.EnergyNeed.Absolute, f);
      BuildDelivered(EnergyResults.DeliveredEnergy, f);
      Build(EnergyResults.DeliveredEnergy, f);
      Build(EnergyResults.PrimaryEnergy, f);
      Build(EnergyResults.CO2, f);

    }

    private void BuildDelivered(DeliveredEnergy value, float pFactor)
    {
      if (value.ProducedAndUsedThermalEnergies != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.ProducedAndUsedThermalEnergies, value.ProducedAndUsedThermalEnergies.Absolute, pFactor);
      if (value.ElectricalEnergyDemand != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.ElectricalEnergyDemand, value.ElectricalEnergyDemand.Absolute, pFactor);
      if (value.ElectricalEnergyEnergyProduced != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.ElectricalEnergyEnergyProduced, value.ElectricalEnergyEnergyProduced.Absolute, pFactor);
      if (value.ElectricalEnergyEnergyUsedProduced != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.ElectricalEnergyEnergyUsedProduced, value.ElectricalEnergyEnergyUsedProduced.Absolute, pFactor);
      if (value.OtherEnergySources != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.OtherEnergySources, value.OtherEnergySources.Absolute, pFactor);
      if (value.EnergyIncludingEnvironmentalWithoutAux != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.EnergyIncludingEnvironmentalWithoutAux, value.EnergyIncludingEnvironmentalWithoutAux.Absolute, pFactor);
      if (value.EnergyIncludingEnvironmentalOnlyAux != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.EnergyIncludingEnvironmentalOnlyAux, value.EnergyIncludingEnvironmentalOnlyAux.Absolute, pFactor);
      if (value.EnergyIncludingEnvironmentalIncludingAux != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.EnergyIncludingEnvironmentalIncludingAux, value.EnergyIncludingEnvironmentalIncludingAux.Absolute, pFactor);
    }

    private void Build(EnergyResultsCommon value, float pFactor)
    {
      if (value.EnergyWithoutEnvironmentalWithoutAux != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.EnergyWithoutEnvironmentalWithoutAux, value.EnergyWithoutEnvironmentalWithoutAux.Absolute, pFactor);
      if (value.EnergyWithoutEnvironmentalOnlyAux != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.EnergyWithoutEnvironmentalOnlyAux, value.EnergyWithoutEnvironmentalOnlyAux.Absolute, pFactor);
      if (value.EnergyWithoutEnvironmentalIncludingAux != null)
        ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(value.EnergyWithoutEnvironmentalIncludingAux, value.EnergyWithoutEnvironmentalIncludingAux.Absolute, pFactor);
    }
    #endregion
  }
}
