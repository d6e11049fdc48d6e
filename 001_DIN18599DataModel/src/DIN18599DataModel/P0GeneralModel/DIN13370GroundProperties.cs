using System;
using System.Xml.Serialization;
using System.Runtime.Serialization;

// commands to serialise/deserialise the class DIN13370GroundProperties.
namespace DIN18599DataModel.P0GeneralModel
	{
   /// <summary>
   /// Ground and groundwater properties used for ground heat transfer. A -1 in lambda, rhoc or f_w
   /// marks "not available".
   /// </summary>
   [ Serializable()]
   [ System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ System.Runtime.InteropServices.ComVisible(true)]
   public class DIN13370GroundProperties : ISerializable,ICloneable
      {
      #region Constructors, destructor, cloning
      /// <summary>
      /// Clone function for the case that compositum object inherit the leaf supplied as argument
      /// </summary>
      public object Clone() => this.CloneThis();

      /// <summary>
      /// Clone function for the case that a leaf is supplied as argument, if neccessary
      /// </summary>
      public DIN13370GroundProperties CloneThis()
         {
         DIN13370GroundProperties clonedObject = new DIN13370GroundProperties(this);
         return clonedObject;
			}

      private int m_SerVersionDIN13370GroundProperties = 20020;

      // property backing variables
      private Int16 m_enumGroundType = 1;
      private float m_flambda = -1.0f;
      private float m_frhoc = -1.0f;
      private float m_fv = 3.0f;
      private Int16 m_enumLocation = 1;
      private float m_ff_w = -1.0f;
      private bool m_bFlowingGroundWater;
      private float m_fz_w = 5.0f;
      /// <summary>
      /// The defaults are 1e-6 m/s for flow velocity and 4.18e6 J/(m³K) for water heat capacity;
      /// older files keep them because those files lack the groundwater fields.
      /// </summary>
      private float m_fq_w = 1e-6f;
      private float m_frohc_w = 4.18e6f;
      private float m_fl;

		/// <summary>CopyConstructor</summary>
		/// <param name="pExistingObject">
		/// This is the existing object from which to create the new object.
		/// </param>
		public DIN13370GroundProperties(DIN13370GroundProperties pExistingObject)
			{
			if(pExistingObject == null)
				{
				return;
				}

			this.m_enumGroundType = pExistingObject.m_enumGroundType;
			this.m_flambda = pExistingObject.m_flambda;
			this.m_frhoc = pExistingObject.m_frhoc;
			this.m_fv = pExistingObject.m_fv;
			this.m_enumLocation = pExistingObject.m_enumLocation;
			this.m_ff_w = pExistingObject.m_ff_w;
			this.m_bFlowingGroundWater = pExistingObject.m_bFlowingGroundWater;
			this.m_fz_w = pExistingObject.m_fz_w;
			this.m_fq_w = pExistingObject.m_fq_w;
			this.m_frohc_w = pExistingObject.m_frohc_w;
			this.m_fl = pExistingObject.m_fl;
			}

      /// <summary>Constructor that builds an object of this class with default values</summary>
      public DIN13370GroundProperties()
			{
			}


      /// <summary>Destructor</summary>
      ~DIN13370GroundProperties()
			{
			}
			#endregion Constructors

		/// <summary>
		/// This property defines the type of ground.
		/// see enum DIN18599Enumerations.P4Enums.enumGroundType
		/// </summary>
		public Int16 enumGroundType
			{
			get
				{
				return m_enumGroundType;
				}
			set
				{
				m_enumGroundType = value;
				}
			}

		/// <summary>
		/// This attribute defines the thermal conductivity of the ground, if relevant. Otherwise it's value is -1
		/// </summary>
		public float flambda
			{
			get
				{
				return m_flambda;
				}
			set
				{
				m_flambda = value;
				}
			}

		/// <summary>
      /// This attribute defines the volumetric heat capacity of the ground, if relevant. Otherwise it's value is -1
		/// </summary>
		public float frhoc
			{
			get
				{
				return m_frhoc;
				}
			set
				{
				m_frhoc = value;
				}
			}

		/// <summary>
      /// Aeration factor for the soil layer above the highest level of the groundwater in case of groundwater. [m/s]
      /// The default value will be 3 m/s, when the user does not supply a value.
      /// a variable is used because it is required by VBA
		/// </summary>
		public float fv
			{
			get
				{
				return m_fv;
				}
			set
				{
				m_fv = value;
				}
			}

		/// <summary>
      /// This attribute defines the location of a body in relation to the ground water. No value is valid for a surface area or node, when m_enumInterface is 9. 
		/// see enumeration DIN18599Enumerations.P2Enums.enumLocation.
		/// </summary>
		public Int16 enumLocation
			{
			get
				{
				return m_enumLocation;
				}
			set
				{
				m_enumLocation = value;
				}
			}

      /// <summary>
      /// m_ff_w defines the groundwater factor for calculation of horizontal temperature coefficients at the interface with the ground. It is -1 when it is not available
      /// a variable is used because it is required by VBA
      /// </summary>
      public float ff_w
			{
			get
				{
				return m_ff_w;
				}
			set
				{
				m_ff_w = value;
				}
			}

		/// <summary>
      /// m_bFlowingGroundWater gives the information about hydrogeological situation.
		/// If m_bFlowingGroundWater is false, the construction in the ground is situated in a layer of water (lake or sea)
		/// otherwise the construction is situated in the water filled ground layer of a water stream.
		/// Water filled ground layer means permeable soil.
		/// </summary>
		public bool bFlowingGroundWater
			{
			get
				{
				return m_bFlowingGroundWater;
				}
			set
				{
				m_bFlowingGroundWater = value;
				}
			}

		/// <summary>
      /// Depth of flowing ground water in relation to the lowest surface of the room or the lowest surface close to the body (p88 DIN15459)[m]
      /// a variable is used because it is required by VBA
      /// </summary>
      public float fz_w
			{
			get
				{
				return m_fz_w;
				}
			set
				{
				m_fz_w = value;
				}
			}

		/// <summary>
      /// m_fq_w denotes the velocity of flowing ground water flow at the layer of ground water. [m/s]
      /// In case of not flowing ground water it has the default value of 10^-6 m/s.
      /// a variable is used because it is required by VBA
		/// </summary>
		public float fq_w
			{
			get
				{
				return m_fq_w;
				}
			set
				{
				m_fq_w = value;
				}
			}

		/// <summary>
      /// m_frohc_w denotes the volumetric heat capacity of flowing ground water. [j/(m^3K)]
      /// In case of not flowing ground water it has the default value of  4.18 *10^6 J/(m3K).
      /// a variable is used because it is required by VBA
		/// </summary>
		public float frohc_w
			{
			get
				{
				return m_frohc_w;
				}
			set
				{
				m_frohc_w = value;
				}
			}

		/// <summary>
      /// m_fl denotes the additional parameter for flowing ground water. [m]
      /// It is the length of the body in the main direction of ground water flow,
      /// a variable is used because it is required by VBA
		/// </summary>
		public float fl
			{
			get
				{
				return m_fl;
				}
			set
				{
				m_fl = value;
				}
			}

      /// <summary>Constructor used for deserilisation</summary>
      protected DIN13370GroundProperties(SerializationInfo info, StreamingContext context)
			{
			// Files written without a version entry are treated as version 0. The loop scans the
			// entries because GetInt32 throws on a missing name.
			this.m_SerVersionDIN13370GroundProperties = 0;
			foreach(SerializationEntry oneEntry in info)
				{
				if(oneEntry.Name.Equals("m_SerVersionDIN13370GroundProperties"))
					{
					this.m_SerVersionDIN13370GroundProperties = info.GetInt32("m_SerVersionDIN13370GroundProperties");
					break;
					}
				}

			this.m_enumGroundType = info.GetInt16("m_enumGroundType");
			this.m_flambda = info.GetSingle("m_flambda");
			this.m_frhoc = info.GetSingle("m_frhoc");
			this.m_fv = info.GetSingle("m_fv");
			this.m_enumLocation = info.GetInt16("m_enumLocation");
			this.m_ff_w = info.GetSingle("m_ff_w");

			// The flowing-groundwater fields exist only from 20020 on; older files keep the field
			// initializers, for example z_w = 5 m.
			if(this.m_SerVersionDIN13370GroundProperties >= 20020)
				{
				this.m_bFlowingGroundWater = info.GetBoolean("m_bFlowingGroundWater");
				this.m_fz_w = info.GetSingle("m_fz_w");
				this.m_fq_w = info.GetSingle("m_fq_w");
				this.m_frohc_w = info.GetSingle("m_frohc_w");
				this.m_fl = info.GetSingle("m_fl");
				}

			// When serialising, it was made sure that the serialisation files are adapted to this layout
			this.m_SerVersionDIN13370GroundProperties = 20020;
			}

      /// <summary>Serialisation function called by the framework to serialise an object </summary>
      public void GetObjectData(SerializationInfo info, StreamingContext context)
			{
			info.AddValue("m_SerVersionDIN13370GroundProperties", this.m_SerVersionDIN13370GroundProperties);
			// serialise here
			info.AddValue("m_enumGroundType", m_enumGroundType);
			info.AddValue("m_flambda", m_flambda);
			info.AddValue("m_frhoc", m_frhoc);
			info.AddValue("m_fv", m_fv);
			info.AddValue("m_enumLocation", m_enumLocation);
			info.AddValue("m_ff_w", m_ff_w);
			info.AddValue("m_bFlowingGroundWater", m_bFlowingGroundWater);
			info.AddValue("m_fz_w", m_fz_w);
			info.AddValue("m_fq_w", m_fq_w);
			info.AddValue("m_frohc_w", m_frohc_w);
			info.AddValue("m_fl", m_fl);
			}
		}
	}
