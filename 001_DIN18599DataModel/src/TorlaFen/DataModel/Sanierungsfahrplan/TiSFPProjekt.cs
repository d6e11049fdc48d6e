namespace TorlaFen.DataModel.Sanierungsfahrplan
{
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    /// <summary>
    /// The renovation roadmap project (iSFP): the building as it is and the measure packages added to it.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [XmlRoot(Namespace = "", IsNullable = false)]
    public class TiSFPProjekt
    {
        private TEnEVVerfahren enev_verfahrenField;

        private TObjekt objektField;

        private TBilanzKennwerteIst bilanzField;

        private TSFPKennwerteIst kennwerte_sfpField;

        private TEnergietraegerHeuteZukunft energietraegerField;

        private TAnlagenIst anlagenField;

        private List<TMassnahmenpaket> massnahmenpaketeField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TEnEVVerfahren enev_verfahren
        {
            get { return enev_verfahrenField; }
            set { enev_verfahrenField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TObjekt objekt
        {
            get { return objektField; }
            set { objektField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TBilanzKennwerteIst bilanz
        {
            get { return bilanzField; }
            set { bilanzField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TSFPKennwerteIst kennwerte_sfp
        {
            get { return kennwerte_sfpField; }
            set { kennwerte_sfpField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TEnergietraegerHeuteZukunft energietraeger
        {
            get { return energietraegerField; }
            set { energietraegerField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TAnlagenIst anlagen
        {
            get { return anlagenField; }
            set { anlagenField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public List<TMassnahmenpaket> massnahmenpakete
        {
            get { return massnahmenpaketeField; }
            set { massnahmenpaketeField = value; }
        }
    }

    /// <summary>
    /// The building object of the project.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TObjekt
    {
        private int a_wohnflaecheField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public int A_wohnflaeche
        {
            get { return a_wohnflaecheField; }
            set { a_wohnflaecheField = value; }
        }
    }

    /// <summary>
    /// One measure package, balanced on the modernised building.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TMassnahmenpaket
    {
        private TBilanzKennwerte bilanzField;

        private TSFPKennwerteMP kennwerte_sfpField;

        private TWirtschaftlichkeitMP wirtschaftlichkeitField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TBilanzKennwerte bilanz
        {
            get { return bilanzField; }
            set { bilanzField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TSFPKennwerteMP kennwerte_sfp
        {
            get { return kennwerte_sfpField; }
            set { kennwerte_sfpField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TWirtschaftlichkeitMP wirtschaftlichkeit
        {
            get { return wirtschaftlichkeitField; }
            set { wirtschaftlichkeitField = value; }
        }
    }

    /// <summary>
    /// Balance figures of a measure package.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerte
    {
        private TBilanzKennwerteAllgemein allgemeinField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TBilanzKennwerteAllgemein allgemein
        {
            get { return allgemeinField; }
            set { allgemeinField = value; }
        }
    }

    /// <summary>
    /// Balance figures of the building as it is.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteIst : TBilanzKennwerte
    {
        private TBilanzKennwerteBauteile bauteileField;

        private TBilanzKennwerteEnergieIst energieField;

        private TBilanzKennwerteEnEVRef enev_refField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TBilanzKennwerteBauteile bauteile
        {
            get { return bauteileField; }
            set { bauteileField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TBilanzKennwerteEnergieIst energie
        {
            get { return energieField; }
            set { energieField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TBilanzKennwerteEnEVRef enev_ref
        {
            get { return enev_refField; }
            set { enev_refField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteAllgemein
    {
        private int aNField;

        private string anzahl_geschosseField;

        private string anzahl_WEField;

        private float a_huelleField;

        private float luftwechselrateField;

        private int veField;

        private float wbrueckenzuschlagField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public int AN
        {
            get { return aNField; }
            set { aNField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified, DataType = "integer")]
        public string anzahl_geschosse
        {
            get { return anzahl_geschosseField; }
            set { anzahl_geschosseField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified, DataType = "integer")]
        public string anzahl_WE
        {
            get { return anzahl_WEField; }
            set { anzahl_WEField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float A_huelle
        {
            get { return a_huelleField; }
            set { a_huelleField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float luftwechselrate
        {
            get { return luftwechselrateField; }
            set { luftwechselrateField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public int Ve
        {
            get { return veField; }
            set { veField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float wbrueckenzuschlag
        {
            get { return wbrueckenzuschlagField; }
            set { wbrueckenzuschlagField = value; }
        }
    }

    /// <summary>
    /// Areas and area-weighted U values of the envelope parts.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteBauteile
    {
        private float a_dachField;

        private float u_dachField;

        private float a_wandField;

        private float u_wandField;

        private float a_bodenField;

        private float u_bodenField;

        private float a_fensterField;

        private float u_fensterField;

        private float a_DFFField;

        private float u_DFFField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float A_dach
        {
            get { return a_dachField; }
            set { a_dachField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_dach
        {
            get { return u_dachField; }
            set { u_dachField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float A_wand
        {
            get { return a_wandField; }
            set { a_wandField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_wand
        {
            get { return u_wandField; }
            set { u_wandField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float A_boden
        {
            get { return a_bodenField; }
            set { a_bodenField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_boden
        {
            get { return u_bodenField; }
            set { u_bodenField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float A_fenster
        {
            get { return a_fensterField; }
            set { a_fensterField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_fenster
        {
            get { return u_fensterField; }
            set { u_fensterField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float A_DFF
        {
            get { return a_DFFField; }
            set { a_DFFField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float U_DFF
        {
            get { return u_DFFField; }
            set { u_DFFField = value; }
        }
    }

    /// <summary>
    /// Energy figures of the building as it is; the transfer creates it empty.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteEnergieIst
    {
    }

    /// <summary>
    /// Reference values of the energy-saving law for new and existing buildings.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteEnEVRef
    {
        private float hT_spez_neubauField;

        private float hT_spez_bestandField;

        private float qp_spez_neubauField;

        private float qp_spez_bestandField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float HT_spez_neubau
        {
            get { return hT_spez_neubauField; }
            set { hT_spez_neubauField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float HT_spez_bestand
        {
            get { return hT_spez_bestandField; }
            set { hT_spez_bestandField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float qp_spez_neubau
        {
            get { return qp_spez_neubauField; }
            set { qp_spez_neubauField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float qp_spez_bestand
        {
            get { return qp_spez_bestandField; }
            set { qp_spez_bestandField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteAnlageHzIst
    {
        private string baujahrField;

        private string baujahr_ergaenzungField;

        private float leistungField;

        private string energietraegerNameField;

        private float primaer_faktorField;

        private string weitereField;

        [XmlElement(Form = XmlSchemaForm.Unqualified, DataType = "integer")]
        public string baujahr
        {
            get { return baujahrField; }
            set { baujahrField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string baujahr_ergaenzung
        {
            get { return baujahr_ergaenzungField; }
            set { baujahr_ergaenzungField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float leistung
        {
            get { return leistungField; }
            set { leistungField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string energietraegerName
        {
            get { return energietraegerNameField; }
            set { energietraegerNameField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float primaer_faktor
        {
            get { return primaer_faktorField; }
            set { primaer_faktorField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string weitere
        {
            get { return weitereField; }
            set { weitereField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TBilanzKennwerteLueftung
    {
        private string wRG_GradField;

        private TLueftungsEffKlasse anlagenTypField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string WRG_Grad
        {
            get { return wRG_GradField; }
            set { wRG_GradField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TLueftungsEffKlasse anlagenTyp
        {
            get { return anlagenTypField; }
            set { anlagenTypField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TSFPKennwerteIst
    {
        private TSFPKennwerteAnlagentechnik anlagen_technikField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TSFPKennwerteAnlagentechnik anlagen_technik
        {
            get { return anlagen_technikField; }
            set { anlagen_technikField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TSFPKennwerteAnlagentechnik
    {
        private float verteil_effizienzField;

        private float tww_erzeugereffizienzField;

        private float heizung_erzeugereffizienzField;

        private TLueftungsEffKlasse luft_eff_klasseField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float verteil_effizienz
        {
            get { return verteil_effizienzField; }
            set { verteil_effizienzField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float tww_erzeugereffizienz
        {
            get { return tww_erzeugereffizienzField; }
            set { tww_erzeugereffizienzField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float heizung_erzeugereffizienz
        {
            get { return heizung_erzeugereffizienzField; }
            set { heizung_erzeugereffizienzField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TLueftungsEffKlasse luft_eff_klasse
        {
            get { return luft_eff_klasseField; }
            set { luft_eff_klasseField = value; }
        }
    }

    /// <summary>
    /// Roadmap figures of a measure package; the transfer creates it empty.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TSFPKennwerteMP
    {
    }

    /// <summary>
    /// Economic figures of a measure package; the transfer creates it empty.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TWirtschaftlichkeitMP
    {
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TEnergietraegerHeuteZukunft
    {
        private TEnergietr energietraegerStromHeuteField;

        private List<TEnergietr> energietraegerHeuteField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TEnergietr energietraegerStromHeute
        {
            get { return energietraegerStromHeuteField; }
            set { energietraegerStromHeuteField = value; }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public List<TEnergietr> energietraegerHeute
        {
            get { return energietraegerHeuteField; }
            set { energietraegerHeuteField = value; }
        }
    }

    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TEnergietr
    {
        private string nameField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string name
        {
            get { return nameField; }
            set { nameField = value; }
        }
    }

    /// <summary>
    /// Plant data of the building as it is; the transfer leaves it unset.
    /// </summary>
    [Serializable]
    [GeneratedCode("xsd", "4.6.1055.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class TAnlagenIst
    {
    }
}
