using System;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
	/// <summary>
	/// Final energy of cooling of a zone or building by energy source: cold water (c), cold water
	/// for AC (c_ac), cooling of residential ventilation (c_rc), heat of the heat rejection (h_r)
	/// and steam humidification (st). The own monthly and annual values are the sum of the five.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1CoolingEnergy : P0MonthlyValue, ICloneable
	{
		P0MonthlyValue cw = new P0MonthlyValue();
		P0MonthlyValue cac = new P0MonthlyValue();
		P0MonthlyValue crc = new P0MonthlyValue();
		P0MonthlyValue hr = new P0MonthlyValue();
		P0MonthlyValue stm = new P0MonthlyValue();

		#region Konstruktoren
		public P1CoolingEnergy()
		{
		}

		/// <summary>
		/// Copies the base monthly values, then deep-copies each component.
		/// </summary>
		public P1CoolingEnergy(P1CoolingEnergy pExist) : base(pExist)
		{
			this.c = new P0MonthlyValue(pExist.c);
			this.c_ac = new P0MonthlyValue(pExist.c_ac);
			this.c_rc = new P0MonthlyValue(pExist.c_rc);
			this.h_r = new P0MonthlyValue(pExist.h_r);
			this.st = new P0MonthlyValue(pExist.st);
		}
		#endregion Konstruktoren

		#region clone
		public new object Clone()
		{
			return new P1CoolingEnergy(this);
		}

		public new P1CoolingEnergy CloneThis()
		{
			return new P1CoolingEnergy(this);
		}
		#endregion clone

		#region Properties
		public P0MonthlyValue c					// Kaltwasser
		{
			get { return cw; }
			set { cw = value; }
		}
		public P0MonthlyValue c_ac				// Kaltwasser für RLT
		{
			get { return cac; }
			set { cac = value; }
		}
		public P0MonthlyValue c_rc				// Kühlung Wohnungslüftung
		{
			get { return crc; }
			set { crc = value; }
		}
		public P0MonthlyValue h_r				// Rückkühlung
		{
			get { return hr; }
			set { hr = value; }
		}
		public P0MonthlyValue st				// Dampfbefeuchtung
		{
			get { return stm; }
			set { stm = value; }
		}
		#endregion Properties

		private P0MonthlyValue[] Components()
		{
			return new P0MonthlyValue[] { c, c_ac, c_rc, h_r, st };
		}

		#region Methoden
		/// <summary>
		/// Sums all five components per month and for the year; the components are totaled first
		/// so their annual values are current.
		/// </summary>
		public override void AddUp()
		{
			foreach (P0MonthlyValue lPart in Components())
				lPart.AddUp();

			for (short i = 0; i < 12 ; i++)
			{
				this.fValues[i] = c[i] + c_ac[i] + c_rc[i] + h_r[i] + st[i];
			}
			this.fValue = c.fValue + c_ac.fValue + c_rc.fValue + h_r.fValue + st.fValue;
		}

		/// <summary>
		/// Sets this object to the input scaled by the factor, for the base values and for each
		/// component.
		/// </summary>
		public void MultiplyWithFactor(P1CoolingEnergy pInput, float pFactor)
		{
			base.MultiplyWithFactor(pInput, pFactor);
			this.c.MultiplyWithFactor(pInput.c, pFactor);
			this.c_ac.MultiplyWithFactor(pInput.c_ac, pFactor);
			this.c_rc.MultiplyWithFactor(pInput.c_rc, pFactor);
			this.h_r.MultiplyWithFactor(pInput.h_r, pFactor);
			this.st.MultiplyWithFactor(pInput.st, pFactor);
		}

		public void MultiplyWithFactorAndAddUp(P1CoolingEnergy pInput, float pFactor)
		{
			base.MultiplyWithFactorAndAddUp(pInput, pFactor);
			this.c.MultiplyWithFactorAndAddUp(pInput.c, pFactor);
			this.c_ac.MultiplyWithFactorAndAddUp(pInput.c_ac, pFactor);
			this.c_rc.MultiplyWithFactorAndAddUp(pInput.c_rc, pFactor);
			this.h_r.MultiplyWithFactorAndAddUp(pInput.h_r, pFactor);
			this.st.MultiplyWithFactorAndAddUp(pInput.st, pFactor);
		}

		/// <summary>
		/// Scales only the components, then rebuilds the own values from them with AddUp.
		/// </summary>
		public void MultiplyWithMonthlyFactor(float[] pFactor)
		{
			foreach (P0MonthlyValue lPart in Components())
				lPart.MultiplyWithMonthlyFactor(pFactor);
			this.AddUp();
		}

		/// <summary>
		/// Scales the components and the own values directly; no AddUp is run.
		/// </summary>
		public new void MultiplyWithFactor(float pFactor)
		{
			foreach (P0MonthlyValue lPart in Components())
				lPart.MultiplyWithFactor(pFactor);
			base.MultiplyWithFactor(pFactor);
		}

		/// <summary>
		/// Zeros the components and sets all own monthly and annual values to 0.
		/// </summary>
		public override void Reset()
		{
			foreach (P0MonthlyValue lPart in Components())
				lPart.Reset();
			SetConstantValues(0);
		}

		/// <summary>
		/// Adds the components and also the own monthly and annual values, keeping both in step
		/// without calling AddUp.
		/// </summary>
		public void ImportAndAddP0MonthlyValue(P1CoolingEnergy pAuxValues)
		{
			c.ImportAndAddP0MonthlyValue(pAuxValues.c);
			c_ac.ImportAndAddP0MonthlyValue(pAuxValues.c_ac);
			c_rc.ImportAndAddP0MonthlyValue(pAuxValues.c_rc);
			h_r.ImportAndAddP0MonthlyValue(pAuxValues.h_r);
			st.ImportAndAddP0MonthlyValue(pAuxValues.st);
			base.ImportAndAddP0MonthlyValue(pAuxValues);
		}

		/// <summary>
		/// Adds scaled components only; the own values are left unchanged until AddUp is run.
		/// </summary>
		public void ImportAndAddP0MonthlyValueWithFactor(P1CoolingEnergy pObject2, float pFactor)
		{
			this.c.ImportAndAddP0MonthlyValueWithFactor(pObject2.c, pFactor);
			this.c_ac.ImportAndAddP0MonthlyValueWithFactor(pObject2.c_ac, pFactor);
			this.c_rc.ImportAndAddP0MonthlyValueWithFactor(pObject2.c_rc, pFactor);
			this.h_r.ImportAndAddP0MonthlyValueWithFactor(pObject2.h_r, pFactor);
			this.st.ImportAndAddP0MonthlyValueWithFactor(pObject2.st, pFactor);
		}
		#endregion Methoden

		#region Operatoren
		/// <summary>
		/// Über den überladenen + Operator können zwei P1CoolingEnergy-Objekte addiert werden.
		/// </summary>
		public static P1CoolingEnergy operator + (P1CoolingEnergy pObject1, P1CoolingEnergy pObject2)
		{
			P1CoolingEnergy result = new P1CoolingEnergy();
			result.ImportAndAddP0MonthlyValue(pObject1);
			result.ImportAndAddP0MonthlyValue(pObject2);
			return result;
		}
		#endregion Operatoren
	}
}
