#pragma warning disable

// Dieser Quellcode wurde automatisch generiert von Xsd2Code, Version=3.4.1.

namespace AlsaDex {
    using System.Xml.Serialization;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergySource : BaseObject {
        
        private float cO2FactorField;
        
        private float conversionFactorField;
        
        private float hsHiFactorField;
        
        private EnergyQuantityBase alpha_usField;
        
        private EnergyQuantityBase alpha_us_renField;
        
        private EnergyQuantityBase alpha_us_elField;
        
        private EnergyQuantityBase alpha_del_outField;
        
        private EnergyQuantityBase alpha_del_inField;
        
        private EnergyQuantityBase alpha_del_ut_nonelField;
        
        private EnergyQuantityBase alpha_del_ut_renField;
        
        private EnergyQuantityBase alpha_del_ut_elField;
        
        private EnergyQuantityBase alpha_del_utField;
        
        private EnergyQuantityCommon q_pr_usedField;
        
        private EnergyQuantityCommon q_del_outField;
        
        private enumCategoryOfEnergySource categoryField;
        
        private enumEnergSourceId sourceIdField;
        
        private enumTypeOfEnergySource typeField;
        
        private Q_del q_del_inField;

        private Q_del q_delField;

        private Q_del q_prodField;

        public EnergySource()
            : base() {
            this.q_prodField = new Q_del();
            this.q_delField = new Q_del();
            this.q_del_inField = new Q_del();
            this.q_del_outField = new EnergyQuantityCommon();
            this.q_pr_usedField = new EnergyQuantityCommon();
            this.alpha_del_utField = new EnergyQuantityBase();
            this.alpha_del_ut_elField = new EnergyQuantityBase();
            this.alpha_del_ut_renField = new EnergyQuantityBase();
            this.alpha_del_ut_nonelField = new EnergyQuantityBase();
            this.alpha_del_inField = new EnergyQuantityBase();
            this.alpha_del_outField = new EnergyQuantityBase();
            this.alpha_us_elField = new EnergyQuantityBase();
            this.alpha_us_renField = new EnergyQuantityBase();
            this.alpha_usField = new EnergyQuantityBase();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Factor {
            get {
                return this.cO2FactorField;
            }
            set {
                this.cO2FactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ConversionFactor {
            get {
                return this.conversionFactorField;
            }
            set {
                this.conversionFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HsHiFactor {
            get {
                return this.hsHiFactorField;
            }
            set {
                this.hsHiFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_us {
            get {
                return this.alpha_usField;
            }
            set {
                this.alpha_usField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_us_ren {
            get {
                return this.alpha_us_renField;
            }
            set {
                this.alpha_us_renField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_us_el {
            get {
                return this.alpha_us_elField;
            }
            set {
                this.alpha_us_elField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_out {
            get {
                return this.alpha_del_outField;
            }
            set {
                this.alpha_del_outField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_in {
            get {
                return this.alpha_del_inField;
            }
            set {
                this.alpha_del_inField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut_nonel {
            get {
                return this.alpha_del_ut_nonelField;
            }
            set {
                this.alpha_del_ut_nonelField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut_ren {
            get {
                return this.alpha_del_ut_renField;
            }
            set {
                this.alpha_del_ut_renField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut_el {
            get {
                return this.alpha_del_ut_elField;
            }
            set {
                this.alpha_del_ut_elField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut {
            get {
                return this.alpha_del_utField;
            }
            set {
                this.alpha_del_utField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_pr_used {
            get {
                return this.q_pr_usedField;
            }
            set {
                this.q_pr_usedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_del_out {
            get {
                return this.q_del_outField;
            }
            set {
                this.q_del_outField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumCategoryOfEnergySource Category {
            get {
                return this.categoryField;
            }
            set {
                this.categoryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumEnergSourceId SourceId {
            get {
                return this.sourceIdField;
            }
            set {
                this.sourceIdField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumTypeOfEnergySource Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Q_del Q_del_in {
            get {
                return this.q_del_inField;
            }
            set {
                this.q_del_inField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Q_del Q_del {
            get {
                return this.q_delField;
            }
            set {
                this.q_delField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Q_del Q_prod {
            get {
                return this.q_prodField;
            }
            set {
                this.q_prodField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class Q_del : EnergyQuantityCommon {
        
        private EnergyPerService auxiliaryEnergyForServiceField;
        
        private EnergyPerService energyByServiceWithoutAuxField;

        public Q_del(EnergyQuantityCommon details)
            : base(details) {
        }

        public Q_del()
            : base() {
            this.energyByServiceWithoutAuxField = new EnergyPerService();
            this.auxiliaryEnergyForServiceField = new EnergyPerService();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyPerService AuxiliaryEnergyForService {
            get {
                return this.auxiliaryEnergyForServiceField;
            }
            set {
                this.auxiliaryEnergyForServiceField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyPerService EnergyByServiceWithoutAux {
            get {
                return this.energyByServiceWithoutAuxField;
            }
            set {
                this.energyByServiceWithoutAuxField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Q_del))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyQuantityCommon : EnergyQuantityBase {
        
        private float auxiliaryEnergyField;

        public EnergyQuantityCommon()
            : base() {
        }

        public EnergyQuantityCommon(EnergyQuantityCommon details)
            : this() {
            this.AnnualValue = details.AnnualValue;
            this.MonthlyValues = details.MonthlyValues;
            this.AuxiliaryEnergy = details.AuxiliaryEnergy;
        }

        public EnergyQuantityCommon(EnergyQuantityBase details)
            : this() {
            this.AnnualValue = details.AnnualValue;
            this.MonthlyValues = details.MonthlyValues;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AuxiliaryEnergy {
            get {
                return this.auxiliaryEnergyField;
            }
            set {
                this.auxiliaryEnergyField = value;
            }
        }
    }
}
