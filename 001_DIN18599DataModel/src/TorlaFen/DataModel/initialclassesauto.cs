using System;
using TorlaFen.DataModel;

namespace TorlaFen.DataModel
{


[System.SerializableAttribute()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-easy", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
[System.Runtime.InteropServices.ComVisibleAttribute(true)]
public class WohngebaeudeBedarfsDateneasy {
    
    private EnEV.WohngebaeudeAnbaugradenum wohngebaeudeAnbaugradField;
    
    private int anzahlGeschosseField;
    
    private int geschossBruttogeschossflaechenumfangField;
    
    private int geschossBruttogeschossflaecheField;
    
    private int dachBruttogeschossflaechenumfangField;
    
    private int dachBruttogeschossflaecheField;
    
    private int aufsummierteBruttogeschossflaecheField;
    
    private decimal mittlereGeschosshoeheField;
    
    private bool kompaktheitField;
    
    private bool deckungsgleichheitField;
    
    private int fensterflaechenanteilNordostNordNordwestField;
    
    private int fensterflaechenanteilGesamtField;
    
    private decimal dachflaechenfensterFlaechenanteilField;
    
    private decimal spezielleFenstertuerenFlaechenanteilField;
    
    private decimal lichtkuppelFlaechenanteilField;
    
    private decimal aussentuerenFlaechenanteilField;
    
    private bool anlagezurKuehlungField;
    
    private bool waermebrueckenField;
    
    private bool gebaeudedichtheitField;
    
    private EnEV.HeizwaermeerzeugerTypeasyenum heizWarmwassersystemField;
    
    private bool lueftungsanlagenanforderungenField;
    
    private EnEV.WaermeschutzVarianteenum waermeschutzVarianteField;
    
    private decimal endenergiebedarfField;
    
    private EnEV.Energieeffizienzklasseenum energieeffizienzklasseField;
    
    private decimal primaerenergiebedarfIstWertField;
    
    private decimal primaerenergiebedarfAnforderungswertField;
    
    private decimal energetischeQualitaetIstWertField;
    
    private decimal energetischeQualitaetAnforderungsWertField;
    
    private bool sommerlicherWaermeschutzField;
    
    private string eEWaermeGNutzung1Field;
    
    private int deckungsanteil1Field;
    
    private bool deckungsanteil1FieldSpecified;
    
    private string eEWaermeGNutzung2Field;
    
    private int deckungsanteil2Field;
    
    private bool deckungsanteil2FieldSpecified;
    
    private string eEWaermeGNutzung3Field;
    
    private int deckungsanteil3Field;
    
    private bool deckungsanteil3FieldSpecified;
    
    [System.Xml.Serialization.XmlElementAttribute("Wohngebaeude-Anbaugrad")]
    public EnEV.WohngebaeudeAnbaugradenum WohngebaeudeAnbaugrad {
        get {
            return this.wohngebaeudeAnbaugradField;
        }
        set {
            this.wohngebaeudeAnbaugradField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Anzahl-Geschosse")]
    public int AnzahlGeschosse {
        get {
            return this.anzahlGeschosseField;
        }
        set {
            this.anzahlGeschosseField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Geschoss-Bruttogeschossflaechenumfang")]
    public int GeschossBruttogeschossflaechenumfang {
        get {
            return this.geschossBruttogeschossflaechenumfangField;
        }
        set {
            this.geschossBruttogeschossflaechenumfangField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Geschoss-Bruttogeschossflaeche")]
    public int GeschossBruttogeschossflaeche {
        get {
            return this.geschossBruttogeschossflaecheField;
        }
        set {
            this.geschossBruttogeschossflaecheField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Dach-Bruttogeschossflaechenumfang")]
    public int DachBruttogeschossflaechenumfang {
        get {
            return this.dachBruttogeschossflaechenumfangField;
        }
        set {
            this.dachBruttogeschossflaechenumfangField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Dach-Bruttogeschossflaeche")]
    public int DachBruttogeschossflaeche {
        get {
            return this.dachBruttogeschossflaecheField;
        }
        set {
            this.dachBruttogeschossflaecheField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Aufsummierte-Bruttogeschossflaeche")]
    public int AufsummierteBruttogeschossflaeche {
        get {
            return this.aufsummierteBruttogeschossflaecheField;
        }
        set {
            this.aufsummierteBruttogeschossflaecheField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Mittlere-Geschosshoehe")]
    public decimal MittlereGeschosshoehe {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.mittlereGeschosshoeheField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.mittlereGeschosshoeheField = value;
        }
    }
    
    public bool Kompaktheit {
        get {
            return this.kompaktheitField;
        }
        set {
            this.kompaktheitField = value;
        }
    }
    
    public bool Deckungsgleichheit {
        get {
            return this.deckungsgleichheitField;
        }
        set {
            this.deckungsgleichheitField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Fensterflaechenanteil-Nordost-Nord-Nordwest")]
    public int FensterflaechenanteilNordostNordNordwest {
        get {
            return this.fensterflaechenanteilNordostNordNordwestField;
        }
        set {
            this.fensterflaechenanteilNordostNordNordwestField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Fensterflaechenanteil-Gesamt")]
    public int FensterflaechenanteilGesamt {
        get {
            return this.fensterflaechenanteilGesamtField;
        }
        set {
            this.fensterflaechenanteilGesamtField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Dachflaechenfenster-Flaechenanteil")]
    public decimal DachflaechenfensterFlaechenanteil {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.dachflaechenfensterFlaechenanteilField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.dachflaechenfensterFlaechenanteilField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Spezielle-Fenstertueren-Flaechenanteil")]
    public decimal SpezielleFenstertuerenFlaechenanteil {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.spezielleFenstertuerenFlaechenanteilField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.spezielleFenstertuerenFlaechenanteilField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Lichtkuppel-Flaechenanteil")]
    public decimal LichtkuppelFlaechenanteil {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.lichtkuppelFlaechenanteilField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.lichtkuppelFlaechenanteilField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Außentueren-Flaechenanteil")]
    public decimal AussentuerenFlaechenanteil {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.aussentuerenFlaechenanteilField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.aussentuerenFlaechenanteilField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Anlage-zur-Kuehlung")]
    public bool AnlagezurKuehlung {
        get {
            return this.anlagezurKuehlungField;
        }
        set {
            this.anlagezurKuehlungField = value;
        }
    }
    
    public bool Waermebruecken {
        get {
            return this.waermebrueckenField;
        }
        set {
            this.waermebrueckenField = value;
        }
    }
    
    public bool Gebaeudedichtheit {
        get {
            return this.gebaeudedichtheitField;
        }
        set {
            this.gebaeudedichtheitField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Heiz-Warmwassersystem")]
    public EnEV.HeizwaermeerzeugerTypeasyenum HeizWarmwassersystem {
        get {
            return this.heizWarmwassersystemField;
        }
        set {
            this.heizWarmwassersystemField = value;
        }
    }
    
    public bool Lueftungsanlagenanforderungen {
        get {
            return this.lueftungsanlagenanforderungenField;
        }
        set {
            this.lueftungsanlagenanforderungenField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Waermeschutz-Variante")]
    public EnEV.WaermeschutzVarianteenum WaermeschutzVariante {
        get {
            return this.waermeschutzVarianteField;
        }
        set {
            this.waermeschutzVarianteField = value;
        }
    }
    
    public decimal Endenergiebedarf {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.endenergiebedarfField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.endenergiebedarfField = value;
        }
    }
    
    public EnEV.Energieeffizienzklasseenum Energieeffizienzklasse {
        get {
            return this.energieeffizienzklasseField;
        }
        set {
            this.energieeffizienzklasseField = value;
        }
    }

    [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Ist-Wert")]
    public decimal PrimaerenergiebedarfIstWert {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.primaerenergiebedarfIstWertField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.primaerenergiebedarfIstWertField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Anforderungswert")]
    public decimal PrimaerenergiebedarfAnforderungswert {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.primaerenergiebedarfAnforderungswertField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.primaerenergiebedarfAnforderungswertField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Energetische-Qualitaet-Ist-Wert")]
    public decimal EnergetischeQualitaetIstWert {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.energetischeQualitaetIstWertField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.energetischeQualitaetIstWertField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Energetische-Qualitaet-Anforderungs-Wert")]
    public decimal EnergetischeQualitaetAnforderungsWert {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.energetischeQualitaetAnforderungsWertField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.energetischeQualitaetAnforderungsWertField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Sommerlicher-Waermeschutz")]
    public bool SommerlicherWaermeschutz {
        get {
            return this.sommerlicherWaermeschutzField;
        }
        set {
            this.sommerlicherWaermeschutzField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-1")]
    public string EEWaermeGNutzung1 {
        get {
            return this.eEWaermeGNutzung1Field;
        }
        set {
            this.eEWaermeGNutzung1Field = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-1")]
    public int Deckungsanteil1 {
        get {
            return this.deckungsanteil1Field;
        }
        set {
            this.deckungsanteil1Field = value;
        }
    }
    
    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public bool Deckungsanteil1Specified {
        get {
            return this.deckungsanteil1FieldSpecified;
        }
        set {
            this.deckungsanteil1FieldSpecified = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-2")]
    public string EEWaermeGNutzung2 {
        get {
            return this.eEWaermeGNutzung2Field;
        }
        set {
            this.eEWaermeGNutzung2Field = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-2")]
    public int Deckungsanteil2 {
        get {
            return this.deckungsanteil2Field;
        }
        set {
            this.deckungsanteil2Field = value;
        }
    }
    
    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public bool Deckungsanteil2Specified {
        get {
            return this.deckungsanteil2FieldSpecified;
        }
        set {
            this.deckungsanteil2FieldSpecified = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-3")]
    public string EEWaermeGNutzung3 {
        get {
            return this.eEWaermeGNutzung3Field;
        }
        set {
            this.eEWaermeGNutzung3Field = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-3")]
    public int Deckungsanteil3 {
        get {
            return this.deckungsanteil3Field;
        }
        set {
            this.deckungsanteil3Field = value;
        }
    }
    
    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public bool Deckungsanteil3Specified {
        get {
            return this.deckungsanteil3FieldSpecified;
        }
        set {
            this.deckungsanteil3FieldSpecified = value;
        }
    }
}

[System.SerializableAttribute()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Verbrauchs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
[System.Runtime.InteropServices.ComVisibleAttribute(true)]
public class WohngebaeudeVerbrauchsDaten {
    
    private bool flaechenermittlungANausWohnflaecheField;
    
    private int wohnflaecheField;
    
    private bool wohnflaecheFieldSpecified;
    
    private bool kellerbeheiztField;
    
    private bool kellerbeheiztFieldSpecified;
    
    private EnEV.EnergietraegerDaten[] energietraegerField;
    
    private EnEV.LeerstandszuschlagHeizungDaten leerstandszuschlagHeizungField;
    
    private EnEV.LeerstandszuschlagWarmwasserDaten leerstandszuschlagWarmwasserField;
    
    private EnEV.WarmwasserzuschlagDaten warmwasserzuschlagField;
    
    private EnEV.KuehlzuschlagDaten kuehlzuschlagField;
    
    private decimal mittlererEndenergieverbrauchField;
    
    private decimal mittlererPrimaerenergieverbrauchField;
    
    private EnEV.Energieeffizienzklasseenum energieeffizienzklasseField;
    
    [System.Xml.Serialization.XmlElementAttribute("Flaechenermittlung-AN-aus-Wohnflaeche")]
    public bool FlaechenermittlungANausWohnflaeche {
        get {
            return this.flaechenermittlungANausWohnflaecheField;
        }
        set {
            this.flaechenermittlungANausWohnflaecheField = value;
        }
    }

    public int Wohnflaeche {
        get {
            return this.wohnflaecheField;
        }
        set {
            this.wohnflaecheField = value;
        }
    }
    
    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public bool WohnflaecheSpecified {
        get {
            return this.wohnflaecheFieldSpecified;
        }
        set {
            this.wohnflaecheFieldSpecified = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Keller-beheizt")]
    public bool Kellerbeheizt {
        get {
            return this.kellerbeheiztField;
        }
        set {
            this.kellerbeheiztField = value;
        }
    }
    
    [System.Xml.Serialization.XmlIgnoreAttribute()]
    public bool KellerbeheiztSpecified {
        get {
            return this.kellerbeheiztFieldSpecified;
        }
        set {
            this.kellerbeheiztFieldSpecified = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Energietraeger")]
    public EnEV.EnergietraegerDaten[] Energietraeger {
        get {
            return this.energietraegerField;
        }
        set {
            this.energietraegerField = value;
        }
    }

    public EnEV.EnergietraegerDaten AddEnergietraeger()
    {
        EnEV.EnergietraegerDaten newEnergietraeger = new EnEV.EnergietraegerDaten();

        if (this.Energietraeger == null)
            this.Energietraeger = new EnEV.EnergietraegerDaten[] { };
        int nArrayLength = (this.energietraegerField.Length) + 1;
        Array.Resize(ref this.energietraegerField, nArrayLength);

        this.energietraegerField[this.energietraegerField.Length-1] = newEnergietraeger; 
        return this.energietraegerField[this.energietraegerField.Length - 1];
    }

    [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Heizung")]
    public EnEV.LeerstandszuschlagHeizungDaten LeerstandszuschlagHeizung {
        get {
            return this.leerstandszuschlagHeizungField;
        }
        set {
            this.leerstandszuschlagHeizungField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Warmwasser")]
    public EnEV.LeerstandszuschlagWarmwasserDaten LeerstandszuschlagWarmwasser {
        get {
            return this.leerstandszuschlagWarmwasserField;
        }
        set {
            this.leerstandszuschlagWarmwasserField = value;
        }
    }
    
    public EnEV.WarmwasserzuschlagDaten Warmwasserzuschlag {
        get {
            return this.warmwasserzuschlagField;
        }
        set {
            this.warmwasserzuschlagField = value;
        }
    }
    
    public EnEV.KuehlzuschlagDaten Kuehlzuschlag {
        get {
            return this.kuehlzuschlagField;
        }
        set {
            this.kuehlzuschlagField = value;
        }
    }

    public EnEV.KuehlzuschlagDaten AddKuehlzuschlag()
    {
        this.kuehlzuschlagField = new EnEV.KuehlzuschlagDaten();
        return this.kuehlzuschlagField;
    }

    [System.Xml.Serialization.XmlElementAttribute("Mittlerer-Endenergieverbrauch")]
    public decimal MittlererEndenergieverbrauch {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.mittlererEndenergieverbrauchField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.mittlererEndenergieverbrauchField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute("Mittlerer-Primaerenergieverbrauch")]
    public decimal MittlererPrimaerenergieverbrauch {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        get {
            return this.mittlererPrimaerenergieverbrauchField;
        }
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
        set {
            this.mittlererPrimaerenergieverbrauchField = value;
        }
    }
    
    public EnEV.Energieeffizienzklasseenum Energieeffizienzklasse {
        get {
            return this.energieeffizienzklasseField;
        }
        set {
            this.energieeffizienzklasseField = value;
        }
    }
}

[System.SerializableAttribute()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Xml.Serialization.XmlTypeAttribute(TypeName="Zeitraum-Strom-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
[System.Runtime.InteropServices.ComVisibleAttribute(true)]
public class ZeitraumStromDaten {
    
    private System.DateTime startdatumField;
    
    private System.DateTime enddatumField;

    private int energieverbrauchStromField;
    
    [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
    public System.DateTime Startdatum {
        get {
            return this.startdatumField;
        }
        set {
            this.startdatumField = value;
        }
    }
    
    [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
    public System.DateTime Enddatum {
        get {
            return this.enddatumField;
        }
        set {
            this.enddatumField = value;
        }
    }

    [System.Xml.Serialization.XmlElementAttribute("Energieverbrauch-Strom")]
    public int EnergieverbrauchStrom {
        get {
            return this.energieverbrauchStromField;
        }
        set {
            this.energieverbrauchStromField = value;
        }
    }
}

}
