/*
 * Holds nine window-ventilation floats for one result, with the result in the inherited fValue.
 * Clone and CloneThis go through a copy constructor that copies all nine values one for one.
 * Unlike its sibling classes, it defines no GetObjectData or serialization constructor of its own.
 * Reset clears only fValue and AddUp does nothing, so the total is assigned from outside.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - HeatTransferCoefficientVentilationNatural Class
	/// </summary>
	[Serializable,ClassInterface(ClassInterfaceType.AutoDual),ComVisible(true)]
	public class P2HeatTransferCoefficientVentilationNatural : P0ResultsBaseClass, ICloneable
	{
		#region "Class members"
		private	float m_fn_win;						//	Luftwechsel durch Fenster
		private	float m_fdelta_n_win;				//	Erhöhung des Luftwechsels
		private	float m_fdelta_n_win_mech;			//	um den ... ergänzter Luftwechsels
		private	float m_fdelta_n_win_mech_0;		//	um den ... ergänzter Luftwechsels
		private	float m_f_win_seasonal;			
		private	float m_fn_win_mth;
		private	float m_fn_win_min;
		private	float m_fn_win_min_mth;
		private	float m_fH_v_win_withoutSeasonalCorrection;	
		#endregion		

		#region "Construction"

		public P2HeatTransferCoefficientVentilationNatural():base(){}	

		#region ICloneable-Mitglieder

		/// <summary>
		/// Since the class lists ICloneable itself, interface calls reach this method rather than
		/// the hidden base Clone.
		/// </summary>
		public new object Clone()
		{
			return this.CloneThis();
		}
		public P2HeatTransferCoefficientVentilationNatural CloneThis()
		{
			return new P2HeatTransferCoefficientVentilationNatural(this);
		}

		#endregion

		/// <summary>
		/// Copy from already existing instance while using the "source owns its members"-approach
		/// </summary>
		/// <param name="pSource">source object</param>
		public P2HeatTransferCoefficientVentilationNatural(P2HeatTransferCoefficientVentilationNatural pSource) : base(pSource)
		{
			// pSource must not be null; every value is copied, fH_v_win_withoutSeasonalCorrection
			// included, so the copy does not follow later changes to the source.
			m_fn_win					=	pSource.m_fn_win;
			m_fdelta_n_win				=	pSource.m_fdelta_n_win;
			m_fdelta_n_win_mech			=	pSource.m_fdelta_n_win_mech;
			m_fdelta_n_win_mech_0		=	pSource.m_fdelta_n_win_mech_0;
			m_f_win_seasonal			=	pSource.m_f_win_seasonal;
			m_fn_win_mth				=	pSource.m_fn_win_mth;
			m_fn_win_min				=	pSource.m_fn_win_min;
			m_fn_win_min_mth			=	pSource.m_fn_win_min_mth;
			m_fH_v_win_withoutSeasonalCorrection	=	pSource.m_fH_v_win_withoutSeasonalCorrection;
		}
		#endregion

		#region "Public properties"
		public float fn_win
		{
			get{return m_fn_win;} 
			set{m_fn_win = value;} 
		}

		public float fdelta_n_win
		{
			get{return m_fdelta_n_win;} 
			set{m_fdelta_n_win = value;} 
		}

		public float fdelta_n_win_mech
		{
			get{return m_fdelta_n_win_mech;} 
			set{m_fdelta_n_win_mech = value;} 
		}

		public float fdelta_n_win_mech_0
		{
			get{return m_fdelta_n_win_mech_0;} 
			set{m_fdelta_n_win_mech_0 = value;} 
		}

		public float f_win_seasonal
		{
			get{return m_f_win_seasonal;} 
			set{m_f_win_seasonal = value;} 
		}

		public float fn_win_mth
		{
			get{return m_fn_win_mth;} 
			set{m_fn_win_mth = value;} 
		}

		public float fn_win_min
		{
			get{return m_fn_win_min;} 
			set{m_fn_win_min = value;} 
		}

		public float fn_win_min_mth
		{
			get{return m_fn_win_min_mth;} 
			set{m_fn_win_min_mth = value;} 
		}

		public float fH_v_win_withoutSeasonalCorrection
		{
			get{return m_fH_v_win_withoutSeasonalCorrection;} 
			set{m_fH_v_win_withoutSeasonalCorrection =  value;} 
		}
		#endregion

		#region "P1-Klasse"
		/// <summary>
		/// The nine window values are left in place, so a reused object still carries the previous
		/// inputs until they are set again.
		/// </summary>
		public override void Reset()
		{
			//	fValue of parent is "fH_V_win"
			this.fValue					=	0.0F;
		}

		/// <summary>
		/// Empty: fValue is not derived from the window values here and must be assigned directly.
		/// </summary>
		public override void AddUp()
		{

		}
		#endregion
	}
}
