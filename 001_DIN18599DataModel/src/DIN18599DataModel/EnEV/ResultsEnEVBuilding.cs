using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices; 
using System.Runtime.Serialization;
using System.Security;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Building-level results with hand-written versioned serialization. New fields must be read
	/// behind a version check, or older files will fail to load.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)] //Visual Basic can only access COM classes, which are exposed via IDispatch interface
	[ComVisibleAttribute(true)]
	public class ResultsEnEVBuilding : ISerializable, ICloneable
	{
        private float m_fQ_p_max = 0.0f;
        private float m_fQ_p_exist = 0.0f;

		/// <summary>
		/// Current layout number. 20015 added the scalar Q_p values, 20018 added the H_T
		/// building-part lists and A_NGF, and 20019 the flag of the simplified calculation.
		/// </summary>
		private int	m_iSerVersionResultsEnEVBuilding = 20019;

		private float m_fV_e		= 0.0f;

		private ResultsEnEVPrimaryEnergy m_Q_p_exist = new ResultsEnEVPrimaryEnergy();

		private ResultsEnEVPrimaryEnergy m_Q_p_max = new ResultsEnEVPrimaryEnergy();

		private float m_fA_NGF		= 0.0f;

		private ResultsEnEVA m_A = new ResultsEnEVA();

		private bool m_bConsiderHeating		= false;

		private bool m_bConsiderCooling		= false;

		private bool m_bConsiderSteam		= false;

		private bool m_bConsiderDHW		= false;

		private bool m_bConsiderLigthing		= false;

		private bool m_bConsiderAuxVentilation		= false;

		private bool m_bSimplifiedCalculationForNRBuildingsIsApplied		= false;

	    private ResultsEnEVHtBuildingParts m_H_T_BuildingPartsBelow19 = new ResultsEnEVHtBuildingParts();

	    private ResultsEnEVHtBuildingParts m_H_T_BuildingPartsEqualOrGreater19 = new ResultsEnEVHtBuildingParts();

		public object Clone()

		{
			return CloneThis();
		}

		public ResultsEnEVBuilding CloneThis()
		{
			return new ResultsEnEVBuilding(this);
		}

		/// <summary>
		/// The clone deep-copies A and the H_T lists but does not copy the ResultsEnEVPrimaryEnergy
		/// objects m_Q_p_exist and m_Q_p_max. Those stay at fresh defaults in the copy.
		/// </summary>
		public ResultsEnEVBuilding(ResultsEnEVBuilding pExistingObject)
		{
			if (pExistingObject == null) return;

			m_fV_e = pExistingObject.m_fV_e;

			m_A = new ResultsEnEVA(pExistingObject.m_A);

			m_bConsiderHeating = pExistingObject.m_bConsiderHeating;

			m_bConsiderCooling = pExistingObject.m_bConsiderCooling;

			m_bConsiderSteam = pExistingObject.m_bConsiderSteam;

			m_bConsiderDHW = pExistingObject.m_bConsiderDHW;

			m_bConsiderLigthing = pExistingObject.m_bConsiderLigthing;

			m_bConsiderAuxVentilation = pExistingObject.m_bConsiderAuxVentilation;

            m_fQ_p_max = pExistingObject.m_fQ_p_max;

            m_fQ_p_exist = pExistingObject.m_fQ_p_exist;

			m_fA_NGF = pExistingObject.m_fA_NGF;

			m_bSimplifiedCalculationForNRBuildingsIsApplied = pExistingObject.m_bSimplifiedCalculationForNRBuildingsIsApplied;

            m_H_T_BuildingPartsBelow19 = new ResultsEnEVHtBuildingParts(pExistingObject.m_H_T_BuildingPartsBelow19);

            m_H_T_BuildingPartsEqualOrGreater19 = new ResultsEnEVHtBuildingParts(pExistingObject.m_H_T_BuildingPartsEqualOrGreater19);

		}


		public ResultsEnEVBuilding()
		{
            m_fQ_p_max = 0.0f;
            m_fQ_p_exist = 0.0f;
			m_fV_e	= 0.0f;
			m_fA_NGF	= 0.0f;
			m_A	= new ResultsEnEVA();
			m_bConsiderHeating	= false;
			m_bConsiderCooling	= false;
			m_bConsiderSteam	= false;
			m_bConsiderDHW	= false;
			m_bConsiderLigthing	= false;
			m_bConsiderAuxVentilation	= false;
		}

        /// <summary>
		/// get/set maximum primary energy
		/// </summary>
		public float fQ_p_max
		{
			get
			{
				return m_fQ_p_max;
			}
			set
			{
                m_fQ_p_max = value;
			}
		}

        /// <summary>
		/// get/set existing primary energy
		/// </summary>
		public float fQ_p_exist
		{
			get
			{
				return m_fQ_p_exist;
			}
			set
			{
                m_fQ_p_exist = value;
			}
		}

		/// <summary>
		/// get/set existing primary energy
		/// </summary>
		public ResultsEnEVPrimaryEnergy Q_p_exist
		{
			get
			{
				return m_Q_p_exist;
			}
			set
			{
				m_Q_p_exist = value;
			}
		}

		/// <summary>
		/// get/set maximum primary energy
		/// </summary>
		public ResultsEnEVPrimaryEnergy Q_p_max
		{
			get
			{
				return m_Q_p_max;
			}
			set
			{
				m_Q_p_max = value;
			}
		}

		/// <summary>
		/// get/set volume based on outer dimension
		/// </summary>
		public float fV_e
		{
			get
			{
				return m_fV_e;
			}
			set
			{
				m_fV_e = value;
			}
		}

		/// <summary>
		/// get/set net floor area
		/// </summary>
		public float fA_NGF
		{
			get
			{
				return m_fA_NGF;
			}
			set
			{
				m_fA_NGF = value;
			}
		}

		/// <summary>
		/// get/set summed area of all transmission
		/// </summary>
		public ResultsEnEVA A
		{
			get
			{
				return m_A;
			}
			set
			{
				m_A = value;
			}
		}

		/// <summary>
		/// the building parts with H_T&lt;0.19W/(m²,K)
		/// </summary>
		public ResultsEnEVHtBuildingParts H_T_BuildingPartsBelow19
		    {
		        get { return m_H_T_BuildingPartsBelow19; }
		        set { m_H_T_BuildingPartsBelow19 = value; }
		    }

        /// <summary>
        /// the building parts with H_T&gt;=0.19W/(m²,K)
        /// </summary>
	    public ResultsEnEVHtBuildingParts H_T_BuildingPartsEqualOrGreater19
		    {
		        get { return m_H_T_BuildingPartsEqualOrGreater19; }
		        set { m_H_T_BuildingPartsEqualOrGreater19 = value; }
		    }
		/// <summary>
		/// consider heating for building
		/// </summary>
		public bool bConsiderHeating
		{
			get
			{
				return m_bConsiderHeating;
			}
			set
			{
				m_bConsiderHeating = value;
			}
		}

		/// <summary>
		/// consider cooling for building
		/// </summary>
		public bool bConsiderCooling
		{
			get
			{
				return m_bConsiderCooling;
			}
			set
			{
				m_bConsiderCooling = value;
			}
		}


		/// <summary>
		/// consider steam for building
		/// </summary>
		public bool bConsiderSteam
		{
			get
			{
				return m_bConsiderSteam;
			}
			set
			{
				m_bConsiderSteam = value;
			}
		}


		/// <summary>
		/// consider domestic hot water for building
		/// </summary>
		public bool bConsiderDHW
		{
			get
			{
				return m_bConsiderDHW;
			}
			set
			{
				m_bConsiderDHW = value;
			}
		}


		/// <summary>
		/// consider lighting for building
		/// </summary>
		public bool bConsiderLigthing
		{
			get
			{
				return m_bConsiderLigthing;
			}
			set
			{
				m_bConsiderLigthing = value;
			}
		}


		/// <summary>
		/// consider ventilation system for building
		/// </summary>
		public bool bConsiderAuxVentilation
		{
			get
			{
				return m_bConsiderAuxVentilation;
			}
			set
			{
				m_bConsiderAuxVentilation = value;
			}
		}

		public bool bSimplifiedCalculationForNRBuildingsIsApplied
		{
			get
			{
				return m_bSimplifiedCalculationForNRBuildingsIsApplied;
			}
			set
			{
				m_bSimplifiedCalculationForNRBuildingsIsApplied = value;
			}
		}

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected ResultsEnEVBuilding(SerializationInfo info, StreamingContext context)  //ISerializable
		{
			// The version entry is searched for rather than read directly, so a stream without it
			// does not throw. In that case the field's initializer value of 20019 is used.
			foreach (SerializationEntry entry in info)
			{
				if (entry.Name == "m_SerVersionResultsEnEVBuilding")
				{
					m_iSerVersionResultsEnEVBuilding = Convert.ToInt32(entry.Value);
				}
			}

			// These fields exist in every version, so they are read unconditionally. A missing
			// name throws a SerializationException.
			m_fV_e	= (float)info.GetSingle("m_fV_e");
			m_A	= (ResultsEnEVA)info.GetValue("m_A",typeof(ResultsEnEVA));
			m_bConsiderHeating	= (bool)info.GetBoolean("m_bConsiderHeating");
			m_bConsiderCooling	= (bool)info.GetBoolean("m_bConsiderCooling");
			m_bConsiderSteam	= (bool)info.GetBoolean("m_bConsiderSteam");
			m_bConsiderDHW	= (bool)info.GetBoolean("m_bConsiderDHW");
			m_bConsiderLigthing	= (bool)info.GetBoolean("m_bConsiderLigthing");
			m_bConsiderAuxVentilation	= (bool)info.GetBoolean("m_bConsiderAuxVentilation");

            // Streams before 20015 have no Q_p scalars, and asking for them would throw, so they
            // default to 0.
            if (m_iSerVersionResultsEnEVBuilding < 20015)  // if old version
            {
                // required to load old projects
                m_fQ_p_max = 0;
                m_fQ_p_exist = 0;
            }
            else  // is a recent version
            {
                // reading object data
                m_fQ_p_max = (float)info.GetSingle("m_fQ_p_max");
                m_fQ_p_exist = (float)info.GetSingle("m_fQ_p_exist");
            }


            // Streams before 20018 lack the H_T lists and A_NGF; empty lists and 0 are used so
            // these properties are never null after loading.
            if (m_iSerVersionResultsEnEVBuilding < 20018)  // if old version
		    {
		        this.m_H_T_BuildingPartsBelow19 = new ResultsEnEVHtBuildingParts();
		        m_H_T_BuildingPartsEqualOrGreater19 = new ResultsEnEVHtBuildingParts();
		        m_fA_NGF = 0.0f;
		    }
		    else
		    {
		        this.m_H_T_BuildingPartsBelow19 = (ResultsEnEVHtBuildingParts)info.GetValue("m_H_T_BuildingPartsBelow19", typeof(ResultsEnEVHtBuildingParts));
		        m_H_T_BuildingPartsEqualOrGreater19 = (ResultsEnEVHtBuildingParts)info.GetValue("m_H_T_BuildingPartsEqualOrGreater19", typeof(ResultsEnEVHtBuildingParts));
		        m_fA_NGF = (float)info.GetSingle("m_fA_NGF");
            }

            // Streams before 20019 lack the flag of the simplified calculation; it stays false.
            if (m_iSerVersionResultsEnEVBuilding >= 20019)
                m_bSimplifiedCalculationForNRBuildingsIsApplied = info.GetBoolean("m_bSimplifiedCalculationForNRBuildingsIsApplied");

            // After loading, the object counts as the current layout, so saving it again upgrades
            // the file.
            m_iSerVersionResultsEnEVBuilding = 20019; // reset version number
	    }

		/// <summary>
		/// Achieving the ISerializable interface
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		public void GetObjectData(SerializationInfo info, StreamingContext context)  //ISerializable
		{
			// The Q_p_exist and Q_p_max objects are not written here, so after a save and load
			// they come back as new default instances.
			info.AddValue("m_SerVersionResultsEnEVBuilding",m_iSerVersionResultsEnEVBuilding);

			info.AddValue("m_fV_e",m_fV_e);
			info.AddValue("m_A",m_A);
			info.AddValue("m_bConsiderHeating",m_bConsiderHeating);
			info.AddValue("m_bConsiderCooling",m_bConsiderCooling);
			info.AddValue("m_bConsiderSteam",m_bConsiderSteam);
			info.AddValue("m_bConsiderDHW",m_bConsiderDHW);
			info.AddValue("m_bConsiderLigthing",m_bConsiderLigthing);
			info.AddValue("m_bConsiderAuxVentilation",m_bConsiderAuxVentilation);

            info.AddValue("m_fQ_p_max", m_fQ_p_max);
            info.AddValue("m_fQ_p_exist", m_fQ_p_exist);

			info.AddValue("m_fA_NGF", m_fA_NGF);
            info.AddValue("m_H_T_BuildingPartsBelow19", m_H_T_BuildingPartsBelow19);
            info.AddValue("m_H_T_BuildingPartsEqualOrGreater19", m_H_T_BuildingPartsEqualOrGreater19);
            info.AddValue("m_bSimplifiedCalculationForNRBuildingsIsApplied", m_bSimplifiedCalculationForNRBuildingsIsApplied);
		}
	}
}
