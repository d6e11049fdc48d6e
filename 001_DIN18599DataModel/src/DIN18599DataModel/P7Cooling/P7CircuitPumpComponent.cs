using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

using DIN18599DataModel.P0GeneralModel;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P5Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;
using static DIN18599DataModel.DIN18599Enumerations.P10Enums;


namespace DIN18599DataModel.P7Cooling
{
	#region P7CircuitPumpComponent

	/// <summary>
	/// COM clients get a dual interface generated from the public members, so renaming or
	/// reordering public members changes what those clients see. Saving and loading go through
	/// ISerializable, so every stored field must appear both in GetObjectData and in the
	/// deserialization constructor under the same key.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisibleAttribute(true)]
	
	[Serializable()]
	public class P7CircuitPumpComponent : P0ComponentHVAC, ISerializable, ICloneable
	{
		#region Member Variables

		// in this member variable will be saved the version of the used sctructure.
		// this will allow to load elder projects. 
		private int m_SerVersionP7CircuitPumpComponent = 49902;

		private short m_enumCalculationModePump;

		//Zirkulationspumpe			* grösste durch diese Komponente fliessender Zirkulationsvolumenstrom
		private string m_strPumpID;

		//Hydraulic balancing of circulation system

		private bool m_bHydraulicBalance;

		//Betreibungsart der Pumpe (bei mehreren parallelen Pumpen)
		private short m_enumOperationModePumps;

		//Hydraulic decoupling

		private	bool m_bHydraulicDecoupling;

		//Overflow valve
		private bool m_bOverflowValve;
		
		//Ratio of circulating volume flow rate between main route and worst route


		private float m_fRatioVdot_Z;

		//Indicator of whether a building is existing or new
		private bool m_bExistingBuilding;

		//Indicator of whether an electronic adaption of the pump is realized
		private bool m_bElectronicAdaption;

		//Indicator of whether the circ. pump is controlled (e.g. switched)
		private bool m_bPumpControled;

		//Standard value for maximal length Circulating system (Section 3.1.5, equation 20)
		private bool m_bL_max_Standard = true;

		//Specified value of the maximal length of the circulating system
		private float m_fL_max;

		//Adopt the Geometry (3D-Format) of the project (if this boolean = true)
		private bool m_bAdoptGeometry = true;

		//Geometry (3D-Format) of the AHU.
		private P0Geometry m_Geometry = new P0Geometry();

		//Length of the circulation system (Section 3.1.4, equation 18)
		private float m_fL;

		/// <summary>Power input of the pump</summary>
		private float m_fP_Pump;

		/// <summary>Daily hydraulic pump power output</summary>
		private float m_fP_d_hydr;

		/// <summary>Circulation volume flow rate</summary>
		private float m_fVdot_Z;
  
		//Temperature difference pos-neg fluid
		private float m_fdeltatheta_Z_cl;
 
		//Total pressing force of the circulating system
		private float m_fdeltap_Z;

		//Factor for the power loss in the envelope (Section 4.4.1, table 10.2)
		private float m_ff_Abgl;
   
		//Factor for the power loss caused by charging the circulation system of being switched off (Section 4.4.3, Tab.10.3)
		private float m_ff_e;
  
		//Factor for the power reduction by an electronic adaptation (Section 4.4.4, table 10.3)
		private float m_ff_Adap;

		//Factor for the negative air specification factor (surcharge)
		private float m_fb;

		//Factor for power reduction with fluid speed control
		private float m_fC_P1;

		//Factor for power reduction with fluid speed control
		private float m_fC_P2;

		//Loss to the surroundings (energy requirement, net)
		private float m_fQdot_Z;
 
		//Tag
		//daily energy requirements  (net; energy requirements of the surrounding environment)
		private P0MonthlyValue m_fQ_Z_d_aux = new P0MonthlyValue();
  
		//Daily hydraulic pump work
		private P0MonthlyValue m_fW_d_hydr = new P0MonthlyValue();

		//Daily operating hours of the circ. pump
		private P0MonthlyValue m_ft_d = new P0MonthlyValue();

		//Daily ratio of the pump loss to the total losses in the circulation system (Section 10.4.2, equation 27)
		private P0MonthlyValue m_fbeta_d = new P0MonthlyValue();

		//Daily average pump power output factor (Section 10.4.2, equation 28)
		private P0MonthlyValue m_fe_d = new P0MonthlyValue();

		/// <summary>
		/// useful average pump power output factor
		/// (Section 5.3.5.2, equation 27)
		/// </summary>
		private float m_ff_Nutz;

		private float m_ff_z;

		protected CircuitType m_enumCircuitType = CircuitType.NotDefined;

		private float m_fr_AdditionalDifferencialPressure = (float)0;
		#endregion



		#region Constructor / Destructor / Init

		/// <summary>
		/// copy constructor
		/// </summary>
		/// <param name="pExistingObject">object to make the copy from</param>
		/// <returns>no return value</returns>
		public P7CircuitPumpComponent (P7CircuitPumpComponent pExistingObject): base (pExistingObject)  
		{
		
			// A null source leaves only what the base copy constructor set, plus the field
			// initializers.
			if(pExistingObject == null) return;
		
			// The ID is copied as a field, not through the strPumpID setter, so the copy does not
			// raise the pump's reference count.
			this.m_strPumpID = pExistingObject.m_strPumpID;

			this.m_bHydraulicBalance = pExistingObject.m_bHydraulicBalance;
		
			this.m_enumOperationModePumps = pExistingObject.m_enumOperationModePumps;

			this.m_bHydraulicDecoupling = pExistingObject.m_bHydraulicDecoupling;
		
			this.m_bOverflowValve = pExistingObject.m_bOverflowValve;

			this.m_fRatioVdot_Z = pExistingObject.m_fRatioVdot_Z;

			this.m_bExistingBuilding = pExistingObject.m_bExistingBuilding;

			this.m_bElectronicAdaption = pExistingObject.m_bElectronicAdaption;

			this.m_bPumpControled = pExistingObject.m_bPumpControled;
		
			this.m_bL_max_Standard = pExistingObject.m_bL_max_Standard;

			this.m_fL_max = pExistingObject.m_fL_max;
		
			this.m_bAdoptGeometry = pExistingObject.m_bAdoptGeometry;

			// Geometry and the monthly series below are copied into new objects, so the clone and
			// the original never share them. A null source keeps the new default object instead of
			// null.
			if(pExistingObject.m_Geometry != null) m_Geometry = new P0Geometry (pExistingObject.m_Geometry);

			this.m_fL = pExistingObject.m_fL;

			this.m_fP_Pump = pExistingObject.m_fP_Pump;
			
			this.m_fP_d_hydr = pExistingObject.m_fP_d_hydr;
	
			this.m_fdeltatheta_Z_cl = pExistingObject.m_fdeltatheta_Z_cl;

			this.m_fdeltap_Z = pExistingObject.m_fdeltap_Z;

			this.m_ff_Abgl = pExistingObject.m_ff_Abgl;

			this.m_ff_e = pExistingObject.m_ff_e;

			this.m_ff_Adap = pExistingObject.m_ff_Adap;

			this.m_fb = pExistingObject.m_fb;

			this.m_fC_P1 = pExistingObject.m_fC_P1;
		
			this.m_fC_P2 = pExistingObject.m_fC_P2;

			this.m_fQdot_Z = pExistingObject.m_fQdot_Z;

			if(pExistingObject.m_fQ_Z_d_aux != null) m_fQ_Z_d_aux = new P0MonthlyValue (pExistingObject.m_fQ_Z_d_aux);

			if(pExistingObject.m_fW_d_hydr != null) m_fW_d_hydr = new P0MonthlyValue (pExistingObject.m_fW_d_hydr);

			if(pExistingObject.m_ft_d != null) m_ft_d = new P0MonthlyValue (pExistingObject.m_ft_d);

			if(pExistingObject.m_fbeta_d != null) m_fbeta_d = new P0MonthlyValue (pExistingObject.m_fbeta_d);

			if(pExistingObject.m_fe_d != null) m_fe_d = new P0MonthlyValue (pExistingObject.m_fe_d);

			m_enumCalculationModePump = pExistingObject.m_enumCalculationModePump;

			m_enumCircuitType = pExistingObject.m_enumCircuitType;

			this.m_ff_Nutz = pExistingObject.m_ff_Nutz;

			this.m_ff_z = pExistingObject.m_ff_z;

			// Copied through the property, which is a plain assignment.
			this.fr_AdditionalDifferencialPressure = pExistingObject.fr_AdditionalDifferencialPressure;
		}


		
		/// <summary>
		///Method: CloneLeaf()
		///			This method Clones the element
		/// </summary>
		/// <returns>
		///			P0BaseClass - this is the cloned leaf
		/// </returns>
		public override P0BaseClass CloneLeaf()
		{
			// A leaf clone runs the full copy constructor, including the base class part.
			return new P7CircuitPumpComponent(this);
		}

		
		/// <summary>
		/// simple cloning routunes
		/// </summary>
		/// <returns>Object</returns>
		public object Clone()
		{
			return (object) this.CloneThis();
		}
		/// <summary>
		/// Typed variant of Clone. It produces the same copy as CloneLeaf.
		/// </summary>
		public P7CircuitPumpComponent CloneThis()
		{
			return (new P7CircuitPumpComponent(this));
		}

		/// <summary>
		/// Default constructor is required for serialization.
		/// </summary>
		public P7CircuitPumpComponent()
		{
		}



		/// <summary>
		/// Destructor of P7CircuitPump
		/// </summary>
		/// <returns>Nothing</returns>
		~P7CircuitPumpComponent()
		{
		}


		/// <summary>
		/// Constructor 
		/// Sets all member variables.
		/// </summary>
		/// <param name="pstrID"> ID </param>
		/// <param name="pstrObjectName"> mostly String with UID!</param>
		/// <param name="pBuilding">Pointer to Building object</param>
		/// <returns>Nothing</returns>
		/// <remarks>
		///  uses Init member function
		/// </remarks>
		internal P7CircuitPumpComponent(string pstrID, string pstrObjectName, DIN18599Building pBuilding)
		{
			// Identity is set before the building, and Init runs last, so its defaults overwrite
			// any field values.
			strObjectID = pstrID;
			strObjectName = pstrObjectName;

			this.SetBuilding (pBuilding);

			Init();
		}

  
		/// <summary>
		/// Deletes the forward Links (from P7CircuitComponent to Pump) before auto garbage collection.
		/// Used in e.g. P0BuildingDataModel.RemoveP7CircuitComponent
		/// </summary>
		/// <returns>Nothing</returns>
		internal void Delete()
		{

			// Setting Pump to null lowers the linked pump's reference count and clears the ID.
			// That is why this must run before the component is dropped from the building.
			if(strPumpID != null && Pump != null) Pump = null;
		}

		/// <summary>
		/// Sets additional informations to default information. 
		/// </summary>
		/// <returns>nothing</returns>
		private void Init()
		{			
			// Defaults for a new component: one operation mode of 1, a flow ratio of 0.05, an
			// existing building and a length of 20. The standard maximum length and adopted
			// geometry already default to true through their initializers.
			this.m_bHydraulicBalance = false;

			//Operation mode (in case of several parallel pumps)
			this.m_enumOperationModePumps = 1;

			//Hydraulic decoupling
			this.m_bHydraulicDecoupling = false;

			//Overflow valve
			this.m_bOverflowValve = false;

			//Ratio of circulating volume flow rate between main route and worst route
			this.m_fRatioVdot_Z = (float)0.05;

			//Indicator of whether a building is existing or new (default)
			this.m_bExistingBuilding = true;

			//Indicator of whether an electronic adaption of the pump is realized (default)
			this.m_bElectronicAdaption = false;

			//Indicator of whether the circ. pump is controlled (e.g. switched) (default)
			this.m_bPumpControled = false;

			//Length of the circulation system
			this.m_fL = (float)20;
		}

		
		/// <summary>
		/// Resets the calculation results. 
		/// </summary>
		/// <returns>nothing</returns>
		public void Reset()
		{
			//-----------------------------
			this.m_fP_Pump = (float)0;
			
			//-----------------------------
			this.m_fP_d_hydr = (float)0;

			this.m_fVdot_Z = (float)0;
			
			this.m_fdeltatheta_Z_cl = (float)0;

			this.m_fdeltap_Z = (float)0;

			//-----------------------------
			this.m_ff_Abgl = (float)0;

			this.m_ff_e = (float)0;

			this.m_ff_Adap = (float)0;

			this.m_fb = (float)0;

			this.m_fC_P1 = (float)0;

			this.m_fC_P2 = (float)0;

			this.m_fQdot_Z = (float)0;

			//-----------------------------
			m_fQ_Z_d_aux.Reset();

			m_fW_d_hydr.Reset();

			m_ft_d.Reset();

			m_fbeta_d.Reset();

			m_fe_d.Reset();

			//------------------------------	
			this.m_ff_z = (float)0;

			this.m_ff_Nutz = (float)0;
			
			// Also clears the linked pump's results. It is skipped when no ID is set or the ID
			// does not resolve.
			if(strPumpID != null && Pump != null) Pump.Reset();

			fr_AdditionalDifferencialPressure = (float)0;

		}


		/// <summary>
		/// Adds up the monthly values.
		/// </summary>
		public void AddUp()
		{
			//-----------------------------
			m_fQ_Z_d_aux.AddUp();

			m_fW_d_hydr.AddUp();

			m_fe_d.AddUp();

			m_ft_d.AddUpAverage();

			m_fbeta_d.AddUpAverage();
		}


		/// <summary>
		/// Sets Building. 
		/// </summary>
		/// <param name="pBuilding">Building</param> 
		/// <returns>nothing</returns>
		internal void SetBuilding(DIN18599Building pBuilding)
		{
			m_Building = pBuilding;
		}

		
		#endregion 

		#region Properties

	
		/// <summary>Reads or writes the pump.</summary>
		[XmlIgnore]
		public P7CircuitPump Pump 
		{
			// Keeps the pumps' reference counts in step with the link. The previously linked pump,
			// looked up by its stored ID, loses one count, and the new pump gains one. Building
			// must be set before this is used.
			set 
			{	
				//	Check if pointer to key object is null
				if (this.m_strPumpID != "" && this.m_strPumpID != null) 
				{
					P7CircuitPump p=Building.GetP7CircuitPump(m_strPumpID);

					if (p != null) 
						p.iReferenceCount -= 1;
				}

				// Null unlinks. The ID becomes "" rather than null, so later lookups go by an
				// empty ID.
				if (value == null)
				{ 
					this.m_strPumpID = "";
				} 
				else 
				{ 
					this.m_strPumpID = value.strObjectID;

					// The count is raised on the passed object itself, even if the building does
					// not list a pump under that ID.
					value.iReferenceCount += 1;
				}
			}
			get 
			{ 
				// The pump is looked up from the building on every read, so this returns null once
				// the ID no longer resolves. Building must be set.
				P7CircuitPump pPump = Building.GetP7CircuitPump(m_strPumpID);
				return pPump; 
			}

		}

		
		/// <summary>ID of Pump, type of P7CircuitPump, linked to Building</summary>
		public string strPumpID
		{

			// Same reference counting as the Pump setter, but keyed by ID. An ID that does not
			// resolve is still stored, with no count change.
			set
			{
				// Ref count
				if (m_strPumpID != null) 
				{
					P7CircuitPump pPump = Building.GetP7CircuitPump(m_strPumpID);
					
					if (pPump != null) pPump.iReferenceCount -= 1;
				}

				// Null and "" both unlink and are stored as "".
				if (value == null || value == "") 
				{
					this.m_strPumpID = "";
				}
				else 
				{
					// Member resetten, Referenzzaehler neuer Zeiger bumpen
					this.m_strPumpID = value;
					P7CircuitPump pPump = Building.GetP7CircuitPump(m_strPumpID);

					if (pPump != null) pPump.iReferenceCount += 1;
				}
			}
			get 
			{
				return m_strPumpID;
			}
		}
	
 
		/// <summary>Reads or writes the calculation mode of the pump.</summary>
		/// <returns>calculation mode of type short</returns>
		public short enumCalculationModePump 
		{
			set { this.m_enumCalculationModePump = value; }
			get { return this.m_enumCalculationModePump; }
		}

		
		/// <summary>If hydraulic balance existent value is true, otherwiese is false.</summary>
		/// <returns>Boolean according to bHydraulicBalance configuration</returns>
		public bool bHydraulicBalance 
		{
			set { this.m_bHydraulicBalance = value; }
			get { return this.m_bHydraulicBalance; }
		}

		
		/// <summary>Reads or writes the pumps number in case of several parallel pumps.</summary>
		/// <returns>operation mode of type <see cref="short"></see></returns>
		public short enumOperationModePumps 
		{
			set { this.m_enumOperationModePumps = value; }
			get { return this.m_enumOperationModePumps; }
		}
		
		
		/// <summary>If hydraulic decoupling exists value is true, otherwiese is false.</summary>
		/// <returns>Boolean according to bHydraulicDecoupling configuration of type <see cref="bool"></see></returns>
		public bool bHydraulicDecoupling 
		{
			set { this.m_bHydraulicDecoupling = value; }
			get { return this.m_bHydraulicDecoupling; }
		}


		/// <summary>If overflow valve exists value is true, otherwiese is false.</summary>
		/// <returns>Boolean according to bOverflowValve configuration</returns>
		public bool bOverflowValve
		{
			get 
			{
				return m_bOverflowValve; 

			}
			set 
			{
				m_bOverflowValve = value;
			}
		}


		/// <summary>Reads or writes the ratio of circulating volume flow rate between main route and worst route.</summary>
		/// <returns>floatValue of type <see cref="float"></see></returns>
		public float fRatioVdot_Z 
		{
			set { this.m_fRatioVdot_Z = value; }
			get { return this.m_fRatioVdot_Z; }
		}

		
		/// <summary>Returns whether building is existing or new</summary>
		/// <returns>existing building (bool is true), or not existing (bool is false)</returns>
		public bool bExistingBuilding 
		{
			set { this.m_bExistingBuilding = value; }
			get { return this.m_bExistingBuilding; }
		}


		/// <summary>Returns whether an electronic adaption of the pump is realized or not</summary>
		/// <returns>electronic adaption is realized (bool is true), or not realized (bool is false)</returns>
		public bool bElectronicAdaption 
		{
			set { this.m_bElectronicAdaption = value; }
			get { return this.m_bElectronicAdaption; }
		}


		/// <summary>Returns whether the circulation pump is controlled (e.g. switched)</summary>
		public bool bPumpControled 
		{
			set { this.m_bPumpControled = value; }
			get { return this.m_bPumpControled; }
		}

		
		/// <summary>Reads or writes the standard value for the maximal length of the circulating system.</summary>
		/// <returns>Standard value in case of bL_max_Standard = true, or average value bL_max_Standard = false, should be calculated with the GetTotalLength() of P8MethodsCirculation</returns>
		public bool bL_max_Standard 
		{
			set { this.m_bL_max_Standard = value; }
			get { return this.m_bL_max_Standard; }
		}

		
		/// <summary>Reads or writes the specified value of the maximal length of the circulating system.</summary>
		/// <returns>Length of the circulation system value of type float</returns>
		public float fL_max 
		{
			set { this.m_fL_max = value; }
			get { return this.m_fL_max; }
		}


		/// <summary>Reads or writes the boolean value for the adoption of the surface.</summary>
		/// <returns>AdoptGeometry of type bool</returns>
		public bool bAdoptGeometry 
		{
			set { this.m_bAdoptGeometry = value; }
			get { return this.m_bAdoptGeometry; }
		}


		/// <summary>Reads or writes the Geometry (3D-Format) of the AHU.</summary>
		/// <returns>Geometry (3D-Format) of the AHU</returns>
		public P0Geometry Geometry 
		{
			set { this.m_Geometry = value; }
			get { return this.m_Geometry; }
		}

		
		/// <summary>Reads or writes the length of the circulation system.</summary>
		/// <returns>Length of the circulation system value of type float</returns>
		public float fL 
		{
			set { this.m_fL = value; }
			get { return this.m_fL; }
		}
		

		/// <summary>Power input of the Pump</summary>
		/// <value>Power input of the Pump</value>
		/// <returns>Power input of the Pump</returns>
		public float fP_Pump 
		{
			set { this.m_fP_Pump = value; }
			get { return this.m_fP_Pump; }
		}

		
		/// <summary>Daily hydraulic pump power output</summary>
		/// <value>Daily hydraulic pump power output</value>
		/// <returns>Daily hydraulic pump power output</returns>
		public float fP_d_hydr {
			set { this.m_fP_d_hydr = value; }
			get { return this.m_fP_d_hydr; }
		}

		
		/// <summary>Circulation volume flow rate</summary>
		/// <value>Circulation volume flow rate</value>
		/// <returns>Circulation volume flow rate</returns>
		public float fVdot_Z {
			set { this.m_fVdot_Z = value; }
			get { return this.m_fVdot_Z; }
		}
		
		
		/// <summary>Circulation medium mean temperature integrated over the circulation system</summary>
		/// <value>Circulation medium mean temperature integrated over the circulation system</value>
		/// <returns>Circulation medium mean temperature integrated over the circulation system</returns>
		public float fdeltatheta_Z_cl {
			set { this.m_fdeltatheta_Z_cl = value; }
			get { return this.m_fdeltatheta_Z_cl; }
		}
		
		
		/// <summary>Total pressure loss of the circulating system</summary>
		/// <value>Total pressure loss of the circulating system</value>
		/// <returns>Total pressure loss of the circulating system</returns>
		public float fdeltap_Z {
			set { this.m_fdeltap_Z = value; }
			get { return this.m_fdeltap_Z; }
		}
		
		
		/// <summary>Factor for the power loss in the envelope</summary>
		/// <value>Factor for the power loss in the envelope</value>
		/// <returns>Factor for the power loss in the envelope</returns>
		public float ff_Abgl {
			set { this.m_ff_Abgl = value; }
			get { return this.m_ff_Abgl; }
		}


		/// <summary>Factor for the power loss caused by interruption of the circulation system</summary>
		/// <value>Factor for the power loss caused by interruption of the circulation system</value>
		/// <returns>Factor for the power loss caused by interruption of the circulation system</returns>
		public float ff_e {
			set { this.m_ff_e = value; }
			get { return this.m_ff_e; }
		}
		

		/// <summary>Factor for the power reduction by an electronic adaptation</summary>
		/// <value>Factor for the power reduction by an electronic adaptation</value>
		/// <returns>Factor for the power reduction by an electronic adaptation</returns>
		public float ff_Adap {
			set { this.m_ff_Adap = value; }
			get { return this.m_ff_Adap; }
		}
		
		
		/// <summary>Factor for the negative air specification factor (surcharge)</summary>
		/// <value>Factor for the negative air specification factor (surcharge)</value>
		/// <returns>Factor for the negative air specification factor (surcharge)</returns>
		public float fb {
			set { this.m_fb = value; }
			get { return this.m_fb; }
		}
		
		
		/// <summary>Factor for power reduction with fluid speed control</summary>
		/// <value>Factor for power reduction with fluid speed control</value>
		/// <returns>Factor for power reduction with fluid speed control</returns>
		public float fC_P1 {
			set { this.m_fC_P1 = value; }
			get { return this.m_fC_P1; }
		}

		/// <summary>Factor for power reduction with fluid speed control</summary>
		/// <value>Factor for power reduction with fluid speed control</value>
		/// <returns>Factor for power reduction with fluid speed control</returns>
		public float fC_P2 {
			set { this.m_fC_P2 = value; }
			get { return this.m_fC_P2; }
		}
		
		
		/// <summary>Loss to the surroundings (energy requirement, net)</summary>
		/// <value>Loss to the surroundings (energy requirement, net)</value>
		/// <returns>Loss to the surroundings (energy requirement, net)</returns>
		public float fQdot_Z {
			set {
				this.m_fQdot_Z = value; }
			get { return this.m_fQdot_Z; }
		}
		

		/// <summary>Daily energy requirements  </summary>
		/// <value>Daily energy requirements  (net; energy requirements of the surrounding environment)</value>
		/// <returns>Daily energy requirements  (net; energy requirements of the surrounding environment)</returns>
		public P0MonthlyValue fQ_Z_d_aux {
			set { this.m_fQ_Z_d_aux = value; }
			get { return this.m_fQ_Z_d_aux; }
		}
		

		/// <summary>Daily hydraulic pump work</summary>
		/// <value>Daily hydraulic pump work</value>
		/// <returns>Daily hydraulic pump work</returns>
		public P0MonthlyValue fW_d_hydr {
			set { this.m_fW_d_hydr = value; }
			get { return this.m_fW_d_hydr; }
		}
		

		/// <summary>Daily operating hours of the circulation pump</summary>
		/// <value>Daily operating hours of the circulation pump</value>
		/// <returns>Daily operating hours of the circulation pump</returns>
		public P0MonthlyValue ft_d {
			set { this.m_ft_d = value; }
			get { return this.m_ft_d; }
		}
		

		/// <summary>Daily ratio of the pump loss to the total losses in the circulation system</summary>
		/// <value>Daily ratio of the pump loss to the total losses in the circulation system</value>
		/// <returns>Daily ratio of the pump loss to the total losses in the circulation system</returns>
		public P0MonthlyValue fbeta_d {
			set { this.m_fbeta_d = value; }
			get { return this.m_fbeta_d; }
		}
		
	
		/// <summary>Daily average pump power output factor</summary>
		/// <value>Daily average pump power output factor</value>
		/// <returns>Daily average pump power output factor</returns>
		public P0MonthlyValue fe_d {
			set { this.m_fe_d = value; }
			get { return this.m_fe_d; }
		}
		

		/// <summary>useful average pump power output factor</summary>
		/// <value>useful average pump power output factor</value>
		/// <returns>useful average pump power output factor</returns>
		public float ff_Nutz 
		{
			set { this.m_ff_Nutz = value; }
			get { return this.m_ff_Nutz; }
		}
		

		public float ff_z
		{
			set { this.m_ff_z = value; }
			get { return this.m_ff_z; }
		}
		

		/// <summary>
		/// Typ
		/// </summary>
		/// <value>Typ</value>
		/// <returns>Typ</returns>
		public short enumCircuitType 
		{
			// Casts without checking, so any short is accepted even if CircuitType has no member
			// for it.
			set { this.m_enumCircuitType = (CircuitType)value; }
			get { return (short)this.m_enumCircuitType; }
		}
		
		
		/// <summary>
		/// Circuit type
		/// </summary>
		/// <value>Typ</value>
		/// <returns>Typ</returns>
		public DIN18599Enumerations.P0Enums.CircuitType enCircuitType
		{
			// Shares its field with enumCircuitType, which is the short view of the same value for
			// COM and serialization.
			set { m_enumCircuitType = value; }
			get { return m_enumCircuitType; }
		}


		/// <summary>
		/// Additional differential pressure
		/// </summary>
		public float fr_AdditionalDifferencialPressure 
		{
			set { m_fr_AdditionalDifferencialPressure = value; }
			get { return m_fr_AdditionalDifferencialPressure; }
		}
		#endregion


		#region Operations
		// Reserviert das Packen der Member-Variablen
		// Reserved for packing of member variables
		//
		// Parameter context -- Quelle oder Ziel der Objektdaten.
		// Parameter context -- The source or destination of the serialized stream associated with the object.
		//
		// Parameter info -- Gefuellter Serialisierungscontainer
		// Parameter info -- The Serializationinfo to populate.
		//
		// Return -- Nichts
		// Return -- Nothing
		//
		// Remarks -- Basis-Klasse P0ComponentHVAC
		// Remarks -- Base Class P0ComponentHVAC
		//
		//
		/// <summary>
		/// Deserialization constructor.
		/// </summary>
		/// <param name="info">The serialization info to populate.</param>
		/// <param name="context">The source or destination of the serialized stream
		/// associated with the object.</param>
		/// <returns>nothing</returns>
		protected P7CircuitPumpComponent(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base (info, context)
		{
			//---------------------------
			int SerVersionP7CircuitPump = info.GetInt32("m_SerVersionP7CircuitPumpComponent");

			//---------------------------
			m_strPumpID = info.GetString("m_strPumpID");

			//-------------------
			m_bHydraulicBalance = info.GetBoolean("m_bHydraulicBalance");
			// The read order here matches the write order in GetObjectData only by habit. Values
			// are matched by key name, not by position.
			m_enumOperationModePumps = info.GetInt16("m_enumOperationModePumps");

			// Hydraulic decoupling
			m_bHydraulicDecoupling = info.GetBoolean("m_bHydraulicDecoupling");

			m_bOverflowValve = info.GetBoolean("m_bOverflowValve");

			m_fRatioVdot_Z = info.GetSingle("m_fRatioVdot_Z");
 		
			m_bExistingBuilding = info.GetBoolean("m_bExistingBuilding");

			m_bElectronicAdaption = info.GetBoolean("m_bElectronicAdaption");

			m_bPumpControled = info.GetBoolean("m_bPumpControled");

			m_bL_max_Standard = info.GetBoolean("m_bL_max_Standard");

			m_fL_max = info.GetSingle("m_fL_max");

			m_bAdoptGeometry = info.GetBoolean("m_bAdoptGeometry");

			// Files that stored a null geometry load as null. That replaces the default object.
			m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));

			m_fL = info.GetSingle("m_fL");

			//-------------------------
			m_fP_Pump = info.GetSingle("m_fP_Pump");

			m_fP_d_hydr = info.GetSingle("m_fP_d_hydr");

			m_fdeltatheta_Z_cl = info.GetSingle("m_fdeltatheta_Z_cl");

			m_fdeltap_Z = info.GetSingle("m_fdeltap_Z");

			m_ff_Abgl = info.GetSingle("m_ff_Abgl");

			m_ff_e = info.GetSingle("m_ff_e");

			m_ff_Adap = info.GetSingle("m_ff_Adap");

			m_fb = info.GetSingle("m_fb");

			m_fC_P1 = info.GetSingle("m_fC_P1");

			m_fC_P2 = info.GetSingle("m_fC_P2");

			m_fQdot_Z = info.GetSingle("m_fQdot_Z");

			// Files older than 10901 stored the five monthly series as plain float arrays. Their
			// first 12 entries are copied into the P0MonthlyValue objects that the field
			// initializers already created.
			if (SerVersionP7CircuitPump < 10901) 
			{
				//Tag
				// old format

				float[] fQ_Z_d_aux = ( float[] ) info.GetValue ("m_fQ_Z_d_aux",  typeof( float [] ));
				float[] fW_d_hydr  = ( float[] ) info.GetValue ("m_fW_d_hydr",   typeof( float [] ));
				float[] ft_d       = ( float[] ) info.GetValue ("m_ft_d",        typeof( float [] ));
				float[] fbeta_d    = ( float[] ) info.GetValue ("m_fbeta_d",     typeof( float [] ));
				float[] fe_d       = ( float[] ) info.GetValue ("m_fe_d",        typeof( float [] ));
				//Tag
				// save in Objekt
				for(short i=0; i<12; i++ )
				{
					this.m_fQ_Z_d_aux[i]=fQ_Z_d_aux[i];
					this.m_fW_d_hydr[i] =fW_d_hydr[i];
					this.m_ft_d[i] =ft_d[i];
					this.m_fbeta_d[i] =fbeta_d[i];
					this.m_fe_d[i] =fe_d[i];
				}
			}
			else
			{
				//Tag
				//new system
				this.m_fQ_Z_d_aux = ( P0MonthlyValue ) info.GetValue ("m_fQ_Z_d_aux",  typeof( P0MonthlyValue ));
				this.m_fW_d_hydr  = ( P0MonthlyValue ) info.GetValue ("m_fW_d_hydr",   typeof( P0MonthlyValue ));
				this.m_ft_d       = ( P0MonthlyValue ) info.GetValue ("m_ft_d",        typeof( P0MonthlyValue ));
				this.m_fbeta_d    = ( P0MonthlyValue ) info.GetValue ("m_fbeta_d",     typeof( P0MonthlyValue ));
				this.m_fe_d       = ( P0MonthlyValue ) info.GetValue ("m_fe_d",        typeof( P0MonthlyValue ));
			}

			// The calculation mode exists only from 30068 on. Older files leave it at 0.
			if (SerVersionP7CircuitPump >= 30068) 
			{
				m_enumCalculationModePump = info.GetInt16("m_enumCalculationModePump");	
			}

			// Before 40099 the circuit type was not stored under its own key. It is taken from
			// m_enumCircuitTypeDEP, which the base constructor has already filled by this point.
			if (SerVersionP7CircuitPump < 40099) 
			{
				this.m_enumCircuitType = (DIN18599Enumerations.P0Enums.CircuitType) this.m_sType;				
			}
			else
			{
				this.m_enumCircuitType   = (CircuitType)info.GetValue("m_enumCircuitType",  typeof(CircuitType));
			}

			// Older files leave both factors at 0, which is the same state Reset produces.
			if (SerVersionP7CircuitPump >= 49901) 
			{
				m_ff_Nutz = info.GetSingle("m_ff_Nutz");
				
				m_ff_z = info.GetSingle("m_ff_z");
			}
	
			// Before 49902 this value stays at its initializer of 0.
			if (SerVersionP7CircuitPump >= 49902) 
			{
				// The key has no "m_" prefix, unlike the others. It must match the name written in
				// GetObjectData, so changing it in only one place breaks loading of saved files.
				fr_AdditionalDifferencialPressure = info.GetSingle("fr_AdditionalDifferencialPressure");
			}
		}

		
		/// <summary>
		/// ISerializable method for XML load and save form. 
		/// Used to set the member variables and put in the SerializationInfo container.
		/// </summary>
		/// <param name="info">SerializationInfo to be populated with data</param> 
		/// <param name="context">Place data will be serialized to.</param> 
		/// <returns>nothing</returns>
		/// <remarks>Src: http://msdn.microsoft.com/msdnmag/issues/02/02/CustomSerialization/ </remarks>
		public void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{

			// in this member variable will be saved the version of the used sctructure.
			// this will allow to load elder projects. 
			info.AddValue("m_SerVersionP7CircuitPumpComponent", this.m_SerVersionP7CircuitPumpComponent); //--int

			//--------------------------
			//Backup Level Full and Minimum
			//--------------------------
			// call base class ISerializable info, does packing of all members on P0BaseClass
			base.GetObjectData(info, context);
			//------------------------

			//---------------------------
			info.AddValue("m_strPumpID", this.m_strPumpID); //--String

			//-------------------
			info.AddValue("m_bHydraulicBalance", m_bHydraulicBalance);
			info.AddValue("m_enumOperationModePumps", m_enumOperationModePumps);
		
			//Hydraulic decoupling
			info.AddValue("m_bHydraulicDecoupling", m_bHydraulicDecoupling);

			info.AddValue("m_bOverflowValve", m_bOverflowValve);
		
			info.AddValue("m_fRatioVdot_Z", this.m_fRatioVdot_Z);

			info.AddValue("m_bExistingBuilding",m_bExistingBuilding);

			info.AddValue("m_bElectronicAdaption", m_bElectronicAdaption);

			info.AddValue("m_bPumpControled", m_bPumpControled);
		
			info.AddValue("m_bL_max_Standard", this.m_bL_max_Standard); 
			info.AddValue("m_fL_max", this.m_fL_max);

			info.AddValue("m_bAdoptGeometry", this.m_bAdoptGeometry); 

			info.AddValue("m_Geometry", this.m_Geometry);

			info.AddValue("m_fL", this.m_fL);
			
			//-------------------------
			info.AddValue("m_fP_Pump", m_fP_Pump);

			info.AddValue("m_fP_d_hydr", m_fP_d_hydr);

			info.AddValue("m_fdeltatheta_Z_cl", m_fdeltatheta_Z_cl);

			info.AddValue("m_fdeltap_Z", m_fdeltap_Z);

			info.AddValue("m_ff_Abgl", m_ff_Abgl);

			info.AddValue("m_ff_e", m_ff_e);
	
			info.AddValue("m_ff_Adap", m_ff_Adap);

			info.AddValue("m_fb", m_fb);

			info.AddValue("m_fC_P1", m_fC_P1);

			info.AddValue("m_fC_P2", m_fC_P2);

			info.AddValue("m_fQdot_Z", m_fQdot_Z);

			// The monthly series are written as P0MonthlyValue objects. That is the format read
			// when the version is 10901 or later.
			info.AddValue("m_fQ_Z_d_aux", m_fQ_Z_d_aux);

			info.AddValue("m_fW_d_hydr", m_fW_d_hydr);

			info.AddValue("m_ft_d", m_ft_d);

			info.AddValue("m_fbeta_d", m_fbeta_d);

			info.AddValue("m_fe_d", m_fe_d); 

			info.AddValue("m_enumCalculationModePump", this.m_enumCalculationModePump); 

			info.AddValue("m_enumCircuitType",   this.m_enumCircuitType);

			info.AddValue("m_ff_Nutz", m_ff_Nutz);

			info.AddValue("m_ff_z", m_ff_z);

			// This key name is read back verbatim by the deserialization constructor. Changing it
			// breaks existing files.
			info.AddValue("fr_AdditionalDifferencialPressure", m_fr_AdditionalDifferencialPressure);
		} // GetObjectData


		#endregion


	} // P7CircuitPump class
	#endregion
}
