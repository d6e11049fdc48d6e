/*
 * Combines ventilation results: infiltration, window and adjacent-zone parts are held as separate
 * result objects, and the mechanical part as three floats. AddUp totals the parts' fValue plus
 * fH_V_mech_theta into the inherited fValue, so the part objects must already hold their own
 * totals. Copies own their sub-objects, and Reset swaps in fresh ones. Serialization writes the
 * sub-objects and floats under fixed keys with a version number, and reading skips fields newer
 * than the stored version.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - HeatTransferCoefficientVentilation Class
	/// </summary>
	[Serializable,ClassInterface(ClassInterfaceType.AutoDual),ComVisible(true)]
	public class P2HeatTransferCoefficientVentilation : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region "Class members"
		/// <summary>
		/// Written with each stream; reading compares the stored number against 20000 and 20001 to
		/// decide which later fields are present.
		/// </summary>
		private int m_SerVersion = 20001;
		/// <summary>
		/// These sub-objects are still written by GetObjectData and read back by the serialization
		/// constructor through the ISerializable path.
		/// </summary>
		[NonSerialized]	
		private	P2HeatTransferCoefficientVentilationInfiltration	m_H_V_inf = new P2HeatTransferCoefficientVentilationInfiltration();			//	Infiltration
		[NonSerialized]
		private P2HeatTransferCoefficientVentilationNatural m_H_V_win = new P2HeatTransferCoefficientVentilationNatural();					//	Fensteröffnung
		private	float	m_fH_V_mech;						//	Lüftungsanlage
		[NonSerialized]	
		private	P2HeatTransferCoefficientVentilationAdjacentZone	m_H_V_z = new P2HeatTransferCoefficientVentilationAdjacentZone();							//	Zwischenzone
		private	float	m_fH_V_mech_theta;				//	Lüftungsanlage
		private	float	m_ftheta_V_mech;				//	Lüftungsanlage
		#endregion

		#region "Construction"

		public P2HeatTransferCoefficientVentilation():base(){}

		public new object Clone()
		{
			return this.CloneThis();
		}
		public P2HeatTransferCoefficientVentilation CloneThis()
		{
			return new P2HeatTransferCoefficientVentilation(this);
		}

		/// <summary>
		/// Copy from already existing instance while using the "source owns its members"-approach
		/// </summary>
		/// <param name="pSource">source object</param>
		public P2HeatTransferCoefficientVentilation(P2HeatTransferCoefficientVentilation pSource) : base(pSource)
		{
			// pSource must not be null, since its members are read directly; each sub-object is
			// rebuilt through its own copy constructor, so the copy shares no part object with the
			// source.
			m_H_V_inf					=	new P2HeatTransferCoefficientVentilationInfiltration(pSource.m_H_V_inf);
			m_H_V_win					=	new P2HeatTransferCoefficientVentilationNatural(pSource.m_H_V_win);
			m_fH_V_mech					=	pSource.m_fH_V_mech;
			m_fH_V_mech_theta			=	pSource.m_fH_V_mech_theta;
			m_ftheta_V_mech				=	pSource.m_ftheta_V_mech;
			m_H_V_z						=	new P2HeatTransferCoefficientVentilationAdjacentZone(pSource.m_H_V_z);
		}
		#endregion

		#region "P2-Klasse"
		/// <summary>
		/// Replaces the three part objects with new ones rather than zeroing them, so references
		/// taken earlier through H_V_inf, H_V_win or H_V_z stay with the old objects and no longer
		/// feed AddUp.
		/// </summary>
		public override void Reset()
		{
			//	fValue of parent is "fH_V"
			this.fValue		= (float) 0.0;
			m_H_V_inf = new P2HeatTransferCoefficientVentilationInfiltration();
			m_H_V_win = new P2HeatTransferCoefficientVentilationNatural();
			m_H_V_z		  = new P2HeatTransferCoefficientVentilationAdjacentZone();
			m_fH_V_mech		= (float) 0.0;
			m_fH_V_mech_theta	= (float) 0.0;
			m_ftheta_V_mech		= (float) 0.0;

		}

		/// <summary>
		/// Adds the inf, win and z fValue plus fH_V_mech_theta; fH_V_mech is not part of the sum.
		/// For example 10 + 5 + 3 + 2 gives fValue=20. The parts' own AddUp is not called here, and
		/// a null part set through a property makes this throw.
		/// </summary>
		public override void AddUp()
		{
			this.fValue =  this.m_H_V_inf.fValue;
			this.fValue += this.m_H_V_win.fValue;
			this.fValue += this.m_fH_V_mech_theta;
			this.fValue += this.m_H_V_z.fValue;
		}
		#endregion
		#region "Public Properties"
		public P2HeatTransferCoefficientVentilationInfiltration H_V_inf
		{
			get{return this.m_H_V_inf;} 
			set{this.m_H_V_inf = value;} 
		}

		public P2HeatTransferCoefficientVentilationNatural H_V_win
		{
			get{return this.m_H_V_win;} 
			set{this.m_H_V_win = value;} 
		}

		public float fH_V_mech
		{
			get{return m_fH_V_mech;} 
			set{m_fH_V_mech = value;} 
		}

		public float fH_V_mech_theta
		{
			get{return m_fH_V_mech_theta;} 
			set{m_fH_V_mech_theta = value;} 
		}

		public float ftheta_V_mech
		{
			get{return m_ftheta_V_mech;} 
			set{m_ftheta_V_mech = value;} 
		}

		public P2HeatTransferCoefficientVentilationAdjacentZone H_V_z
		{
			get{return ((P2HeatTransferCoefficientVentilationAdjacentZone)this.m_H_V_z);} 
			set{this.m_H_V_z = value;} 
		}
		#endregion

		#region "Serialize"

		protected P2HeatTransferCoefficientVentilation(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			// GetInt32 throws when the version entry is missing, so every stream must carry it.
			int mSerVersionP2HeatTransferCoefficientVentilation = info.GetInt32("m_SerVersionP2HeatTransferCoefficientVentilation");	

			this.m_H_V_inf = (P2HeatTransferCoefficientVentilationInfiltration) info.GetValue("m_H_V_inf", typeof(P2HeatTransferCoefficientVentilationInfiltration));
			this.m_H_V_win = (P2HeatTransferCoefficientVentilationNatural) info.GetValue("m_H_V_win", typeof(P2HeatTransferCoefficientVentilationNatural));
			this.m_fH_V_mech = info.GetSingle("m_fH_V_mech");
			this.m_H_V_z = (P2HeatTransferCoefficientVentilationAdjacentZone) info.GetValue("m_H_V_z", typeof(P2HeatTransferCoefficientVentilationAdjacentZone));

			// Each later field is read only when the stored version includes it: a stream at 20000
			// supplies fH_V_mech_theta but leaves ftheta_V_mech at 0, and one below 20000 leaves
			// both at 0.
			if (mSerVersionP2HeatTransferCoefficientVentilation >= 20000)
				this.m_fH_V_mech_theta = info.GetSingle("m_fH_V_mech_theta");
				
			if (mSerVersionP2HeatTransferCoefficientVentilation >= 20001)
				this.m_ftheta_V_mech = info.GetSingle("m_ftheta_V_mech");			

		}

		/// <summary>
		/// Because the class lists ISerializable itself, a formatter calls this method; both later
		/// fields are always written, so every saved stream carries version 20001 and all keys.
		/// </summary>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2HeatTransferCoefficientVentilation", this.m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_H_V_inf", this.m_H_V_inf);
			info.AddValue("m_H_V_win", this.m_H_V_win);
			info.AddValue("m_fH_V_mech", this.m_fH_V_mech);
			info.AddValue("m_H_V_z", this.m_H_V_z);

			info.AddValue("m_fH_V_mech_theta", this.m_fH_V_mech_theta);
			info.AddValue("m_ftheta_V_mech", this.m_ftheta_V_mech);			
		}

		#endregion

	}
}
