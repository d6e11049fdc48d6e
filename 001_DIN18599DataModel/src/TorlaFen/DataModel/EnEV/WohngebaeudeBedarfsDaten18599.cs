using System.Xml.Serialization;

namespace TorlaFen.DataModel.EnEV
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Wohngebaeude-Bedarfs-Daten-18599", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class WohngebaeudeBedarfsDaten18599
    {
        private WohngebaeudeAnbaugradenum wohngebaeudeAnbaugradField;

        private int bruttovolumenField;

        private decimal durchschnittlicheGeschosshoeheField;

        private BauteilOpakDaten[] bauteilOpakField;

        private BauteilTransparentDaten[] bauteilTransparentField;

        private BauteilDachDaten[] bauteilDachField;

        private decimal waermebrueckenzuschlagField;

        private int transmissionswaermesenkenField;

        private Luftdichtheit18599enum luftdichtheitField;

        private int lueftungswaermesenkenField;

        private int waermequellendurchsolareEinstrahlungField;

        private int interneWaermequellenField;

        private HeizungsanlageDaten[] heizsystemField;

        private int pufferspeicherNenninhaltField;

        private Heizkreisauslegungstemperaturenum auslegungstemperaturField;

        private bool heizsysteminnerhalbHuelleField;

        private TrinkwarmwasseranlageDaten[] warmwasserbereitungssystemField;

        private int trinkwarmwasserspeicherNenninhaltField;

        private bool trinkwarmwasserverteilungZirkulationField;

        private bool vereinfachteDatenaufnahmeField;

        private decimal spezifischerTransmissionswaermetransferkoeffizientIstField;

        private decimal spezifischerTransmissionswaermetransferkoeffizientHoeField;

        private bool spezifischerTransmissionswaermetransferkoeffizientHoechstwertFieldSpecified;

        private int angerechneterlokalererneuerbarerStromField;

        private bool angerechneterlokalererneuerbarerStromFieldSpecified;

        private decimal endenergiebedarfWaermeANField;

        private decimal endenergiebedarfHilfsenergieANField;

        private decimal primaerenergiebedarfANField;

        private decimal primaerenergiebedarfHoechstwertNeubauField;

        private decimal primaerenergiebedarfHoechstwertBestandField;

        private bool primaerenergiebedarfHoechstwertBestandFieldSpecified;

        private Energieeffizienzklasseenum energieeffizienzklasseField;

        private string eEWaermeGNutzung1Field;

        private int deckungsanteil1Field;

        private bool deckungsanteil1FieldSpecified;

        private string eEWaermeGNutzung2Field;

        private int deckungsanteil2Field;

        private bool deckungsanteil2FieldSpecified;

        private string eEWaermeGNutzung3Field;

        private int deckungsanteil3Field;

        private bool deckungsanteil3FieldSpecified;

        private bool verschaerftnachEEWaermeG712eingehaltenField;

        private bool verschaerftnachEEWaermeG712eingehaltenFieldSpecified;

        private int verschaerftnachEEWaermeG8Field;

        private bool verschaerftnachEEWaermeG8FieldSpecified;

        private decimal primaerenergiebedarfHoechstwertverschaerftField;

        private bool primaerenergiebedarfHoechstwertverschaerftFieldSpecified;

        private decimal spezifischerTransmissionswaermetransferkoeffizientverschaerftField;

        private bool spezifischerTransmissionswaermetransferkoeffizientverschaerftFieldSpecified;

        private bool sommerlicherWaermeschutzField;

        private bool sommerlicherWaermeschutzFieldSpecified;

        private WohngebaeudeVerbrauchsDaten zusaetzlicheVerbrauchsdatenField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Wohngebaeude-Anbaugrad")]
        public WohngebaeudeAnbaugradenum WohngebaeudeAnbaugrad
        {
            get
            {
                return this.wohngebaeudeAnbaugradField;
            }
            set
            {
                this.wohngebaeudeAnbaugradField = value;
            }
        }

        /// <remarks/>
        public int Bruttovolumen
        {
            get
            {
                return this.bruttovolumenField;
            }
            set
            {
                this.bruttovolumenField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("durchschnittliche-Geschosshoehe")]
        public decimal durchschnittlicheGeschosshoehe
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.durchschnittlicheGeschosshoeheField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.durchschnittlicheGeschosshoeheField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Opak")]
        public BauteilOpakDaten[] BauteilOpak
        {
            get
            {
                return this.bauteilOpakField;
            }
            set
            {
                this.bauteilOpakField = value;
            }
        }

        /// <remarks/>
        public BauteilOpakDaten AddBauteilOpak()
        {
            BauteilOpakDaten newItem = new BauteilOpakDaten();
            if (BauteilOpak is null)
            {
                BauteilOpak = new BauteilOpakDaten[] { };
            }

            int num = bauteilOpakField.Length + 1;
            System.Array.Resize(ref bauteilOpakField, num);
            bauteilOpakField[bauteilOpakField.Length - 1] = newItem;
            return bauteilOpakField[bauteilOpakField.Length - 1];
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Transparent")]
        public BauteilTransparentDaten[] BauteilTransparent
        {
            get
            {
                return this.bauteilTransparentField;
            }
            set
            {
                this.bauteilTransparentField = value;
            }
        }

        /// <remarks/>
        public BauteilTransparentDaten AddBauteilTransparent()
        {
            BauteilTransparentDaten newItem = new BauteilTransparentDaten();
            if (BauteilTransparent is null)
            {
                BauteilTransparent = new BauteilTransparentDaten[] { };
            }

            int num = bauteilTransparentField.Length + 1;
            System.Array.Resize(ref bauteilTransparentField, num);
            bauteilTransparentField[bauteilTransparentField.Length - 1] = newItem;
            return bauteilTransparentField[bauteilTransparentField.Length - 1];
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Dach")]
        public BauteilDachDaten[] BauteilDach
        {
            get
            {
                return this.bauteilDachField;
            }
            set
            {
                this.bauteilDachField = value;
            }
        }

        /// <remarks/>
        public BauteilDachDaten AddBauteilDach()
        {
            BauteilDachDaten newItem = new BauteilDachDaten();
            if (BauteilDach is null)
            {
                BauteilDach = new BauteilDachDaten[] { };
            }

            int num = bauteilDachField.Length + 1;
            System.Array.Resize(ref bauteilDachField, num);
            bauteilDachField[bauteilDachField.Length - 1] = newItem;
            return bauteilDachField[bauteilDachField.Length - 1];
        }

        /// <remarks/>
        public decimal Waermebrueckenzuschlag
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.waermebrueckenzuschlagField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.waermebrueckenzuschlagField = value;
            }
        }

        /// <remarks/>
        public int Transmissionswaermesenken
        {
            get
            {
                return this.transmissionswaermesenkenField;
            }
            set
            {
                this.transmissionswaermesenkenField = value;
            }
        }

        /// <remarks/>
        public Luftdichtheit18599enum Luftdichtheit
        {
            get
            {
                return this.luftdichtheitField;
            }
            set
            {
                this.luftdichtheitField = value;
            }
        }

        /// <remarks/>
        public int Lueftungswaermesenken
        {
            get
            {
                return this.lueftungswaermesenkenField;
            }
            set
            {
                this.lueftungswaermesenkenField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermequellen-durch-solare-Einstrahlung")]
        public int WaermequellendurchsolareEinstrahlung
        {
            get
            {
                return this.waermequellendurchsolareEinstrahlungField;
            }
            set
            {
                this.waermequellendurchsolareEinstrahlungField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Interne-Waermequellen")]
        public int InterneWaermequellen
        {
            get
            {
                return this.interneWaermequellenField;
            }
            set
            {
                this.interneWaermequellenField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Heizsystem")]
        public HeizungsanlageDaten[] Heizsystem
        {
            get
            {
                return this.heizsystemField;
            }
            set
            {
                this.heizsystemField = value;
            }
        }

        /// <remarks/>
        public HeizungsanlageDaten AddHeizsystem()
        {
            HeizungsanlageDaten newItem = new HeizungsanlageDaten();
            if (Heizsystem is null)
            {
                Heizsystem = new HeizungsanlageDaten[] { };
            }

            int num = heizsystemField.Length + 1;
            System.Array.Resize(ref heizsystemField, num);
            heizsystemField[heizsystemField.Length - 1] = newItem;
            return heizsystemField[heizsystemField.Length - 1];
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Pufferspeicher-Nenninhalt")]
        public int PufferspeicherNenninhalt
        {
            get
            {
                return this.pufferspeicherNenninhaltField;
            }
            set
            {
                this.pufferspeicherNenninhaltField = value;
            }
        }

        /// <remarks/>
        public Heizkreisauslegungstemperaturenum Auslegungstemperatur
        {
            get
            {
                return this.auslegungstemperaturField;
            }
            set
            {
                this.auslegungstemperaturField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Heizsystem-innerhalb-Huelle")]
        public bool HeizsysteminnerhalbHuelle
        {
            get
            {
                return this.heizsysteminnerhalbHuelleField;
            }
            set
            {
                this.heizsysteminnerhalbHuelleField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Warmwasserbereitungssystem")]
        public TrinkwarmwasseranlageDaten[] Warmwasserbereitungssystem
        {
            get
            {
                return this.warmwasserbereitungssystemField;
            }
            set
            {
                this.warmwasserbereitungssystemField = value;
            }
        }

        /// <remarks/>
        public TrinkwarmwasseranlageDaten AddWarmwasserbereitungssystem()
        {
            TrinkwarmwasseranlageDaten newItem = new TrinkwarmwasseranlageDaten();
            if (Warmwasserbereitungssystem is null)
            {
                Warmwasserbereitungssystem = new TrinkwarmwasseranlageDaten[] { };
            }

            int num = warmwasserbereitungssystemField.Length + 1;
            System.Array.Resize(ref warmwasserbereitungssystemField, num);
            warmwasserbereitungssystemField[warmwasserbereitungssystemField.Length - 1] = newItem;
            return warmwasserbereitungssystemField[warmwasserbereitungssystemField.Length - 1];
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasserspeicher-Nenninhalt")]
        public int TrinkwarmwasserspeicherNenninhalt
        {
            get
            {
                return this.trinkwarmwasserspeicherNenninhaltField;
            }
            set
            {
                this.trinkwarmwasserspeicherNenninhaltField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasserverteilung-Zirkulation")]
        public bool TrinkwarmwasserverteilungZirkulation
        {
            get
            {
                return this.trinkwarmwasserverteilungZirkulationField;
            }
            set
            {
                this.trinkwarmwasserverteilungZirkulationField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vereinfachte-Datenaufnahme")]
        public bool VereinfachteDatenaufnahme
        {
            get
            {
                return this.vereinfachteDatenaufnahmeField;
            }
            set
            {
                this.vereinfachteDatenaufnahmeField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermetransferkoeffizient-Ist")]
        public decimal spezifischerTransmissionswaermetransferkoeffizientIst
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.spezifischerTransmissionswaermetransferkoeffizientIstField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.spezifischerTransmissionswaermetransferkoeffizientIstField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermetransferkoeffizient-Hoechstwert")]
        public decimal spezifischerTransmissionswaermetransferkoeffizientHoe
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.spezifischerTransmissionswaermetransferkoeffizientHoeField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.spezifischerTransmissionswaermetransferkoeffizientHoeField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool spezifischerTransmissionswaermetransferkoeffizientHoechstwertSpecified
        {
            get
            {
                return this.spezifischerTransmissionswaermetransferkoeffizientHoechstwertFieldSpecified;
            }
            set
            {
                this.spezifischerTransmissionswaermetransferkoeffizientHoechstwertFieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("angerechneter-lokaler-erneuerbarer-Strom")]
        public int angerechneterlokalererneuerbarerStrom
        {
            get
            {
                return this.angerechneterlokalererneuerbarerStromField;
            }
            set
            {
                this.angerechneterlokalererneuerbarerStromField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool angerechneterlokalererneuerbarerStromSpecified
        {
            get
            {
                return this.angerechneterlokalererneuerbarerStromFieldSpecified;
            }
            set
            {
                this.angerechneterlokalererneuerbarerStromFieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Waerme-AN")]
        public decimal EndenergiebedarfWaermeAN
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.endenergiebedarfWaermeANField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.endenergiebedarfWaermeANField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hilfsenergie-AN")]
        public decimal EndenergiebedarfHilfsenergieAN
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.endenergiebedarfHilfsenergieANField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.endenergiebedarfHilfsenergieANField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-AN")]
        public decimal PrimaerenergiebedarfAN
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.primaerenergiebedarfANField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.primaerenergiebedarfANField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        public decimal PrimaerenergiebedarfHoechstwertNeubau
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.primaerenergiebedarfHoechstwertNeubauField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.primaerenergiebedarfHoechstwertNeubauField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Bestand")]
        public decimal PrimaerenergiebedarfHoechstwertBestand
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.primaerenergiebedarfHoechstwertBestandField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.primaerenergiebedarfHoechstwertBestandField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool PrimaerenergiebedarfHoechstwertBestandSpecified
        {
            get
            {
                return this.primaerenergiebedarfHoechstwertBestandFieldSpecified;
            }
            set
            {
                this.primaerenergiebedarfHoechstwertBestandFieldSpecified = value;
            }
        }

        /// <remarks/>
        public Energieeffizienzklasseenum Energieeffizienzklasse
        {
            get
            {
                return this.energieeffizienzklasseField;
            }
            set
            {
                this.energieeffizienzklasseField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-1")]
        public string EEWaermeGNutzung1
        {
            get
            {
                return this.eEWaermeGNutzung1Field;
            }
            set
            {
                this.eEWaermeGNutzung1Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-1")]
        public int Deckungsanteil1
        {
            get
            {
                return this.deckungsanteil1Field;
            }
            set
            {
                this.deckungsanteil1Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil1Specified
        {
            get
            {
                return this.deckungsanteil1FieldSpecified;
            }
            set
            {
                this.deckungsanteil1FieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-2")]
        public string EEWaermeGNutzung2
        {
            get
            {
                return this.eEWaermeGNutzung2Field;
            }
            set
            {
                this.eEWaermeGNutzung2Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-2")]
        public int Deckungsanteil2
        {
            get
            {
                return this.deckungsanteil2Field;
            }
            set
            {
                this.deckungsanteil2Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil2Specified
        {
            get
            {
                return this.deckungsanteil2FieldSpecified;
            }
            set
            {
                this.deckungsanteil2FieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-3")]
        public string EEWaermeGNutzung3
        {
            get
            {
                return this.eEWaermeGNutzung3Field;
            }
            set
            {
                this.eEWaermeGNutzung3Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-3")]
        public int Deckungsanteil3
        {
            get
            {
                return this.deckungsanteil3Field;
            }
            set
            {
                this.deckungsanteil3Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil3Specified
        {
            get
            {
                return this.deckungsanteil3FieldSpecified;
            }
            set
            {
                this.deckungsanteil3FieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-EEWaermeG-7-1-2-eingehalten")]
        public bool verschaerftnachEEWaermeG712eingehalten
        {
            get
            {
                return this.verschaerftnachEEWaermeG712eingehaltenField;
            }
            set
            {
                this.verschaerftnachEEWaermeG712eingehaltenField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachEEWaermeG712eingehaltenSpecified
        {
            get
            {
                return this.verschaerftnachEEWaermeG712eingehaltenFieldSpecified;
            }
            set
            {
                this.verschaerftnachEEWaermeG712eingehaltenFieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-EEWaermeG-8")]
        public int verschaerftnachEEWaermeG8
        {
            get
            {
                return this.verschaerftnachEEWaermeG8Field;
            }
            set
            {
                this.verschaerftnachEEWaermeG8Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachEEWaermeG8Specified
        {
            get
            {
                return this.verschaerftnachEEWaermeG8FieldSpecified;
            }
            set
            {
                this.verschaerftnachEEWaermeG8FieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-verschaerft")]
        public decimal PrimaerenergiebedarfHoechstwertverschaerft
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.primaerenergiebedarfHoechstwertverschaerftField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.primaerenergiebedarfHoechstwertverschaerftField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool PrimaerenergiebedarfHoechstwertverschaerftSpecified
        {
            get
            {
                return this.primaerenergiebedarfHoechstwertverschaerftFieldSpecified;
            }
            set
            {
                this.primaerenergiebedarfHoechstwertverschaerftFieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermetransferkoeffizient-verschaerft")]
        public decimal spezifischerTransmissionswaermetransferkoeffizientverschaerft
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.spezifischerTransmissionswaermetransferkoeffizientverschaerftField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.spezifischerTransmissionswaermetransferkoeffizientverschaerftField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool spezifischerTransmissionswaermetransferkoeffizientverschaerftSpecified
        {
            get
            {
                return this.spezifischerTransmissionswaermetransferkoeffizientverschaerftFieldSpecified;
            }
            set
            {
                this.spezifischerTransmissionswaermetransferkoeffizientverschaerftFieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Sommerlicher-Waermeschutz")]
        public bool SommerlicherWaermeschutz
        {
            get
            {
                return this.sommerlicherWaermeschutzField;
            }
            set
            {
                this.sommerlicherWaermeschutzField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool SommerlicherWaermeschutzSpecified
        {
            get
            {
                return this.sommerlicherWaermeschutzFieldSpecified;
            }
            set
            {
                this.sommerlicherWaermeschutzFieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Zusaetzliche-Verbrauchsdaten")]
        public WohngebaeudeVerbrauchsDaten ZusaetzlicheVerbrauchsdaten
        {
            get
            {
                return this.zusaetzlicheVerbrauchsdatenField;
            }
            set
            {
                this.zusaetzlicheVerbrauchsdatenField = value;
            }
        }

        /// <remarks/>
        public void AddZusaetzlicheVerbrauchsdatenObject()
        {
            if (ZusaetzlicheVerbrauchsdaten is null)
            {
                ZusaetzlicheVerbrauchsdaten = new WohngebaeudeVerbrauchsDaten();
            }
        }
    }
}
