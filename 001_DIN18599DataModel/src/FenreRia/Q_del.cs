/*
 * Q_del is an EnergyQuantityCommon that also carries two per-service breakdowns: energy split by
 * service without auxiliary energy, and auxiliary energy split by service.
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
    public class Q_del : EnergyQuantityCommon
    {

        private EnergyPerService auxiliaryEnergyForServiceField;

        private EnergyPerService energyByServiceWithoutAuxField;

        /// <summary>
        /// Copies AnnualValue, MonthlyValues and AuxiliaryEnergy through the base constructor but
        /// creates neither breakdown, so both stay null until assigned.
        /// </summary>
        public Q_del(EnergyQuantityCommon details): base(details)
        {
        }

        /// <summary>
        /// The parameterless path creates both breakdowns as empty EnergyPerService objects.
        /// XmlSerializer and EnergySource use this constructor, so their Q_del values start with
        /// non-null breakdowns.
        /// </summary>
        public Q_del(): base()
        {
            this.energyByServiceWithoutAuxField = new EnergyPerService();
            this.auxiliaryEnergyForServiceField = new EnergyPerService();
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyPerService AuxiliaryEnergyForService
        {
            get
            {
                return this.auxiliaryEnergyForServiceField;
            }
            set
            {
                this.auxiliaryEnergyForServiceField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EnergyPerService EnergyByServiceWithoutAux
        {
            get
            {
                return this.energyByServiceWithoutAuxField;
            }
            set
            {
                this.energyByServiceWithoutAuxField = value;
            }
        }
    }
    #pragma warning restore 1591
}
