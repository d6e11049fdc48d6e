using System;
using System.Xml.Serialization;

namespace BEG_KfW_antragsbestaetigung
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class basisAngabenType
    {

        private BerechnungsArtType _berechnungsart;

        private BauartType _bauart;

        private GebaudetypType _gebauedetyp;

        private string _softwareprodukt;

        private decimal _gebaeudevolumen;

        private decimal _gebaeudenutzflaeche;

        private decimal _umfassungsflaeche;

        private decimal _fensterflaeche;

        private decimal _aussentuerflaeche;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BerechnungsArtType berechnungsart
        {
            get
            {
                return this._berechnungsart;
            }
            set
            {
                this._berechnungsart = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BauartType bauart
        {
            get
            {
                return this._bauart;
            }
            set
            {
                this._bauart = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public GebaudetypType gebauedetyp
        {
            get
            {
                return this._gebauedetyp;
            }
            set
            {
                this._gebauedetyp = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string softwareprodukt
        {
            get
            {
                return this._softwareprodukt;
            }
            set
            {
                this._softwareprodukt = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gebaeudevolumen
        {
            get
            {
                return this._gebaeudevolumen;
            }
            set
            {
                this._gebaeudevolumen = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gebaeudenutzflaeche
        {
            get
            {
                return this._gebaeudenutzflaeche;
            }
            set
            {
                this._gebaeudenutzflaeche = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal umfassungsflaeche
        {
            get
            {
                return this._umfassungsflaeche;
            }
            set
            {
                this._umfassungsflaeche = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal fensterflaeche
        {
            get
            {
                return this._fensterflaeche;
            }
            set
            {
                this._fensterflaeche = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal aussentuerflaeche
        {
            get
            {
                return this._aussentuerflaeche;
            }
            set
            {
                this._aussentuerflaeche = value;
            }
        }
    }
}
