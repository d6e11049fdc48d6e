/*
 * Keeps the monthly results for a heat pump that heats domestic hot water, each as its own
 * P0MonthlyValue that the instance owns and exposes through a property. Reset clears a fixed set
 * of these series and AddUp aggregates the same set, so the two lists are best kept in step. The
 * series for total and compressor electrical energy, the two corrected Phi series and fMod appear
 * in neither method, so they keep whatever a caller last wrote. The ISerializable members read and
 * write nothing.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{

	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58ResultsHeatPumpPerBinDHW : ISerializable
	{
		#region section of members
		/// <summary>
		/// Wraps the private fMod declared further down. Reset and AddUp do not touch it.
		/// </summary>
		public P0MonthlyValue	ffMod
		{
			get 	{ 		return fMod; }
			set 	{ 				fMod	= value;}
		}
		private P0MonthlyValue		m_ftheta_source_i	= new P0MonthlyValue(); //monthly Kelvin temperature of heat pump cycle (source temperature) [k]  
		private P0MonthlyValue		m_ft_i			= new P0MonthlyValue(); //" Number of heat pump on and off cycles
		private P0MonthlyValue		m_t_op_max		= new P0MonthlyValue(); //" N°2.4.7.1 Equation: Max time of operation for compressor control [h/2a]                 
		private P0MonthlyValue		m_fCOP_sin_i		= new P0MonthlyValue(); //" N°2.4.7.2 Equation: Coefficient of performance [-]                             
		private P0MonthlyValue		m_fCOP_combi_i	= new P0MonthlyValue(); //" N°2.6.2 Equation: Coefficient of performance [-]                                
		private P0MonthlyValue		m_fQ_w_f_1_i		= new P0MonthlyValue(); //" Heat emission from the heat pump to the environment [Wh]                      
		private P0MonthlyValue		m_fQ_w_outg_i		= new P0MonthlyValue(); //" Total heat output delivered from the heat pump [Wh]                            
		private P0MonthlyValue		m_fQ_w_outg_sin_i = new P0MonthlyValue(); //" Monthly output values combined-water heater on sanitary only  [Wh]               
		private P0MonthlyValue		m_fQ_w_outg_combi_i=new P0MonthlyValue(); //" N°2.6.2 Equation: Monthly output values combined-water heater [Wh]              
		private P0MonthlyValue		m_fQ_w_g_i		=new P0MonthlyValue(); //"  Total electrical energy 
		private P0MonthlyValue		m_fQ_w_g_WP_i		=new P0MonthlyValue(); //"  Compressor electrical energy 
		private P0MonthlyValue		m_fCOP_C_eff_g_i	=new P0MonthlyValue(); //"  Carnot coefficient 
		private P0MonthlyValue		m_ff_T_g_i		=new P0MonthlyValue();  //"  Carnot coefficient 
		/// <summary>
		/// This and the following undocumented series are reached only through their properties
		/// further down.
		/// </summary>
		private P0MonthlyValue		m_t_w_gen_op_combi=new P0MonthlyValue();
		private P0MonthlyValue		fMod			=new P0MonthlyValue();
		/// <summary>
		/// Neither Reset nor AddUp handles this series or m_Phi_gen_sng_corr, so their values carry
		/// over from one run to the next.
		/// </summary>
		private P0MonthlyValue		m_Phi_gen_combi_corr=new P0MonthlyValue();
		private P0MonthlyValue		m_Phi_gen_sng_corr = new P0MonthlyValue();
		private P0MonthlyValue		m_t_w_gen_op_sng	= new P0MonthlyValue();
		private P0MonthlyValue		m_P_gen_sng 		= new P0MonthlyValue();
		private P0MonthlyValue		m_P_gen_combi		= new P0MonthlyValue();


		#endregion

		#region section of public methods

		public P58ResultsHeatPumpPerBinDHW()
		{
		}
		~P58ResultsHeatPumpPerBinDHW()
		{
		}
		/// <summary>
		/// Clears the listed series, reaching them through the properties. A property that has been
		/// set to null makes this throw at that series.
		/// </summary>
		public void Reset()
		{	
			fCOP_sin_i.Reset();					
			fCOP_C_eff_g_i.Reset();				
			fCOP_combi_i.Reset();				
			fQ_w_f_1_i.Reset();					fQ_w_outg_i.Reset();	
			fQ_w_outg_combi_i.Reset();			fQ_w_outg_sin_i.Reset();	ft_i.Reset();				ff_T_g_i.Reset();				
			t_op_max.Reset();					t_w_gen_op_sng.Reset();		t_w_gen_op_combi.Reset();	ftheta_source_i.Reset();
			P_gen_sng.Reset();					P_gen_combi.Reset();
		}
		/// <summary>
		/// Call this after the monthly values are filled. COPs, the Carnot factor ff_T_g_i, the
		/// source temperature and the powers use AddUpAverage. Energies, cycle counts and times use
		/// AddUp. A new series has to join the group whose kind of aggregation fits it.
		/// </summary>
		public void AddUp()
		{	
			fCOP_sin_i.AddUpAverage();
			fCOP_C_eff_g_i.AddUpAverage();		fCOP_combi_i.AddUpAverage();				
			fQ_w_f_1_i.AddUp();					fQ_w_outg_i.AddUp();
			fQ_w_outg_combi_i.AddUp();			fQ_w_outg_sin_i.AddUp();	ft_i.AddUp();				ff_T_g_i.AddUpAverage();				
			t_op_max.AddUp();					t_w_gen_op_sng.AddUp();		t_w_gen_op_combi.AddUp();	ftheta_source_i.AddUpAverage();
			P_gen_sng.AddUpAverage();			P_gen_combi.AddUpAverage();
		}
		#endregion
		#region section of serialization methods
        /// <summary>
        /// Adds no entries, so serializing through ISerializable stores none of the monthly series.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
		}

        /// <summary>
        /// Reads nothing from info. The field initializers still run, so every series starts as a
        /// new, empty P0MonthlyValue.
        /// </summary>
        protected P58ResultsHeatPumpPerBinDHW(SerializationInfo info, StreamingContext context)
        {
		}
		#endregion
		#region section of propertiers
		/// <summary>
		/// Each setter replaces the whole series object. The old object is dropped, and later calls
		/// from Reset or AddUp go to the new one.
		/// </summary>
		public P0MonthlyValue ftheta_source_i
		{
			get 	{ 		return m_ftheta_source_i; }
			set 	{ 				m_ftheta_source_i	= value;}
		}
		public P0MonthlyValue ft_i
		{
			get 	{ 		return m_ft_i; }
			set 	{ 				m_ft_i	= value;}
		}
		public P0MonthlyValue t_op_max
		{
			get 	{ 		return m_t_op_max; }
			set 	{ 				m_t_op_max	= value;}
		}
		public P0MonthlyValue t_w_gen_op_sng
		{
			get 	{ 		return m_t_w_gen_op_sng; }
			set 	{ 				m_t_w_gen_op_sng	= value;}
		}
		public P0MonthlyValue t_w_gen_op_combi
		{
			get 	{ 		return m_t_w_gen_op_combi; }
			set 	{ 				m_t_w_gen_op_combi	= value;}
		}
		public P0MonthlyValue P_gen_sng
		{
			get 	{ 		return m_P_gen_sng; }
			set 	{ 				m_P_gen_sng	= value;}
		}
		public P0MonthlyValue P_gen_combi
		{
			get 	{ 		return m_P_gen_combi; }
			set 	{ 				m_P_gen_combi	= value;}
		}

		public P0MonthlyValue fCOP_sin_i
		{
			get 	{ 		return m_fCOP_sin_i; }
			set 	{ 				m_fCOP_sin_i	= value;}
		}
		public P0MonthlyValue fCOP_combi_i
		{
			get 	{ 		return m_fCOP_combi_i; }
			set 	{ 				m_fCOP_combi_i	= value;}
		}
		public P0MonthlyValue fQ_w_f_1_i
		{
			get 	{ 		return m_fQ_w_f_1_i; }
			set 	{ 				m_fQ_w_f_1_i	= value;}
		}
		public P0MonthlyValue fQ_w_outg_i
		{
			get 	{ 		return m_fQ_w_outg_i; }
			set 	{ 				m_fQ_w_outg_i	= value;}
		}
		public P0MonthlyValue fQ_w_outg_sin_i
		{
			get 	{ 		return m_fQ_w_outg_sin_i; }
			set 	{ 				m_fQ_w_outg_sin_i	= value;}
		}
		public P0MonthlyValue fQ_w_outg_combi_i
		{
			get 	{ 		return m_fQ_w_outg_combi_i; }
			set 	{ 				m_fQ_w_outg_combi_i	= value;}
		}
		public P0MonthlyValue fQ_w_g_i
		{
			get 	{ 		return m_fQ_w_g_i; }
			set 	{ 				m_fQ_w_g_i	= value;}
		}
		public P0MonthlyValue fQ_w_g_WP_i
		{
			get 	{ 		return m_fQ_w_g_WP_i; }
			set 	{ 				m_fQ_w_g_WP_i	= value;}
		}
		public P0MonthlyValue fCOP_C_eff_g_i
		{
			get 	{ 		return m_fCOP_C_eff_g_i; }
			set 	{ 				m_fCOP_C_eff_g_i	= value;}
		}
		public P0MonthlyValue ff_T_g_i
		{
			get 	{ 		return m_ff_T_g_i; }
			set 	{ 				m_ff_T_g_i	= value;}
		}
	
		public P0MonthlyValue Phi_gen_combi_corr
		{
			get 	{ 		return m_Phi_gen_combi_corr; }
			set 	{ 				m_Phi_gen_combi_corr	= value;}
		}
		public P0MonthlyValue Phi_gen_sng_corr
		{
			get 	{ 		return m_Phi_gen_sng_corr; }
			set 	{ 				m_Phi_gen_sng_corr	= value;}
		}

		#endregion
	}
}
