/*
 * Holds five mechanical-ventilation floats for one result, with the result in the inherited
 * fValue, and copies and serializes them. Clone and CloneThis go through the copy constructor.
 * Reset zeroes everything, while AddUp leaves fValue as assigned. Reading tolerates streams
 * without a version key, and for layouts before 20000 it takes fValue from a separate m_fH_V_mech
 * entry.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - HeatTransferCoefficientVentilationMechanical Class
	/// </summary>
	[Serializable,ClassInterface(ClassInterfaceType.AutoDual),ComVisible(true)]	
	public class P2HeatTransferCoefficientVentilationMechanical : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region "Class members"
		/// <summary>
		/// Current layout version; the reading constructor uses the stored number to tell whether
		/// fValue must be taken from the m_fH_V_mech entry.
		/// </summary>
		private int m_SerVersion = 20000;
		private	float	m_fn_mech;							//	Lüftungsanlage
		private	float	m_fn_mech_ABL;						//	Lüftungsanlage	
		private	float	m_fn_mech_ZUL;						//	Lüftungsanlage
		private	float	m_fVdot_mech_b;						//	Lüftungsanlage
		private	float	m_ff_V_mech;						//	Lüftungsanlage						
		#endregion
		#region "Clone-Aspekt"

		#region "Construction"

		/// <summary>
		/// Since the class lists ICloneable itself, interface calls reach this method and return a
		/// copy built by the copy constructor.
		/// </summary>
		public new object Clone()
		{
			return this.CloneThis();
		}
		public P2HeatTransferCoefficientVentilationMechanical CloneThis()
		{
			return new P2HeatTransferCoefficientVentilationMechanical(this);
		}

		/// <summary>
		/// Copy from already existing instance while using the "source owns its members"-approach
		/// </summary>
		/// <param name="pExistingObject">source object</param>
		public P2HeatTransferCoefficientVentilationMechanical(P2HeatTransferCoefficientVentilationMechanical pExistingObject) : base(pExistingObject)
		{
			// When a null source gets past the base constructor, all five values stay at zero.
			if (pExistingObject == null)
				return;

			this.m_fn_mech					=	pExistingObject.m_fn_mech;
			this.m_fn_mech_ABL				=	pExistingObject.m_fn_mech_ABL;
			this.m_fn_mech_ZUL				=	pExistingObject.m_fn_mech_ZUL;
			this.m_fVdot_mech_b				=	pExistingObject.m_fVdot_mech_b;
			this.m_ff_V_mech				=	pExistingObject.m_ff_V_mech;

		}

		public P2HeatTransferCoefficientVentilationMechanical()
		{}
		#endregion

		~P2HeatTransferCoefficientVentilationMechanical()
		{
		}
		#endregion
		#region "P2-Klasse"
		/// <summary>
		/// Clears fValue and all five inputs, unlike the infiltration and window classes, whose
		/// Reset clears only fValue.
		/// </summary>
		public override void Reset()
		{
			//	fValue of parent is "fH_V_mech"
			this.fValue					=	(float) 0.0;
			this.m_fn_mech				=	(float) 0.0;
			this.m_fn_mech_ABL			=	(float) 0.0;
			this.m_fn_mech_ZUL			=	(float) 0.0;
			this.m_fVdot_mech_b			=	(float) 0.0;
			this.m_ff_V_mech				=	(float) 0.0;
		}

		/// <summary>
		/// Empty: the total is assigned from outside, so this call does not change fValue.
		/// </summary>
		public override void AddUp()
		{

		}
		#endregion

		#region "Public properties"
		public float fn_mech
		{
			get{return m_fn_mech;} 
			set{m_fn_mech = value;} 
		}

		public float fn_mech_ABL
		{
			get{return m_fn_mech_ABL;} 
			set{m_fn_mech_ABL = value;} 
		}

		public float fn_mech_ZUL
		{
			get{return m_fn_mech_ZUL;} 
			set{m_fn_mech_ZUL = value;} 
		}

		public float fVdot_mech_b
		{
			get{return m_fVdot_mech_b;} 
			set{m_fVdot_mech_b = value;} 
		}

		public float ff_V_mech
		{
			get{return m_ff_V_mech;} 
			set{m_ff_V_mech = value;} 
		}
		#endregion

		#region "Serialize"

		protected P2HeatTransferCoefficientVentilationMechanical(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			// Default for streams that carry no version entry, which then count as older than
			// 20000.
			this.m_SerVersion = 0;
			SerializationInfoEnumerator infoEnumerator = info.GetEnumerator();
			// Searched by name because GetInt32 on a missing key throws.
			while (infoEnumerator.MoveNext())
			{
				if (infoEnumerator.Current.Name.Equals("m_SerVersionP2HeatTransferCoefficientVentilationMechanical"))
				{
					this.m_SerVersion = info.GetInt32("m_SerVersionP2HeatTransferCoefficientVentilationMechanical");
					break;
				}
			}

			this.m_fn_mech = info.GetSingle("m_fn_mech");
			this.m_fn_mech_ABL = info.GetSingle("m_fn_mech_ABL");
			this.m_fn_mech_ZUL = info.GetSingle("m_fn_mech_ZUL");
			this.m_fVdot_mech_b = info.GetSingle("m_fVdot_mech_b");
			this.m_ff_V_mech = info.GetSingle("m_ff_V_mech");			

			// Runs after the base constructor has set fValue, so for old streams the value stored
			// under m_fH_V_mech overrides it; a stream without any version key, for example, takes
			// this branch.
			if (this.m_SerVersion < 20000)
			{
				// Wert von Parent-Klasse
				this.fValue = info.GetSingle("m_fH_V_mech");				
			}

			// Reset to the current version so a later write emits the 20000 layout, whose
			// GetObjectData here does not add m_fH_V_mech.
			this.m_SerVersion = 20000;
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2HeatTransferCoefficientVentilationMechanical", this.m_SerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_fn_mech", this.m_fn_mech);
			info.AddValue("m_fn_mech_ABL", this.m_fn_mech_ABL);
			info.AddValue("m_fn_mech_ZUL", this.m_fn_mech_ZUL);
			info.AddValue("m_fVdot_mech_b", this.m_fVdot_mech_b);
			info.AddValue("m_ff_V_mech", this.m_ff_V_mech);
		}

		#endregion

	}
}
