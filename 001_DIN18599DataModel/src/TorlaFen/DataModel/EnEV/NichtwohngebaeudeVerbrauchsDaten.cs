namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Verbrauchs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class NichtwohngebaeudeVerbrauchsDaten {
        
        private EnergietraegerDaten[] energietraegerField;
        
        private bool warmwasserenthaltenField;
        
        private NichtwohngebaeudeVerbrauchsDatenStromDaten stromDatenField;
        
        private LeerstandszuschlagHeizungDaten leerstandszuschlagHeizungField;
        
        private LeerstandszuschlagWarmwasserDaten leerstandszuschlagWarmwasserField;
        
        private LeerstandszuschlagStromDaten leerstandszuschlagStromField;
        
        private string nutzung1Field;
        
        private int flaechenanteilNutzung1Field;
        
        private decimal vergleichswertHeizungTWW1Field;
        
        private decimal vergleichswertStrom1Field;
        
        private string nutzung2Field;
        
        private int flaechenanteilNutzung2Field;
        
        private bool flaechenanteilNutzung2FieldSpecified;
        
        private decimal vergleichswertHeizungTWW2Field;
        
        private bool vergleichswertHeizungTWW2FieldSpecified;
        
        private decimal vergleichswertStrom2Field;
        
        private bool vergleichswertStrom2FieldSpecified;
        
        private string nutzung3Field;
        
        private int flaechenanteilNutzung3Field;
        
        private bool flaechenanteilNutzung3FieldSpecified;
        
        private decimal vergleichswertHeizungTWW3Field;
        
        private bool vergleichswertHeizungTWW3FieldSpecified;
        
        private decimal vergleichswertStrom3Field;
        
        private bool vergleichswertStrom3FieldSpecified;
        
        private decimal endenergieverbrauchWaermeField;
        
        private decimal endenergieverbrauchStromField;
        
        private decimal endenergieverbrauchWaermeVergleichswertField;
        
        private decimal endenergieverbrauchStromVergleichswertField;
        
        private decimal primaerenergieverbrauchField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger")]
        public EnergietraegerDaten[] Energietraeger {
            get {
                return this.energietraegerField;
            }
            set {
                this.energietraegerField = value;
            }
        }

        public EnergietraegerDaten AddEnergietraeger()
        {
            var item = new EnergietraegerDaten();
            if (this.Energietraeger==null) this.Energietraeger = new EnergietraegerDaten[0];
            int newSize=this.energietraegerField.Length+1;
            System.Array.Resize(ref this.energietraegerField, newSize);
            this.energietraegerField[this.energietraegerField.Length-1] = item;
            return this.energietraegerField[this.energietraegerField.Length-1];
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Warmwasser-enthalten")]
        public bool Warmwasserenthalten {
            get {
                return this.warmwasserenthaltenField;
            }
            set {
                this.warmwasserenthaltenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Strom-Daten")]
        public NichtwohngebaeudeVerbrauchsDatenStromDaten StromDaten {
            get {
                return this.stromDatenField;
            }
            set {
                this.stromDatenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Heizung")]
        public LeerstandszuschlagHeizungDaten LeerstandszuschlagHeizung {
            get {
                return this.leerstandszuschlagHeizungField;
            }
            set {
                this.leerstandszuschlagHeizungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Warmwasser")]
        public LeerstandszuschlagWarmwasserDaten LeerstandszuschlagWarmwasser {
            get {
                return this.leerstandszuschlagWarmwasserField;
            }
            set {
                this.leerstandszuschlagWarmwasserField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Strom")]
        public LeerstandszuschlagStromDaten LeerstandszuschlagStrom {
            get {
                return this.leerstandszuschlagStromField;
            }
            set {
                this.leerstandszuschlagStromField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzung-1")]
        public string Nutzung1 {
            get {
                return this.nutzung1Field;
            }
            set {
                this.nutzung1Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Flaechenanteil-Nutzung-1")]
        public int FlaechenanteilNutzung1 {
            get {
                return this.flaechenanteilNutzung1Field;
            }
            set {
                this.flaechenanteilNutzung1Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Heizung-TWW-1")]
        public decimal VergleichswertHeizungTWW1 {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.vergleichswertHeizungTWW1Field;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.vergleichswertHeizungTWW1Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Strom-1")]
        public decimal VergleichswertStrom1 {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.vergleichswertStrom1Field;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.vergleichswertStrom1Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzung-2")]
        public string Nutzung2 {
            get {
                return this.nutzung2Field;
            }
            set {
                this.nutzung2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Flaechenanteil-Nutzung-2")]
        public int FlaechenanteilNutzung2 {
            get {
                return this.flaechenanteilNutzung2Field;
            }
            set {
                this.flaechenanteilNutzung2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool FlaechenanteilNutzung2Specified {
            get {
                return this.flaechenanteilNutzung2FieldSpecified;
            }
            set {
                this.flaechenanteilNutzung2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Heizung-TWW-2")]
        public decimal VergleichswertHeizungTWW2 {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.vergleichswertHeizungTWW2Field;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.vergleichswertHeizungTWW2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VergleichswertHeizungTWW2Specified {
            get {
                return this.vergleichswertHeizungTWW2FieldSpecified;
            }
            set {
                this.vergleichswertHeizungTWW2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Strom-2")]
        public decimal VergleichswertStrom2 {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.vergleichswertStrom2Field;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.vergleichswertStrom2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VergleichswertStrom2Specified {
            get {
                return this.vergleichswertStrom2FieldSpecified;
            }
            set {
                this.vergleichswertStrom2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzung-3")]
        public string Nutzung3 {
            get {
                return this.nutzung3Field;
            }
            set {
                this.nutzung3Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Flaechenanteil-Nutzung-3")]
        public int FlaechenanteilNutzung3 {
            get {
                return this.flaechenanteilNutzung3Field;
            }
            set {
                this.flaechenanteilNutzung3Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool FlaechenanteilNutzung3Specified {
            get {
                return this.flaechenanteilNutzung3FieldSpecified;
            }
            set {
                this.flaechenanteilNutzung3FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Heizung-TWW-3")]
        public decimal VergleichswertHeizungTWW3 {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.vergleichswertHeizungTWW3Field;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.vergleichswertHeizungTWW3Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VergleichswertHeizungTWW3Specified {
            get {
                return this.vergleichswertHeizungTWW3FieldSpecified;
            }
            set {
                this.vergleichswertHeizungTWW3FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Strom-3")]
        public decimal VergleichswertStrom3 {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.vergleichswertStrom3Field;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.vergleichswertStrom3Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VergleichswertStrom3Specified {
            get {
                return this.vergleichswertStrom3FieldSpecified;
            }
            set {
                this.vergleichswertStrom3FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Waerme")]
        public decimal EndenergieverbrauchWaerme {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergieverbrauchWaermeField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergieverbrauchWaermeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Strom")]
        public decimal EndenergieverbrauchStrom {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergieverbrauchStromField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergieverbrauchStromField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Waerme-Vergleichswert")]
        public decimal EndenergieverbrauchWaermeVergleichswert {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergieverbrauchWaermeVergleichswertField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergieverbrauchWaermeVergleichswertField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Strom-Vergleichswert")]
        public decimal EndenergieverbrauchStromVergleichswert {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergieverbrauchStromVergleichswertField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergieverbrauchStromVergleichswertField = value;
            }
        }
        
        /// <remarks/>
        public decimal Primaerenergieverbrauch {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergieverbrauchField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergieverbrauchField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class NichtwohngebaeudeVerbrauchsDatenStromDaten {
        
        private bool stromverbrauchenthaeltZusatzheizungField;
        
        private bool stromverbrauchenthaeltWarmwasserField;
        
        private bool stromverbrauchenthaeltLueftungField;
        
        private bool stromverbrauchenthaeltBeleuchtungField;
        
        private bool stromverbrauchenthaeltKuehlungField;
        
        private bool stromverbrauchenthaeltSonstigesField;
        
        private ZeitraumStromDaten[] zeitraumStromField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Zusatzheizung")]
        public bool StromverbrauchenthaeltZusatzheizung {
            get {
                return this.stromverbrauchenthaeltZusatzheizungField;
            }
            set {
                this.stromverbrauchenthaeltZusatzheizungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Warmwasser")]
        public bool StromverbrauchenthaeltWarmwasser {
            get {
                return this.stromverbrauchenthaeltWarmwasserField;
            }
            set {
                this.stromverbrauchenthaeltWarmwasserField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Lueftung")]
        public bool StromverbrauchenthaeltLueftung {
            get {
                return this.stromverbrauchenthaeltLueftungField;
            }
            set {
                this.stromverbrauchenthaeltLueftungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Beleuchtung")]
        public bool StromverbrauchenthaeltBeleuchtung {
            get {
                return this.stromverbrauchenthaeltBeleuchtungField;
            }
            set {
                this.stromverbrauchenthaeltBeleuchtungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Kuehlung")]
        public bool StromverbrauchenthaeltKuehlung {
            get {
                return this.stromverbrauchenthaeltKuehlungField;
            }
            set {
                this.stromverbrauchenthaeltKuehlungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Sonstiges")]
        public bool StromverbrauchenthaeltSonstiges {
            get {
                return this.stromverbrauchenthaeltSonstigesField;
            }
            set {
                this.stromverbrauchenthaeltSonstigesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Zeitraum-Strom")]
        public ZeitraumStromDaten[] ZeitraumStrom {
            get {
                return this.zeitraumStromField;
            }
            set {
                this.zeitraumStromField = value;
            }
        }

        public ZeitraumStromDaten AddZeitraumStrom()
        {
            var item = new ZeitraumStromDaten();
            if (this.ZeitraumStrom==null) this.ZeitraumStrom = new ZeitraumStromDaten[0];
            int newSize=this.zeitraumStromField.Length+1;
            System.Array.Resize(ref this.zeitraumStromField, newSize);
            this.zeitraumStromField[this.zeitraumStromField.Length-1] = item;
            return this.zeitraumStromField[this.zeitraumStromField.Length-1];
        }
    }
}
