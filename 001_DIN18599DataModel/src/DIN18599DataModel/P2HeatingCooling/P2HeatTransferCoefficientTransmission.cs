/*
 * Collects five float transmission parts and totals them into the inherited fValue. Reset zeroes
 * the total and every part, and AddUp then recomputes the total from the parts. The fields are
 * internal, so code in the same assembly can set them without going through the properties.
 */
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - HeatTransferCoefficientTransmission Class
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual),ComVisible(true)]
	public class P2HeatTransferCoefficientTransmission : P0ResultsBaseClass
	{
		#region "Class members"
		internal float m_fH_T_D;						//	Übertragung ins Außenklima
		internal float m_fH_T_iu;						//	Übertragung durch angrenzende unbeheizte Bereiche
		internal float m_fH_T_iz;			
		internal	float	m_fH_T_s;						//	Übertragung zum Erdreich
		internal	float	m_fH_T_WB;		
		#endregion		
		#region "Construction"

		public P2HeatTransferCoefficientTransmission(){}			

		~P2HeatTransferCoefficientTransmission()
		{
		}
		#endregion
		#region "Public properties"
		public float fH_T_s
		{
			get{return m_fH_T_s;} 
			set{m_fH_T_s = value;} 
		}		
		
		public float fH_T_iz
		{
			get{return m_fH_T_iz;} 
			set{m_fH_T_iz = value;} 
		}

		public float fH_T_WB
		{
			get{return m_fH_T_WB;} 
			set{m_fH_T_WB = value;} 
		}		
		#endregion
		#region "P1-Klasse"
		public override void Reset()
		{
			this.fValue = 0;
			this.m_fH_T_D = 0;
			this.m_fH_T_iu = 0;
			this.m_fH_T_iz = 0;
			this.m_fH_T_s = 0;
			this.m_fH_T_WB = 0;
		}

		/// <summary>
		/// Plain sum of the five parts, replacing any earlier total; for example D=50, iu=10, iz=0,
		/// s=20, WB=5 gives fValue=85. Parts changed after this call are not reflected until AddUp
		/// runs again.
		/// </summary>
		public override void AddUp()
		{
			this.fValue =  this.m_fH_T_D 
				+ this.m_fH_T_iu 
				+ this.m_fH_T_iz 
				+ this.m_fH_T_s 
				+ this.m_fH_T_WB;
		}
		#endregion

		public float fH_T_iu
		{
			get{return m_fH_T_iu;} 
			set{m_fH_T_iu = value;} 
		}

		public float fH_T_D
		{
			get{return m_fH_T_D;} 
			set{m_fH_T_D = value;} 
		}
	}
}
