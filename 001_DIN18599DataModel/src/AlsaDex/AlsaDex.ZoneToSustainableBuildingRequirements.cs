namespace AlsaDex {
    using System;
    using System.Linq;
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class Zone : Designation {
        
        private ConstructionWeight constructionWeightField;
        
        private EnergyResults energyResultsField;
        
        private EnvelopeAndStructureBase envelopeAndStructureField;
        
        private LightingArea lightingAreaField;
        
        private RawElements buildingFabricField;
        
        private ThermalDemandCharacteristics thermalDemandField;
        
        private UserProfile userProfileField;
        
        private ZoneCharateristics charateristicsField;
        
        private ZoneGeometry geometryField;
        
        public void CalculateValuesAndValidateValues() {
            //Durchführung der Energieberechnung für die Zonen falls die aggregierten Werte der Zonen noch nicht vorliegen. 

            if (EnergyResults.RawEnergyResultsBySource.EnergySource.Any() && EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.Total < 0.001f)
            {
                //Energieberechnung hat schon stattgefunden. 
                ExtensionEnergyResults.PopulateEnergyGroup(this.EnergyResults, null);
            }
            float netFloorArea = Geometry.NetFloorArea < 0.01f ? 0f : 1f / Convert.ToSingle(Geometry.NetFloorArea);
            ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(this.EnergyResults.EnergyNeed, netFloorArea);
            FillEnergieResults(this.EnergyResults.DeliveredEnergy, netFloorArea);
            FillCommonEnergieResults(this.EnergyResults.DeliveredEnergy, netFloorArea);
            FillCommonEnergieResults(this.EnergyResults.PrimaryEnergy, netFloorArea);
            FillCommonEnergieResults(this.EnergyResults.CO2, netFloorArea);
        }

        /// <summary>
        /// Rechnet die Kennwerte auf Flächenangaben in DeliveredEnergy um. 
        /// </summary>
        /// <param name="fos">Zwischenobjekt</param>
        /// <param name="fot">Netto-Grundfläche</param>
        void FillEnergieResults(DeliveredEnergy fos,float fot)
        {
            if (fos.ProducedAndUsedThermalEnergies!=null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.ProducedAndUsedThermalEnergies, fot);
            }

            if (fos.ElectricalEnergyDemand != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.ElectricalEnergyDemand, fot);
            }

            if (fos.ElectricalEnergyProduced != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.ElectricalEnergyProduced, fot);
            }

            if (fos.ElectricalEnergyUsedProduced != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.ElectricalEnergyUsedProduced, fot);
            }

            if (fos.OtherEnergySources != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.OtherEnergySources, fot);
            }

            if (fos.EnergyIncludingEnvironmentalWithoutAux != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.EnergyIncludingEnvironmentalWithoutAux, fot);
            }

            if (fos.EnergyIncludingEnvironmentalOnlyAux != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.EnergyIncludingEnvironmentalOnlyAux, fot);
            }

            if (fos.EnergyIncludingEnvironmentalIncludingAux != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fos.EnergyIncludingEnvironmentalIncludingAux, fot);
            }
        }

        /// <summary>
        /// Rechnet die Kennwerte auf Flächenangaben in CO2 oder Prim Energie um. 
        /// </summary>
        /// <param name="fou">Zwischenobjekt</param>
        /// <param name="fov">Netto-Grundfläche</param>
        void FillCommonEnergieResults(EnergyResultsCommonAggregates fou, float fov)
        {
            if (fou.EnergyWithoutEnvironmentalWithoutAux != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fou.EnergyWithoutEnvironmentalWithoutAux, fov);
            }
            if (fou.EnergyWithoutEnvironmentalOnlyAux != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fou.EnergyWithoutEnvironmentalOnlyAux, fov);
            }
            if (fou.EnergyWithoutEnvironmentalIncludingAux != null)
            {
                ExtensionEnergyResult.FillResultsFromAbsoluteValuesAndFactor(fou.EnergyWithoutEnvironmentalIncludingAux, fov);
            }
        }

        public Zone() {
            this.geometryField = new ZoneGeometry();
            this.charateristicsField = new ZoneCharateristics();
            this.userProfileField = new UserProfile();
            this.thermalDemandField = new ThermalDemandCharacteristics();
            this.buildingFabricField = new RawElements();
            this.lightingAreaField = new LightingArea();
            this.envelopeAndStructureField = new EnvelopeAndStructureBase();
            this.energyResultsField = new EnergyResults();
            this.constructionWeightField = new ConstructionWeight();
        }

        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConstructionWeight ConstructionWeight {
            get {
                return this.constructionWeightField;
            }
            set {
                this.constructionWeightField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResults EnergyResults {
            get {
                return this.energyResultsField;
            }
            set {
                this.energyResultsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnvelopeAndStructureBase EnvelopeAndStructure {
            get {
                return this.envelopeAndStructureField;
            }
            set {
                this.envelopeAndStructureField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingArea LightingArea {
            get {
                return this.lightingAreaField;
            }
            set {
                this.lightingAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RawElements BuildingFabric {
            get {
                return this.buildingFabricField;
            }
            set {
                this.buildingFabricField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemandCharacteristics ThermalDemand {
            get {
                return this.thermalDemandField;
            }
            set {
                this.thermalDemandField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UserProfile UserProfile {
            get {
                return this.userProfileField;
            }
            set {
                this.userProfileField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ZoneCharateristics Charateristics {
            get {
                return this.charateristicsField;
            }
            set {
                this.charateristicsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ZoneGeometry Geometry {
            get {
                return this.geometryField;
            }
            set {
                this.geometryField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class AdressData : BaseObject {
        
        private string adressLineField;
        
        private string adressLine2Field;
        
        private string cityField;
        
        private string countryField;
        
        private byte[] logoField;
        
        private string postalCodeField;
        
        private string stateField;
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AdressLine {
            get {
                return this.adressLineField;
            }
            set {
                this.adressLineField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AdressLine2 {
            get {
                return this.adressLine2Field;
            }
            set {
                this.adressLine2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string City {
            get {
                return this.cityField;
            }
            set {
                this.cityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Country {
            get {
                return this.countryField;
            }
            set {
                this.countryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="base64Binary")]
        public byte[] Logo {
            get {
                return this.logoField;
            }
            set {
                this.logoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PostalCode {
            get {
                return this.postalCodeField;
            }
            set {
                this.postalCodeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string State {
            get {
                return this.stateField;
            }
            set {
                this.stateField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Supplement3Project))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProofOfSustainability))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectVariant))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectSoftware))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LifecylcleBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElementType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Material))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Part))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Layer))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ComponentSpacers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ComponentGlazing))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ComponentFrame))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Building))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(NotionalBuilding))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergySource))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Code))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultEPCZone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Designation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SuppliedDHWDemand))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(OpaqueElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AdressData))]
    public class BaseObject : CoreObject {
        
        private string additionalInfoField;
        
        private string descriptionField;
        
        private string fullNameField;
        
        private string nameField;
        
        private string classifiedAsField;
        
        private string objectIDField;
        
        private string referenceIDField;
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string additionalInfo {
            get {
                return this.additionalInfoField;
            }
            set {
                this.additionalInfoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FullName {
            get {
                return this.fullNameField;
            }
            set {
                this.fullNameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string classifiedAs {
            get {
                return this.classifiedAsField;
            }
            set {
                this.classifiedAsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string objectID {
            get {
                return this.objectIDField;
            }
            set {
                this.objectIDField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string referenceID {
            get {
                return this.referenceIDField;
            }
            set {
                this.referenceIDField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseObject))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Supplement3Project))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProofOfSustainability))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectVariant))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectSoftware))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LifecylcleBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElementType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Material))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Part))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Layer))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ComponentSpacers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ComponentGlazing))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ComponentFrame))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Building))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(NotionalBuilding))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergySource))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Code))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultEPCZone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Designation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SuppliedDHWDemand))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(OpaqueElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AdressData))]
    public class CoreObject {
        
        private string hrefField;
        
        private string idField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="IDREF")]
        public string href {
            get {
                return this.hrefField;
            }
            set {
                this.hrefField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="ID")]
        public string ID {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TypeOfProject {
        
        private bool energyAdviceField;
        
        private bool ePCField;
        
        private bool existingBuildingField;
        
        private bool extensionField;
        
        private string freeTextField;
        
        private bool newBuildingField;
        
        private bool otherField;
        
        private bool proofForFundingField;
        
        private bool qNGField;
        
        private bool upgradingField;
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool EnergyAdvice {
            get {
                return this.energyAdviceField;
            }
            set {
                this.energyAdviceField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool EPC {
            get {
                return this.ePCField;
            }
            set {
                this.ePCField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ExistingBuilding {
            get {
                return this.existingBuildingField;
            }
            set {
                this.existingBuildingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Extension {
            get {
                return this.extensionField;
            }
            set {
                this.extensionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FreeText {
            get {
                return this.freeTextField;
            }
            set {
                this.freeTextField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NewBuilding {
            get {
                return this.newBuildingField;
            }
            set {
                this.newBuildingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Other {
            get {
                return this.otherField;
            }
            set {
                this.otherField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ProofForFunding {
            get {
                return this.proofForFundingField;
            }
            set {
                this.proofForFundingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool QNG {
            get {
                return this.qNGField;
            }
            set {
                this.qNGField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Upgrading {
            get {
                return this.upgradingField;
            }
            set {
                this.upgradingField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class SustainableMaterials {
        
        private float shareOfBulkMaterialsWithHighRecyclingProportionField;
        
        private float shareOfSustainableForestryWoodField;
        
        private List<ProofOfSustainability> sustainableForestryCertificateField;
        
        public SustainableMaterials() {
            this.sustainableForestryCertificateField = new List<ProofOfSustainability>();
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfBulkMaterialsWithHighRecyclingProportion {
            get {
                return this.shareOfBulkMaterialsWithHighRecyclingProportionField;
            }
            set {
                this.shareOfBulkMaterialsWithHighRecyclingProportionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfSustainableForestryWood {
            get {
                return this.shareOfSustainableForestryWoodField;
            }
            set {
                this.shareOfSustainableForestryWoodField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement("SustainableForestryCertificate", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<ProofOfSustainability> SustainableForestryCertificate {
            get {
                return this.sustainableForestryCertificateField;
            }
            set {
                this.sustainableForestryCertificateField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ProofOfSustainability : BaseObject {
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EcoRoofTop))]
    public class CertifiedSustainabilityAspect {
        
        private bool proofExistsField;
        
        private ProofOfSustainability proofDocumentField;
        
        public CertifiedSustainabilityAspect() {
            this.proofDocumentField = new ProofOfSustainability();
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ProofExists {
            get {
                return this.proofExistsField;
            }
            set {
                this.proofExistsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ProofOfSustainability ProofDocument {
            get {
                return this.proofDocumentField;
            }
            set {
                this.proofDocumentField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class EcoRoofTop : CertifiedSustainabilityAspect {
        
        private float shareOfLeveragedEcoRoofPotentialField;
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfLeveragedEcoRoofPotential {
            get {
                return this.shareOfLeveragedEcoRoofPotentialField;
            }
            set {
                this.shareOfLeveragedEcoRoofPotentialField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class Accessibility {
        
        private float shareOfAccessibleWorkStationsField;
        
        private float shareOfResidentialUnits_readyPlusField;
        
        private float shareOfResidentialUnits_readyVisitorField;
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfAccessibleWorkStations {
            get {
                return this.shareOfAccessibleWorkStationsField;
            }
            set {
                this.shareOfAccessibleWorkStationsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfResidentialUnits_readyPlus {
            get {
                return this.shareOfResidentialUnits_readyPlusField;
            }
            set {
                this.shareOfResidentialUnits_readyPlusField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfResidentialUnits_readyVisitor {
            get {
                return this.shareOfResidentialUnits_readyVisitorField;
            }
            set {
                this.shareOfResidentialUnits_readyVisitorField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class SustainableBuildingRequirements {
        
        private Accessibility accessibilityField;
        
        private CertifiedSustainabilityAspect avoidanceOfHazardousSubstancesField;
        
        private CertifiedSustainabilityAspect forceOfNatureAnalysisAndMeasuresField;
        
        private EcoRoofTop ecoRoofTopField;
        
        private SustainableMaterials sustainableMaterialsField;
        
        public SustainableBuildingRequirements() {
            this.sustainableMaterialsField = new SustainableMaterials();
            this.ecoRoofTopField = new EcoRoofTop();
            this.forceOfNatureAnalysisAndMeasuresField = new CertifiedSustainabilityAspect();
            this.avoidanceOfHazardousSubstancesField = new CertifiedSustainabilityAspect();
            this.accessibilityField = new Accessibility();
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Accessibility Accessibility {
            get {
                return this.accessibilityField;
            }
            set {
                this.accessibilityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CertifiedSustainabilityAspect AvoidanceOfHazardousSubstances {
            get {
                return this.avoidanceOfHazardousSubstancesField;
            }
            set {
                this.avoidanceOfHazardousSubstancesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CertifiedSustainabilityAspect ForceOfNatureAnalysisAndMeasures {
            get {
                return this.forceOfNatureAnalysisAndMeasuresField;
            }
            set {
                this.forceOfNatureAnalysisAndMeasuresField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EcoRoofTop EcoRoofTop {
            get {
                return this.ecoRoofTopField;
            }
            set {
                this.ecoRoofTopField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SustainableMaterials SustainableMaterials {
            get {
                return this.sustainableMaterialsField;
            }
            set {
                this.sustainableMaterialsField = value;
            }
        }
    }
}
