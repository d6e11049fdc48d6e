/*
 * Holds a building's energy demand split into monthly parts: heating, cooling, steam, hot water,
 * lighting, the auxiliary energy W and others, each its own P0MonthlyValue. The inherited monthly
 * values hold the combined total. Parts are filled through AddUpFinalEnergyResultsFromZone or
 * ImportAndAddP0MonthlyValueWithFactor. AddUp then refreshes each part and stores their
 * combination in the inherited values. The operators and the derived properties such as Heating
 * build results from the parts, and an operator result keeps its inherited total at the default
 * until AddUp is called on it.
 */
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1EnergyTotalValues : P0MonthlyValue, ICloneable
	{
		/// <summary>
		/// The part setters store the given instance as is, so afterwards this object and the
		/// caller share it.
		/// </summary>
		public P0MonthlyValue Q_h
		{
			get => this.m_Q_h;
			set => this.m_Q_h = value;
		}

		public P0MonthlyValue Q_h_ac
		{
			get => this.m_Q_h_ac;
			set => this.m_Q_h_ac = value;
		}

		public P0MonthlyValue Q_c
		{
			get => this.m_Q_c;
			set => this.m_Q_c = value;
		}

		public P0MonthlyValue Q_c_ac
		{
			get => this.m_Q_c_ac;
			set => this.m_Q_c_ac = value;
		}

		public P0MonthlyValue Q_st_ac
		{
			get => this.m_Q_st_ac;
			set => this.m_Q_st_ac = value;
		}

		public P0MonthlyValue Q_rv
		{
			get => this.m_Q_rv;
			set => this.m_Q_rv = value;
		}

		public P0MonthlyValue Q_rc
		{
			get => this.m_Q_rc;
			set => this.m_Q_rc = value;
		}

		public P0MonthlyValue Q_w
		{
			get => this.m_Q_w;
			set => this.m_Q_w = value;
		}

		public P0MonthlyValue Q_l
		{
			get => this.m_Q_l;
			set => this.m_Q_l = value;
		}

		/// <summary>
		/// W is a P1AuxiliaryEnergies rather than a single series; the derived properties below
		/// take its Heating, Cooling, DHW, Lighting and Ventilation shares, and it is cast to
		/// P0MonthlyValue where one series is needed.
		/// </summary>
		public P1AuxiliaryEnergies W
		{
			get => this.m_W;
			set => this.m_W = value;
		}

		public P0MonthlyValue Q_el
		{
			get => this.m_Q_el;
			set => this.m_Q_el = value;
		}

		public P0MonthlyValue Q_h_r
		{
			get => this.m_Q_h_r;
			set => this.m_Q_h_r = value;
		}

		public P0MonthlyValue Q_x
		{
			get => this.m_Q_x;
			set => this.m_Q_x = value;
		}

		public P0MonthlyValue Q_prod_x
		{
			get => this.m_Q_prod_x;
			set => this.m_Q_prod_x = value;
		}

		/// <summary>
		/// Every part starts as its own instance, so a default-built object has no null parts and
		/// the operators, AddUp and Reset can run on it at once.
		/// </summary>
		private P0MonthlyValue m_Q_h = new P0MonthlyValue();
		private P0MonthlyValue m_Q_h_ac = new P0MonthlyValue();
		private P0MonthlyValue m_Q_c = new P0MonthlyValue();
		private P0MonthlyValue m_Q_c_ac = new P0MonthlyValue();
		private P0MonthlyValue m_Q_st_ac = new P0MonthlyValue();
		private P0MonthlyValue m_Q_rv = new P0MonthlyValue();
		private P0MonthlyValue m_Q_rc = new P0MonthlyValue();
		private P0MonthlyValue m_Q_w = new P0MonthlyValue();
		private P0MonthlyValue m_Q_l = new P0MonthlyValue();
		private P1AuxiliaryEnergies m_W = new P1AuxiliaryEnergies();
		private P0MonthlyValue m_Q_el = new P0MonthlyValue();
		private P0MonthlyValue m_Q_h_r = new P0MonthlyValue();
		private P0MonthlyValue m_Q_x = new P0MonthlyValue();
		private P0MonthlyValue m_Q_prod_x = new P0MonthlyValue();

		public P1EnergyTotalValues()
		{
		}

		/// <summary>
		/// base(pExist) copies the inherited total, and every part gets a new instance built from
		/// pExist's, so changing the copy's parts leaves pExist unchanged.
		/// </summary>
		public P1EnergyTotalValues(P1EnergyTotalValues pExist) : base(pExist)
		{
			this.Q_h = new P0MonthlyValue(pExist.Q_h);
			this.Q_h_ac = new P0MonthlyValue(pExist.Q_h_ac);
			this.Q_c = new P0MonthlyValue(pExist.Q_c);
			this.Q_c_ac = new P0MonthlyValue(pExist.Q_c_ac);
			this.Q_st_ac = new P0MonthlyValue(pExist.Q_st_ac);
			this.Q_rv = new P0MonthlyValue(pExist.Q_rv);
			this.Q_rc = new P0MonthlyValue(pExist.Q_rc);
			this.Q_w = new P0MonthlyValue(pExist.Q_w);
			this.Q_l = new P0MonthlyValue(pExist.Q_l);
			this.W = new P1AuxiliaryEnergies(pExist.W);
			this.Q_el = new P0MonthlyValue(pExist.Q_el);
			this.Q_h_r = new P0MonthlyValue(pExist.Q_h_r);
			this.Q_x = new P0MonthlyValue(pExist.Q_x);
			this.Q_prod_x = new P0MonthlyValue(pExist.Q_prod_x);
		}

		public object Clone()
		{
			return (new P1EnergyTotalValues(this));
		}

		/// <summary>
		/// Same copy as Clone, typed so callers need no cast.
		/// </summary>
		public P1EnergyTotalValues CloneThis()
		{
			return (new P1EnergyTotalValues(this));
		}

		/// <summary>
		/// Heating demand plus the heating share of W; the setter discards any value, so this
		/// always reflects the current parts.
		/// </summary>
		public P0MonthlyValue Heating
		{
			get => this.Q_h + this.Q_h_ac + this.Q_rv + this.Q_h_r + (P0MonthlyValue)this.W.Heating;
			set { }
		}

		/// <summary>
		/// Same sum without W, so Heating minus this gives the heating auxiliary share.
		/// </summary>
		public P0MonthlyValue HeatingWithoutAux
		{
			get => this.Q_h + this.Q_h_ac + this.Q_rv + this.Q_h_r;
			set { }
		}

		public P0MonthlyValue Cooling
		{
			get => this.Q_c + this.Q_c_ac + this.Q_rc + (P0MonthlyValue)this.W.Cooling;
			set { }
		}

		public P0MonthlyValue DHW
		{
			get => this.Q_w + this.W.DHW;
			set { }
		}

		public P0MonthlyValue Lighting
		{
			get => this.Q_l + this.W.Lighting;
			set { }
		}

		public P0MonthlyValue Ventilation
		{
			get => this.W.Ventilation;
			set { }
		}

		/// <summary>
		/// Steam uses only the st share of W.Cooling.
		/// </summary>
		public P0MonthlyValue Steam
		{
			get => this.Q_st_ac + this.W.Cooling.st;
			set { }
		}

		public P0MonthlyValue AdditionalBuildingEnergy
		{
			get => this.Q_el;
			set { }
		}

		/// <summary>
		/// Adds the listed parts pairwise into a new object and leaves both operands unchanged.
		/// With Q_h of 100 and 40 the result's Q_h is 140, but its inherited total stays at the
		/// default until AddUp runs on it.
		/// </summary>
		public static P1EnergyTotalValues operator +(P1EnergyTotalValues pObject1, P1EnergyTotalValues pObject2)
		{
			P1EnergyTotalValues l_Result = new P1EnergyTotalValues();

			l_Result.Q_h = pObject1.Q_h + pObject2.Q_h;
			l_Result.Q_h_ac = pObject1.Q_h_ac + pObject2.Q_h_ac;
			l_Result.Q_c = pObject1.Q_c + pObject2.Q_c;
			l_Result.Q_c_ac = pObject1.Q_c_ac + pObject2.Q_c_ac;
			l_Result.Q_st_ac = pObject1.Q_st_ac + pObject2.Q_st_ac;
			l_Result.Q_rv = pObject1.Q_rv + pObject2.Q_rv;
			l_Result.Q_rc = pObject1.Q_rc + pObject2.Q_rc;
			l_Result.Q_w = pObject1.Q_w + pObject2.Q_w;
			l_Result.Q_l = pObject1.Q_l + pObject2.Q_l;
			l_Result.W = pObject1.W + pObject2.W;
			l_Result.Q_el = pObject1.Q_el + pObject2.Q_el;
			l_Result.Q_h_r = pObject1.Q_h_r + pObject2.Q_h_r;
			l_Result.Q_prod_x = pObject1.Q_prod_x + pObject2.Q_prod_x;

			return (l_Result);
		}

		/// <summary>
		/// Scales the parts into a new object; MultiplyWithFactor scales in place instead.
		/// </summary>
		public static P1EnergyTotalValues operator *(P1EnergyTotalValues pObject1, float fMult)
		{
			P1EnergyTotalValues l_Result = new P1EnergyTotalValues();

			l_Result.Q_h = pObject1.Q_h * fMult;
			l_Result.Q_h_ac = pObject1.Q_h_ac * fMult;
			l_Result.Q_c = pObject1.Q_c * fMult;
			l_Result.Q_c_ac = pObject1.Q_c_ac * fMult;
			l_Result.Q_st_ac = pObject1.Q_st_ac * fMult;
			l_Result.Q_rv = pObject1.Q_rv * fMult;
			l_Result.Q_rc = pObject1.Q_rc * fMult;
			l_Result.Q_w = pObject1.Q_w * fMult;
			l_Result.Q_l = pObject1.Q_l * fMult;
			l_Result.W = pObject1.W * fMult;
			l_Result.Q_el = pObject1.Q_el * fMult;
			l_Result.Q_h_r = pObject1.Q_h_r * fMult;
			l_Result.Q_prod_x = pObject1.Q_prod_x * fMult;

			return (l_Result);
		}

		/// <summary>
		/// Takes the delivered-out amounts in P1EnergyOut off the matching demand parts. Q_el is
		/// reduced by the PV, CHP and WEA outputs, so 500 minus 200, 100 and 0 gives 300.
		/// </summary>
		public static P1EnergyTotalValues operator -(P1EnergyTotalValues pObject1, P1EnergyOut pObject2)
		{
			P1EnergyTotalValues l_Result = new P1EnergyTotalValues();

			l_Result.Q_h = pObject1.Q_h - pObject2.Q_h_f_out;
			l_Result.Q_h_ac = pObject1.Q_h_ac - pObject2.Q_h_ac_f_out;
			l_Result.Q_c = pObject1.Q_c - pObject2.Q_c_f_out;
			l_Result.Q_c_ac = pObject1.Q_c_ac - pObject2.Q_c_ac_f_out;
			l_Result.Q_st_ac = pObject1.Q_st_ac - pObject2.Q_st_ac_f_out;
			l_Result.Q_rv = pObject1.Q_rv - pObject2.Q_rv_f_out;
			l_Result.Q_rc = pObject1.Q_rc - pObject2.Q_rc_f_out;
			l_Result.Q_w = pObject1.Q_w - pObject2.Q_w_f_out;
			// These parts are assigned, not rebuilt, so the result shares them with pObject1 and
			// an in-place change on either shows in both.
			l_Result.Q_l = pObject1.Q_l;
			l_Result.W = pObject1.W;
			l_Result.Q_el = pObject1.Q_el - pObject2.Q_f_out_PV - pObject2.Q_f_out_CHP - pObject2.Q_f_out_WEA;
			l_Result.Q_h_r = pObject1.Q_h_r;
			l_Result.Q_prod_x = pObject1.Q_prod_x;

			return (l_Result);
		}

		/// <summary>
		/// Each part is refreshed first, so the combination below uses their updated values.
		/// </summary>
		public override void AddUp()
		{
			this.Q_h.AddUp();
			this.Q_h_ac.AddUp();
			this.Q_c.AddUp();
			this.Q_c_ac.AddUp();
			this.Q_st_ac.AddUp();
			this.Q_rv.AddUp();
			this.Q_rc.AddUp();
			this.Q_w.AddUp();
			this.Q_l.AddUp();
			this.W.AddUp();
			this.Q_h_r.AddUp();
			this.Q_prod_x.AddUp();
			this.Q_el.AddUp();

			P0MonthlyValue E_Result = new P0MonthlyValue();

			// Q_x is not included and Q_prod_x is subtracted. With Q_h 100, Q_l 20, Q_prod_x 30
			// and all else 0 the total is 90.
			E_Result = this.Q_h + this.Q_h_ac + this.Q_c + this.Q_c_ac + this.Q_st_ac + this.Q_rv + this.Q_rc + this.Q_w + this.Q_l + (P0MonthlyValue)this.W + this.Q_h_r - this.Q_prod_x + this.Q_el;

			this.ImportP0MonthlyValue(E_Result);
		}

		/// <summary>
		/// Parts are reset through their own Reset and keep their instances, so outside references
		/// to them stay valid; the inherited total is reset last.
		/// </summary>
		public override void Reset()
		{
			this.Q_h.Reset();
			this.Q_h_ac.Reset();
			this.Q_c.Reset();
			this.Q_c_ac.Reset();
			this.Q_st_ac.Reset();
			this.Q_rv.Reset();
			this.Q_rc.Reset();
			this.Q_w.Reset();
			this.Q_l.Reset();
			this.W.Reset();
			this.Q_h_r.Reset();
			this.Q_prod_x.Reset();
			this.Q_el.Reset();
			base.Reset();
		}

		/// <summary>
		/// Scales the inherited total and the listed parts in place; the operator * returns a
		/// scaled copy instead.
		/// </summary>
		public void MultiplyWithFactor(float pFactor)
		{
			base.MultiplyWithFactor(pFactor);
			this.Q_h.MultiplyWithFactor(pFactor);
			this.Q_h_ac.MultiplyWithFactor(pFactor);
			this.Q_c.MultiplyWithFactor(pFactor);
			this.Q_c_ac.MultiplyWithFactor(pFactor);
			this.Q_st_ac.MultiplyWithFactor(pFactor);
			this.Q_rv.MultiplyWithFactor(pFactor);
			this.Q_rc.MultiplyWithFactor(pFactor);
			this.Q_w.MultiplyWithFactor(pFactor);
			this.Q_l.MultiplyWithFactor(pFactor);
			this.Q_el.MultiplyWithFactor(pFactor);
			this.W.MultiplyWithFactor(pFactor);
			this.Q_h_r.MultiplyWithFactor(pFactor);
			this.Q_prod_x.MultiplyWithFactor(pFactor);
		}

		/// <summary>
		/// Maps the zone's values onto the parts: Q_rc comes from Cooling.c_rc, and Q_h_r comes
		/// from Cooling.h_r. Q_prod_x and Q_x are not touched, and the zone's own monthly values
		/// are added to the inherited total.
		/// </summary>
		public void AddUpFinalEnergyResultsFromZone(P1EnergySummary pFinalZone)
		{
			this.Q_h.ImportAndAddP0MonthlyValue(pFinalZone.Heating.h);
			this.Q_h_ac.ImportAndAddP0MonthlyValue(pFinalZone.Heating.h_ac);
			this.Q_c.ImportAndAddP0MonthlyValue(pFinalZone.Cooling.c);
			this.Q_c_ac.ImportAndAddP0MonthlyValue(pFinalZone.Cooling.c_ac);
			this.Q_st_ac.ImportAndAddP0MonthlyValue(pFinalZone.Cooling.st);
			this.Q_rv.ImportAndAddP0MonthlyValue(pFinalZone.Heating.rv);
			this.Q_rc.ImportAndAddP0MonthlyValue(pFinalZone.Cooling.c_rc);
			this.Q_w.ImportAndAddP0MonthlyValue(pFinalZone.DHW);
			this.Q_l.ImportAndAddP0MonthlyValue(pFinalZone.Lighting);
			this.W.ImportAndAddP0MonthlyValue(pFinalZone.Aux);
			this.Q_h_r.ImportAndAddP0MonthlyValue(pFinalZone.Cooling.h_r);
			this.Q_el.ImportAndAddP0MonthlyValue(pFinalZone.AdditionalPower);

			this.ImportAndAddP0MonthlyValue(pFinalZone);
		}

		/// <summary>
		/// Adds pObject2's parts scaled by pFactor; the inherited total is not changed here, so
		/// AddUp is needed afterwards.
		/// </summary>
		public void ImportAndAddP0MonthlyValueWithFactor(P1EnergyTotalValues pObject2, float pFactor)
		{
			this.Q_h.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h, pFactor);
			this.Q_h_ac.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_ac, pFactor);
			this.Q_c.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_c, pFactor);
			this.Q_c_ac.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_c_ac, pFactor);
			this.Q_st_ac.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_st_ac, pFactor);
			this.Q_rv.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_rv, pFactor);
			this.Q_rc.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_rc, pFactor);
			this.Q_w.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_w, pFactor);
			this.Q_l.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_l, pFactor);
			this.Q_el.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_el, pFactor);
			this.W.ImportAndAddP0MonthlyValueWithFactor(pObject2.W, pFactor);
			this.Q_h_r.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_r, pFactor);
			this.Q_prod_x.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_prod_x, pFactor);
		}
	}
}
