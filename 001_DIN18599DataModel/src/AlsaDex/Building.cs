using AlsaDex.Extensions;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace AlsaDex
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
    [XmlInclude(typeof(NotionalBuilding))]
    public class Building : LifecylcleBase
    {
        private string lcaDBField;

        private BuildingCharacteristics characteristicsField;

        private BuildingGeometry geometryField;

        private BuildingFabricTotals buildingFabricField;

        private ElectricalSystem electricalSystemField;

        private EnergyResults energyResultsField;

        private EnvelopeAndStructure envelopeAndStructureField;

        private HVACSystem heatingSystemField;

        private HVACSystem dHWSystemField;

        private HVACSystem heatingSystemACField;

        private HVACSystem coolingSystemField;

        private HVACSystem coolingSystemACField;

        private HVACSystem moistenerSystemField;

        private Lighting lightingField;

        private ThermalDemand thermalDemandField;

        private ThermalGridIntegration thermalGridIntegrationField;

        private Utilization utilizationField;

        private VentilationSystem ventilationField;

        private List<Zone> zonesField;

        /// <summary>
        /// Berechnet die Gebäudekennwerte aus den Zonen
        /// </summary>
        /// <param name="bRecursive">true if all sub object should be caclualted too</param>
        public void CalculateValuesAndValidateValues(bool bRecursive = true)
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
                if (CoolingSystemAC != null)
                    CoolingSystemAC.CalculateValuesAndValidateValues();
                if (MoistenerSystem != null)
                    MoistenerSystem.CalculateValuesAndValidateValues();

                if (Lighting != null)
                    Lighting.CalculateValuesAndValidateValues();
            }

            CalculateEnvelopeAndStructure();

            float totalAreaOfAllThermallyConditionedZones = 0f;
            if (Geometry != null && Geometry.ThermalConditionedAreas != null)
                totalAreaOfAllThermallyConditionedZones = Geometry.ThermalConditionedAreas.Area;
            float areaFactor = totalAreaOfAllThermallyConditionedZones < 0.01f ? 0f : 1f / totalAreaOfAllThermallyConditionedZones;

            if (this.EnergyResults != null)
            {
                //Energieberechnung aus den Zonen, falls die aggregierten Werte noch nicht vorliegen
                if (EnergyResults.RawEnergyResultsBySource.EnergySource.Any() && EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.Total < 0.001f)
                    EnergyResults.PopulateEnergyGroup(this.Zones);
                EnergyResults.FillResultsFromAbsoluteValuesAndFactorAreaWeighted(this, areaFactor);
            }

            //Hüllflächen nach Bauteilart zusammenfassen
            if (BuildingFabric != null)
                BuildingFabric.PopulateBuildingFabricTotals(totalAreaOfAllThermallyConditionedZones);

            CalculateThermalDemandResults(areaFactor);
        }

        private void CalculateEnvelopeAndStructure()
        {
            if (Zones == null || Zones.Count == 0)
                return;
            if (EnvelopeAndStructure == null)
                return;

            //alles nullen
            this.EnvelopeAndStructure.ThermalBridgesMeanSurcharge = 0;
            this.EnvelopeAndStructure.AirTightnessPerArea_q_50 = 0;
            this.EnvelopeAndStructure.AirTightnessPerVolume_n_50 = 0;
            if (this.Utilization != null && this.Utilization.UsageWeightedAverages != null)
                this.Utilization.UsageWeightedAverages.ResetValues();
            if (Ventilation != null && Ventilation.FreshAir != null)
                Ventilation.FreshAir.FlowPerAirVolume = Ventilation.FreshAir.MeanVolumeFlowMininum = Ventilation.FreshAir.FlowPerArea = Ventilation.FreshAir.MeanWindowAirExchange = 0;

            float rNetFloorAreaRec = 0f;
            float rVolumeRec = 0f;
            float rHullAreaRec = 0f;

            foreach (Zone curZone in this.Zones)
            {
                if (curZone.Charateristics.notConditioned)
                    continue;

                rNetFloorAreaRec += curZone.Geometry.NetFloorArea;
                rVolumeRec += curZone.Geometry.Volume;
                rHullAreaRec += curZone.Geometry.ThermalHullArea;

                if (curZone.EnvelopeAndStructure != null)
                {
                    this.EnvelopeAndStructure.ThermalBridgesMeanSurcharge += curZone.EnvelopeAndStructure.ThermalBridgesMeanSurcharge * curZone.Geometry.ThermalHullArea;
                    this.EnvelopeAndStructure.AirTightnessPerArea_q_50 += curZone.EnvelopeAndStructure.AirTightnessPerArea_q_50 * curZone.Geometry.ThermalHullArea;
                    this.EnvelopeAndStructure.AirTightnessPerVolume_n_50 += curZone.EnvelopeAndStructure.AirTightnessPerVolume_n_50 * curZone.Geometry.Volume;
                }

                if (Ventilation != null && Ventilation.FreshAir != null && curZone.UserProfile != null)
                {
                    Ventilation.FreshAir.FlowPerAirVolume += curZone.UserProfile.MinimumOutsideAirExchange * curZone.Geometry.Volume;
                    Ventilation.FreshAir.MeanVolumeFlowMininum += curZone.UserProfile.MinimumOutsideAirVolumeFlow * curZone.Geometry.Volume;
                    Ventilation.FreshAir.FlowPerArea += curZone.UserProfile.MinimumOutsideAirVolumeFlowRelatedToArea * curZone.Geometry.NetFloorArea;
                    Ventilation.FreshAir.MeanWindowAirExchange += curZone.UserProfile.AirChangeRate_Windows * curZone.Geometry.Volume;
                }

                if (this.Utilization != null)
                {
                    if (this.Utilization.UsageWeightedAverages == null)
                        this.Utilization.UsageWeightedAverages = new UsageWeightedAverages();
                    this.Utilization.UsageWeightedAverages.SumUpZoneValues(curZone);
                }
            }

            float rNetFloorArea = rNetFloorAreaRec;
            //nach Schleife Mittelwerte berechnen
            rNetFloorAreaRec = rNetFloorAreaRec > 0.01f ? 1 / rNetFloorAreaRec : 0f;
            rVolumeRec = rVolumeRec > 0.01f ? 1 / rVolumeRec : 0f;
            rHullAreaRec = rHullAreaRec > 0.01f ? 1 / rHullAreaRec : 0f;

            this.EnvelopeAndStructure.AirTightnessPerArea_q_50 *= rHullAreaRec;
            this.EnvelopeAndStructure.AirTightnessPerVolume_n_50 *= rVolumeRec;
            this.EnvelopeAndStructure.ThermalBridgesMeanSurcharge *= rHullAreaRec;

            if (Ventilation != null && Ventilation.FreshAir != null)
            {
                Ventilation.FreshAir.FlowPerAirVolume = Ventilation.FreshAir.FlowPerAirVolume * rVolumeRec;
                Ventilation.FreshAir.MeanVolumeFlowMininum = Ventilation.FreshAir.MeanVolumeFlowMininum * rVolumeRec;
                Ventilation.FreshAir.FlowPerArea = Ventilation.FreshAir.FlowPerArea * rNetFloorAreaRec;
                Ventilation.FreshAir.MeanWindowAirExchange = Ventilation.FreshAir.MeanWindowAirExchange * rVolumeRec;
            }

            //das Modell führt keine Trinkwasserbedarfe je Zone, der Mittelwert bleibt ohne Trinkwasser
            if (this.Utilization != null && this.Utilization.UsageWeightedAverages != null)
                this.Utilization.UsageWeightedAverages.CalculateAverage(rNetFloorArea, new List<SuppliedDHWDemand>());
        }

        private void CalculateThermalDemandResults(float pAreaFactor)
        {
            if (this.ThermalDemand == null)
                this.ThermalDemand = new ThermalDemand();

            this.ThermalDemand.ResetThermalDemandValues();
            //Für Gebäude
            foreach (Zone curZone in this.Zones)
            {
                if (curZone.Charateristics.notConditioned == false)
                    this.ThermalDemand.SumUpThermalDemandValues(curZone.ThermalDemand, curZone.Geometry.NetFloorArea);
            }
            //auf Durchschnitszahl abdividieren
            this.ThermalDemand.CalculateAverageDemandValues(1.0f, pAreaFactor);
        }

        /// <summary>
        /// Returns Zone by Zone.objectID
        /// </summary>
        public Zone GetZoneByID(string strObjectID)
        {
            if (this.Zones == null)
                return null;

            foreach (Zone curZone in this.Zones)
            {
                if (curZone.objectID == strObjectID)
                    return curZone;
            }
            return null;
        }

        public Building()
        {
            this.zonesField = new List<Zone>();
            this.ventilationField = new VentilationSystem();
            this.utilizationField = new Utilization();
            this.thermalDemandField = new ThermalDemand();
            this.lightingField = new Lighting();
            this.moistenerSystemField = new HVACSystem();
            this.coolingSystemACField = new HVACSystem();
            this.coolingSystemField = new HVACSystem();
            this.heatingSystemACField = new HVACSystem();
            this.dHWSystemField = new HVACSystem();
            this.heatingSystemField = new HVACSystem();
            this.envelopeAndStructureField = new EnvelopeAndStructure();
            this.energyResultsField = new EnergyResults();
            this.electricalSystemField = new ElectricalSystem();
            this.buildingFabricField = new BuildingFabricTotals();
            this.geometryField = new BuildingGeometry();
            this.characteristicsField = new BuildingCharacteristics();
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string lcaDB
        {
            get { return this.lcaDBField; }
            set { this.lcaDBField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingCharacteristics Characteristics
        {
            get { return this.characteristicsField; }
            set { this.characteristicsField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingGeometry Geometry
        {
            get { return this.geometryField; }
            set { this.geometryField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingFabricTotals BuildingFabric
        {
            get { return this.buildingFabricField; }
            set { this.buildingFabricField = value; }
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
        public HVACSystem CoolingSystemAC
        {
            get { return this.coolingSystemACField; }
            set { this.coolingSystemACField = value; }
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
        public ThermalDemand ThermalDemand
        {
            get { return this.thermalDemandField; }
            set { this.thermalDemandField = value; }
        }

        [XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalGridIntegration ThermalGridIntegration
        {
            get { return this.thermalGridIntegrationField; }
            set { this.thermalGridIntegrationField = value; }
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
        public List<Zone> Zones
        {
            get { return this.zonesField; }
            set { this.zonesField = value; }
        }
    }
}
