namespace TorlaFen.DataModel.Sanierungsfahrplan
{
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TAnforderungen
    {
        private float u_dachField;

        private float u_OGDField;

        private float u_flachdachField;

        private float u_wandField;

        private float u_fensterField;

        private float u_DFFField;

        private float u_bodenField;

        private string gUIDField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_dach
        {
            get { return u_dachField; }
            set { u_dachField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_OGD
        {
            get { return u_OGDField; }
            set { u_OGDField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_flachdach
        {
            get { return u_flachdachField; }
            set { u_flachdachField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_wand
        {
            get { return u_wandField; }
            set { u_wandField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_fenster
        {
            get { return u_fensterField; }
            set { u_fensterField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_DFF
        {
            get { return u_DFFField; }
            set { u_DFFField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_boden
        {
            get { return u_bodenField; }
            set { u_bodenField = value; }
        }

        [XmlAttribute]
        public string GUID
        {
            get { return gUIDField; }
            set { gUIDField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteAnlageTWIst
    {
        private string baujahrField;

        private float leistungField;

        private float solarDeckungField;

        private string energietraegerNameField;

        private float co2_faktorField;

        private float primaer_faktorField;

        private string gUIDField;

        [XmlElement(Form = XmlSchemaForm.Unqualified, DataType = "integer")]
        public string baujahr
        {
            get { return baujahrField; }
            set { baujahrField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float leistung
        {
            get { return leistungField; }
            set { leistungField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float solarDeckung
        {
            get { return solarDeckungField; }
            set { solarDeckungField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string energietraegerName
        {
            get { return energietraegerNameField; }
            set { energietraegerNameField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float co2_faktor
        {
            get { return co2_faktorField; }
            set { co2_faktorField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float primaer_faktor
        {
            get { return primaer_faktorField; }
            set { primaer_faktorField = value; }
        }

        [XmlAttribute]
        public string GUID
        {
            get { return gUIDField; }
            set { gUIDField = value; }
        }
    }
}
