using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Annual and monthly energy results of a DHW circuit or DHW generation unit. The rows are the
	/// same P5Results rows as for heating; DHW uses the fQ_w and fQ_w_aux parts of them.
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P8ResultsEnergyDHW :
		ICloneable,
		ISerializable
	{
		#region constructors and destructor

		/// <summary>
		/// Every row is copied into a new object, so the copy shares nothing with the source.
		/// </summary>
		public P8ResultsEnergyDHW(P8ResultsEnergyDHW pExistingObject)
		{
			if(pExistingObject == null)
				return;
			m_Annual = new P5Results(pExistingObject.m_Annual);
			m_Monthly = new P5Results[pExistingObject.m_Monthly.Length];
			for(short i = 0; i < pExistingObject.m_Monthly.Length; i++)
			{
				m_Monthly[i] = new P5Results(pExistingObject.m_Monthly[i]);
			}
		}

		public P8ResultsEnergyDHW()
		{
			InitMonthly();
		}

		~P8ResultsEnergyDHW()
		{}
		#endregion

		#region Interface ICloneable
		public Object Clone()
		{
			return CloneThis();
		}

		public P8ResultsEnergyDHW CloneThis()
		{
			return new P8ResultsEnergyDHW(this);
		}
		#endregion

		#region methods

		/// <summary>
		/// Forms the annual row as the sum of the twelve monthly rows; the annual row is cleared
		/// first, so calling it twice gives the same result.
		/// </summary>
		public void AddUpMonth()
		{
			m_Annual.Reset();
			for(short i = 0; i < 12; i++)
			{
				AddEnergy(m_Annual.fQ_w, m_Monthly[i].fQ_w);
				AddAux(m_Annual.fQ_w_aux, m_Monthly[i].fQ_w_aux);
				m_Annual.fQ_I_w += m_Monthly[i].fQ_I_w;
				m_Annual.fValue += m_Monthly[i].fValue;
			}
		}

		/// <summary>
		/// Totals each row on its own: outg of every row becomes the sum of its steps.
		/// </summary>
		public void AddUp()
		{
			m_Annual.AddUp();
			for(short i = 0; i < 12; i++)
			{
				m_Monthly[i].AddUp();
			}
		}

		public void Reset()
		{
			m_Annual.Reset();
			for(short i = 0; i < 12; i++)
			{
				m_Monthly[i].Reset();
			}
		}

		#region private methods
		private void AddEnergy(P58ResultsEnergy pTotal, P58ResultsEnergy pMonth)
		{
			pTotal.d += pMonth.d;
			pTotal.ce += pMonth.ce;
			pTotal.b += pMonth.b;
			pTotal.s += pMonth.s;
			pTotal.g += pMonth.g;
			pTotal.outg += pMonth.outg;
			pTotal.f_prod += pMonth.f_prod;
			pTotal.f_in += pMonth.f_in;
			pTotal.f_Bonus_CHP += pMonth.f_Bonus_CHP;
		}

		private void AddAux(P58ResultsAuxiliary pTotal, P58ResultsAuxiliary pMonth)
		{
			pTotal.ce_aux += pMonth.ce_aux;
			pTotal.d_aux += pMonth.d_aux;
			pTotal.s_aux += pMonth.s_aux;
			pTotal.g_aux += pMonth.g_aux;
			pTotal.fValue += pMonth.fValue;
		}

		private void InitMonthly()
		{
			for(short i = 0; i < 12; i++)
			{
				m_Monthly[i] = new P5Results();
			}
		}
		#endregion
		#endregion

		#region properties
		public P5Results Annual
		{
			set {m_Annual = value;}
			get {return m_Annual;}
		}

		public P5Results[] Monthly
		{
			set {m_Monthly = value;}
			get {return m_Monthly;}
		}
		#endregion

		#region Saving of data - Serialize
		protected P8ResultsEnergyDHW( SerializationInfo pInfo, StreamingContext pContext)
		{
			m_Annual = (P5Results) pInfo.GetValue("m_Annual", typeof(P5Results));
			m_Monthly = (P5Results[]) pInfo.GetValue("m_Monthly", typeof(P5Results[]));
			m_SerVersion = 10702;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP8ResultsEnergyDHW",m_SerVersion);
			info.AddValue("m_Annual",m_Annual);
			info.AddValue("m_Monthly",m_Monthly);
		}
		#endregion

		#region vars
		private int m_SerVersion = 10702;
		P5Results m_Annual = new P5Results();
		P5Results[] m_Monthly = new P5Results[12];
		#endregion
	}
}
