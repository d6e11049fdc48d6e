using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices; 
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Final energy by use including auxiliary electricity. It has no custom serialization, so
	/// fields are stored by name.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)] //Visual Basic can only access COM classes, which are exposed via IDispatch interface
	[ComVisibleAttribute(true)]
	public class ResultsEnEVFinalEnergy : P0ResultsBaseClass
	{
        protected string m_strObjectID;

		public ResultsEnEVFinalEnergy()
		{
			Reset();
		}

		public override void Reset()
		{
			fValue	= 0.0f;

			m_fHeating	= 0.0f;

			m_fDHW	= 0.0f;

			m_fAux_Heating	= 0.0f;

			m_fAux_DHW	= 0.0f;

			m_fAux_Ventilation	= 0.0f;

			m_fCooling	= 0.0f;

			m_fAux_Cooling	= 0.0f;

			m_fQ_prod_x	= 0.0f;
		}

	    public override void AddUp()
		{
			// Only the sold energy is subtracted. Example: 80+15+3+1+2+0+0-5 gives 96.
			fValue = m_fHeating + m_fDHW + m_fAux_Heating + m_fAux_DHW + m_fAux_Ventilation + m_fCooling + m_fAux_Cooling - m_fQ_prod_x;
		}

		/// <summary>
		/// Q_prod_x is left as is, and fValue is not refreshed until AddUp runs again.
		/// </summary>
		public void RemoveValuesBelowZero()
		{
			if (m_fHeating < 0.0f)
			{
				m_fHeating = 0.0f;
			}
			if (m_fAux_Heating < 0.0f)
			{
				m_fAux_Heating = 0.0f;
			}
			if (m_fDHW < 0.0f)
			{
				m_fDHW = 0.0f;
			}
			if (m_fAux_DHW < 0.0f)
			{
				m_fAux_DHW = 0.0f;
			}
			if (m_fAux_Ventilation < 0.0f)
			{
				m_fAux_Ventilation = 0.0f;
			}
			if (m_fCooling < 0.0f)
			{
				m_fCooling = 0.0f;
			}
			if (m_fAux_Cooling < 0.0f)
			{
				m_fAux_Cooling = 0.0f;
			}
		}

		/// <summary>
		/// ID to identify if this object is resulting from a unit or from an (eg. whole building result)
		/// </summary>
		public string strObjectID
		{
			get
			{
				return m_strObjectID;
			}
			set
			{
				m_strObjectID = value;
			}
		}


		/// <summary>
		/// energy demand, which is required to fulfill the heating needs
		/// </summary>
		public float fHeating
		{
			get
			{
				return m_fHeating;
			}
			set
			{
				m_fHeating = value;
			}
		}


		/// <summary>
		/// energy demand, which is required to fulfill the domestic hot wather needs
		/// </summary>
		public float fDHW
		{
			get
			{
				return m_fDHW;
			}
			set
			{
				m_fDHW = value;
			}
		}


		/// <summary>
		/// energy demand, which is required to fulfill the electric power for heating needs
		/// </summary>
		public float fAux_Heating
		{
			get
			{
				return m_fAux_Heating;
			}
			set
			{
				m_fAux_Heating = value;
			}
		}


		/// <summary>
		/// energy demand, which is required to fulfill the electric power for domestic hot wather needs
		/// </summary>
		public float fAux_DHW
		{
			get
			{
				return m_fAux_DHW;
			}
			set
			{
				m_fAux_DHW = value;
			}
		}


		/// <summary>
		/// energy demand, which is required to fulfill the electric power for ventilation needs
		/// </summary>
		public float fAux_Ventilation
		{
			get
			{
				return m_fAux_Ventilation;
			}
			set
			{
				m_fAux_Ventilation = value;
			}
		}


		/// <summary>
		/// energy demand, which is required to fulfill the cooling needs
		/// </summary>
		public float fCooling
		{
			get
			{
				return m_fCooling;
			}
			set
			{
				m_fCooling = value;
			}
		}

		/// <summary>
		/// energy demand, which is required to fulfill the electric power for cooling needs
		/// </summary>
		public float fAux_Cooling
		{
			get
			{
				return m_fAux_Cooling;
			}
			set
			{
				m_fAux_Cooling = value;
			}
		}

		/// <summary>
		/// energy demand for sold energy
		/// </summary>
		public float fQ_prod_x	 //eigentlich PrimaerenergieBedf für verkauften Strom
		{
			get
			{
				return m_fQ_prod_x;
			}
			set
			{
				m_fQ_prod_x = value;
			}
		}

		private float m_fHeating		= 0.0f;

		private float m_fDHW		= 0.0f;

		private float m_fAux_Heating		= 0.0f;

		private float m_fAux_DHW		= 0.0f;

		private float m_fAux_Ventilation		= 0.0f;

		private float m_fCooling		= 0.0f;

		private float m_fAux_Cooling		= 0.0f;

		private float m_fQ_prod_x		= 0.0f;
	}
}
