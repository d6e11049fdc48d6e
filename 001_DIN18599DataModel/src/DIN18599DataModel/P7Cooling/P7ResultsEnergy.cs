using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P7Cooling
{
    #region balance records of one month (or of the year)

    /// <summary>
    /// Balance of one month of the air heater (vh) or air cooler (vc) of an AC unit: demand b,
    /// emission losses ce and distribution losses d. fValue is their sum after AddUp. The balances
    /// of humidification (M) and of cold (C, RC) extend this record.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyV : ICloneable
    {
        public P7ResultsEnergyV()
        {
        }
        public P7ResultsEnergyV(P7ResultsEnergyV pExistingObject)
        {
            if (pExistingObject == null)
                return;
            b = pExistingObject.b;
            ce = pExistingObject.ce;
            d = pExistingObject.d;
            fValue = pExistingObject.fValue;
        }
        public object Clone()
        {
            return new P7ResultsEnergyV(this);
        }
        public virtual void AddUp()
        {
            fValue = b + ce + d;
        }
        /// <summary>
        /// Adds every value of pSource, so a year can be built from its months.
        /// </summary>
        public void Add(P7ResultsEnergyV pSource)
        {
            b += pSource.b; ce += pSource.ce; d += pSource.d; fValue += pSource.fValue;
        }
        public virtual void Reset()
        {
            b = 0; ce = 0; d = 0; fValue = 0;
        }
        /// <summary>Nutzenergiebedarf</summary>
        public float b { get; set; }
        /// <summary>Verluste der Übergabe</summary>
        public float ce { get; set; }
        /// <summary>Verluste der Verteilung</summary>
        public float d { get; set; }
        public float fValue { get; set; }
    }

    /// <summary>
    /// Balance of one month of the humidification (m_ac) of an AC unit: adds the output to the
    /// generation outg and the final energy f.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyM : P7ResultsEnergyV
    {
        public P7ResultsEnergyM()
        {
        }
        public P7ResultsEnergyM(P7ResultsEnergyM pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            outg = pExistingObject.outg;
            f = pExistingObject.f;
        }
        public new object Clone()
        {
            return new P7ResultsEnergyM(this);
        }
        public void Add(P7ResultsEnergyM pSource)
        {
            base.Add(pSource);
            outg += pSource.outg; f += pSource.f;
        }
        public override void Reset()
        {
            base.Reset();
            outg = 0; f = 0;
        }
        /// <summary>an die Erzeugung übergebene Energie</summary>
        public float outg { get; set; }
        /// <summary>Endenergie (elektrisch oder thermisch) der Erzeugung</summary>
        public float f { get; set; }
    }

    /// <summary>
    /// Cold balance of one month for the cold-water parts (c, c_ac): adds the storage losses s and
    /// the regeneratively provided part reg. fValue is b + ce + d + s after AddUp.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyC : P7ResultsEnergyM
    {
        public P7ResultsEnergyC()
        {
        }
        public P7ResultsEnergyC(P7ResultsEnergyC pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            s = pExistingObject.s;
            reg = pExistingObject.reg;
        }
        public new object Clone()
        {
            return new P7ResultsEnergyC(this);
        }
        public override void AddUp()
        {
            fValue = b + ce + d + s;
        }
        public void Add(P7ResultsEnergyC pSource)
        {
            base.Add(pSource);
            s += pSource.s; reg += pSource.reg;
        }
        public override void Reset()
        {
            base.Reset();
            s = 0; reg = 0;
        }
        /// <summary>Verluste der Speicherung</summary>
        public float s { get; set; }
        /// <summary>regenerativ bereitgestellte Kälte</summary>
        public float reg { get; set; }
    }

    /// <summary>
    /// Cold balance of one month for the cooling part of residential ventilation (c_rc): adds
    /// b_star, the demand after the limit and part factors.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyRC : P7ResultsEnergyC
    {
        public P7ResultsEnergyRC()
        {
        }
        public P7ResultsEnergyRC(P7ResultsEnergyRC pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            b_star = pExistingObject.b_star;
        }
        public new object Clone()
        {
            return new P7ResultsEnergyRC(this);
        }
        public void Add(P7ResultsEnergyRC pSource)
        {
            base.Add(pSource);
            b_star += pSource.b_star;
        }
        public override void Reset()
        {
            base.Reset();
            b_star = 0;
        }
        public float b_star { get; set; }
    }

    /// <summary>
    /// Auxiliary energy of one month of a cold balance: emission, distribution, storage and
    /// generation. fValue is their sum after AddUp.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsAuxiliaryC : ICloneable
    {
        public P7ResultsAuxiliaryC()
        {
        }
        public P7ResultsAuxiliaryC(P7ResultsAuxiliaryC pExistingObject)
        {
            if (pExistingObject == null)
                return;
            ce_aux = pExistingObject.ce_aux;
            d_aux = pExistingObject.d_aux;
            s_aux = pExistingObject.s_aux;
            g_aux = pExistingObject.g_aux;
            fValue = pExistingObject.fValue;
        }
        public object Clone()
        {
            return new P7ResultsAuxiliaryC(this);
        }
        public void AddUp()
        {
            fValue = ce_aux + d_aux + s_aux + g_aux;
        }
        public void Add(P7ResultsAuxiliaryC pSource)
        {
            ce_aux += pSource.ce_aux; d_aux += pSource.d_aux; s_aux += pSource.s_aux; g_aux += pSource.g_aux; fValue += pSource.fValue;
        }
        public void Reset()
        {
            ce_aux = 0; d_aux = 0; s_aux = 0; g_aux = 0; fValue = 0;
        }
        public float ce_aux { get; set; }
        public float d_aux { get; set; }
        public float s_aux { get; set; }
        public float g_aux { get; set; }
        public float fValue { get; set; }
    }

    /// <summary>
    /// Auxiliary energy of one month of the humidification (pump of the water humidifier).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsAuxiliaryM : ICloneable
    {
        public P7ResultsAuxiliaryM()
        {
        }
        public P7ResultsAuxiliaryM(P7ResultsAuxiliaryM pExistingObject)
        {
            if (pExistingObject == null)
                return;
            mh_f_aux = pExistingObject.mh_f_aux;
            fValue = pExistingObject.fValue;
        }
        public object Clone()
        {
            return new P7ResultsAuxiliaryM(this);
        }
        public void AddUp()
        {
            fValue = mh_f_aux;
        }
        public void Add(P7ResultsAuxiliaryM pSource)
        {
            mh_f_aux += pSource.mh_f_aux; fValue += pSource.fValue;
        }
        public void Reset()
        {
            mh_f_aux = 0; fValue = 0;
        }
        public float mh_f_aux { get; set; }
        public float fValue { get; set; }
    }

    #endregion

    #region results of a component (emission, distribution)

    /// <summary>
    /// Monthly results of one emission or distribution: the energy fQ_x, its auxiliary energy
    /// fQ_x_aux and the part fQ_I_x that is released into the zones (sinks and sources).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsComponent : ICloneable
    {
        private P0MonthlyValue m_fQ_x = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_x_aux = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_I_x = new P0MonthlyValue();

        public P7ResultsComponent()
        {
        }
        public P7ResultsComponent(P7ResultsComponent pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fQ_x = new P0MonthlyValue(pExistingObject.m_fQ_x);
            m_fQ_x_aux = new P0MonthlyValue(pExistingObject.m_fQ_x_aux);
            m_fQ_I_x = new P0MonthlyValue(pExistingObject.m_fQ_I_x);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P7ResultsComponent CloneThis()
        {
            return new P7ResultsComponent(this);
        }
        /// <summary>Forms the annual sums of the three monthly values.</summary>
        public void AddUp()
        {
            m_fQ_x.AddUp();
            m_fQ_x_aux.AddUp();
            m_fQ_I_x.AddUp();
        }
        public void Reset()
        {
            m_fQ_x.Reset();
            m_fQ_x_aux.Reset();
            m_fQ_I_x.Reset();
        }
        public P0MonthlyValue fQ_x { get { return m_fQ_x; } set { m_fQ_x = value; } }
        public P0MonthlyValue fQ_x_aux { get { return m_fQ_x_aux; } set { m_fQ_x_aux = value; } }
        public P0MonthlyValue fQ_I_x { get { return m_fQ_I_x; } set { m_fQ_I_x = value; } }
    }

    #endregion

    #region cold results (cold water, cold water for AC, cooling of residential ventilation)

    /// <summary>
    /// Cold results of one month (or of the year): the balances of cold water c, cold water for AC
    /// c_ac and residential-ventilation cooling c_rc with their auxiliary energies, and the gains
    /// fQ_I_cc / fQ_I_ch released into the zone. fValue is the sum of demand and losses after
    /// AddUp.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyColdMonth : ICloneable
    {
        private P7ResultsEnergyC m_fQ_c = new P7ResultsEnergyC();
        private P7ResultsAuxiliaryC m_fQ_c_aux = new P7ResultsAuxiliaryC();
        private P7ResultsEnergyC m_fQ_c_ac = new P7ResultsEnergyC();
        private P7ResultsAuxiliaryC m_fQ_c_ac_aux = new P7ResultsAuxiliaryC();
        private P7ResultsEnergyRC m_fQ_c_rc = new P7ResultsEnergyRC();
        private P7ResultsAuxiliaryC m_fQ_c_rc_aux = new P7ResultsAuxiliaryC();

        public P7ResultsEnergyColdMonth()
        {
        }
        public P7ResultsEnergyColdMonth(P7ResultsEnergyColdMonth pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fQ_c = new P7ResultsEnergyC(pExistingObject.m_fQ_c);
            m_fQ_c_aux = new P7ResultsAuxiliaryC(pExistingObject.m_fQ_c_aux);
            m_fQ_c_ac = new P7ResultsEnergyC(pExistingObject.m_fQ_c_ac);
            m_fQ_c_ac_aux = new P7ResultsAuxiliaryC(pExistingObject.m_fQ_c_ac_aux);
            m_fQ_c_rc = new P7ResultsEnergyRC(pExistingObject.m_fQ_c_rc);
            m_fQ_c_rc_aux = new P7ResultsAuxiliaryC(pExistingObject.m_fQ_c_rc_aux);
            fQ_I_cc = pExistingObject.fQ_I_cc;
            fQ_I_ch = pExistingObject.fQ_I_ch;
            fValue = pExistingObject.fValue;
        }
        public object Clone()
        {
            return new P7ResultsEnergyColdMonth(this);
        }
        /// <summary>
        /// fValue becomes demand plus emission, distribution and storage losses of all three cold
        /// balances; the auxiliary energies get their sums.
        /// </summary>
        public void AddUp()
        {
            m_fQ_c.AddUp();
            m_fQ_c_ac.AddUp();
            m_fQ_c_rc.AddUp();
            m_fQ_c_aux.AddUp();
            m_fQ_c_ac_aux.AddUp();
            m_fQ_c_rc_aux.AddUp();
            fValue = m_fQ_c.b + m_fQ_c.ce + m_fQ_c.d + m_fQ_c.s
                + m_fQ_c_ac.b + m_fQ_c_ac.ce + m_fQ_c_ac.d + m_fQ_c_ac.s
                + m_fQ_c_rc.b + m_fQ_c_rc.ce + m_fQ_c_rc.d + m_fQ_c_rc.s;
        }
        public void Add(P7ResultsEnergyColdMonth pSource)
        {
            m_fQ_c.Add(pSource.m_fQ_c);
            m_fQ_c_aux.Add(pSource.m_fQ_c_aux);
            m_fQ_c_ac.Add(pSource.m_fQ_c_ac);
            m_fQ_c_ac_aux.Add(pSource.m_fQ_c_ac_aux);
            m_fQ_c_rc.Add(pSource.m_fQ_c_rc);
            m_fQ_c_rc_aux.Add(pSource.m_fQ_c_rc_aux);
            fQ_I_cc += pSource.fQ_I_cc;
            fQ_I_ch += pSource.fQ_I_ch;
            fValue += pSource.fValue;
        }
        public void Reset()
        {
            m_fQ_c.Reset();
            m_fQ_c_aux.Reset();
            m_fQ_c_ac.Reset();
            m_fQ_c_ac_aux.Reset();
            m_fQ_c_rc.Reset();
            m_fQ_c_rc_aux.Reset();
            fQ_I_cc = 0;
            fQ_I_ch = 0;
            fValue = 0;
        }
        public P7ResultsEnergyC fQ_c { get { return m_fQ_c; } set { m_fQ_c = value; } }
        public P7ResultsAuxiliaryC fQ_c_aux { get { return m_fQ_c_aux; } set { m_fQ_c_aux = value; } }
        public P7ResultsEnergyC fQ_c_ac { get { return m_fQ_c_ac; } set { m_fQ_c_ac = value; } }
        public P7ResultsAuxiliaryC fQ_c_ac_aux { get { return m_fQ_c_ac_aux; } set { m_fQ_c_ac_aux = value; } }
        public P7ResultsEnergyRC fQ_c_rc { get { return m_fQ_c_rc; } set { m_fQ_c_rc = value; } }
        public P7ResultsAuxiliaryC fQ_c_rc_aux { get { return m_fQ_c_rc_aux; } set { m_fQ_c_rc_aux = value; } }
        /// <summary>Wärmesenken in der Zone durch die Kälteversorgung</summary>
        public float fQ_I_cc { get; set; }
        /// <summary>Wärmequellen in der Zone durch die Kälteversorgung</summary>
        public float fQ_I_ch { get; set; }
        public float fValue { get; set; }
    }

    /// <summary>
    /// Cold results of a circuit, generation unit or zone: twelve months and the year. AddUp forms
    /// the sums within each month, AddUpMonth the year from the months.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyCold : ICloneable
    {
        private P7ResultsEnergyColdMonth m_Annual = new P7ResultsEnergyColdMonth();
        private P7ResultsEnergyColdMonth[] m_Monthly = new P7ResultsEnergyColdMonth[12];

        public P7ResultsEnergyCold()
        {
            for (int i = 0; i < 12; i++)
                m_Monthly[i] = new P7ResultsEnergyColdMonth();
        }
        public P7ResultsEnergyCold(P7ResultsEnergyCold pExistingObject) : this()
        {
            if (pExistingObject == null)
                return;
            m_Annual = new P7ResultsEnergyColdMonth(pExistingObject.m_Annual);
            for (int i = 0; i < 12; i++)
                m_Monthly[i] = new P7ResultsEnergyColdMonth(pExistingObject.m_Monthly[i]);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P7ResultsEnergyCold CloneThis()
        {
            return new P7ResultsEnergyCold(this);
        }
        public void AddUp()
        {
            for (int i = 0; i < 12; i++)
                m_Monthly[i].AddUp();
        }
        /// <summary>The year is rebuilt from the twelve months.</summary>
        public void AddUpMonth()
        {
            m_Annual.Reset();
            for (int i = 0; i < 12; i++)
                m_Annual.Add(m_Monthly[i]);
        }
        public void Reset()
        {
            m_Annual.Reset();
            for (int i = 0; i < 12; i++)
                m_Monthly[i].Reset();
        }
        public P7ResultsEnergyColdMonth Annual { get { return m_Annual; } set { m_Annual = value; } }
        [ComVisible(false)]
        public P7ResultsEnergyColdMonth[] Monthly { get { return m_Monthly; } set { m_Monthly = value; } }
    }

    #endregion

    #region AC results (air heater, air cooler, humidification)

    /// <summary>
    /// AC results of one month (or of the year): air heater vh, air cooler vc, humidification m_ac
    /// with its auxiliary energy, heat-recovery auxiliary energy and the zone gains fQ_I_vh /
    /// fQ_I_vc. fValue is the humidification sum b + ce + d after AddUp.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyACMonth : ICloneable
    {
        private P7ResultsEnergyV m_fQ_vh = new P7ResultsEnergyV();
        private P7ResultsEnergyV m_fQ_vc = new P7ResultsEnergyV();
        private P7ResultsEnergyM m_fQ_m_ac = new P7ResultsEnergyM();
        private P7ResultsAuxiliaryM m_fQ_m_ac_aux = new P7ResultsAuxiliaryM();

        public P7ResultsEnergyACMonth()
        {
        }
        public P7ResultsEnergyACMonth(P7ResultsEnergyACMonth pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fQ_vh = new P7ResultsEnergyV(pExistingObject.m_fQ_vh);
            m_fQ_vc = new P7ResultsEnergyV(pExistingObject.m_fQ_vc);
            m_fQ_m_ac = new P7ResultsEnergyM(pExistingObject.m_fQ_m_ac);
            m_fQ_m_ac_aux = new P7ResultsAuxiliaryM(pExistingObject.m_fQ_m_ac_aux);
            fQ_hr_f_aux = pExistingObject.fQ_hr_f_aux;
            fQ_I_vh = pExistingObject.fQ_I_vh;
            fQ_I_vc = pExistingObject.fQ_I_vc;
            fValue = pExistingObject.fValue;
        }
        public object Clone()
        {
            return new P7ResultsEnergyACMonth(this);
        }
        public void AddUp()
        {
            m_fQ_vh.AddUp();
            m_fQ_vc.AddUp();
            m_fQ_m_ac.AddUp();
            m_fQ_m_ac_aux.AddUp();
            fValue = m_fQ_m_ac.b + m_fQ_m_ac.ce + m_fQ_m_ac.d;
        }
        public void Add(P7ResultsEnergyACMonth pSource)
        {
            m_fQ_vh.Add(pSource.m_fQ_vh);
            m_fQ_vc.Add(pSource.m_fQ_vc);
            m_fQ_m_ac.Add(pSource.m_fQ_m_ac);
            m_fQ_m_ac_aux.Add(pSource.m_fQ_m_ac_aux);
            fQ_hr_f_aux += pSource.fQ_hr_f_aux;
            fQ_I_vh += pSource.fQ_I_vh;
            fQ_I_vc += pSource.fQ_I_vc;
            fValue += pSource.fValue;
        }
        public void Reset()
        {
            m_fQ_vh.Reset();
            m_fQ_vc.Reset();
            m_fQ_m_ac.Reset();
            m_fQ_m_ac_aux.Reset();
            fQ_hr_f_aux = 0;
            fQ_I_vh = 0;
            fQ_I_vc = 0;
            fValue = 0;
        }
        public P7ResultsEnergyV fQ_vh { get { return m_fQ_vh; } set { m_fQ_vh = value; } }
        public P7ResultsEnergyV fQ_vc { get { return m_fQ_vc; } set { m_fQ_vc = value; } }
        public P7ResultsEnergyM fQ_m_ac { get { return m_fQ_m_ac; } set { m_fQ_m_ac = value; } }
        public P7ResultsAuxiliaryM fQ_m_ac_aux { get { return m_fQ_m_ac_aux; } set { m_fQ_m_ac_aux = value; } }
        /// <summary>Hilfsenergie der Wärmerückgewinnung</summary>
        public float fQ_hr_f_aux { get; set; }
        public float fQ_I_vh { get; set; }
        public float fQ_I_vc { get; set; }
        public float fValue { get; set; }
    }

    /// <summary>
    /// AC results of an air circuit, AC unit or zone: twelve months and the year.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7ResultsEnergyAC : ICloneable
    {
        private P7ResultsEnergyACMonth m_Annual = new P7ResultsEnergyACMonth();
        private P7ResultsEnergyACMonth[] m_Monthly = new P7ResultsEnergyACMonth[12];

        public P7ResultsEnergyAC()
        {
            for (int i = 0; i < 12; i++)
                m_Monthly[i] = new P7ResultsEnergyACMonth();
        }
        public P7ResultsEnergyAC(P7ResultsEnergyAC pExistingObject) : this()
        {
            if (pExistingObject == null)
                return;
            m_Annual = new P7ResultsEnergyACMonth(pExistingObject.m_Annual);
            for (int i = 0; i < 12; i++)
                m_Monthly[i] = new P7ResultsEnergyACMonth(pExistingObject.m_Monthly[i]);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P7ResultsEnergyAC CloneThis()
        {
            return new P7ResultsEnergyAC(this);
        }
        public void AddUp()
        {
            for (int i = 0; i < 12; i++)
                m_Monthly[i].AddUp();
        }
        public void AddUpMonth()
        {
            m_Annual.Reset();
            for (int i = 0; i < 12; i++)
                m_Annual.Add(m_Monthly[i]);
        }
        public void Reset()
        {
            m_Annual.Reset();
            for (int i = 0; i < 12; i++)
                m_Monthly[i].Reset();
        }
        public P7ResultsEnergyACMonth Annual { get { return m_Annual; } set { m_Annual = value; } }
        [ComVisible(false)]
        public P7ResultsEnergyACMonth[] Monthly { get { return m_Monthly; } set { m_Monthly = value; } }
    }

    #endregion
}
