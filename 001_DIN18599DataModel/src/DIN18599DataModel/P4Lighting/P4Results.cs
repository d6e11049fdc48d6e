/*
 * Holds the lighting results as two monthly value series and one expenditure number. Cloning goes
 * through the copy constructor. Each member type's own copy constructor builds a new instance for
 * the clone, so swapping a member on the clone leaves the source's member in place.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace DIN18599DataModel.P4Lighting
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4Results : ICloneable
    {
        /// <summary>
        /// Returns object to satisfy ICloneable. CloneThis gives the same copy typed as P4Results.
        /// </summary>
        public Object Clone()
        {
            return this.CloneThis();
        }

        public P4Results CloneThis()
        {
            return new P4Results(this);
        }

        public P4Results()
        {
            m_Q_l_b = new P0MonthlyValue();
            m_Q_l_f = new P0MonthlyValue();
            m_e_l = new P0ResultsExpenditureNumber();
        }
        /// <summary>
        /// Throws NullReferenceException when pSource is null, because the source's fields are read
        /// directly.
        /// </summary>
        public P4Results(P4Results pSource)
        {
            m_Q_l_b = new P0MonthlyValue(pSource.m_Q_l_b);
            m_Q_l_f = new P0MonthlyValue(pSource.m_Q_l_f);
            m_e_l = new P0ResultsExpenditureNumber(pSource.m_e_l);
        }
        private P0MonthlyValue m_Q_l_b = new P0MonthlyValue();
        public P0MonthlyValue Q_l_b
        {
            get { return this.m_Q_l_b; }
            set { this.m_Q_l_b = value; }
        }
        private P0MonthlyValue m_Q_l_f = new P0MonthlyValue();
        public P0MonthlyValue Q_l_f
        {
            get { return this.m_Q_l_f; }
            set { this.m_Q_l_f = value; }
        }
        private P0ResultsExpenditureNumber m_e_l = new P0ResultsExpenditureNumber();

        public P0ResultsExpenditureNumber e_l
        {
            get { return this.m_e_l; }
            set { this.m_e_l = value; }
        }
    }
}
