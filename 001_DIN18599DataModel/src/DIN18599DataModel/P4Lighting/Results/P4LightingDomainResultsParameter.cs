using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
namespace DIN18599DataModel.P4Lighting.Results
{
    /// <summary>
    /// Parameter für modulübergreifende berechnungs-Schnittstelle
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4LightingDomainResultsParameter : ICloneable
    {
        public Object Clone()
        {
            return this.CloneThis();
        }

        public P4LightingDomainResultsParameter CloneThis()
        {
            return new P4LightingDomainResultsParameter(this);
        }

        public P4LightingDomainResultsParameter()
        {
        }
        /// <summary>
        /// Teilbeleuchtungsschalter für Verwendung der Nennlichtleistung (für NWG)
        /// </summary>
        //externer Parameter aus Verfahren getrennte Teilbeleuchtung übernommen
        private float m_fF_KL = 1.0f;
        /// <summary>
        /// Defaults to 1, so an unset factor leaves a product of factors unchanged.
        /// </summary>
        public float fF_KL
        {
            get { return this.m_fF_KL; }
            set { this.m_fF_KL = value; }
        }
        /// <summary>
        /// Faktor der besonderen Nutzungsweise
        /// </summary>
        public float fk_VB
        {
            get;
            set;
        } = 1.0f;
        /// <summary>
        /// zeitweise manuelle Steuerung für Reduzierung um Wirkungsgrad
        /// </summary>
        //externer Parameter durch Verwendung von anderen Lampenwatt wird der Faktor bestimmt
        private float m_fWF = 1.0f;
        /// <summary>
        /// Defaults to 1 and is not touched by Reset.
        /// </summary>
        public float fWF
        {
            get { return this.m_fWF; }
            set { this.m_fWF = value; }
        }
        /// <summary>
        /// Reduzierter Leistungsfaktor
        /// </summary>
        //externer Parameter durch Verwendung von anderen Lampenwatt wird der Faktor bestimmt
        private float m_fF_WF = 1.0f;
        public float fk_WF
        {
            get { return this.m_fF_WF; }
            set { this.m_fF_WF = value; }
        }
        /// <summary>
        /// Nennbeleuchtungsstärke
        /// </summary>
        private float m_fE_m = -1f;
        /// <summary>
        /// Stays at -1 until a value is set, both after construction and after Reset.
        /// </summary>
        public float fE_m
        {
            get { return this.m_fE_m; }
            set { this.m_fE_m = value; }
        }

        /// <summary>
        /// Faktor des Tag-/Nachtbetriebes; nur für jede Nutzungszone
        /// </summary>
        public float fC_TL_kon { get;set; }

        /// <summary>
        /// Faktor der Beleuchtungssteuerung lichter Präsenzmelder;nur für jede Nutzungszone C_P = 1.25 bzw. C_P = 1 * ist Eingangswert; fC_P_kon ist konditionierter Wert
        /// </summary>
        private float m_fC_Prae_kon;
        public float fC_Prae_kon
        {
            get { return this.m_fC_Prae_kon; }
            set { this.m_fC_Prae_kon = value; }
        }

        private P4Results m_ResultEnergy = new P4Results();
        public P4Results ResultEnergy
        {
            get { return this.m_ResultEnergy; }
            set { this.m_ResultEnergy = value; }
        }
        private P4ResultsExpenditureFactorLighting m_e_l = new P4ResultsExpenditureFactorLighting();
        public P4ResultsExpenditureFactorLighting e_l
        {
            get { return this.m_e_l; }
            set { this.m_e_l = value; }
        }


        /// <summary>
        /// Deep copy: floats are copied by value, and every nested result and monthly value is
        /// rebuilt, so the copy shares no mutable object with the source.
        /// </summary>
        public P4LightingDomainResultsParameter(P4LightingDomainResultsParameter pSource)
        {
            m_fF_KL = pSource.m_fF_KL;
            fk_VB = pSource.fk_VB;
            m_fWF = pSource.m_fWF;
            m_fF_WF = pSource.m_fF_WF;
            m_fE_m = pSource.m_fE_m;
            fC_TL_kon = pSource.fC_TL_kon;
            m_fC_Prae_kon = pSource.m_fC_Prae_kon;
            m_ResultEnergy = new P4Results(pSource.m_ResultEnergy);
            m_e_l = new P4ResultsExpenditureFactorLighting(pSource.m_e_l);
            m_t_eff_Day = new P0MonthlyValue(pSource.m_t_eff_Day);
            m_t_eff_Night = new P0MonthlyValue(pSource.m_t_eff_Night);
        }
        /// <summary>
        /// Für Optimierungsberechnung auf clean-up settzen
        /// </summary>
        public void Reset()
        {
            // Reset brings the fields back to their initializer values, including -1 for the
            // nominal illuminance, so a rerun starts like a freshly built object.
            m_fF_KL = 1.0f;
            m_fF_WF = 1.0f;
            m_fE_m = -1f;
            // The presence factor returns to 0 here, its default as a field without an
            // initializer.
            m_fC_Prae_kon = 0;
            // New objects are created rather than cleared, so references handed out before Reset
            // keep the old results.
            m_e_l = new P4ResultsExpenditureFactorLighting();
            m_ResultEnergy = new P4Results();
            m_t_eff_Day = new P0MonthlyValue();
            m_t_eff_Night = new P0MonthlyValue();
        }
        private P0MonthlyValue m_t_eff_Day = new P0MonthlyValue();
        public P0MonthlyValue t_eff_Day
        {
            get { return this.m_t_eff_Day; }
            set { this.m_t_eff_Day = value; }
        }

        private P0MonthlyValue m_t_eff_Night = new P0MonthlyValue();
        public P0MonthlyValue t_eff_Night
        {
            get { return this.m_t_eff_Night; }
            set { this.m_t_eff_Night = value; }
        }
    }
}
