using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.ComponentModel;
using Microsoft.Win32;
namespace AlsaDex {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class LightingSpecs : InputDataSpecifics {

        private bool areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField;

        private bool areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField;

        private bool areShadingCorrectionFactorsForLightingFreeEntryField;

        private bool areShadingCorrectionFactorsForLightingFromStandardValuesField;

        private bool hasLampsFlourescentTubesField;

        private bool hasLampsHalogenField;

        private bool hasLampsIncandescentField;

        private bool hasLampsLEDField;

        private bool hasLampsOtherField;

        private bool isLightingPowerCalculatedWithDetailedSimulationValuesField;

        private bool isLightingPowerCalculatedWithSplitFluxMethodField;

        private bool isLightingPowerCalculatedWithTabularApproachField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometry {
            get {
                return this.areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField;
            }
            set {
                this.areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproach {
            get {
                return this.areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField;
            }
            set {
                this.areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreShadingCorrectionFactorsForLightingFreeEntry {
            get {
                return this.areShadingCorrectionFactorsForLightingFreeEntryField;
            }
            set {
                this.areShadingCorrectionFactorsForLightingFreeEntryField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreShadingCorrectionFactorsForLightingFromStandardValues {
            get {
                return this.areShadingCorrectionFactorsForLightingFromStandardValuesField;
            }
            set {
                this.areShadingCorrectionFactorsForLightingFromStandardValuesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsFlourescentTubes {
            get {
                return this.hasLampsFlourescentTubesField;
            }
            set {
                this.hasLampsFlourescentTubesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsHalogen {
            get {
                return this.hasLampsHalogenField;
            }
            set {
                this.hasLampsHalogenField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsIncandescent {
            get {
                return this.hasLampsIncandescentField;
            }
            set {
                this.hasLampsIncandescentField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsLED {
            get {
                return this.hasLampsLEDField;
            }
            set {
                this.hasLampsLEDField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsOther {
            get {
                return this.hasLampsOtherField;
            }
            set {
                this.hasLampsOtherField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLightingPowerCalculatedWithDetailedSimulationValues {
            get {
                return this.isLightingPowerCalculatedWithDetailedSimulationValuesField;
            }
            set {
                this.isLightingPowerCalculatedWithDetailedSimulationValuesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLightingPowerCalculatedWithSplitFluxMethod {
            get {
                return this.isLightingPowerCalculatedWithSplitFluxMethodField;
            }
            set {
                this.isLightingPowerCalculatedWithSplitFluxMethodField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLightingPowerCalculatedWithTabularApproach {
            get {
                return this.isLightingPowerCalculatedWithTabularApproachField;
            }
            set {
                this.isLightingPowerCalculatedWithTabularApproachField = value;
            }
        }
    }
}
