namespace FenreRia
{
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    [GeneratedCode("Xsd2Code", "3.4.1")]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [Serializable]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class RenewableSpecs : InputDataSpecifics
    {
        private bool areHeatRecoveryRatesFromDetailedPlanningField;

        private bool areHeatRecoveryRatesStandardField;

        private bool hasRenewableGeneratorPVField;

        private bool hasRenewableGeneratorWindField;

        private bool isDHWSolarCollectorAreaStandardField;

        private bool isDHWSolarCollectorFreeEntryField;

        private bool isHeatingSolarCollectorAreaStandardField;

        private bool isHeatingSolarCollectorFreeEntryField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreHeatRecoveryRatesFromDetailedPlanning
        {
            get
            {
                return areHeatRecoveryRatesFromDetailedPlanningField;
            }
            set
            {
                areHeatRecoveryRatesFromDetailedPlanningField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreHeatRecoveryRatesStandard
        {
            get
            {
                return areHeatRecoveryRatesStandardField;
            }
            set
            {
                areHeatRecoveryRatesStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasRenewableGeneratorPV
        {
            get
            {
                return hasRenewableGeneratorPVField;
            }
            set
            {
                hasRenewableGeneratorPVField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasRenewableGeneratorWind
        {
            get
            {
                return hasRenewableGeneratorWindField;
            }
            set
            {
                hasRenewableGeneratorWindField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsDHWSolarCollectorAreaStandard
        {
            get
            {
                return isDHWSolarCollectorAreaStandardField;
            }
            set
            {
                isDHWSolarCollectorAreaStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsDHWSolarCollectorFreeEntry
        {
            get
            {
                return isDHWSolarCollectorFreeEntryField;
            }
            set
            {
                isDHWSolarCollectorFreeEntryField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsHeatingSolarCollectorAreaStandard
        {
            get
            {
                return isHeatingSolarCollectorAreaStandardField;
            }
            set
            {
                isHeatingSolarCollectorAreaStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsHeatingSolarCollectorFreeEntry
        {
            get
            {
                return isHeatingSolarCollectorFreeEntryField;
            }
            set
            {
                isHeatingSolarCollectorFreeEntryField = value;
            }
        }
    }
}
