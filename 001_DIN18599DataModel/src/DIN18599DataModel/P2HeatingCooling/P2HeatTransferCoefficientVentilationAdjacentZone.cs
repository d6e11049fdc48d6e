/*
 * Holds three floats describing flow from an adjacent zone and copies and serializes them. Clone
 * and CloneThis go through the copy constructor. Reset and AddUp do nothing, so the inherited
 * fValue is whatever a caller assigns. Serialization writes a version key and the three values,
 * and reading takes the three values back without checking the version.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - HeatTransferCoefficientVentilationAdjacentZone Class
	/// </summary>
	[Serializable,ClassInterface(ClassInterfaceType.AutoDual),ComVisible(true)]
	public class P2HeatTransferCoefficientVentilationAdjacentZone : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region "Class members"
		private int m_SerVersion = 10702;
		private	float	m_fn_z_ABL;							//	Nachströmung aus angrenzender Zone
		private	float	m_fn_z_ZUL;
		private	float	m_fVdot_z_d;
		#endregion		

		#region "Construction"

		public P2HeatTransferCoefficientVentilationAdjacentZone():base(){}

		#region ICloneable-Mitglieder

		public new object Clone()
		{
			return this.CloneThis();
		}
		public P2HeatTransferCoefficientVentilationAdjacentZone CloneThis()
		{
			return new P2HeatTransferCoefficientVentilationAdjacentZone(this);
		}

		#endregion

		/// <summary>
		/// Copy from already existing instance while using the "source owns its members"-approach
		/// </summary>
		/// <param name="pSource">source object</param>
		public P2HeatTransferCoefficientVentilationAdjacentZone(P2HeatTransferCoefficientVentilationAdjacentZone pSource) : base(pSource)
		{
			// pSource must not be null; the three values are copied one for one.
			m_fn_z_ABL					=	pSource.m_fn_z_ABL;	
			m_fn_z_ZUL				=	pSource.m_fn_z_ZUL;
			m_fVdot_z_d			=	pSource.m_fVdot_z_d;
		}
		#endregion

		#region "P1-Klasse"
		/// <summary>
		/// Empty, as is AddUp, so calling either leaves fValue and the three values unchanged.
		/// </summary>
		public override void Reset()
		{
		}

		public override void AddUp()
		{
		}
		#endregion

		#region "Public properties"
		public float fn_z_ABL
		{
			get{return m_fn_z_ABL;} 
			set{m_fn_z_ABL = value;} 
		}

		public float fn_z_ZUL
		{
			get{return m_fn_z_ZUL;} 
			set{m_fn_z_ZUL = value;} 
		}

		public float fVdot_z_d
		{
			get{return m_fVdot_z_d;} 
			set{m_fVdot_z_d = value;} 
		}

		#endregion

		#region "Serialize"

		protected P2HeatTransferCoefficientVentilationAdjacentZone(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			// There is no version test, so every stream must hold all three keys or GetSingle
			// throws.
			this.m_fn_z_ABL = info.GetSingle("m_fn_z_ABL");
			this.m_fn_z_ZUL = info.GetSingle("m_fn_z_ZUL");
			this.m_fVdot_z_d = info.GetSingle("m_fVdot_z_d");

			// The stored version is not read; the object reports 10702 whenever it is written
			// again.
			this.m_SerVersion = 10702;
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2HeatTransferCoefficientVentilationAdjacentZone", this.m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_fn_z_ABL", m_fn_z_ABL);
			info.AddValue("m_fn_z_ZUL", m_fn_z_ZUL);
			info.AddValue ("m_fVdot_z_d", this.m_fVdot_z_d);
		}

		#endregion

	}
}
