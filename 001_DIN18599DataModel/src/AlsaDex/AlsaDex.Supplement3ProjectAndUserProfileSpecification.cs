namespace AlsaDex {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.IO;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Xml.Linq;
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("Supplement3Project", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class Supplement3Project : BaseObject {
        
        [XmlIgnore]
        private const float MinimumEnergyThreshold = 0.001f;
        
        private string calculatedBasedOnEditionOfRegulationField;
        
        private AdressData addressOfBuildingField;
        
        private AdressData addressOfEnergyAuditorField;
        
        private Building buildingField;
        
        private BuildingContext buildingContextField;
        
        private System.Collections.Generic.List<Material> buildingMaterialsField;
        
        private System.Collections.Generic.List<ConstructionType> constructionTypesField;
        
        private EnergyPerformanceCertificate energyPerformanceCertificateField;
        
        private LCA lCAField;
        
        private NotionalBuilding notionalBuildingField;
        
        private ProjectSoftware softwareField;
        
        private ProjectVariant variantField;
        
        private System.Collections.Generic.List<TransparentElementType> transparentElementTypesField;
        
        private TypeOfProject typeOfProjectField;
        
        private string schemaVersionField;

        /// <summary>
        /// Supplement3Project class constructor
        /// </summary>
        public Supplement3Project() {
            this.typeOfProjectField = new TypeOfProject();
            this.transparentElementTypesField = new System.Collections.Generic.List<TransparentElementType>();
            this.variantField = new ProjectVariant();
            this.softwareField = new ProjectSoftware();
            this.notionalBuildingField = new NotionalBuilding();
            this.lCAField = new LCA();
            this.energyPerformanceCertificateField = new EnergyPerformanceCertificate();
            this.constructionTypesField = new System.Collections.Generic.List<ConstructionType>();
            this.buildingMaterialsField = new System.Collections.Generic.List<Material>();
            this.buildingContextField = new BuildingContext();
            this.buildingField = new Building();
            this.addressOfEnergyAuditorField = new AdressData();
            this.addressOfBuildingField = new AdressData();
            this.schemaVersionField = "v0.8";
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CalculatedBasedOnEditionOfRegulation {
            get {
                return this.calculatedBasedOnEditionOfRegulationField;
            }
            set {
                this.calculatedBasedOnEditionOfRegulationField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AdressData AddressOfBuilding {
            get {
                return this.addressOfBuildingField;
            }
            set {
                this.addressOfBuildingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AdressData AddressOfEnergyAuditor {
            get {
                return this.addressOfEnergyAuditorField;
            }
            set {
                this.addressOfEnergyAuditorField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Building Building {
            get {
                return this.buildingField;
            }
            set {
                this.buildingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingContext BuildingContext {
            get {
                return this.buildingContextField;
            }
            set {
                this.buildingContextField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [ComVisible(false)]
        public System.Collections.Generic.List<Material> BuildingMaterials {
            get {
                return this.buildingMaterialsField;
            }
            set {
                this.buildingMaterialsField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [ComVisible(false)]
        public System.Collections.Generic.List<ConstructionType> ConstructionTypes {
            get {
                return this.constructionTypesField;
            }
            set {
                this.constructionTypesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyPerformanceCertificate EnergyPerformanceCertificate {
            get {
                return this.energyPerformanceCertificateField;
            }
            set {
                this.energyPerformanceCertificateField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCA LCA {
            get {
                return this.lCAField;
            }
            set {
                this.lCAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public NotionalBuilding NotionalBuilding {
            get {
                return this.notionalBuildingField;
            }
            set {
                this.notionalBuildingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ProjectSoftware Software {
            get {
                return this.softwareField;
            }
            set {
                this.softwareField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ProjectVariant Variant {
            get {
                return this.variantField;
            }
            set {
                this.variantField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [ComVisible(false)]
        public System.Collections.Generic.List<TransparentElementType> TransparentElementTypes {
            get {
                return this.transparentElementTypesField;
            }
            set {
                this.transparentElementTypesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TypeOfProject TypeOfProject {
            get {
                return this.typeOfProjectField;
            }
            set {
                this.typeOfProjectField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string schemaVersion {
            get {
                return this.schemaVersionField;
            }
            set {
                this.schemaVersionField = value;
            }
        }

        /// <summary>
        /// Captures errors in property values and sub-elements.
        /// </summary>
        public void CalculateValuesAndValidateValues(bool bRecursive=true)
        {
            if (bRecursive)
            {
                if (Building != null)
                {
                    Building.CalculateValuesAndValidateValues(bRecursive);
                }
            }
        }

        public bool SaveToFile(string pFilename, out Exception except)
        {
            except = SaveToFile(pFilename);
            return except == null;
        }

        /// <summary>
        /// Serializes current Supplement3Project object into an XML document
        /// </summary>
        /// <returns>the exception that occurred, or null on success</returns>
        public Exception SaveToFile(string pFilename)
        {
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(Supplement3Project));
            System.IO.StreamReader reader = null;
            System.IO.MemoryStream ms = null;
            try
            {
                ms = new System.IO.MemoryStream();
                serializer.Serialize(ms, this);
                ms.Seek(0, System.IO.SeekOrigin.Begin);
                reader = new System.IO.StreamReader(ms);
                System.IO.File.WriteAllText(pFilename, FixXML(reader.ReadToEnd()));
            }
            catch (Exception e)
            {
                return e;
            }
            finally
            {
                if (reader != null)
                    reader.Dispose();
                if (ms != null)
                    ms.Dispose();
            }
            return null;
        }

        public bool SaveXMLByStream(string pFilename, out Exception pExcept)
        {
            pExcept = null;
            try
            {
                MemoryStream ms = Serialize(out pExcept);
                if (ms == null)
                    return false;
                using (FileStream fileStream = File.Create(pFilename))
                {
                    using (StreamReader reader = new StreamReader(ms))
                    {
                        reader.BaseStream.Seek(0, System.IO.SeekOrigin.Begin);
                        reader.BaseStream.CopyTo(fileStream);
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                pExcept = e;
            }
            return false;
        }

        /// <summary>
        /// Serializes current Supplement3Project object into an XML document, than it can be seperatly been saved as file and .xml 
        /// </summary>
        /// <returns>MemoryStream holding the XML, or null on failure</returns>
        public MemoryStream Serialize(out Exception pExcept)
        {
            pExcept = null;
            try
            {
                System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(Supplement3Project));
                MemoryStream ms = new System.IO.MemoryStream();
                serializer.Serialize(ms, this);
                ms.Seek(0, System.IO.SeekOrigin.Begin);
                return ms;
            }
            catch (Exception e)
            {
                pExcept = e;
                return null;
            }
        }

        /// <summary>
        /// Deserializes xml markup from file into an Supplement3Project object
        /// </summary>
        /// <returns>Supplement3Project object</returns>
        public static Supplement3Project LoadFromFile(string pFilename)
        {
            return Deserialize(System.IO.File.ReadAllText(pFilename));
        }

        /// <summary>
        /// Deserializes xml markup from a string into an Supplement3Project object
        /// </summary>
        /// <returns>Supplement3Project object</returns>
        public static Supplement3Project Deserialize(string pXml)
        {
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(Supplement3Project));

            pXml = FixXML(pXml);

            using (System.IO.MemoryStream memoryStream = new System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(pXml)))
            {
                return (Supplement3Project)(serializer.Deserialize(System.Xml.XmlReader.Create(memoryStream)));
            }
        }

        public static Supplement3Project Deserialize(Stream reader)
        {
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(Supplement3Project));
            using (reader)
            {
                return (Supplement3Project)(serializer.Deserialize(System.Xml.XmlReader.Create(reader)));
            }
        }

        public static Supplement3Project Deserialize(System.Xml.Linq.XDocument reader)
        {
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(Supplement3Project));
            using (System.Xml.XmlReader read = reader.CreateReader())
            {
                return (Supplement3Project)(serializer.Deserialize(read));
            }
        }

        private static string FixXML(string pXml)
        {
            if (pXml.Contains("xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\""))
            {
                if (!pXml.Contains("xmlns:gg3=\"http://www.18599siegel.de/schema/Beiblatt3\""))
                {
                    pXml = pXml.Replace("xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\"", "xmlns:gg3=\"http://www.18599siegel.de/schema/Beiblatt3\"");
                }
                else
                {
                    pXml = pXml.Replace("xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\"", "");
                }
            }
            pXml = pXml.Replace("<Supplement3Project", "<gg3:Supplement3Project");
            pXml = pXml.Replace("</Supplement3Project", "</gg3:Supplement3Project");
            return pXml;
        }

        /// <summary>
        /// Removes all XML elements with `xsi:nil="true"` attribute from a XML string, as well as empty elements and formated it  on demand
        /// </summary>
        /// <param name="input"></param>
        /// <param name="compactOutput"></param>
        /// <param name="trimDefaultValues"></param>
        /// <returns>string</returns>
        public static string StripNullableEmptyXmlElements(string input, bool compactOutput = true, bool trimDefaultValues = true)
        {
            string output = System.Text.RegularExpressions.Regex.Replace(input,
                @"<\w+\s+\w+:nil=""true""(\s+xmlns=""http://www.18599siegel.de/schema/Beiblatt3"")?\s*/>",
                string.Empty,
                System.Text.RegularExpressions.RegexOptions.IgnoreCase |
                    System.Text.RegularExpressions.RegexOptions.Multiline |
                    System.Text.RegularExpressions.RegexOptions.Compiled |
                    System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace);

            if (compactOutput)
            {
                StringBuilder sb = new StringBuilder();
                using (StringReader reader = new StringReader(output))
                {
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        if (!string.IsNullOrWhiteSpace(line))
                        {
                            sb.AppendLine(line);
                        }
                    }
                }
                output = sb.ToString();
            }

            System.Xml.Linq.XDocument doc = System.Xml.Linq.XDocument.Parse(output); //XDocument just for the small hop around between Stream and String to get this done :/

            List<System.Xml.Linq.XElement> elementsToCheck = doc.Root.Descendants().Where(ace => (ace.IsEmpty || string.IsNullOrEmpty(ace.Value.Trim()) && !ace.Descendants().Any()) && !ace.HasAttributes).ToList();
            //we need to evaluate the elements 2 times since we remove them afterwards we also neet to recheck their parents for empty state!
            while (elementsToCheck.Count > 0)
            {
                List<System.Xml.Linq.XElement> newElementsToCheck = elementsToCheck.Select(ace => ace.Parent).Where(ace => ace != null).Distinct().ToList();

                elementsToCheck.ForEach(ace => ace.Remove());
                elementsToCheck = newElementsToCheck.Where(ace => (ace.IsEmpty || string.IsNullOrEmpty(ace.Value.Trim()) && !ace.Descendants().Any()) && !ace.HasAttributes).ToList();
            }

            doc.Descendants().Where(ace => trimDefaultValues && ace.Value == "0").Remove();
            doc.Descendants().Where(ace => trimDefaultValues && ace.Value == "false").Remove();
            doc.Descendants().Where(ace => !ace.Attributes("href").Any() && (ace.IsEmpty || string.IsNullOrWhiteSpace(ace.Value))).Remove();
            doc.Descendants().Attributes().Where(ace => ace.IsNamespaceDeclaration).Remove();
            doc.Root.DescendantsAndSelf().Attributes().Where(ace => ace.IsNamespaceDeclaration).Remove();

            System.Xml.Linq.XNamespace bim = "http://www.18599siegel.de/schema/Beiblatt3";
            doc.Root.SetAttributeValue(System.Xml.Linq.XNamespace.Xmlns + "gg3", bim);

            string prefix = "xsi";
            System.Xml.Linq.XNamespace ns = "http://www.w3.org/2001/XMLSchema-instance";
            doc.Root.SetAttributeValue(System.Xml.Linq.XNamespace.Xmlns + prefix, ns);

            foreach (System.Xml.Linq.XElement elem in doc.Descendants())
            {
                if (elem.Name.NamespaceName == "")
                {
                    elem.Name = elem.Parent.Name.Namespace + elem.Name.LocalName;
                }
            }
            return System.Text.RegularExpressions.Regex.Replace(doc.ToString(), "xsi:type=\"q[1-9]", "xsi:type=\"gg3").
                          Replace("xmlns:gg3=\"http://www.18599siegel.de/schema/Beiblatt3\"", "xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\" xmlns:gg3=\"http://www.18599siegel.de/schema/Beiblatt3\"").
                          Replace("<gg3:", "<").
                          Replace("</gg3:", "</");
        }

        [XmlIgnore]
        public ControlVariablesForChapterVisibilities Visibilities { get; set; } = new ControlVariablesForChapterVisibilities();

        public void DoVisibilitiesCheck()
        {
            var heatingStatic = 0f;
            var heatingAC = 0f;

            var coolingStatic = 0f;
            var coolingAC = 0f;

            Visibilities.IsResidential = false;
            Visibilities.IsNonResidential = false;

            Visibilities = new ControlVariablesForChapterVisibilities();

            if (Building != null && Building.Zones != null)
            {
                foreach (Zone zone in Building.Zones)
                {
                    if (zone.UserProfile != null)
                    {
                        if (zone.UserProfile.UserProfileSpecification.IsResidential)
                        {
                            Visibilities.IsResidential = true;
                            heatingAC += zone.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC;
                            coolingAC += zone.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC;
                        }
                        else // non-residential
                        {
                            Visibilities.IsNonResidential = true;
                            heatingStatic += zone.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC;
                            coolingStatic += zone.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC;
                        }
                    }
                }
            }

            if (Building?.EnergyResults?.EnergyNeed?.Absolute != null)
            {
                Visibilities.IsHeated = (Building.EnergyResults.EnergyNeed.Absolute.HeatingTotal + Building.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC > MinimumEnergyThreshold);
                Visibilities.IsHeatedStatic = (Building.EnergyResults.EnergyNeed.Absolute.HeatingTotal - Building.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC > MinimumEnergyThreshold);
                Visibilities.IsHeatedByAC = (Building.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC > MinimumEnergyThreshold);
                Visibilities.IsHeatedByAC_NonRes = (heatingStatic > MinimumEnergyThreshold);
                Visibilities.IsHeatedByAC_Res = (heatingAC > MinimumEnergyThreshold);

                Visibilities.IsCooled = (Building.EnergyResults.EnergyNeed.Absolute.CoolingTotal + Building.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC > 0);
                Visibilities.IsCooledStatic = (Building.EnergyResults.EnergyNeed.Absolute.CoolingTotal - Building.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC > 0);
                Visibilities.IsCooledByAC = (Building.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC > 0);
                Visibilities.IsCooledByAC_NonRes = (coolingStatic > MinimumEnergyThreshold);
                Visibilities.IsCooledByAC_Res = (coolingAC > MinimumEnergyThreshold);

                Visibilities.HasDHW = (Building.EnergyResults.EnergyNeed.Absolute.DHW > 0);
            }

            if (Visibilities.IsNonResidential)
            {
                if (Building?.EnergyResults?.DeliveredEnergy?.ElectricalEnergyDemand?.Absolute != null)
                {
                    Visibilities.HasLighting = (Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Lighting > 0);
                    Visibilities.IsMechanicallyVentilated = (Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Ventilation > 0);
                    if (Visibilities.IsMechanicallyVentilated)
                    {
                        if (Building?.EnergyResults?.EnergyNeed?.Absolute?.Humidification != null)
                        {
                            Visibilities.HasHumdification = (Building.EnergyResults.EnergyNeed.Absolute.Humidification > 0);
                        }
                    }
                    else
                    {
                        Visibilities.HasHumdification = false;
                    }
                }
            }
            else
            {
                Visibilities.HasLighting = false;
                Visibilities.IsMechanicallyVentilated = false;
                Visibilities.HasHumdification = false;
            }
            if (Building?.EnergyResults?.DeliveredEnergy?.ElectricalEnergyProduced != null)
            {
                Visibilities.HasRenewables = (Building.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute.Total > 0);
            }
            else
            {
                Visibilities.HasRenewables = false;
            }
            Visibilities.HasDistrictHeatingOrCooling = (Building?.ThermalGridIntegration != null);
            Visibilities.HasEPC = (EnergyPerformanceCertificate?.DateOfIssue != null);
        }

        public Building ReportBuildingData
        {
            get
            {
                if (Variant.IsNotionalBuilding)
                {
                    return NotionalBuilding;
                }
                return Building;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class UserProfileSpecification {
        
        private bool isAdaptedUserProfileField;
        
        private bool isFreeDefinitionField;
        
        private bool isModifiedNormProfileField;
        
        private bool isStandardUserProfileField;
        
        private string numberOfUserProfileField;

        [XmlIgnore]
        public bool IsResidential { get; set; }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsAdaptedUserProfile {
            get {
                return this.isAdaptedUserProfileField;
            }
            set {
                this.isAdaptedUserProfileField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsFreeDefinition {
            get {
                return this.isFreeDefinitionField;
            }
            set {
                this.isFreeDefinitionField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsModifiedNormProfile {
            get {
                return this.isModifiedNormProfileField;
            }
            set {
                this.isModifiedNormProfileField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsStandardUserProfile {
            get {
                return this.isStandardUserProfileField;
            }
            set {
                this.isStandardUserProfileField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumberOfUserProfile {
            get {
                return this.numberOfUserProfileField;
            }
            set {
                this.numberOfUserProfileField = value;
            }
        }
    }
    
}
