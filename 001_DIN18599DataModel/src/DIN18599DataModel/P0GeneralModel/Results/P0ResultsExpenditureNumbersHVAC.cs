/*
 * Groups six expenditure numbers, e_ce, e_d, e_s, e_g, e_g_in and e_g_prod, each its own
 * P0ResultsExpenditureNumber. Clone and the copy constructor build new child objects, so a copy
 * shares no stage state with its source. Reset and AddAnotherNumber forward to every stage, so
 * combining two bundles sums input and output stage by stage and recomputes each factor. The
 * property setters store references as given, so a stage assigned through them stays shared with
 * the caller's object.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P0ResultsExpenditureNumbersHVAC : ICloneable
	{
		private P0ResultsExpenditureNumber m_e_ce = new P0ResultsExpenditureNumber();
		private P0ResultsExpenditureNumber m_e_d = new P0ResultsExpenditureNumber();
		private P0ResultsExpenditureNumber m_e_s = new P0ResultsExpenditureNumber();
		private P0ResultsExpenditureNumber m_e_g = new P0ResultsExpenditureNumber();
		private P0ResultsExpenditureNumber m_e_g_in = new P0ResultsExpenditureNumber();
		private P0ResultsExpenditureNumber m_e_g_prod = new P0ResultsExpenditureNumber();

		public P0ResultsExpenditureNumbersHVAC()
        {

        }

		public Object Clone()
		{
			return this.CloneThis();
		}

		public P0ResultsExpenditureNumbersHVAC CloneThis()
		{
			P0ResultsExpenditureNumbersHVAC pDeep = new P0ResultsExpenditureNumbersHVAC(this);
			return pDeep;
		}

		/// <summary>
		/// Each stage is copied through the single-number copy constructor, which copies the three
		/// floats; a null pSource throws.
		/// </summary>
		public P0ResultsExpenditureNumbersHVAC(P0ResultsExpenditureNumbersHVAC pSource)
		{
			m_e_ce = new P0ResultsExpenditureNumber(pSource.m_e_ce);
			m_e_d = new P0ResultsExpenditureNumber(pSource.m_e_d);
			m_e_s = new P0ResultsExpenditureNumber(pSource.m_e_s);
			m_e_g = new P0ResultsExpenditureNumber(pSource.m_e_g);
			m_e_g_in = new P0ResultsExpenditureNumber(pSource.m_e_g_in);
			m_e_g_prod = new P0ResultsExpenditureNumber(pSource.m_e_g_prod);
		}

		public void Reset()
		{
			this.m_e_ce.Reset();
			this.m_e_d.Reset();
			this.m_e_s.Reset();
			this.m_e_g.Reset();
			this.m_e_g_in.Reset();
			this.m_e_g_prod.Reset();
		}

		/// <summary>
		/// Reads e1 through its public properties, so a stage of e1 set to null makes the forwarded
		/// call throw.
		/// </summary>
		public void AddAnotherNumber(P0ResultsExpenditureNumbersHVAC e1)
		{
			this.m_e_ce.AddAnotherNumber(e1.e_ce);
			this.m_e_d.AddAnotherNumber(e1.e_d);
			this.m_e_s.AddAnotherNumber(e1.e_s);
			this.m_e_g.AddAnotherNumber(e1.e_g);
			this.m_e_g_in.AddAnotherNumber(e1.e_g_in);
			this.m_e_g_prod.AddAnotherNumber(e1.e_g_prod);
		}

		/// <summary>
		/// The setter replaces the stage object and accepts null; later Reset or AddAnotherNumber
		/// calls would then throw.
		/// </summary>
		public P0ResultsExpenditureNumber e_ce
		{
			get
			{
				return m_e_ce;
			}
			set
			{
				m_e_ce = value;
			}
		}

		public P0ResultsExpenditureNumber e_d
		{
			get
			{
				return m_e_d;
			}
			set
			{
				m_e_d = value;
			}
		}

		public P0ResultsExpenditureNumber e_s
		{
			get
			{
				return m_e_s;
			}
			set
			{
				m_e_s = value;
			}
		}

		public P0ResultsExpenditureNumber e_g
		{
			get
			{
				return m_e_g;
			}
			set
			{
				m_e_g = value;
			}
		}

		public P0ResultsExpenditureNumber e_g_in
		{
			get
			{
				return m_e_g_in;
			}
			set
			{
				m_e_g_in = value;
			}
		}

		public P0ResultsExpenditureNumber e_g_prod
		{
			get
			{
				return m_e_g_prod;
			}
			set
			{
				m_e_g_prod = value;
			}
		}

	}
}
