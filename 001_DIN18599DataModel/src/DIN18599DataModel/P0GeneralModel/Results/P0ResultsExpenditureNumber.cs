/*
 * Stores an expenditure factor as input divided by output, together with the input and output
 * themselves. SetAndCalc and AddAnotherNumber recompute the factor. The property setters store
 * values without recomputing, so after setting fInput or fOutput directly a caller must call
 * GetExpenditureFactor. An output at or below 0.001 gives a factor of 0 instead of a division.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P0ResultsExpenditureNumber : ICloneable
	{
		protected float m_fe = 0F;
		/// <summary>
		/// A new instance holds -1 for input and output, while Reset sets them to 0;
		/// AddAnotherNumber adds onto whichever value is present.
		/// </summary>
		protected float m_fInput = -1F;
		protected float m_fOutput = -1F;

		public Object Clone()
		{
			return this.CloneThis();
		}

		public P0ResultsExpenditureNumber CloneThis()
		{
			P0ResultsExpenditureNumber pDeep = new P0ResultsExpenditureNumber(this);
			return pDeep;
		}

		public P0ResultsExpenditureNumber(P0ResultsExpenditureNumber pSource)
		{
			m_fe = pSource.m_fe;
			m_fInput = pSource.m_fInput;
			m_fOutput = pSource.m_fOutput;
		}

		public void Reset()
		{
			m_fe = 0F;
			m_fInput = 0F;
			m_fOutput = 0F;
		}

		/// <summary>
		/// Sums inputs and outputs, then recomputes the ratio from the sums. For example, 10/8 plus
		/// 5/2 gives input 15, output 10 and factor 1.5, not the average of 1.25 and 2.5.
		/// </summary>
		public void AddAnotherNumber(P0ResultsExpenditureNumber e1)
		{
			m_fInput += e1.fInput;
			m_fOutput += e1.fOutput;
			this.GetExpenditureFactor();
		}

		public float fe
		{
			get
			{
				return m_fe;
			}
			set
			{
				m_fe = value;
			}
		}

		public float fInput
		{
			get
			{
				return m_fInput;
			}
			set
			{
				m_fInput = value;
			}
		}

		public float fOutput
		{
			get
			{
				return m_fOutput;
			}
			set
			{
				m_fOutput = value;
			}
		}

		public void SetAndCalc(float pfInput, float pfOutput)
		{
			m_fInput = pfInput;
			m_fOutput = pfOutput;
			this.GetExpenditureFactor();
		}

		public P0ResultsExpenditureNumber()
		{

		}

		public void GetExpenditureFactor()
		{
			// The threshold avoids dividing by zero or tiny outputs; with output 0.0005 the factor
			// is 0.
			if (this.m_fOutput > 0.001F)
            {
				this.m_fe = this.m_fInput / this.m_fOutput;
            }
			else
            {
				this.m_fe = 0F;
            }
		}

	}
}
