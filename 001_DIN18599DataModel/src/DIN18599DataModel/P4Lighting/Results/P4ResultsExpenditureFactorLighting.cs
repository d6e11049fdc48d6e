/*
 * Extends the base expenditure number with four partial lighting factors and multiplies them into
 * the inherited fe value. Copying runs the base copy constructor for the inherited state, then
 * builds new instances of each partial factor. The setters do not keep the combined value current.
 * Callers must set the partial fe values first and then call GetExpenditureFactor. Until then,
 * m_fe keeps whatever it held before.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace DIN18599DataModel.P4Lighting.Results
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4ResultsExpenditureFactorLighting : P0ResultsExpenditureNumber,ICloneable
    {
        public Object Clone()
        {
            return this.CloneThis();
        }

        public P4ResultsExpenditureFactorLighting CloneThis()
        {
            return new P4ResultsExpenditureFactorLighting(this);
        }

        public P4ResultsExpenditureFactorLighting()
        {

        }
        /// <summary>
        /// base(pSource) runs before this body, so the inherited state is copied first. The four
        /// partials are then rebuilt, so the clone holds its own partial objects rather than
        /// references to the source's.
        /// </summary>
        public P4ResultsExpenditureFactorLighting(P4ResultsExpenditureFactorLighting pSource) :base(pSource)
        {
            m_e_l_KL = new P0ResultsExpenditureNumber(pSource.m_e_l_KL);
            m_e_l_Prae_Kon = new P0ResultsExpenditureNumber(pSource.m_e_l_Prae_Kon);
            m_e_l_TL_Kon = new P0ResultsExpenditureNumber(pSource.m_e_l_TL_Kon);
            m_e_l_K = new P0ResultsExpenditureNumber(pSource.m_e_l_K);
        }

        private P0ResultsExpenditureNumber m_e_l_KL = new P0ResultsExpenditureNumber();
        public P0ResultsExpenditureNumber e_l_KL
        {
            get { return this.m_e_l_KL; }
            set { this.m_e_l_KL = value; }
        }
        private P0ResultsExpenditureNumber m_e_l_Prae_Kon = new P0ResultsExpenditureNumber();
        public P0ResultsExpenditureNumber _e_l_Prae_Kon
        {
            get { return this.m_e_l_Prae_Kon; }
            set { this.m_e_l_Prae_Kon = value; }
        }

        private P0ResultsExpenditureNumber m_e_l_TL_Kon = new P0ResultsExpenditureNumber();
        public P0ResultsExpenditureNumber e_l_TL_Kon
        {
            get { return this.m_e_l_TL_Kon; }
            set { this.m_e_l_TL_Kon = value; }
        }
        /// <summary>
        /// Einflussfaktoren außerhalb der konditionierten Zone
        /// </summary>
        private P0ResultsExpenditureNumber m_e_l_K = new P0ResultsExpenditureNumber();
        public P0ResultsExpenditureNumber e_l_K
        {
            get { return this.m_e_l_K; }
            set { this.m_e_l_K = value; }
        }
        /// <summary>
        /// Einflussfaktoren externe Faktoren berechnen
        /// </summary>
        public void GetExpenditureFactor()
        {
            // Takes the product of the four partial fe values. For example, 0.9 × 1.0 × 0.8 × 1.0
            // = 0.72. A single zero partial makes the whole factor zero.
            this.m_fe = this.m_e_l_KL.fe *
                this.m_e_l_Prae_Kon.fe *
                this.m_e_l_TL_Kon.fe *
                this.m_e_l_K.fe;
        }
    }

}
