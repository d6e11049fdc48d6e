using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P6ResidentialVentilation;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Operating data of DIN V 18599-5 for one emission component, heating circuit or heat
	/// generation unit: the twelve monthly rows, the operating configuration of the generators,
	/// the configuration of a ventilation unit supplied by it, and the annual values. The
	/// annual energies and times are the sums of the monthly rows (AddUpMonth).
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P5OperatingData :
		P58OperatingData,
		ICloneable,
		ISerializable
	{
		private int m_SerVersion = 10702;

		#region Fields
		private P5OperatingDataMonth[] m_Monthly = new P5OperatingDataMonth[12];
		private P5OperatingConfiguration m_Configuration = new P5OperatingConfiguration();
		private P6OperatingConfiguration m_RVConfiguration = new P6OperatingConfiguration();
		private ArrayList m_CircuitRelationHeatWaterForRV = new ArrayList();
		private ArrayList m_CircuitRelationHeatAirRV = new ArrayList();
		private ArrayList m_ZoneRelationHeatWater = new ArrayList();
		private ArrayList m_ZoneRelationHeatWaterAC = new ArrayList();
		private ArrayList m_ZoneRelationHeatWaterChiller = new ArrayList();
		private ArrayList m_ZoneRelationHeatWaterRV = new ArrayList();
		private ArrayList m_ZoneRelationHeatForDHW = new ArrayList();
		private ArrayList m_ZoneRelationHeatAirRV = new ArrayList();

		private float m_fn;
		private float m_fdeltatheta_HK;
		private float m_fdeltatheta_A;
		private float m_ftheta_HK_A;
		private float m_f_rv_part;
		private float m_fQdot_x_max;
		private float m_fA_NGF_rv;
		private float m_fA_NGF_r;
		private float m_fA_NGF_ac;
		private float m_fQ_x_outg;
		private float m_fQ_h_b;
		private float m_fQ_rv_b;
		private float m_ftheta_VL;
		private float m_ft_h_rL;
		private float m_fd_h_rB;
		private float m_fd_nutz_a;
		private float m_fd_x_op_a;
		private float m_ft_x_op_d;
		private float m_fV;
		private float m_fh_R;
		private short m_enumOperationModeNonOperatingTimes;
		private bool m_bGasCondensingOrLowTempBoiler;
		private bool m_bHasOverflowValveOrEqual;
		private bool m_bBivalentStoveInUnit;
		#endregion

		public P5OperatingData()
		{
			InitMonthly();
		}

		/// <summary>
		/// Copies the annual values and every monthly row; the configurations and the circuit
		/// relations are collected again for every calculation and start new in the copy.
		/// </summary>
		public P5OperatingData(P5OperatingData pSource) : base(pSource)
		{
			if (pSource == null)
			{
				InitMonthly();
				return;
			}
			for (short i = 0; i < 12; i++)
				m_Monthly[i] = new P5OperatingDataMonth(pSource.m_Monthly[i]);
			m_fn = pSource.m_fn;
			m_fdeltatheta_HK = pSource.m_fdeltatheta_HK;
			m_fdeltatheta_A = pSource.m_fdeltatheta_A;
			m_ftheta_HK_A = pSource.m_ftheta_HK_A;
			m_f_rv_part = pSource.m_f_rv_part;
			m_fQdot_x_max = pSource.m_fQdot_x_max;
			m_fA_NGF_rv = pSource.m_fA_NGF_rv;
			m_fA_NGF_r = pSource.m_fA_NGF_r;
			m_fA_NGF_ac = pSource.m_fA_NGF_ac;
			m_fQ_x_outg = pSource.m_fQ_x_outg;
			m_fQ_h_b = pSource.m_fQ_h_b;
			m_fQ_rv_b = pSource.m_fQ_rv_b;
			m_ftheta_VL = pSource.m_ftheta_VL;
			m_ft_h_rL = pSource.m_ft_h_rL;
			m_fd_h_rB = pSource.m_fd_h_rB;
			m_fd_nutz_a = pSource.m_fd_nutz_a;
			m_fd_x_op_a = pSource.m_fd_x_op_a;
			m_ft_x_op_d = pSource.m_ft_x_op_d;
			m_fV = pSource.m_fV;
			m_fh_R = pSource.m_fh_R;
			m_enumOperationModeNonOperatingTimes = pSource.m_enumOperationModeNonOperatingTimes;
			m_bGasCondensingOrLowTempBoiler = pSource.m_bGasCondensingOrLowTempBoiler;
			m_bHasOverflowValveOrEqual = pSource.m_bHasOverflowValveOrEqual;
			m_bBivalentStoveInUnit = pSource.m_bBivalentStoveInUnit;
		}

		#region Interface ICloneable
		public new Object Clone()
		{
			return CloneThis();
		}

		public P5OperatingData CloneThis()
		{
			return new P5OperatingData(this);
		}
		#endregion

		#region Methods

		private void InitMonthly()
		{
			for (short i = 0; i < 12; i++)
				m_Monthly[i] = new P5OperatingDataMonth();
		}

		/// <summary>
		/// Clears all results of a previous calculation: the monthly rows, the annual values,
		/// the configuration and the circuit relations.
		/// </summary>
		public void Reset()
		{
			ResetCommon();
			for (short i = 0; i < 12; i++)
				m_Monthly[i].ResetMonth();
			m_Configuration.Reset();
			m_RVConfiguration.Reset();
			m_CircuitRelationHeatWaterForRV.Clear();
			m_CircuitRelationHeatAirRV.Clear();
			m_ZoneRelationHeatWater.Clear();
			m_ZoneRelationHeatWaterAC.Clear();
			m_ZoneRelationHeatWaterChiller.Clear();
			m_ZoneRelationHeatWaterRV.Clear();
			m_ZoneRelationHeatForDHW.Clear();
			m_ZoneRelationHeatAirRV.Clear();
			m_fn = 0.0f;
			m_fdeltatheta_HK = 0.0f;
			m_fdeltatheta_A = 0.0f;
			m_ftheta_HK_A = 0.0f;
			m_f_rv_part = 0.0f;
			m_fQdot_x_max = 0.0f;
			m_fA_NGF_rv = 0.0f;
			m_fA_NGF_r = 0.0f;
			m_fA_NGF_ac = 0.0f;
			m_fQ_x_outg = 0.0f;
			m_fQ_h_b = 0.0f;
			m_fQ_rv_b = 0.0f;
			m_ftheta_VL = 0.0f;
			m_ft_h_rL = 0.0f;
			m_fd_h_rB = 0.0f;
			m_fd_nutz_a = 0.0f;
			m_fd_x_op_a = 0.0f;
			m_ft_x_op_d = 0.0f;
			m_fV = 0.0f;
			m_fh_R = 0.0f;
			m_bGasCondensingOrLowTempBoiler = false;
			m_bHasOverflowValveOrEqual = false;
			m_bBivalentStoveInUnit = false;
		}

		/// <summary>
		/// Forms the annual values from the twelve monthly rows: the demands and outputs and the
		/// heating times are summed, the annual flow temperature is the highest monthly one.
		/// Example: monthly fQ_h_b of 100 in six months and 0 in the others gives 600.
		/// </summary>
		public void AddUpMonth()
		{
			m_fQ_x_outg = 0.0f;
			m_fQ_h_b = 0.0f;
			m_fQ_rv_b = 0.0f;
			m_ft_h_rL = 0.0f;
			m_fd_h_rB = 0.0f;
			m_ftheta_VL = 0.0f;
			for (short i = 0; i < 12; i++)
			{
				m_fQ_x_outg += m_Monthly[i].fQ_x_outg;
				m_fQ_h_b += m_Monthly[i].fQ_h_b;
				m_fQ_rv_b += m_Monthly[i].fQ_rv_b;
				m_ft_h_rL += m_Monthly[i].ft_h_rL;
				m_fd_h_rB += m_Monthly[i].fd_h_rB;
				m_ftheta_VL = Math.Max(m_ftheta_VL, m_Monthly[i].ftheta_VL);
			}
		}
		#endregion

		#region Properties
		public P5OperatingDataMonth[] Monthly
		{
			get {return m_Monthly;}
			set {m_Monthly = value;}
		}

		public P5OperatingConfiguration Configuration
		{
			get {return m_Configuration;}
			set {m_Configuration = value;}
		}

		/// <summary>Configuration of the ventilation units supplied by this heating.</summary>
		public P6OperatingConfiguration RVConfiguration
		{
			get {return m_RVConfiguration;}
			set {m_RVConfiguration = value;}
		}

		/// <summary>Relations (P0CircuitRelation) to the heat water circuits for ventilation units.</summary>
		public ArrayList CircuitRelationHeatWaterForRV
		{
			get {return m_CircuitRelationHeatWaterForRV;}
			set {m_CircuitRelationHeatWaterForRV = value;}
		}

		/// <summary>Relations (P0CircuitRelation) of a ventilation unit to its heat air circuits.</summary>
		public ArrayList CircuitRelationHeatAirRV
		{
			get {return m_CircuitRelationHeatAirRV;}
			set {m_CircuitRelationHeatAirRV = value;}
		}

		/// <summary>Zones (P0ZoneRelation) heated by the heat water circuits.</summary>
		public ArrayList ZoneRelationHeatWater
		{
			get {return m_ZoneRelationHeatWater;}
			set {m_ZoneRelationHeatWater = value;}
		}

		/// <summary>Zones (P0ZoneRelation) of the AC units supplied by the heat water circuits for AC.</summary>
		public ArrayList ZoneRelationHeatWaterAC
		{
			get {return m_ZoneRelationHeatWaterAC;}
			set {m_ZoneRelationHeatWaterAC = value;}
		}

		/// <summary>Zones (P0ZoneRelation) of the chillers supplied by the heat water circuits for chillers.</summary>
		public ArrayList ZoneRelationHeatWaterChiller
		{
			get {return m_ZoneRelationHeatWaterChiller;}
			set {m_ZoneRelationHeatWaterChiller = value;}
		}

		/// <summary>Zones (P0ZoneRelation) of the ventilation units supplied by the heat water circuits for RV.</summary>
		public ArrayList ZoneRelationHeatWaterRV
		{
			get {return m_ZoneRelationHeatWaterRV;}
			set {m_ZoneRelationHeatWaterRV = value;}
		}

		/// <summary>Zones (P0ZoneRelation) of the DHW units heated by this heating unit.</summary>
		public ArrayList ZoneRelationHeatForDHW
		{
			get {return m_ZoneRelationHeatForDHW;}
			set {m_ZoneRelationHeatForDHW = value;}
		}

		/// <summary>Zones (P0ZoneRelation) heated by the heat air circuits of a ventilation unit.</summary>
		public ArrayList ZoneRelationHeatAirRV
		{
			get {return m_ZoneRelationHeatAirRV;}
			set {m_ZoneRelationHeatAirRV = value;}
		}

		/// <summary>
		/// Mechanical air volume flow of a ventilation unit in m³/h as one value: the largest of
		/// the monthly values (Monthly[i].fVdot_mech_mth), i.e. the flow the unit is built for.
		/// </summary>
		public float fVdot_mech_mth
		{
			get
			{
				float fMax = 0.0f;
				for (short i = 0; i < 12; i++)
					fMax = Math.Max(fMax, m_Monthly[i].fVdot_mech_mth);
				return fMax;
			}
		}

		/// <summary>Exponent of the heat output equation of the emitters (1.1 panel, 1.33 radiator, 1.3 air).</summary>
		public float fn
		{
			get {return m_fn;}
			set {m_fn = value;}
		}

		/// <summary>Design temperature spread of the heating circuit in K.</summary>
		public float fdeltatheta_HK
		{
			get {return m_fdeltatheta_HK;}
			set {m_fdeltatheta_HK = value;}
		}

		/// <summary>Excess of the mean design temperature over the set-point in K.</summary>
		public float fdeltatheta_A
		{
			get {return m_fdeltatheta_A;}
			set {m_fdeltatheta_A = value;}
		}

		/// <summary>Mean design temperature of the heating circuit in °C.</summary>
		public float ftheta_HK_A
		{
			get {return m_ftheta_HK_A;}
			set {m_ftheta_HK_A = value;}
		}

		/// <summary>Share of the ventilation heating in the heat supplied.</summary>
		public float f_rv_part
		{
			get {return m_f_rv_part;}
			set {m_f_rv_part = value;}
		}

		/// <summary>Maximum heating load in kW.</summary>
		public float fQdot_x_max
		{
			get {return m_fQdot_x_max;}
			set {m_fQdot_x_max = value;}
		}

		public float fA_NGF_rv
		{
			get {return m_fA_NGF_rv;}
			set {m_fA_NGF_rv = value;}
		}

		public float fA_NGF_r
		{
			get {return m_fA_NGF_r;}
			set {m_fA_NGF_r = value;}
		}

		public float fA_NGF_ac
		{
			get {return m_fA_NGF_ac;}
			set {m_fA_NGF_ac = value;}
		}

		/// <summary>Annual heat to be delivered by the generation (sum of the months).</summary>
		public float fQ_x_outg
		{
			get {return m_fQ_x_outg;}
			set {m_fQ_x_outg = value;}
		}

		/// <summary>Annual heating demand (sum of the months).</summary>
		public float fQ_h_b
		{
			get {return m_fQ_h_b;}
			set {m_fQ_h_b = value;}
		}

		/// <summary>Annual heat demand of the ventilation (sum of the months).</summary>
		public float fQ_rv_b
		{
			get {return m_fQ_rv_b;}
			set {m_fQ_rv_b = value;}
		}

		/// <summary>Highest monthly flow temperature in °C.</summary>
		public float ftheta_VL
		{
			get {return m_ftheta_VL;}
			set {m_ftheta_VL = value;}
		}

		/// <summary>Annual heating hours (sum of the months).</summary>
		public float ft_h_rL
		{
			get {return m_ft_h_rL;}
			set {m_ft_h_rL = value;}
		}

		/// <summary>Annual heating days (sum of the months).</summary>
		public float fd_h_rB
		{
			get {return m_fd_h_rB;}
			set {m_fd_h_rB = value;}
		}

		/// <summary>Annual days of use.</summary>
		public float fd_nutz_a
		{
			get {return m_fd_nutz_a;}
			set {m_fd_nutz_a = value;}
		}

		/// <summary>Annual operating days of the system.</summary>
		public float fd_x_op_a
		{
			get {return m_fd_x_op_a;}
			set {m_fd_x_op_a = value;}
		}

		/// <summary>Daily operating hours of the system in h/d (24 = no intermittent operation).</summary>
		public float ft_x_op_d
		{
			get {return m_ft_x_op_d;}
			set {m_ft_x_op_d = value;}
		}

		/// <summary>Air volume served in m³.</summary>
		public float fV
		{
			get {return m_fV;}
			set {m_fV = value;}
		}

		/// <summary>Room height in m.</summary>
		public float fh_R
		{
			get {return m_fh_R;}
			set {m_fh_R = value;}
		}

		public short enumOperationModeNonOperatingTimes
		{
			get {return m_enumOperationModeNonOperatingTimes;}
			set {m_enumOperationModeNonOperatingTimes = value;}
		}

		public bool bGasCondensingOrLowTempBoiler
		{
			get {return m_bGasCondensingOrLowTempBoiler;}
			set {m_bGasCondensingOrLowTempBoiler = value;}
		}

		public bool bHasOverflowValveOrEqual
		{
			get {return m_bHasOverflowValveOrEqual;}
			set {m_bHasOverflowValveOrEqual = value;}
		}

		public bool bBivalentStoveInUnit
		{
			get {return m_bBivalentStoveInUnit;}
			set {m_bBivalentStoveInUnit = value;}
		}
		#endregion

		#region Serialization
		/// <summary>
		/// Only the inputs that the user sets are saved; the monthly rows and the annual values
		/// are results and are formed again by the calculation.
		/// </summary>
		protected P5OperatingData(SerializationInfo info, StreamingContext context) : base(info, context)
		{
			InitMonthly();
			m_enumOperationModeNonOperatingTimes = info.GetInt16("m_enumOperationModeNonOperatingTimes");
			m_bHasOverflowValveOrEqual = info.GetBoolean("m_bHasOverflowValveOrEqual");
			m_SerVersion = 10702;
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP5OperatingData", m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_enumOperationModeNonOperatingTimes", m_enumOperationModeNonOperatingTimes);
			info.AddValue("m_bHasOverflowValveOrEqual", m_bHasOverflowValveOrEqual);
		}
		#endregion
	}
}
