using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices; 
using System.Security;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Primary energy split by use. Unlike the final energy result, this class is not
	/// [Serializable], and its copy constructor does not guard against a null source.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)] //Visual Basic can only access COM classes, which are exposed via IDispatch interface
	[ComVisibleAttribute(true)]
	public class ResultsEnEVEnergySummary : P0ResultsBaseClass, ICloneable
	{
        protected string m_strObjectID;

        /// <summary>
        /// A public field included in AddUp and Reset. Keep it in the copy constructor whenever the
        /// other values are.
        /// </summary>
        public float fDeductionPVFromAdditionalCalculationOfGEG;

        public ResultsEnEVEnergySummary()

		{
		}

		public object Clone()
		{
			return CloneThis();
		}

		public ResultsEnEVEnergySummary CloneThis()
		{
			return new ResultsEnEVEnergySummary(this);
		}

		public ResultsEnEVEnergySummary(ResultsEnEVEnergySummary pExistingObject)
			: base(pExistingObject)
		{
			// Reads through the property, while the others read the fields directly; the result is
			// the same.
			m_fHeating = pExistingObject.fHeating;

			m_strObjectID = pExistingObject.m_strObjectID;

			m_fDHW = pExistingObject.m_fDHW;

			m_fLighting = pExistingObject.m_fLighting;

			m_fVentilation = pExistingObject.m_fVentilation;

			m_fCooling = pExistingObject.m_fCooling;

			m_fQ_f_x = pExistingObject.m_fQ_f_x;

			m_fQ_prod_x = pExistingObject.m_fQ_prod_x;

            fDeductionPVFromAdditionalCalculationOfGEG = pExistingObject.fDeductionPVFromAdditionalCalculationOfGEG;

        }

	    public override void AddUp()
	    {
	        // Other demand is added, export and deductions are subtracted. Example: heating 100,
	        // DHW 20, lighting 10, ventilation 5, cooling 0, Q_f_x 3, Q_prod_x 7, PV 15 give 116.
	        // The result can be negative.
	        fValue = m_fHeating + m_fDHW + m_fLighting + m_fVentilation + m_fCooling + m_fQ_f_x - m_fQ_prod_x - fDeductionPVFromAdditionalCalculationOfGEG;
	    }

		/// <summary>
		/// Only the five use categories are clamped. Q_f_x, Q_prod_x and the PV deduction may stay
		/// negative, and fValue is not recomputed, so call AddUp afterwards.
		/// </summary>
		public void RemoveValuesBelowZero()
		{
			if (m_fHeating < 0.0f)
			{
				m_fHeating = 0.0f;
			}
			if (m_fDHW < 0.0f)
			{
				m_fDHW = 0.0f;
			}
			if (m_fLighting < 0.0f)
			{
				m_fLighting = 0.0f;
			}
			if (m_fVentilation < 0.0f)
			{
				m_fVentilation = 0.0f;
			}
			if (m_fCooling < 0.0f)
			{
				m_fCooling = 0.0f;
			}
		}

		/// <summary>
		/// Resets the outputvalue of this object to zero.
		/// </summary>
		public override void Reset()
		{
			fValue	= 0.0f;

			m_fHeating	= 0.0f;
			m_fDHW	= 0.0f;
			m_fLighting	= 0.0f;
			m_fVentilation	= 0.0f;
			m_fCooling	= 0.0f;
			m_fQ_f_x	= 0.0f;
			m_fQ_prod_x	= 0.0f;
            fDeductionPVFromAdditionalCalculationOfGEG = 0;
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
		/// primary energy demand, which is required to fulfill the heating needs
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
		/// primary energy demand, which is required to fulfill the domestic hot wather needs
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
		/// primary energy demand, which is required to fulfill the lighting needs
		/// </summary>
		public float fLighting
		{
			get
			{
				return m_fLighting;
			}
			set
			{
				m_fLighting = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the ventilation needs
		/// </summary>
		public float fVentilation
		{
			get
			{
				return m_fVentilation;
			}
			set
			{
				m_fVentilation = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the cooling needs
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
		/// other end energy demand (also including metering energy demand,
		/// primary energy of the surface exposure)
		/// </summary>
		public float fQ_f_x //eigentlich fPrimaerenergieBedfOberflExposition und die Energie Metering erfordernis
		{
			get
			{
				return m_fQ_f_x;
			}
			set
			{
				m_fQ_f_x = value;
			}
		}


		/// <summary>
		/// primary energy demand for sold energy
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

		private float m_fLighting		= 0.0f;

		private float m_fVentilation		= 0.0f;

		private float m_fCooling		= 0.0f;

		private float m_fQ_f_x		= 0.0f;

		private float m_fQ_prod_x		= 0.0f;
	}
}
