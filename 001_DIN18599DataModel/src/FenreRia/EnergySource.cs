/*
 * Describes one energy source for the calculation: its classification by category, id and type,
 * three scalar factors, and a set of quantities with annual and monthly values. The parameterless
 * constructor creates every quantity object up front, so code reading a freshly built or
 * XML-deserialized source finds no null quantity unless a setter later assigns one. Three of the
 * quantities are Q_del objects carrying per-service breakdowns, two are EnergyQuantityCommon with
 * an auxiliary energy value, and the Alpha_ ones are plain EnergyQuantityBase. The class holds
 * data only; no member computes one value from another.
 */
namespace FenreRia
{
    using System.Xml.Serialization;
    using System.Xml;
    using System.ComponentModel;
    using System.Xml.Schema;
    using System;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591
    [Serializable, DesignerCategory("code"), XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3"), XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class EnergySource : BaseObject
    {

        /// <summary>
        /// The three scalar factors start at 0 and are stored as given; no range or relation
        /// between them is enforced here.
        /// </summary>
        private float cO2FactorField;

        private float conversionFactorField;

        private float hsHiFactorField;

        /// <summary>
        /// Each Alpha_ field holds a full EnergyQuantityBase with annual and monthly values, not a
        /// single number.
        /// </summary>
        private EnergyQuantityBase alpha_usField;

        private EnergyQuantityBase alpha_us_renField;

        private EnergyQuantityBase alpha_us_elField;

        private EnergyQuantityBase alpha_del_outField;

        private EnergyQuantityBase alpha_del_inField;

        private EnergyQuantityBase alpha_del_ut_nonelField;

        private EnergyQuantityBase alpha_del_ut_renField;

        private EnergyQuantityBase alpha_del_ut_elField;

        private EnergyQuantityBase alpha_del_utField;

        /// <summary>
        /// Q_pr_used and Q_del_out are EnergyQuantityCommon, so they also carry an AuxiliaryEnergy
        /// value that the Alpha_ quantities lack.
        /// </summary>
        private EnergyQuantityCommon q_pr_usedField;

        private EnergyQuantityCommon q_del_outField;

        /// <summary>
        /// Category, SourceId and Type are not set by the constructor and start at the zero value
        /// of their enum types.
        /// </summary>
        private enumCategoryOfEnergySource categoryField;

        private enumEnergSourceId sourceIdField;

        private enumTypeOfEnergySource typeField;

        /// <summary>
        /// The three Q_del fields add per-service breakdowns on top of the EnergyQuantityCommon
        /// values.
        /// </summary>
        private Q_del q_del_inField;

        private Q_del q_delField;

        private Q_del q_prodField;

        /// <summary>
        /// Creates a separate object for every quantity, so no two properties share one, and
        /// writing into Q_del leaves Q_prod unchanged. XmlSerializer uses this constructor too, so
        /// elements missing from the XML leave these empty objects in place.
        /// </summary>
        public EnergySource()
        {
            // Using the parameterless Q_del constructor matters: it also creates the two
            // EnergyPerService breakdowns, which the copying Q_del constructor does not.
            this.q_prodField = new Q_del();
            this.q_delField = new Q_del();
            this.q_del_inField = new Q_del();
            this.q_del_outField = new EnergyQuantityCommon();
            this.q_pr_usedField = new EnergyQuantityCommon();
            // These are plain EnergyQuantityBase instances, so nothing here fills their annual or
            // monthly values.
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

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float CO2Factor
        {
            get
            {
                return this.cO2FactorField;
            }
            set
            {
                this.cO2FactorField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float ConversionFactor
        {
            get
            {
                return this.conversionFactorField;
            }
            set
            {
                this.conversionFactorField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float HsHiFactor
        {
            get
            {
                return this.hsHiFactorField;
            }
            set
            {
                this.hsHiFactorField = value;
            }
        }

        /// <summary>
        /// Setters accept any value, including null, and replace the object built by the
        /// constructor; a caller still holding the old object keeps one this source no longer
        /// references.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_us
        {
            get
            {
                return this.alpha_usField;
            }
            set
            {
                this.alpha_usField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_us_ren
        {
            get
            {
                return this.alpha_us_renField;
            }
            set
            {
                this.alpha_us_renField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_us_el
        {
            get
            {
                return this.alpha_us_elField;
            }
            set
            {
                this.alpha_us_elField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_out
        {
            get
            {
                return this.alpha_del_outField;
            }
            set
            {
                this.alpha_del_outField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_in
        {
            get
            {
                return this.alpha_del_inField;
            }
            set
            {
                this.alpha_del_inField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut_nonel
        {
            get
            {
                return this.alpha_del_ut_nonelField;
            }
            set
            {
                this.alpha_del_ut_nonelField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut_ren
        {
            get
            {
                return this.alpha_del_ut_renField;
            }
            set
            {
                this.alpha_del_ut_renField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut_el
        {
            get
            {
                return this.alpha_del_ut_elField;
            }
            set
            {
                this.alpha_del_ut_elField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityBase Alpha_del_ut
        {
            get
            {
                return this.alpha_del_utField;
            }
            set
            {
                this.alpha_del_utField = value;
            }
        }

        /// <summary>
        /// Assigning a Q_del here also works because Q_del derives from EnergyQuantityCommon, and
        /// the XmlInclude on EnergyQuantityCommon lets XmlSerializer write it with its type noted.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_pr_used
        {
            get
            {
                return this.q_pr_usedField;
            }
            set
            {
                this.q_pr_usedField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyQuantityCommon Q_del_out
        {
            get
            {
                return this.q_del_outField;
            }
            set
            {
                this.q_del_outField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public enumCategoryOfEnergySource Category
        {
            get
            {
                return this.categoryField;
            }
            set
            {
                this.categoryField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public enumEnergSourceId SourceId
        {
            get
            {
                return this.sourceIdField;
            }
            set
            {
                this.sourceIdField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public enumTypeOfEnergySource Type
        {
            get
            {
                return this.typeField;
            }
            set
            {
                this.typeField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public Q_del Q_del_in
        {
            get
            {
                return this.q_del_inField;
            }
            set
            {
                this.q_del_inField = value;
            }
        }

        /// <summary>
        /// The property and its type share the name Q_del, so inside this class an unqualified
        /// Q_del means the property where a value is expected and the type where a type is
        /// expected.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public Q_del Q_del
        {
            get
            {
                return this.q_delField;
            }
            set
            {
                this.q_delField = value;
            }
        }

        /// <summary>
        /// Q_prod is a Q_del like Q_del_in and Q_del, so it carries the same per-service
        /// breakdowns.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public Q_del Q_prod
        {
            get
            {
                return this.q_prodField;
            }
            set
            {
                this.q_prodField = value;
            }
        }
    }
    #pragma warning restore 1591
}
