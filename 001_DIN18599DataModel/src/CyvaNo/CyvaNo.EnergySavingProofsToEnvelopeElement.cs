namespace CyvaNo {
    using System.Xml.Serialization;
    using System.Collections.Generic;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnergySavingProofs {
        
        private bool obligationToProduceProofField;
        
        private List<enumReferenceUnitCertificate> referenceUnitField;

        private ValuesForEnergyDemandInCertificate nonRenewablePrimaryEnergyDemandField;

        private ValuesForEnergyDemandInCertificate nonRenewableEndEnergyDemandField;

        private ValuesForEnergyDemandInCertificate cO2EmissionsField;

        public EnergySavingProofs() {
            this.cO2EmissionsField = new ValuesForEnergyDemandInCertificate();
            this.nonRenewableEndEnergyDemandField = new ValuesForEnergyDemandInCertificate();
            this.nonRenewablePrimaryEnergyDemandField = new ValuesForEnergyDemandInCertificate();
            this.referenceUnitField = new List<enumReferenceUnitCertificate>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ObligationToProduceProof {
            get {
                return this.obligationToProduceProofField;
            }
            set {
                this.obligationToProduceProofField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ReferenceUnit", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public List<enumReferenceUnitCertificate> ReferenceUnit {
            get {
                return this.referenceUnitField;
            }
            set {
                this.referenceUnitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate NonRenewablePrimaryEnergyDemand {
            get {
                return this.nonRenewablePrimaryEnergyDemandField;
            }
            set {
                this.nonRenewablePrimaryEnergyDemandField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate NonRenewableEndEnergyDemand {
            get {
                return this.nonRenewableEndEnergyDemandField;
            }
            set {
                this.nonRenewableEndEnergyDemandField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate CO2Emissions {
            get {
                return this.cO2EmissionsField;
            }
            set {
                this.cO2EmissionsField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnergySource : BaseObject {
        
        private float cO2FactorField;

        private float conversionFactorField;

        private float hsHiFactorField;

        private EnergyQuantityBase alpha_del_useField;

        private EnergyQuantityBase alpha_del_use_renewableField;

        private EnergyQuantityBase alpha_del_use_electricityField;

        private EnergyQuantityBase alpha_del_outField;

        private EnergyQuantityBase alpha_del_inField;

        private EnergyQuantityBase alpha_del_self_withoutelectricityField;

        private EnergyQuantityBase alpha_del_self_renewableField;

        private EnergyQuantityBase alpha_del_self_electricityField;

        private EnergyQuantityBase alpha_del_selfField;

        private EnergyQuantityCommon q_del_prodField;

        private EnergyQuantityCommon q_del_prod_usedField;

        private EnergyQuantityCommon q_del_outField;

        private List<enumCategoryOfEnergySource> categoryField;

        private enumEnergSourceId sourceIdField;

        private enumTypeOfEnergySource typeField;

        private Q_del q_delField;

        private Q_del_in q_del_inField;

        public EnergySource() {
            this.q_del_inField = new Q_del_in();
            this.q_delField = new Q_del();
            this.categoryField = new List<enumCategoryOfEnergySource>();
            this.q_del_outField = new EnergyQuantityCommon();
            this.q_del_prod_usedField = new EnergyQuantityCommon();
            this.q_del_prodField = new EnergyQuantityCommon();
            this.alpha_del_selfField = new EnergyQuantityBase();
            this.alpha_del_self_electricityField = new EnergyQuantityBase();
            this.alpha_del_self_renewableField = new EnergyQuantityBase();
            this.alpha_del_self_withoutelectricityField = new EnergyQuantityBase();
            this.alpha_del_inField = new EnergyQuantityBase();
            this.alpha_del_outField = new EnergyQuantityBase();
            this.alpha_del_use_electricityField = new EnergyQuantityBase();
            this.alpha_del_use_renewableField = new EnergyQuantityBase();
            this.alpha_del_useField = new EnergyQuantityBase();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Factor {
            get {
                return this.cO2FactorField;
            }
            set {
                this.cO2FactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ConversionFactor {
            get {
                return this.conversionFactorField;
            }
            set {
                this.conversionFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HsHiFactor {
            get {
                return this.hsHiFactorField;
            }
            set {
                this.hsHiFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_use {
            get {
                return this.alpha_del_useField;
            }
            set {
                this.alpha_del_useField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_use_renewable {
            get {
                return this.alpha_del_use_renewableField;
            }
            set {
                this.alpha_del_use_renewableField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_use_electricity {
            get {
                return this.alpha_del_use_electricityField;
            }
            set {
                this.alpha_del_use_electricityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_out {
            get {
                return this.alpha_del_outField;
            }
            set {
                this.alpha_del_outField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_in {
            get {
                return this.alpha_del_inField;
            }
            set {
                this.alpha_del_inField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_self_withoutelectricity {
            get {
                return this.alpha_del_self_withoutelectricityField;
            }
            set {
                this.alpha_del_self_withoutelectricityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_self_renewable {
            get {
                return this.alpha_del_self_renewableField;
            }
            set {
                this.alpha_del_self_renewableField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_self_electricity {
            get {
                return this.alpha_del_self_electricityField;
            }
            set {
                this.alpha_del_self_electricityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_self {
            get {
                return this.alpha_del_selfField;
            }
            set {
                this.alpha_del_selfField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_del_prod {
            get {
                return this.q_del_prodField;
            }
            set {
                this.q_del_prodField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_del_prod_used {
            get {
                return this.q_del_prod_usedField;
            }
            set {
                this.q_del_prod_usedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_del_out {
            get {
                return this.q_del_outField;
            }
            set {
                this.q_del_outField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Category", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public List<enumCategoryOfEnergySource> Category {
            get {
                return this.categoryField;
            }
            set {
                this.categoryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumEnergSourceId SourceId {
            get {
                return this.sourceIdField;
            }
            set {
                this.sourceIdField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumTypeOfEnergySource Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Q_del Q_del {
            get {
                return this.q_delField;
            }
            set {
                this.q_delField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Q_del_in Q_del_in {
            get {
                return this.q_del_inField;
            }
            set {
                this.q_del_inField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnergyYields {
        
        private float amountField;
        
        private float usefulCountableAmountField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Amount {
            get {
                return this.amountField;
            }
            set {
                this.amountField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float UsefulCountableAmount {
            get {
                return this.usefulCountableAmountField;
            }
            set {
                this.usefulCountableAmountField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnvelopeAndStructure : InformationCategory {

        private EnvelopeCharacteristic characteristicsField;

        private ThermalEnvelope thermalHullStairCasesField;

        private ThermalEnvelope thermalHullBasementField;

        private ThermalEnvelope thermalHullAtticField;

        public EnvelopeAndStructure() {
            this.thermalHullAtticField = new ThermalEnvelope();
            this.thermalHullBasementField = new ThermalEnvelope();
            this.thermalHullStairCasesField = new ThermalEnvelope();
            this.characteristicsField = new EnvelopeCharacteristic();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnvelopeCharacteristic Characteristics {
            get {
                return this.characteristicsField;
            }
            set {
                this.characteristicsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalEnvelope ThermalHullStairCases {
            get {
                return this.thermalHullStairCasesField;
            }
            set {
                this.thermalHullStairCasesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalEnvelope ThermalHullBasement {
            get {
                return this.thermalHullBasementField;
            }
            set {
                this.thermalHullBasementField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalEnvelope ThermalHullAttic {
            get {
                return this.thermalHullAtticField;
            }
            set {
                this.thermalHullAtticField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnvelopeCharacteristic : Envelope {

        private CharacteristicGeometry characteristicGeometryField;

        private CharacteristicGeometry lowRoomHeightZonesMeasuresField;

        private HeatTransferCoefficients heatTransferCoefficientsField;

        private ParametersOfAirTightness buildingRelatedAirTightnessOfThermallyConditionedZonesField;

        private ParametersOfAirVolume buildingRelatedVolumeOfThermallyConditionedZonesField;

        public EnvelopeCharacteristic() {
            this.buildingRelatedVolumeOfThermallyConditionedZonesField = new ParametersOfAirVolume();
            this.buildingRelatedAirTightnessOfThermallyConditionedZonesField = new ParametersOfAirTightness();
            this.heatTransferCoefficientsField = new HeatTransferCoefficients();
            this.lowRoomHeightZonesMeasuresField = new CharacteristicGeometry();
            this.characteristicGeometryField = new CharacteristicGeometry();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CharacteristicGeometry CharacteristicGeometry {
            get {
                return this.characteristicGeometryField;
            }
            set {
                this.characteristicGeometryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CharacteristicGeometry LowRoomHeightZonesMeasures {
            get {
                return this.lowRoomHeightZonesMeasuresField;
            }
            set {
                this.lowRoomHeightZonesMeasuresField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeatTransferCoefficients HeatTransferCoefficients {
            get {
                return this.heatTransferCoefficientsField;
            }
            set {
                this.heatTransferCoefficientsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ParametersOfAirTightness BuildingRelatedAirTightnessOfThermallyConditionedZones {
            get {
                return this.buildingRelatedAirTightnessOfThermallyConditionedZonesField;
            }
            set {
                this.buildingRelatedAirTightnessOfThermallyConditionedZonesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ParametersOfAirVolume BuildingRelatedVolumeOfThermallyConditionedZones {
            get {
                return this.buildingRelatedVolumeOfThermallyConditionedZonesField;
            }
            set {
                this.buildingRelatedVolumeOfThermallyConditionedZonesField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnvelopeElement : BaseElement {
        private float areaToGroundField;

        private float exposedPerimeterField;

        private float slabMeasurementField;

        private float taud65Field;

        private float temperatureCorrectionFactorField;

        private float totalSolarTransmissionField;

        private float totalSolarTransmissionSummerField;

        private float totalSolarTransmissionWinterField;

        /// <summary>
        /// An additional facade is left out when the elements of a collection are numbered. Not part of the schema.
        /// </summary>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool IsAdditionalFacade { get; set; }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaToGround {
            get {
                return this.areaToGroundField;
            }
            set {
                this.areaToGroundField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ExposedPerimeter {
            get {
                return this.exposedPerimeterField;
            }
            set {
                this.exposedPerimeterField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float SlabMeasurement {
            get {
                return this.slabMeasurementField;
            }
            set {
                this.slabMeasurementField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float taud65 {
            get {
                return this.taud65Field;
            }
            set {
                this.taud65Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TemperatureCorrectionFactor {
            get {
                return this.temperatureCorrectionFactorField;
            }
            set {
                this.temperatureCorrectionFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalSolarTransmission {
            get {
                return this.totalSolarTransmissionField;
            }
            set {
                this.totalSolarTransmissionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalSolarTransmissionSummer {
            get {
                return this.totalSolarTransmissionSummerField;
            }
            set {
                this.totalSolarTransmissionSummerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalSolarTransmissionWinter {
            get {
                return this.totalSolarTransmissionWinterField;
            }
            set {
                this.totalSolarTransmissionWinterField = value;
            }
        }
    }
}
