using CyvaNo.Extensions;
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#pragma warning disable CA1416

namespace CyvaNo
{
    /// <summary>
    /// Gebäudedaten (Toplevelklasse)
    /// </summary>
    [Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class Building : LifecylcleBase
    {
        private float floorSpaceCalculatedFromTotalVolumeField;

        private int numberOfFullFloorsField;

        private string yearOfConstructionField;

        private BuildingAutomation buildingAutomationField;

        private BuildingCharacteristics characteristicsField;

        private BuildingComponents componentsField;

        private BuildingGeometry geometryField;

        private List<ConstructionType> constructionTypesField;

        private List<Designation> descriptionOfIndexesField;

        private ElectricalSystem electricalSystemField;

        private EnergyResults energyResultsField;

        private EnvelopeAndStructure envelopeAndStructureField;

        private HVACSystem heatingSystemField;

        private HVACSystem dHWSystemField;

        private HVACSystem heatingSystemACField;

        private HVACSystem coolingSystemField;

        private HVACSystem coolingSystem_ACField;

        private HVACSystem moistenerSystemField;

        private Lighting lightingField;

        private LisOfElementsAndTotals envelopeElementsField;

        private SystemIntegration systemIntegrationField;

        private ThermalDemand thermalDemandField;

        private Utilization utilizationField;

        private VentilationSystem ventilationField;

        private List<WindowType> windowTypesField;

        private List<Zone> zonesField;

        /// <summary>
        /// Berechnet LandNutzflächen
        /// </summary>
        /// <param name="bRecursive">true if all sub object should be caclualted too</param>
        public void CalculateValuesAndValidateValues(bool bRecursive = true  /*zone calculation should be done after error coordination, not in cad interface!*/)
        {
            if (bRecursive)
            {
                foreach (Zone curZone in this.Zones)
                {
                    if (curZone.Charateristics.notConditioned == false)
                        curZone.CalculateValuesAndValidateValues();
                }
                if (HeatingSystem != null)
                    HeatingSystem.CalculateValuesAndValidateValues();
                if (HeatingSystemAC != null)
                    HeatingSystemAC.CalculateValuesAndValidateValues();
                if (DHWSystem != null)
                    DHWSystem.CalculateValuesAndValidateValues();


                if (CoolingSystem != null)
                    CoolingSystem.CalculateValuesAndValidateValues();
                if (CoolingSystem_AC != null)
                    CoolingSystem_AC.CalculateValuesAndValidateValues();
                if (MoistenerSystem != null)
                    MoistenerSystem.CalculateValuesAndValidateValues();

                if (Lighting != null)
                    Lighting.CalculateValuesAndValidateValues();
            }

            CalculateEnvelopeAndStructure();

            float totalAreaOfAllThermallyConditionedZones = 0f;
            if (Geometry != null)
            {
                totalAreaOfAllThermallyConditionedZones = (1f / Geometry.NetFloorAreaOnlyThermallyConditioned).SetDefaultIfNanOrInf();
            }

            if (this.EnergyResults.EnergyNeed.Absolute != null)
            {
                this.EnergyResults.EnergyNeed.RelatedToArea = new EnergyResultsWithSharesAndListOfEnergyCarriers();
                this.EnergyResults.EnergyNeed.RelatedToArea.FillResultsFromAbsoluteValuesAndFactor(this.EnergyResults.EnergyNeed.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }

            CalculateDeliveredEnergyResults(totalAreaOfAllThermallyConditionedZones);
            if (this.EnergyResults?.PrimaryEnergy != null)
                CalculatePrimaryEnergyResults(this.EnergyResults.PrimaryEnergy, totalAreaOfAllThermallyConditionedZones);
            if (this.EnergyResults?.CO2 != null)
                CalculatePrimaryEnergyResults(this.EnergyResults.CO2, totalAreaOfAllThermallyConditionedZones);

            //Übertrage Hüllflächen ins TotalHUllFläche
            SetTotalHullArea();

            CalculateThermalDemandResults();
        }

        private void CalculateEnvelopeAndStructure()
        {
            if (Zones == null)
                return;
            if (EnvelopeAndStructure == null)
                return;
            if (EnvelopeAndStructure.Characteristics == null)
                return;

            //Envelope and structure - gebäudekennwerte für surcharges
            if (this.Zones != null && this.Zones.Count > 0)
            {
                //alles nullen
                this.EnvelopeAndStructure.Characteristics.ThermalHullArea = 0;
                this.EnvelopeAndStructure.Characteristics.Volume = 0;
                if (this.Utilization?.UsageWeightedAverages != null)
                    this.Utilization.UsageWeightedAverages.ResetValues();
                this.EnvelopeAndStructure.Characteristics.ThermalBridgesSurcharge = 0;
                this.EnvelopeAndStructure.Characteristics.AirTightnessPerArea_q_50 = 0;
                this.EnvelopeAndStructure.Characteristics.AirTightnessPerVolume_n_50 = 0;
                Ventilation.FreshAir.FlowPerAirVolume = 0;
                Ventilation.FreshAir.MeanVolumeFlowMininum = 0;
                Ventilation.FreshAir.FlowPerArea = 0;
                Ventilation.FreshAir.MeanWindowAirExchange = 0;

                float rNetFloorAreaRec = 0f;
                float rVolumeRec = 0f;

                foreach (Zone curZone in this.Zones)
                {
                    if (curZone.Charateristics.notConditioned == false)
                    {

                        rNetFloorAreaRec += curZone.Geometry.NetFloorArea;
                        rVolumeRec += curZone.Envelope.Volume;

                        if (curZone.Envelope != null)
                        {
                            this.EnvelopeAndStructure.Characteristics.ThermalHullArea += curZone.Envelope.ThermalHullArea;
                            this.EnvelopeAndStructure.Characteristics.Volume += curZone.Envelope.Volume;
                            this.EnvelopeAndStructure.Characteristics.ThermalBridgesSurcharge += curZone.Envelope.ThermalBridgesSurcharge * curZone.Envelope.ThermalHullArea;
                            this.EnvelopeAndStructure.Characteristics.AirTightnessPerArea_q_50 += curZone.Envelope.AirTightnessPerArea_q_50 * curZone.Envelope.ThermalHullArea;
                            this.EnvelopeAndStructure.Characteristics.AirTightnessPerVolume_n_50 += curZone.Envelope.AirTightnessPerVolume_n_50 * curZone.Envelope.Volume;
                        }

                        Ventilation.FreshAir.FlowPerAirVolume += curZone.UsageBoundaryCondition.MinimumOutsideAirExchange * curZone.Envelope.Volume;

                        Ventilation.FreshAir.MeanVolumeFlowMininum += curZone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlow * curZone.Envelope.Volume;
                        Ventilation.FreshAir.FlowPerArea += curZone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea * curZone.Geometry.NetFloorArea;

                        Ventilation.FreshAir.MeanWindowAirExchange += curZone.UsageBoundaryCondition.AirChangeRate_Windows * curZone.Envelope.Volume;

                        if (this.Utilization.UsageWeightedAverages == null)
                        {
                            this.Utilization.UsageWeightedAverages = new UsageWeightedAverages();
                        }
                        this.Utilization.UsageWeightedAverages.SumUpZoneValues(curZone);
                    }
                }

                //nach Schleife Mittelwerte berechnen
                if (rNetFloorAreaRec > 0.01f)
                    rNetFloorAreaRec = 1 / rNetFloorAreaRec;

                if (rVolumeRec > 0.01f)
                    rVolumeRec = 1 / rVolumeRec;

                this.EnvelopeAndStructure.Characteristics.AirTightnessPerArea_q_50
                    = this.EnvelopeAndStructure.Characteristics.AirTightnessPerArea_q_50 / this.EnvelopeAndStructure.Characteristics.ThermalHullArea;
                this.EnvelopeAndStructure.Characteristics.AirTightnessPerVolume_n_50
                    = this.EnvelopeAndStructure.Characteristics.AirTightnessPerVolume_n_50 / this.EnvelopeAndStructure.Characteristics.Volume;
                this.EnvelopeAndStructure.Characteristics.ThermalBridgesSurcharge
                    = this.EnvelopeAndStructure.Characteristics.ThermalBridgesSurcharge / this.EnvelopeAndStructure.Characteristics.ThermalHullArea;



                Ventilation.FreshAir.FlowPerAirVolume = Ventilation.FreshAir.FlowPerAirVolume * rVolumeRec;
                Ventilation.FreshAir.MeanVolumeFlowMininum = Ventilation.FreshAir.MeanVolumeFlowMininum * rVolumeRec;
                Ventilation.FreshAir.FlowPerArea = Ventilation.FreshAir.FlowPerArea * rNetFloorAreaRec;
                Ventilation.FreshAir.MeanWindowAirExchange = Ventilation.FreshAir.MeanWindowAirExchange * rVolumeRec;

                this.Utilization.UsageWeightedAverages.CalculateAverage(Geometry.NetFloorAreaTotal);
            }
        }

        private void CalculateDeliveredEnergyResults(float totalAreaOfAllThermallyConditionedZones)
        {
            if (this.EnergyResults != null && this.EnergyResults.DeliveredEnergy != null)
            {
                if (this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux != null)
                {
                    this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux != null)
                {
                    this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux != null)
                {
                    this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies != null)
                {
                    this.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand != null)
                {
                    this.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced != null)
                {
                    this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced != null)
                {
                    this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.OtherEnergySources != null)
                {
                    this.EnergyResults.DeliveredEnergy.OtherEnergySources.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux != null)
                {
                    this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux != null)
                {
                    this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux != null)
                {
                    this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
                if (this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn != null)
                {
                    this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.FillResultsFromAbsoluteValuesAndFactor(
                        this.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute,
                        totalAreaOfAllThermallyConditionedZones);
                }
            }
        }

        private void CalculatePrimaryEnergyResults(EnergyResultPrimaryEnergyCO2 curEnergyResults, float totalAreaOfAllThermallyConditionedZones)
        {
            if (curEnergyResults == null)
                return;

            if (curEnergyResults.EnergyWithoutEnvironmentalIncludingAux != null)
            {
                curEnergyResults.EnergyWithoutEnvironmentalIncludingAux.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.EnergyWithoutEnvironmentalIncludingAux.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.EnergyWithoutEnvironmentalWithoutAux != null)
            {
                curEnergyResults.EnergyWithoutEnvironmentalWithoutAux.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.EnergyWithoutEnvironmentalWithoutAux.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.EnergyWithoutEnvironmentalOnlyAux != null)
            {
                curEnergyResults.EnergyWithoutEnvironmentalOnlyAux.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.EnergyWithoutEnvironmentalOnlyAux.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.ProducedAndUsedThermalEnergies != null)
            {
                curEnergyResults.ProducedAndUsedThermalEnergies.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.ProducedAndUsedThermalEnergies.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.ElectricalEnergyDemand != null)
            {
                curEnergyResults.ElectricalEnergyDemand.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.ElectricalEnergyDemand.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.ElectricalEnergyProduced != null)
            {
                curEnergyResults.ElectricalEnergyProduced.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.ElectricalEnergyProduced.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.ElectricalEnergyUsedProduced != null)
            {
                curEnergyResults.ElectricalEnergyUsedProduced.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.ElectricalEnergyUsedProduced.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.ElectricalEnergyIn != null)
            {
                curEnergyResults.ElectricalEnergyIn.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.ElectricalEnergyIn.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
            if (curEnergyResults.OtherEnergySources != null)
            {
                curEnergyResults.OtherEnergySources.FillResultsFromAbsoluteValuesAndFactor(curEnergyResults.OtherEnergySources.Absolute, 
                    totalAreaOfAllThermallyConditionedZones);
            }
        }

        private void SetTotalHullArea()
        {
            if(EnvelopeElements == null)
                return;

            if (EnvelopeElements.TotalHullArea == null)
                EnvelopeElements.TotalHullArea = new BaseElementCollection();
            {
                EnvelopeElements.TotalHullArea.Area =
                    (EnvelopeElements.TotalFacadeToOutsideAir != null ? EnvelopeElements.TotalFacadeToOutsideAir.Area : 0) +
                    (EnvelopeElements.TotalUpperCompletionToOutsideAir != null ? EnvelopeElements.TotalUpperCompletionToOutsideAir.Area : 0) +
                    (EnvelopeElements.TotalLowerCompletion != null ? EnvelopeElements.TotalLowerCompletion.Area : 0) +
                    (EnvelopeElements.TotalToUnheatedAreas != null ? EnvelopeElements.TotalToUnheatedAreas.Area : 0) +
                    (EnvelopeElements.TotalToHeatedAreasOutside != null ? EnvelopeElements.TotalToHeatedAreasOutside.Area : 0) +
                    (EnvelopeElements.TotalTransparentAreas != null ? EnvelopeElements.TotalTransparentAreas.Area : 0);
            }
        }

        private void CalculateThermalDemandResults()
        {
            if (this.ThermalDemand == null)
                this.ThermalDemand = new ThermalDemand();

            if (this.ThermalDemand.Characteristics == null)
                this.ThermalDemand.Characteristics = new ThermalDemandCharacteristics();

            this.ThermalDemand.Characteristics.ResetThermalDemandValues();
            //Für Gebäude

            int zoneCount = 0;
            foreach (Zone curZone in this.Zones)
            {
                if (curZone.Charateristics.notConditioned == false)
                {
                    zoneCount++;
                    this.ThermalDemand.Characteristics.SumUpThermalDemandValues(curZone.ThermalDemand, curZone.Geometry.NetFloorArea);
                }

            }

            float rNetFloorAreaRec = 1.0f / this.Geometry.NetFloorAreaTotal;
            this.ThermalDemand.Characteristics.CalculateAverageDemandValues(1.0f, rNetFloorAreaRec);
            //auf Durchschnitszahl abdividieren
        }

        /// <summary>
        /// Returns Zone by Zone.ObjectID
        /// </summary>
        public Zone GetZoneByID(string strObjectID)
        {
            if (this.Zones.Count == 0)
                return null;

            foreach (Zone curZone in this.Zones)
            {
                if (curZone.ObjectID == strObjectID)
                    return curZone;
            }
            return null;
        }

        public Building()
        {
            this.zonesField = new List<Zone>();
            this.windowTypesField = new List<WindowType>();
            this.ventilationField = new VentilationSystem();
            this.utilizationField = new Utilization();
            this.thermalDemandField = new ThermalDemand();
            this.systemIntegrationField = new SystemIntegration();
            this.envelopeElementsField = new LisOfElementsAndTotals();
            this.lightingField = new Lighting();
            this.moistenerSystemField = new HVACSystem();
            this.coolingSystem_ACField = new HVACSystem();
            this.coolingSystemField = new HVACSystem();
            this.heatingSystemACField = new HVACSystem();
            this.dHWSystemField = new HVACSystem();
            this.heatingSystemField = new HVACSystem();
            this.envelopeAndStructureField = new EnvelopeAndStructure();
            this.energyResultsField = new EnergyResults();
            this.electricalSystemField = new ElectricalSystem();
            this.descriptionOfIndexesField = new List<Designation>();
            this.constructionTypesField = new List<ConstructionType>();
            this.geometryField = new BuildingGeometry();
            this.componentsField = new BuildingComponents();
            this.characteristicsField = new BuildingCharacteristics();
            this.buildingAutomationField = new BuildingAutomation();
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FloorSpaceCalculatedFromTotalVolume
        {
            get { return this.floorSpaceCalculatedFromTotalVolumeField; }
            set { this.floorSpaceCalculatedFromTotalVolumeField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfFullFloors
        {
            get { return this.numberOfFullFloorsField; }
            set { this.numberOfFullFloorsField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string YearOfConstruction
        {
            get { return this.yearOfConstructionField; }
            set { this.yearOfConstructionField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingAutomation BuildingAutomation
        {
            get { return this.buildingAutomationField; }
            set { this.buildingAutomationField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingCharacteristics Characteristics
        {
            get { return this.characteristicsField; }
            set { this.characteristicsField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingComponents Components
        {
            get { return this.componentsField; }
            set { this.componentsField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingGeometry Geometry
        {
            get { return this.geometryField; }
            set { this.geometryField = value; }
        }

        [XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [ComVisibleAttribute(false)]
        public List<ConstructionType> ConstructionTypes
        {
            get { return this.constructionTypesField; }
            set { this.constructionTypesField = value; }
        }

        [XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlArrayItemAttribute("Index", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [ComVisibleAttribute(false)]
        public List<Designation> DescriptionOfIndexes
        {
            get { return this.descriptionOfIndexesField; }
            set { this.descriptionOfIndexesField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricalSystem ElectricalSystem
        {
            get { return this.electricalSystemField; }
            set { this.electricalSystemField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResults EnergyResults
        {
            get { return this.energyResultsField; }
            set { this.energyResultsField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnvelopeAndStructure EnvelopeAndStructure
        {
            get { return this.envelopeAndStructureField; }
            set { this.envelopeAndStructureField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACSystem HeatingSystem
        {
            get { return this.heatingSystemField; }
            set { this.heatingSystemField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACSystem DHWSystem
        {
            get { return this.dHWSystemField; }
            set { this.dHWSystemField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACSystem HeatingSystemAC
        {
            get { return this.heatingSystemACField; }
            set { this.heatingSystemACField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACSystem CoolingSystem
        {
            get { return this.coolingSystemField; }
            set { this.coolingSystemField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACSystem CoolingSystem_AC
        {
            get { return this.coolingSystem_ACField; }
            set { this.coolingSystem_ACField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACSystem MoistenerSystem
        {
            get { return this.moistenerSystemField; }
            set { this.moistenerSystemField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Lighting Lighting
        {
            get { return this.lightingField; }
            set { this.lightingField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LisOfElementsAndTotals EnvelopeElements
        {
            get { return this.envelopeElementsField; }
            set { this.envelopeElementsField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SystemIntegration SystemIntegration
        {
            get { return this.systemIntegrationField; }
            set { this.systemIntegrationField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemand ThermalDemand
        {
            get { return this.thermalDemandField; }
            set { this.thermalDemandField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Utilization Utilization
        {
            get { return this.utilizationField; }
            set { this.utilizationField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public VentilationSystem Ventilation
        {
            get { return this.ventilationField; }
            set { this.ventilationField = value; }
        }

        [XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [ComVisibleAttribute(false)]
        public List<WindowType> WindowTypes
        {
            get { return this.windowTypesField; }
            set { this.windowTypesField = value; }
        }

        [XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [ComVisibleAttribute(false)]
        public List<Zone> Zones
        {
            get { return this.zonesField; }
            set { this.zonesField = value; }
        }
    }
}
