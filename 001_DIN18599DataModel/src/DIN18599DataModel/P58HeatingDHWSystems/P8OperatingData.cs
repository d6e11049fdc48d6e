using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Operating data of DIN V 18599-8 for one DHW emission, DHW circuit or DHW generation unit:
	/// the twelve monthly rows, the zones served, the link to a heating unit and the annual and
	/// daily values. The annual energies are the sums of the monthly rows (AddUpMonth).
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P8OperatingData :
		P58OperatingData,
		ICloneable,
		ISerializable
	{
		private int m_SerVersion = 10702;

		#region Fields
		private P8OperatingDataMonth[] m_Monthly = new P8OperatingDataMonth[12];
		private ArrayList m_ZoneRelationDHW = new ArrayList();
		private string m_strLinkingHeatUnitID = "";
		private P58Enums.HdCirculationType m_enCirculation = P58Enums.HdCirculationType.WithCirculation;
		private float m_ft_nutz_d;
		private float m_fQ_w_outg;
		private float m_fQ_w_b;
		private float m_fQ_w_b_d;
		private float m_fz;
		private float m_fn_Sp;
		private float m_fQ_w_outg_d;
		private float m_fQ_h_outg_d;
		private float m_ftheta_w_m;
		private float m_fd_h_rB;
		private float m_fd_op_a;
		private float m_fStove_alpha_w_gen_indirekt;
		private bool m_bCHP;
		private bool m_bHeatPump;
		private bool m_bHeatPumpRV;
		#endregion

		public P8OperatingData()
		{
			InitMonthly();
		}

		/// <summary>
		/// Copies the annual values and every monthly row; the zone relations are collected again
		/// for every calculation and start empty in the copy.
		/// </summary>
		public P8OperatingData(P8OperatingData pSource) : base(pSource)
		{
			if (pSource == null)
			{
				InitMonthly();
				return;
			}
			for (short i = 0; i < 12; i++)
				m_Monthly[i] = new P8OperatingDataMonth(pSource.m_Monthly[i]);
			m_strLinkingHeatUnitID = pSource.m_strLinkingHeatUnitID;
			m_enCirculation = pSource.m_enCirculation;
			m_ft_nutz_d = pSource.m_ft_nutz_d;
			m_fQ_w_outg = pSource.m_fQ_w_outg;
			m_fQ_w_b = pSource.m_fQ_w_b;
			m_fQ_w_b_d = pSource.m_fQ_w_b_d;
			m_fz = pSource.m_fz;
			m_fn_Sp = pSource.m_fn_Sp;
			m_fQ_w_outg_d = pSource.m_fQ_w_outg_d;
			m_fQ_h_outg_d = pSource.m_fQ_h_outg_d;
			m_ftheta_w_m = pSource.m_ftheta_w_m;
			m_fd_h_rB = pSource.m_fd_h_rB;
			m_fd_op_a = pSource.m_fd_op_a;
			m_fStove_alpha_w_gen_indirekt = pSource.m_fStove_alpha_w_gen_indirekt;
			m_bCHP = pSource.m_bCHP;
			m_bHeatPump = pSource.m_bHeatPump;
			m_bHeatPumpRV = pSource.m_bHeatPumpRV;
		}

		#region Interface ICloneable
		public new Object Clone()
		{
			return CloneThis();
		}

		public P8OperatingData CloneThis()
		{
			return new P8OperatingData(this);
		}
		#endregion

		#region Methods
		private void InitMonthly()
		{
			for (short i = 0; i < 12; i++)
				m_Monthly[i] = new P8OperatingDataMonth();
		}

		/// <summary>
		/// Clears the results of a previous calculation; the link to the heating unit and the
		/// kind of circulation are inputs and stay.
		/// </summary>
		public void Reset()
		{
			ResetCommon();
			for (short i = 0; i < 12; i++)
				m_Monthly[i].ResetMonth();
			m_ZoneRelationDHW.Clear();
			m_ft_nutz_d = 0.0f;
			m_fQ_w_outg = 0.0f;
			m_fQ_w_b = 0.0f;
			m_fQ_w_b_d = 0.0f;
			m_fz = 0.0f;
			m_fn_Sp = 0.0f;
			m_fQ_w_outg_d = 0.0f;
			m_fQ_h_outg_d = 0.0f;
			m_ftheta_w_m = 0.0f;
			m_fd_h_rB = 0.0f;
			m_fd_op_a = 0.0f;
			m_fStove_alpha_w_gen_indirekt = 0.0f;
			m_bCHP = false;
			m_bHeatPump = false;
			m_bHeatPumpRV = false;
		}

		/// <summary>
		/// Forms the annual demand and the annual heat to be delivered as the sums of the monthly
		/// rows.
		/// </summary>
		public void AddUpMonth()
		{
			m_fQ_w_outg = 0.0f;
			m_fQ_w_b = 0.0f;
			for (short i = 0; i < 12; i++)
			{
				m_fQ_w_outg += m_Monthly[i].fQ_w_outg;
				m_fQ_w_b += m_Monthly[i].fQ_w_b;
			}
		}
		#endregion

		#region Properties
		public P8OperatingDataMonth[] Monthly
		{
			get {return m_Monthly;}
			set {m_Monthly = value;}
		}

		/// <summary>Zones (P0ZoneRelation) whose DHW demand this object supplies.</summary>
		public ArrayList ZoneRelationDHW
		{
			get {return m_ZoneRelationDHW;}
			set {m_ZoneRelationDHW = value;}
		}

		/// <summary>ID of the heating unit that heats this DHW unit, empty if none.</summary>
		public string strLinkingHeatUnitID
		{
			get {return m_strLinkingHeatUnitID;}
			set {m_strLinkingHeatUnitID = value;}
		}

		public P58Enums.HdCirculationType enCirculation
		{
			get {return m_enCirculation;}
			set {m_enCirculation = value;}
		}

		/// <summary>Daily operating hours of the DHW system in h/d.</summary>
		public float ft_nutz_d
		{
			get {return m_ft_nutz_d;}
			set {m_ft_nutz_d = value;}
		}

		/// <summary>Annual heat to be delivered by the DHW generation (sum of the months).</summary>
		public float fQ_w_outg
		{
			get {return m_fQ_w_outg;}
			set {m_fQ_w_outg = value;}
		}

		/// <summary>Annual DHW demand (sum of the months).</summary>
		public float fQ_w_b
		{
			get {return m_fQ_w_b;}
			set {m_fQ_w_b = value;}
		}

		/// <summary>Daily DHW demand.</summary>
		public float fQ_w_b_d
		{
			get {return m_fQ_w_b_d;}
			set {m_fQ_w_b_d = value;}
		}

		/// <summary>Daily operating hours of the circulation in h/d.</summary>
		public float fz
		{
			get {return m_fz;}
			set {m_fz = value;}
		}

		/// <summary>Number of storage charges per day.</summary>
		public float fn_Sp
		{
			get {return m_fn_Sp;}
			set {m_fn_Sp = value;}
		}

		/// <summary>Daily heat to be delivered for DHW.</summary>
		public float Q_w_outg_d
		{
			get {return m_fQ_w_outg_d;}
			set {m_fQ_w_outg_d = value;}
		}

		/// <summary>Daily heat to be delivered for heating by the same generator.</summary>
		public float Q_h_outg_d
		{
			get {return m_fQ_h_outg_d;}
			set {m_fQ_h_outg_d = value;}
		}

		/// <summary>Mean storage water temperature in °C.</summary>
		public float ftheta_w_m
		{
			get {return m_ftheta_w_m;}
			set {m_ftheta_w_m = value;}
		}

		/// <summary>Annual heating days of the linked heating.</summary>
		public float fd_h_rB
		{
			get {return m_fd_h_rB;}
			set {m_fd_h_rB = value;}
		}

		/// <summary>Annual operating days.</summary>
		public float fd_op_a
		{
			get {return m_fd_op_a;}
			set {m_fd_op_a = value;}
		}

		/// <summary>Share of DHW of a stove that heats indirectly.</summary>
		public float fStove_alpha_w_gen_indirekt
		{
			get {return m_fStove_alpha_w_gen_indirekt;}
			set {m_fStove_alpha_w_gen_indirekt = value;}
		}

		public bool bCHP
		{
			get {return m_bCHP;}
			set {m_bCHP = value;}
		}

		public bool bHeatPump
		{
			get {return m_bHeatPump;}
			set {m_bHeatPump = value;}
		}

		public bool bHeatPumpRV
		{
			get {return m_bHeatPumpRV;}
			set {m_bHeatPumpRV = value;}
		}
		#endregion

		#region Serialization
		/// <summary>
		/// Only the inputs are saved (link to the heating unit, circulation); the monthly rows and
		/// annual values are results.
		/// </summary>
		protected P8OperatingData(SerializationInfo info, StreamingContext context) : base(info, context)
		{
			InitMonthly();
			m_strLinkingHeatUnitID = info.GetString("m_strLinkingHeatUnitID");
			m_enCirculation = (P58Enums.HdCirculationType)info.GetValue("m_enCirculation", typeof(P58Enums.HdCirculationType));
			m_SerVersion = 10702;
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP8OperatingData", m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_strLinkingHeatUnitID", m_strLinkingHeatUnitID);
			info.AddValue("m_enCirculation", m_enCirculation);
		}
		#endregion
	}
}
