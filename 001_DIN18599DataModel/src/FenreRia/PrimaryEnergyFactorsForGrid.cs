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
    public class PrimaryEnergyFactorsForGrid
    {
        private bool certifiedValueField;

        private bool ownCalculationField;

        private bool standardField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool CertifiedValue
        {
            get
            {
                return certifiedValueField;
            }
            set
            {
                certifiedValueField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool OwnCalculation
        {
            get
            {
                return ownCalculationField;
            }
            set
            {
                ownCalculationField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool Standard
        {
            get
            {
                return standardField;
            }
            set
            {
                standardField = value;
            }
        }
    }
}
