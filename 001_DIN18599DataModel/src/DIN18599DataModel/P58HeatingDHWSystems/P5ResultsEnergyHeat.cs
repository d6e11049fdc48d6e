using System;
using System.Runtime.Serialization;
using System.Security;
using System.Runtime.InteropServices;


namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// This struct holds the heat generation input and output data
	/// </summary>
	/// <remarks>
	/// 	<para>Angabe der Nutzenergie für Heizung, Trinkwarmwasser, Belüftungsheizung</para>
	/// </remarks>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P5ResultsEnergyHeat :
		ICloneable,
		ISerializable

	{
		#region constructors and destructor

		/// <summary>
		/// copy constructor, needed by Clone function to make a deep copy
		/// </summary>
		/// <param name="pExistingObject">object that shall be copied</param>
		public P5ResultsEnergyHeat(P5ResultsEnergyHeat pExistingObject)
		{
			// With a null source the fields keep their initializers. m_Monthly is then an array of
			// 12 nulls, because InitMonthly is not called on this path.
			if(pExistingObject == null)
				return;

			// Each month is wrapped by the P5Results copy constructor, so the copy has its own
			// array and its own month objects.
			m_Annual       = new P5Results(pExistingObject.m_Annual);
			// Keeps the source array's length instead of assuming 12, although AddUpMonth, AddUp
			// and Reset all index months 0 to 11.
			m_Monthly      = new P5Results[pExistingObject.m_Monthly.Length];
			for(short i = 0; i < pExistingObject.m_Monthly.Length; i++)
			{
				m_Monthly[i]	= new P5Results(pExistingObject.m_Monthly[i]);
			}
			m_fStoveSPF    = pExistingObject.m_fStoveSPF;
			m_fVentStoveSFP = pExistingObject.m_fVentStoveSFP;
		}

		public P5ResultsEnergyHeat()
		{   
			InitMonthly();
		}

		~P5ResultsEnergyHeat()
		{}
		#endregion

		#region Interface ICloneable

		/// <summary>
		/// Del: Erstellt eine tiefe Kopie einer Instanz dieser Klasse
		/// </summary>
		/// <returns>Eine Kopie der Instanz</returns>
		public Object Clone() 
		{
			return CloneThis();
		}

		public P5ResultsEnergyHeat CloneThis()
		{
			return new P5ResultsEnergyHeat(this);
		}
		#endregion
  
		#region methods
		/// <summary>
		/// add up of monthly input and output data
		/// </summary>
		public void AddUpMonth()
		{
			// The annual sums are cleared first so repeated calls do not accumulate. This requires
			// exactly 12 non-null months.
			m_Annual.Reset();

			for(short i = 0; i < 12; i++)
			{  
				AddEnergy(m_Annual.fQ_h,m_Monthly[i].fQ_h);
				AddEnergy(m_Annual.fQ_h_ac,m_Monthly[i].fQ_h_ac);
				AddEnergy(m_Annual.fQ_h_r,m_Monthly[i].fQ_h_r);
				AddEnergy(m_Annual.fQ_rv,m_Monthly[i].fQ_rv);
				AddEnergy(m_Annual.fQ_w,m_Monthly[i].fQ_w);
				// The DHW auxiliary values (fQ_w_aux) are summed into the annual total, like
				// the other auxiliary groups.
				AddAux(m_Annual.fQ_w_aux,m_Monthly[i].fQ_w_aux);
				AddAux(m_Annual.fQ_h_aux,m_Monthly[i].fQ_h_aux);
				AddAux(m_Annual.fQ_h_ac_aux,m_Monthly[i].fQ_h_ac_aux);
				AddAux(m_Annual.fQ_h_r_aux,m_Monthly[i].fQ_h_r_aux);
				AddAux(m_Annual.fQ_rv_aux,m_Monthly[i].fQ_rv_aux);
				m_Annual.fQ_I_h += m_Monthly[i].fQ_I_h;
				// The annual fValue becomes the sum of the monthly fValue values. It is not
				// recomputed from the annual outg values, so months clamped to zero stay clamped
				// in the sum.
				m_Annual.fValue += m_Monthly[i].fValue;
			}
		}

		/// <summary>
		/// add up of monthly input and output data
		/// </summary>
		public void AddUp()
		{
			// Each object recomputes its own fValue from its components. This does not sum months
			// into the year; AddUpMonth does that.
			m_Annual.AddUp();

			for(short i = 0; i < 12; i++)
			{
				m_Monthly[i].AddUp();
			}
		}

		/// <summary>
		/// reset of the heat generation output data structure
		/// </summary>
		public void Reset()
		{
			m_Annual.Reset();

			for(short i = 0; i < 12; i++)
			{
				m_Monthly[i].Reset();
			}
		}

		// -----------------------------------------------------------------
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
			// fValue is summed too, so the annual auxiliary total equals the sum of the monthly
			// totals.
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

		/// <summary>
		/// all annual input and output data of the heat generator
		/// </summary>
		public P5Results Annual
		{
			set {m_Annual = value;}
			get {return m_Annual;}
		}

		/// <summary>
		/// all monthly input and output date of the heat generators
		/// </summary>
		public P5Results[] Monthly
		{
			set {m_Monthly = value;}
			get {return m_Monthly;}
		}

		#region Stoveeff
		/// <summary>
		/// annual SPF of solid fuel stoves with hydraulic heat transfer
		/// </summary>
		public float fSPF
		{
			set {m_fStoveSPF = value;}
			get {return m_fStoveSPF;}
		}

		/// <summary>
		/// Specific Fan power of solid fuel stoves 
		/// </summary>
		public float fSFP
		{
			set {m_fVentStoveSFP = value;}
			get {return m_fVentStoveSFP;}
		}
		#endregion
		#endregion
  
		// -----------------------------------------------------------------
		#region Saving of data - Serialize
		/// <summary>
		/// saving after serialization (siehe ISerializable)
		/// </summary>
		/// <param name="pInfo"></param>
		/// <param name="pContext"></param>
		protected P5ResultsEnergyHeat( SerializationInfo pInfo, StreamingContext pContext)
		{
			m_Annual = (P5Results) pInfo.GetValue("m_Annual", typeof(P5Results));
			m_Monthly = (P5Results[]) pInfo.GetValue("m_Monthly", typeof(P5Results[]));
			// The stove values are saved from version 10703 on; older files keep them at 0.
			if (pInfo.GetInt32("m_SerVersionP5ResultsEnergyHeat") >= 10703)
			{
				m_fStoveSPF = pInfo.GetSingle("m_fStoveSPF");
				m_fVentStoveSFP = pInfo.GetSingle("m_fVentStoveSFP");
			}
			// The version is set to the current constant, as the next save writes every field.
			m_SerVersion = 10703;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Serialisierungsversion
			info.AddValue("m_SerVersionP5ResultsEnergyHeat",m_SerVersion);
			// Dateiablage der Tabellen

			info.AddValue("m_Annual",m_Annual);
			info.AddValue("m_Monthly",m_Monthly);
			info.AddValue("m_fStoveSPF",m_fStoveSPF);
			info.AddValue("m_fVentStoveSFP",m_fVentStoveSFP);
		}

		#endregion

		#region vars
		/// <summary>
		/// Serialization saving
		/// </summary>
		private int m_SerVersion = 10703;

		/// <summary>
		/// all annual input and output data of the heat generator
		/// </summary>
		[NonSerialized()] P5Results m_Annual = new P5Results();

		/// <summary>
		/// all monthly input and output date of the heat generators
		/// </summary>
		[NonSerialized()] P5Results[] m_Monthly = new P5Results[12];

		/// <summary>
		/// annual SPF of solid fuel stoves with hydraulic heat transfer
		/// </summary>
		float m_fStoveSPF= 0.0f;

		/// <summary>
		/// Specific Fan power of solid fuel stoves 
		/// </summary>
		float m_fVentStoveSFP = 0.0f;

		#endregion
	}
}
