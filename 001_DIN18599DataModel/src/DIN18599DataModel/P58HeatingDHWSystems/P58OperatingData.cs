using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Common part of the operating data of DIN V 18599-5 (heating) and -8 (DHW): the values
	/// that the calculators read the same way from a heating and a DHW object (set-point
	/// temperature, reference area, use, ventilation system, design output). P5OperatingData, P8OperatingData and their monthly rows derive from it; the
	/// calculators take a P58OperatingData and cast it to the part they need.
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58OperatingData :
		ICloneable,
		ISerializable
	{
		private int m_SerVersion = 10702;

		#region Fields
		protected float m_ftheta_i_h_soll;
		protected float m_fA_NGF;
		protected bool m_bIsNonResidential;
		protected float m_ft_rv_mech_day;
		protected P6Enums.RVSystem m_enRVSystem;
		protected bool m_bHeatRecovery;
		protected float m_fQdot_N;
		#endregion

		public P58OperatingData()
		{
		}

		public P58OperatingData(P58OperatingData pSource)
		{
			if (pSource == null)
				return;
			m_ftheta_i_h_soll = pSource.m_ftheta_i_h_soll;
			m_fA_NGF = pSource.m_fA_NGF;
			m_bIsNonResidential = pSource.m_bIsNonResidential;
			m_ft_rv_mech_day = pSource.m_ft_rv_mech_day;
			m_enRVSystem = pSource.m_enRVSystem;
			m_bHeatRecovery = pSource.m_bHeatRecovery;
			m_fQdot_N = pSource.m_fQdot_N;
		}

		#region Interface ICloneable
		public Object Clone()
		{
			return new P58OperatingData(this);
		}
		#endregion

		/// <summary>
		/// Clears the common values; the set-point temperature, the area and the kind of use are
		/// collected again before every calculation.
		/// </summary>
		public void ResetCommon()
		{
			m_ftheta_i_h_soll = 0.0f;
			m_fA_NGF = 0.0f;
			m_bIsNonResidential = false;
			m_ft_rv_mech_day = 0.0f;
			m_bHeatRecovery = false;
			m_fQdot_N = 0.0f;
		}

		#region Properties
		/// <summary>Set-point temperature for heating in °C (area-weighted over the zones served).</summary>
		public float ftheta_i_h_soll
		{
			get {return m_ftheta_i_h_soll;}
			set {m_ftheta_i_h_soll = value;}
		}

		/// <summary>Net floor area served in m².</summary>
		public float fA_NGF
		{
			get {return m_fA_NGF;}
			set {m_fA_NGF = value;}
		}

		public bool bIsNonResidential
		{
			get {return m_bIsNonResidential;}
			set {m_bIsNonResidential = value;}
		}

		/// <summary>Daily operating hours of the mechanical ventilation in h/d.</summary>
		public float ft_rv_mech_day
		{
			get {return m_ft_rv_mech_day;}
			set {m_ft_rv_mech_day = value;}
		}

		public P6Enums.RVSystem enRVSystem
		{
			get {return m_enRVSystem;}
			set {m_enRVSystem = value;}
		}

		public bool bHeatRecovery
		{
			get {return m_bHeatRecovery;}
			set {m_bHeatRecovery = value;}
		}

		/// <summary>Design (nominal) heat output in kW.</summary>
		public float fQdot_N
		{
			get {return m_fQdot_N;}
			set {m_fQdot_N = value;}
		}

		#endregion

		#region Serialization
		protected P58OperatingData(SerializationInfo info, StreamingContext context)
		{
			m_ftheta_i_h_soll = info.GetSingle("m_ftheta_i_h_soll");
			m_fA_NGF = info.GetSingle("m_fA_NGF");
			m_bIsNonResidential = info.GetBoolean("m_bIsNonResidential");
			m_ft_rv_mech_day = info.GetSingle("m_ft_rv_mech_day");
			m_enRVSystem = (P6Enums.RVSystem)info.GetValue("m_enRVSystem", typeof(P6Enums.RVSystem));
			m_bHeatRecovery = info.GetBoolean("m_bHeatRecovery");
			m_fQdot_N = info.GetSingle("m_fQdot_N");
			m_SerVersion = 10702;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP58OperatingData", m_SerVersion);
			info.AddValue("m_ftheta_i_h_soll", m_ftheta_i_h_soll);
			info.AddValue("m_fA_NGF", m_fA_NGF);
			info.AddValue("m_bIsNonResidential", m_bIsNonResidential);
			info.AddValue("m_ft_rv_mech_day", m_ft_rv_mech_day);
			info.AddValue("m_enRVSystem", m_enRVSystem);
			info.AddValue("m_bHeatRecovery", m_bHeatRecovery);
			info.AddValue("m_fQdot_N", m_fQdot_N);
		}
		#endregion
	}
}
