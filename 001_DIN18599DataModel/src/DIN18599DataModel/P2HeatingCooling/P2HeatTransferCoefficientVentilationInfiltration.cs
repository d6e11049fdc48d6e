/*
 * Holds four infiltration-related floats for one result, with the result in the inherited fValue,
 * and copies and serializes them. Reading accepts either of two version key names and leaves
 * fields newer than the stored version at zero. Writing always uses the current key and layout, so
 * an old stream that is loaded is saved back in the new form.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - HeatTransferCoefficientVentilationInfiltration Class
	/// </summary>
	[Serializable,ClassInterface(ClassInterfaceType.AutoDual),ComVisible(true)]
	public class P2HeatTransferCoefficientVentilationInfiltration : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region "Class members"
		/// <summary>
		/// Current layout version; 30046 is the first one in which m_ff_ADT and m_fn_inf_0 are
		/// stored.
		/// </summary>
		private int m_SerVersion = 30046;		
		private	float	m_fn_inf;										//	Infiltration
		private	float	m_fn_inf_0;		
		private	float	m_ff_V_mech;				
		private	float	m_ff_ADT;			
		#endregion		
		#region "Construction"

		public P2HeatTransferCoefficientVentilationInfiltration():base(){}	

		#region ICloneable-Mitglieder

		public new object Clone()
		{
			return this.CloneThis();
		}
		public P2HeatTransferCoefficientVentilationInfiltration CloneThis()
		{
			return new P2HeatTransferCoefficientVentilationInfiltration(this);
		}

		#endregion

		/// <summary>
		/// Copy from already existing instance while using the "source owns its members"-approach
		/// </summary>
		/// <param name="pSource">source object</param>
		public P2HeatTransferCoefficientVentilationInfiltration(P2HeatTransferCoefficientVentilationInfiltration pSource) : base(pSource)
		{
			// pSource must not be null; all four values are copied, f_ADT included.
			m_fn_inf					=	pSource.m_fn_inf;	
			m_fn_inf_0					=	pSource.m_fn_inf_0;
			m_ff_V_mech					=	pSource.m_ff_V_mech;
			m_ff_ADT					=	pSource.m_ff_ADT;
		}
		#endregion
		#region "Public Properties"
		public float fn_inf
		{
			get{return m_fn_inf;} 
			set{m_fn_inf = value;} 
		}

		public float fn_inf_0
		{
			get{return m_fn_inf_0;} 
			set{m_fn_inf_0 = value;} 
		}

		public float ff_V_mech
		{
			get{return m_ff_V_mech;} 
			set{m_ff_V_mech = value;} 
		}

		/// <summary>
		/// Exposes m_ff_ADT under the name f_ADT; the serialized key remains m_ff_ADT.
		/// </summary>
		public float f_ADT
		{
			get{return m_ff_ADT;} 
			set{m_ff_ADT = value;} 
		}
		#endregion

		#region "P1-Klasse"
		/// <summary>
		/// Only fValue is cleared; the four input values keep their contents.
		/// </summary>
		public override void Reset()
		{
			//	fValue of parent is "fH_V_inf"
			this.fValue= (float) 0.0;
		}

		public override void AddUp()
		{			
		}
		#endregion

		#region "Serialize"

		protected P2HeatTransferCoefficientVentilationInfiltration(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			// Starts at 0, so a stream with neither version key counts as the oldest layout.
			int mSerVersionP3ACConfiguration = 0;
			SerializationInfoEnumerator infoEnumerator = info.GetEnumerator();
			// Scans entry names instead of calling GetInt32 directly, because GetInt32 throws on a
			// missing key; the first entry matching either accepted name wins.
			while (infoEnumerator.MoveNext())
			{
				if (infoEnumerator.Current.Name.Equals("m_SerVersionP2HeatTransferCoefficientVentilationInfiltration")
					|| infoEnumerator.Current.Name.Equals("m_SerVersionP3ACConfiguration"))
				{
					mSerVersionP3ACConfiguration = info.GetInt32(infoEnumerator.Current.Name);
					break;
				}
			}

			this.m_fn_inf = info.GetSingle("m_fn_inf");
			this.m_ff_V_mech = info.GetSingle("m_ff_V_mech");

			// For example a stored version of 30045 skips both reads, leaving f_ADT and fn_inf_0
			// at 0.
			if (mSerVersionP3ACConfiguration >= 30046) 
			{
				this.m_ff_ADT = info.GetSingle("m_ff_ADT");
				this.m_fn_inf_0 = info.GetSingle("m_fn_inf_0");
			}
			
			// Set to the current version so that writing this object again produces the 30046
			// layout with all four keys.
			this.m_SerVersion = 30046;
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2HeatTransferCoefficientVentilationInfiltration", this.m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_fn_inf", this.m_fn_inf);
			info.AddValue("m_ff_V_mech", this.m_ff_V_mech);
			info.AddValue("m_ff_ADT", this.m_ff_ADT);
			info.AddValue("m_fn_inf_0", this.m_fn_inf_0);
		}

		#endregion

	}
}
