using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Monthly operating data of DIN V 18599-8 (DHW): demand, heat to be delivered by the
	/// generation, the part of it covered by a backup or by solar regeneration, the heat
	/// recovered from drain water, the days of use and operating hours of the month, and the
	/// outside and ventilation values a DHW heat pump needs.
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P8OperatingDataMonth :
		P58OperatingData,
		ICloneable,
		ISerializable
	{
		private int m_SerVersion = 10702;

		#region Fields
		private float m_fQ_w_b;
		private float m_fQ_w_outg;
		private float m_fQ_w_outg_bu;
		private float m_fQ_w_reg;
		private float m_fQ_w_DWHR;
		private float m_fd_nutz;
		private float m_ft_x;
		private float m_ftheta_e;
		private float m_fd_h_rB;
		private float m_ft_rv_mech_mth;
		private float m_fVdot_mech_ABL_mth;
		#endregion

		public P8OperatingDataMonth()
		{
		}

		public P8OperatingDataMonth(P8OperatingDataMonth pSource) : base(pSource)
		{
			if (pSource == null)
				return;
			m_fQ_w_b = pSource.m_fQ_w_b;
			m_fQ_w_outg = pSource.m_fQ_w_outg;
			m_fQ_w_outg_bu = pSource.m_fQ_w_outg_bu;
			m_fQ_w_reg = pSource.m_fQ_w_reg;
			m_fQ_w_DWHR = pSource.m_fQ_w_DWHR;
			m_fd_nutz = pSource.m_fd_nutz;
			m_ft_x = pSource.m_ft_x;
			m_ftheta_e = pSource.m_ftheta_e;
			m_fd_h_rB = pSource.m_fd_h_rB;
			m_ft_rv_mech_mth = pSource.m_ft_rv_mech_mth;
			m_fVdot_mech_ABL_mth = pSource.m_fVdot_mech_ABL_mth;
		}

		#region Interface ICloneable
		public new Object Clone()
		{
			return CloneThis();
		}

		public P8OperatingDataMonth CloneThis()
		{
			return new P8OperatingDataMonth(this);
		}
		#endregion

		/// <summary>
		/// Sets all monthly values to 0.
		/// </summary>
		public void ResetMonth()
		{
			m_fQ_w_b = 0.0f;
			m_fQ_w_outg = 0.0f;
			m_fQ_w_outg_bu = 0.0f;
			m_fQ_w_reg = 0.0f;
			m_fQ_w_DWHR = 0.0f;
			m_fd_nutz = 0.0f;
			m_ft_x = 0.0f;
			m_ftheta_e = 0.0f;
			m_fd_h_rB = 0.0f;
			m_ft_rv_mech_mth = 0.0f;
			m_fVdot_mech_ABL_mth = 0.0f;
		}

		#region Properties
		/// <summary>DHW demand of the month.</summary>
		public float fQ_w_b
		{
			get {return m_fQ_w_b;}
			set {m_fQ_w_b = value;}
		}

		/// <summary>Heat the DHW generation has to deliver in the month.</summary>
		public float fQ_w_outg
		{
			get {return m_fQ_w_outg;}
			set {m_fQ_w_outg = value;}
		}

		/// <summary>Part of fQ_w_outg left to a backup generator.</summary>
		public float fQ_w_outg_bu
		{
			get {return m_fQ_w_outg_bu;}
			set {m_fQ_w_outg_bu = value;}
		}

		/// <summary>Heat fed in by solar regeneration.</summary>
		public float fQ_w_reg
		{
			get {return m_fQ_w_reg;}
			set {m_fQ_w_reg = value;}
		}

		/// <summary>Heat recovered from drain water (DWHR), subtracted from the demand.</summary>
		public float Q_w_DWHR
		{
			get {return m_fQ_w_DWHR;}
			set {m_fQ_w_DWHR = value;}
		}

		/// <summary>Days of use in the month.</summary>
		public float fd_nutz
		{
			get {return m_fd_nutz;}
			set {m_fd_nutz = value;}
		}

		/// <summary>Operating hours of the DHW system in the month.</summary>
		public float ft_x
		{
			get {return m_ft_x;}
			set {m_ft_x = value;}
		}
		/// <summary>Mean outside temperature of the month in °C.</summary>
		public float ftheta_e
		{
			get {return m_ftheta_e;}
			set {m_ftheta_e = value;}
		}

		/// <summary>Heating days of the linked heating in the month.</summary>
		public float fd_h_rB
		{
			get {return m_fd_h_rB;}
			set {m_fd_h_rB = value;}
		}

		/// <summary>Operating hours of the mechanical ventilation in the month.</summary>
		public float ft_rv_mech_mth
		{
			get {return m_ft_rv_mech_mth;}
			set {m_ft_rv_mech_mth = value;}
		}

		/// <summary>Mean exhaust air flow of the mechanical ventilation in the month in m³/h.</summary>
		public float fVdot_mech_ABL_mth
		{
			get {return m_fVdot_mech_ABL_mth;}
			set {m_fVdot_mech_ABL_mth = value;}
		}
		#endregion

		#region Serialization
		protected P8OperatingDataMonth(SerializationInfo pSource, StreamingContext pContext) : base(pSource, pContext)
		{
			m_fQ_w_b = pSource.GetSingle("m_fQ_w_b");
			m_fQ_w_outg = pSource.GetSingle("m_fQ_w_outg");
			m_fQ_w_outg_bu = pSource.GetSingle("m_fQ_w_outg_bu");
			m_fQ_w_reg = pSource.GetSingle("m_fQ_w_reg");
			m_fQ_w_DWHR = pSource.GetSingle("m_fQ_w_DWHR");
			m_fd_nutz = pSource.GetSingle("m_fd_nutz");
			m_ft_x = pSource.GetSingle("m_ft_x");
			m_ftheta_e = pSource.GetSingle("m_ftheta_e");
			m_fd_h_rB = pSource.GetSingle("m_fd_h_rB");
			m_ft_rv_mech_mth = pSource.GetSingle("m_ft_rv_mech_mth");
			m_fVdot_mech_ABL_mth = pSource.GetSingle("m_fVdot_mech_ABL_mth");
			m_SerVersion = 10702;
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP8OperatingDataMonth", m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_fQ_w_b", m_fQ_w_b);
			info.AddValue("m_fQ_w_outg", m_fQ_w_outg);
			info.AddValue("m_fQ_w_outg_bu", m_fQ_w_outg_bu);
			info.AddValue("m_fQ_w_reg", m_fQ_w_reg);
			info.AddValue("m_fQ_w_DWHR", m_fQ_w_DWHR);
			info.AddValue("m_fd_nutz", m_fd_nutz);
			info.AddValue("m_ft_x", m_ft_x);
			info.AddValue("m_ftheta_e", m_ftheta_e);
			info.AddValue("m_fd_h_rB", m_fd_h_rB);
			info.AddValue("m_ft_rv_mech_mth", m_ft_rv_mech_mth);
			info.AddValue("m_fVdot_mech_ABL_mth", m_fVdot_mech_ABL_mth);
		}
		#endregion
	}
}
