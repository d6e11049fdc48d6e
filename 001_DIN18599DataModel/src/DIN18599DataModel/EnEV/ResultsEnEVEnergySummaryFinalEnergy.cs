using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices; 
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Final energy per energy source as monthly values. The instance itself holds the net monthly
	/// total of the uses, and the source data (factors, CO2) travels alongside.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)] //Visual Basic can only access COM classes, which are exposed via IDispatch interface
	[ComVisibleAttribute(true)]
	public class ResultsEnEVEnergySummaryFinalEnergy : P0MonthlyValue, ICloneable
	{
        protected string m_strObjectID;

		private P0MonthlyValue m_Heating = new P0MonthlyValue();

		private P0MonthlyValue m_DHW = new P0MonthlyValue();

		private P0MonthlyValue m_Lighting = new P0MonthlyValue();

		private P0MonthlyValue m_Ventilation = new P0MonthlyValue();

		private P0MonthlyValue m_Cooling = new P0MonthlyValue();

		private P0MonthlyValue m_Q_f_x = new P0MonthlyValue();

		private P0MonthlyValue m_Q_prod_x = new P0MonthlyValue();

		private string m_strEnergySourceID		= "";

		private string m_strEnergySourceName		= "";

		/// <summary>
		/// The factors default to 1 and CO2 to 0, so an object that has not been configured leaves
		/// converted values unchanged and adds no emissions.
		/// </summary>
		private float m_fConversionFactor		= 1.0f;

		private float m_fConversionFactorTotal		= 1.0f;

		private float m_ff_HS_HI		= 1.0f;

		private float m_fCO2		= 0.0f;

		public string strEnergySourceID
		{
			get
			{
				return m_strEnergySourceID;
			}
			set
			{
				m_strEnergySourceID = value;
			}
		}


		public string strEnergySourceName
		{
			get
			{
				return m_strEnergySourceName;
			}
			set
			{
				m_strEnergySourceName = value;
			}
		}


		public float fConversionFactor
		{
			get
			{
				return m_fConversionFactor;
			}
			set
			{
				m_fConversionFactor = value;
			}
		}


		public float fConversionFactorTotal
		{
			get
			{
				return m_fConversionFactorTotal;
			}
			set
			{
				m_fConversionFactorTotal = value;
			}
		}


		public float ff_HS_HI
		{
			get
			{
				return m_ff_HS_HI;
			}
			set
			{
				m_ff_HS_HI = value;
			}
		}


		public float fCO2
		{
			get
			{
				return m_fCO2;
			}
			set
			{
				m_fCO2 = value;
			}
		}

		public ResultsEnEVEnergySummaryFinalEnergy()

		{
		}


		/// <summary>
		/// Deep copy of each monthly series, so changing the clone does not touch the source. A
		/// null source throws.
		/// </summary>
		public ResultsEnEVEnergySummaryFinalEnergy(ResultsEnEVEnergySummaryFinalEnergy pSource)
			: base(pSource)
		{
			m_strObjectID			= pSource.m_strObjectID;
			strEnergySourceID		= pSource.strEnergySourceID;
			strEnergySourceName		= pSource.strEnergySourceName;
			fConversionFactor		= pSource.fConversionFactor;
			fConversionFactorTotal	= pSource.fConversionFactorTotal;
			ff_HS_HI				= pSource.ff_HS_HI;
			fCO2					= pSource.fCO2;

			m_Heating = new P0MonthlyValue(pSource.Heating);

			m_DHW = new P0MonthlyValue(pSource.DHW);

			m_Lighting = new P0MonthlyValue(pSource.Lighting);

			m_Ventilation = new P0MonthlyValue(pSource.Ventilation);

			m_Cooling = new P0MonthlyValue(pSource.Cooling);

			m_Q_f_x = new P0MonthlyValue(pSource.Q_f_x);

			m_Q_prod_x = new P0MonthlyValue(pSource.fQ_prod_x);
		}

		public object Clone()
		{
			return CloneThis();
		}


		public ResultsEnEVEnergySummaryFinalEnergy CloneThis()
		{
			return new ResultsEnEVEnergySummaryFinalEnergy(this);
		}

        /// <summary>
        /// The parts are totalled first so that each has its own sum. The month loop assumes 12
        /// entries in every series, and base.AddUp then forms the total of this object's months.
        /// </summary>
        public override void AddUp()
		{
			m_Heating.AddUp();
			m_DHW.AddUp();
			m_Lighting.AddUp();
			m_Ventilation.AddUp();
			m_Cooling.AddUp();
			m_Q_f_x.AddUp();
			m_Q_prod_x.AddUp();
			for (int i = 0; i < 12; i++)
			{
				// Example for one month: heating 50, DHW 10, lighting 5, ventilation 3, cooling 2,
				// Q_f_x 4, Q_prod_x 6 give 68.
				fValues[i] = m_Heating.fValues[i] + m_DHW.fValues[i] + m_Lighting.fValues[i] + m_Ventilation.fValues[i] + m_Cooling.fValues[i] + m_Q_f_x.fValues[i] - m_Q_prod_x.fValues[i];
			}
			base.AddUp();

		}

		/// <summary>
		/// Resets the outputvalue of this object to zero.
		/// </summary>
		public override void Reset()
		{
			// Replaces each part with a new instance instead of clearing it. References a caller
			// took earlier keep their old values.
			base.Reset();

			m_Heating = new P0MonthlyValue();

			m_DHW = new P0MonthlyValue();

			m_Lighting = new P0MonthlyValue();

			m_Ventilation = new P0MonthlyValue();

			m_Cooling = new P0MonthlyValue();

			m_Q_f_x = new P0MonthlyValue();

			m_Q_prod_x = new P0MonthlyValue();
		}

		/// <summary>
		/// ID to identify if this object is resulting from a unit or from an (eg. whole building result);
		/// where none is set, the ID of its energy source
		/// </summary>
		public string strObjectID
		{
			get
			{
				return m_strObjectID ?? m_strEnergySourceID;
			}
			set
			{
				m_strObjectID = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the heating needs
		/// </summary>
		public P0MonthlyValue Heating
		{
			get
			{
				return m_Heating;
			}
			set
			{
				m_Heating = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the domestic hot wather needs
		/// </summary>
		public P0MonthlyValue DHW
		{
			get
			{
				return m_DHW;
			}
			set
			{
				m_DHW = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the lighting needs
		/// </summary>
		public P0MonthlyValue Lighting
		{
			get
			{
				return m_Lighting;
			}
			set
			{
				m_Lighting = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the ventilation needs
		/// </summary>
		public P0MonthlyValue Ventilation
		{
			get
			{
				return m_Ventilation;
			}
			set
			{
				m_Ventilation = value;
			}
		}


		/// <summary>
		/// primary energy demand, which is required to fulfill the cooling needs
		/// </summary>
		public P0MonthlyValue Cooling
		{
			get
			{
				return m_Cooling;
			}
			set
			{
				m_Cooling = value;
			}
		}

		/// <summary>
		/// other end energy demand (also including metering energy demand,
		/// primary energy of the surface exposure)
		/// </summary>
		public P0MonthlyValue Q_f_x //eigentlich fPrimaerenergieBedfOberflExposition und die Energie Metering erfordernis
		{
			get
			{
				return m_Q_f_x;
			}
			set
			{
				m_Q_f_x = value;
			}
		}

		
		/// <summary>
		/// primary energy demand for sold energy
		/// </summary>
		public P0MonthlyValue fQ_prod_x	 //eigentlich PrimaerenergieBedf für verkauften Strom
		{
			get
			{
				return m_Q_prod_x;
			}
			set
			{
				m_Q_prod_x = value;
			}
		}
	}
}
