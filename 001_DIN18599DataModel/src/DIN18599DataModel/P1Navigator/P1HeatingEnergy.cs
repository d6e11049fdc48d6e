/*
 * Represents a heat quantity that is itself a twelve-month series with an annual value and also
 * holds four component series: h, h_ac, rv and vh_b. Its own values are either derived from the
 * components, by AddUp (all four) or AddUpNetEnergy (h and vh_b only), or kept in step by methods
 * that add or scale both levels at once. Some methods change only the components. After those, the
 * own values stay as they were until the next AddUp or AddUpNetEnergy.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
	/// <summary>
	/// Summary description for P1HeatingEnergy.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1HeatingEnergy : P0MonthlyValue, ICloneable
	{
		/// <summary>
		/// Backing fields for the four component series. Each starts as a new P0MonthlyValue, so
		/// the properties return null only if a caller assigns null.
		/// </summary>
		P0MonthlyValue hb = new P0MonthlyValue();
		P0MonthlyValue hac = new P0MonthlyValue();
		P0MonthlyValue rv1 = new P0MonthlyValue();
		P0MonthlyValue vhb = new P0MonthlyValue();

		#region Konstruktoren
		public P1HeatingEnergy()
		{
		}

		/// <summary>
		/// base(pExist) handles the inherited values. Each component gets its own copy, so changes
		/// to the clone's components do not reach pExist.
		/// </summary>
		public P1HeatingEnergy(P1HeatingEnergy pExist) : base(pExist)
		{
			this.h	 = new P0MonthlyValue(pExist.h);
			this.h_ac = new P0MonthlyValue(pExist.h_ac);
			this.rv = new P0MonthlyValue(pExist.rv);
			this.vh_b = new P0MonthlyValue(pExist.vh_b);
		}
		#endregion Konstruktoren

		#region clone
		/// <summary>
		/// The new modifier hides the base Clone. Because the class lists ICloneable again, calls
		/// through ICloneable reach this version, while calls through a P0MonthlyValue reference
		/// reach the base one.
		/// </summary>
		public new object Clone()
		{
			return new P1HeatingEnergy(this);
		}

		public new P1HeatingEnergy CloneThis()
		{
			return new P1HeatingEnergy(this);
		}
		#endregion clone
		#region Properties
		public P0MonthlyValue h					// Transmissionswärmeverluste
		{
			get
			{
				return hb;
			}
			set
			{
				hb = value;
			}
		}
		public P0MonthlyValue h_ac				// Wärmeverluste Belüftungssystem
		{
			get
			{
				return hac;
			}
			set
			{
				hac = value;
			}
		}
		public P0MonthlyValue rv					// Verlustbeiwert
		{
			get
			{
				return rv1;
			}
			set
			{
				rv1 = value;
			}
		}
		public P0MonthlyValue vh_b				// Lüftungswärmeverluste
		{
			get
			{
				return vhb;
			}
			set
			{
				vhb = value;
			}
		}

		#endregion Properties
		
		#region Methoden
		public override void AddUp()
		{
			this.h.AddUp();
			this.h_ac.AddUp();
			this.rv.AddUp();
			this.vh_b.AddUp();

			// Own month i becomes the sum of the four components' month i, and the annual value
			// becomes the sum of their annual values. For January with h=10, h_ac=2, rv=1 and
			// vh_b=5, the result is 18.
			for (short i = 0; i < 12 ; i++)
			{
				this.fValues[i] = h[i] + h_ac[i] + rv[i] + vh_b[i];
			}
			this.fValue			= h.fValue + h_ac.fValue + rv.fValue + vh_b.fValue;
		}
		public void AddUpNetEnergy()
		{
			this.h.AddUp();
			this.h_ac.AddUp();
			this.rv.AddUp();
			this.vh_b.AddUp();

			// Net variant: only h and vh_b are summed, so the same January gives 15. h_ac and rv
			// are still totalled but left out of the sum.
			for (short i = 0; i < 12 ; i++)
			{
				this.fValues[i] = h[i] + vh_b[i];
			}
			
			this.fValue			= h.fValue + vh_b.fValue;
		}
		
		public void MultiplyWithFactor(P1HeatingEnergy pInput, float pFactor)
		{
			// Applies the base operation to the own series with pInput, then applies the same
			// operation to each component with pInput's matching component.
			base.MultiplyWithFactor(pInput, pFactor);

			this.h.MultiplyWithFactor(pInput.h, pFactor);
			this.h_ac.MultiplyWithFactor(pInput.h_ac, pFactor);
			this.rv.MultiplyWithFactor(pInput.rv, pFactor);
			this.vh_b.MultiplyWithFactor(pInput.vh_b, pFactor);
		}

		public void MultiplyWithFactorAndAddUp(P1HeatingEnergy pInput, float pFactor)
		{
			base.MultiplyWithFactorAndAddUp(pInput, pFactor);
			this.h.MultiplyWithFactorAndAddUp(pInput.h, pFactor);
			this.h_ac.MultiplyWithFactorAndAddUp(pInput.h_ac, pFactor);
			this.rv.MultiplyWithFactorAndAddUp(pInput.rv, pFactor);
			this.vh_b.MultiplyWithFactorAndAddUp(pInput.vh_b, pFactor);
		}

		/// <summary>
		/// Only the components are scaled. AddUp then overwrites the own values with the sum of all
		/// four, which replaces any net-only values left by AddUpNetEnergy.
		/// </summary>
		public void MultiplyWithMonthlyFactor(float[] pFactor)
		{
			this.h.MultiplyWithMonthlyFactor(pFactor);
			this.h_ac.MultiplyWithMonthlyFactor(pFactor);
			this.rv.MultiplyWithMonthlyFactor(pFactor);
			this.vh_b.MultiplyWithMonthlyFactor(pFactor);
			this.AddUp();
		}


		public override void Reset()
		{
			this.h.Reset();
			this.h_ac.Reset();
			this.rv.Reset();
			this.vh_b.Reset();
			// Once the components are reset, the own twelve months and annual value are set to 0.
			SetConstantValues(0);
		}
		#endregion Methoden
		
		#region Operatoren
		/// <summary>
		/// Über den überladenen + Operator können zwei P1HeatingEnergy-Objekte addiert werden. 
		/// </summary>
		/// <param name="pObject1">Summand 1 vom Typ P1HeatingEnergy </param>
		/// <param name="pObject2">Summand 2 vom Typ P1HeatingEnergy </param>
		/// <returns>Das neue P1HeatingEnergy-Objekt mit der Summe beider Summanden.</returns>
		public static P1HeatingEnergy operator + (P1HeatingEnergy pObject1, P1HeatingEnergy pObject2)
		{
			// Both levels are summed month by month, and the stored annual values are added. No
			// AddUp runs, so the result keeps whatever relation the operands had between their own
			// and component values.
			P1HeatingEnergy result			   = new P1HeatingEnergy(); 

			for (short i = 0; i < 12 ; i++)
			{
				result.fValues[i] = pObject1.fValues[i] + pObject2.fValues[i];

				result.h.fValues[i] = pObject1.h.fValues[i] + pObject2.h.fValues[i];
				result.h_ac.fValues[i] = pObject1.h_ac.fValues[i] + pObject2.h_ac.fValues[i];
				result.rv.fValues[i] = pObject1.rv.fValues[i] + pObject2.rv.fValues[i];
				result.vh_b.fValues[i] = pObject1.vh_b.fValues[i] + pObject2.vh_b.fValues[i];
			}
			result.fValue = pObject1.fValue + pObject2.fValue;

			result.h.fValue= pObject1.h.fValue + pObject2.h.fValue;
			result.h_ac.fValue = pObject1.h_ac.fValue + pObject2.h_ac.fValue;
			result.rv.fValue = pObject1.rv.fValue + pObject2.rv.fValue;
			result.vh_b.fValue = pObject1.vh_b.fValue + pObject2.vh_b.fValue;

			return result;
		}
		#endregion Operatoren

		public void ImportAndAddP0MonthlyValue(P1HeatingEnergy pAuxValues)
		{
			h.ImportAndAddP0MonthlyValue(pAuxValues.h);
			h_ac.ImportAndAddP0MonthlyValue(pAuxValues.h_ac);
			rv.ImportAndAddP0MonthlyValue(pAuxValues.rv);
			vh_b.ImportAndAddP0MonthlyValue(pAuxValues.vh_b);
			// Components are added through their own method, and the own months and annual value
			// are added directly. This keeps both levels in step without a recompute.
			this.fValues[0] += pAuxValues[0];
			this.fValues[1] += pAuxValues[1];
			this.fValues[2] += pAuxValues[2];
			this.fValues[3] += pAuxValues[3];
			this.fValues[4] += pAuxValues[4];
			this.fValues[5] += pAuxValues[5];
			this.fValues[6] += pAuxValues[6];
			this.fValues[7] += pAuxValues[7];
			this.fValues[8] += pAuxValues[8];
			this.fValues[9] += pAuxValues[9];
			this.fValues[10] += pAuxValues[10];
			this.fValues[11] += pAuxValues[11];
			this.fValue += pAuxValues.fValue;
		}

		/// <summary>
		/// Scales the components and the own values directly instead of recomputing them, so own
		/// values built by AddUpNetEnergy stay net-only. A factor of 0.5 turns an own January of 18
		/// into 9.
		/// </summary>
		public void MultiplyWithFactor(float pFactor)
		{
			this.h.MultiplyWithFactor(pFactor);
			this.h_ac.MultiplyWithFactor(pFactor);
			this.rv.MultiplyWithFactor(pFactor);
			this.vh_b.MultiplyWithFactor(pFactor);

			this.fValue = this.fValue * pFactor;
			this.fValues[0]		= this.fValues[0] * pFactor;
			this.fValues[1]		= this.fValues[1] * pFactor;
			this.fValues[2]		= this.fValues[2] * pFactor;
			this.fValues[3]		= this.fValues[3] * pFactor;
			this.fValues[4]		= this.fValues[4] * pFactor;
			this.fValues[5]		= this.fValues[5] * pFactor;
			this.fValues[6]		= this.fValues[6] * pFactor;
			this.fValues[7]		= this.fValues[7] * pFactor;
			this.fValues[8]		= this.fValues[8] * pFactor;
			this.fValues[9]		= this.fValues[9] * pFactor;
			this.fValues[10]	= this.fValues[10] * pFactor;
			this.fValues[11]	= this.fValues[11] * pFactor;
		}

		public void ImportAndAddP0MonthlyValueWithFactor(P1HeatingEnergy pObject2, float pFactor)
		{

			// Only the components receive the weighted values. The own months and annual value are
			// left as they were until AddUp or AddUpNetEnergy recomputes them.
			this.h.ImportAndAddP0MonthlyValueWithFactor(pObject2.h, pFactor);
			this.h_ac.ImportAndAddP0MonthlyValueWithFactor(pObject2.h_ac, pFactor);
			this.rv.ImportAndAddP0MonthlyValueWithFactor(pObject2.rv, pFactor);
			this.vh_b.ImportAndAddP0MonthlyValueWithFactor(pObject2.vh_b, pFactor);
		}

	}
}
