/*
 * Extends EnergyQuantityBase with a single AuxiliaryEnergy float and offers constructors that
 * build an instance from another quantity, either a full EnergyQuantityCommon or a bare base
 * quantity.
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

    [XmlInclude(typeof(Q_del))]
    [Serializable, DesignerCategory("code"), XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3"), XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class EnergyQuantityCommon : EnergyQuantityBase
    {

        private float auxiliaryEnergyField;

        public EnergyQuantityCommon()
        {
        }

        /// <summary>
        /// Takes AnnualValue, MonthlyValues and AuxiliaryEnergy from details, which must not be
        /// null.
        /// </summary>
        public EnergyQuantityCommon(EnergyQuantityCommon details)
        {

            this.AnnualValue = details.AnnualValue;
            this.MonthlyValues = details.MonthlyValues;
            this.AuxiliaryEnergy = details.AuxiliaryEnergy;
        }


        /// <summary>
        /// This overload has no auxiliary value to read, so AuxiliaryEnergy keeps its default of 0.
        /// Overloads are chosen by the argument's compile-time type, so an EnergyQuantityCommon
        /// held in an EnergyQuantityBase variable also arrives here and loses its AuxiliaryEnergy.
        /// </summary>
        public EnergyQuantityCommon(EnergyQuantityBase details)
        {
            this.AnnualValue = details.AnnualValue;
            this.MonthlyValues = details.MonthlyValues;
        }



        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float AuxiliaryEnergy
        {
            get
            {
                return this.auxiliaryEnergyField;
            }
            set
            {
                this.auxiliaryEnergyField = value;
            }
        }
    }
    #pragma warning restore 1591
}
