#region Using Directives

using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
#endregion

namespace DIN18599DataModel.P58HeatingDHWSystems
{
  /// <summary>
  /// Heating water circuit definition local level
  /// </summary>
  [Serializable]
  [ClassInterface(ClassInterfaceType.AutoDual)]
  [ComVisible(true)]
  public class P5HeatWaterCircuit : P5Circuit, ISerializable, System.ICloneable
  {
    #region private variables

    private bool m_bLowerTemperatureLevel;
    private int m_SerVersionP5HeatWaterCircuit = 10702;

    #endregion 

    #region Cloning and Constructor
    /// <summary>
    /// CloneLeaf, Clone and CloneThis all go through the copy constructor. A field added to this
    /// class is carried into clones only if the copy constructor copies it.
    /// </summary>
    public override P0BaseClass CloneLeaf()
    {
      return this.CloneThis();
    }

    public object Clone()
    {
      return this.CloneThis();
    }
    
    /// <summary>
    /// CloneThis
    /// </summary>
    public P5HeatWaterCircuit CloneThis()
    {
      return new P5HeatWaterCircuit(this);
    }
    /// <summary>
    /// Copy Konstruktor
    /// </summary>
    /// <param name="pExistingObject">Existing object that has to be cloned</param>
    public P5HeatWaterCircuit(P5HeatWaterCircuit pExistingObject): 
      base(pExistingObject)
    {
			// The base copy constructor has already received the null argument by this point. This
			// class only skips its own field, which leaves m_bLowerTemperatureLevel at false.
			if (pExistingObject==null)
				return;

			// This is the only state the copy adds on top of the base copy. The version field
			// keeps its initializer value instead of being copied.
			this.m_bLowerTemperatureLevel = pExistingObject.m_bLowerTemperatureLevel;
    }

    /// <summary>
    /// Konstruktor
    /// </summary>
    public P5HeatWaterCircuit()
    {
    }
    /// <summary>
    /// Destructor
    /// </summary>
    ~P5HeatWaterCircuit()
    {
    }
    #endregion

    /// <summary>
    /// Konstruktor
    /// </summary>
    internal P5HeatWaterCircuit(string pID, string pName, DIN18599Building pBuilding)
    {
      this.strObjectID = pID;
      this.strName = pName; 
      this.m_Building = pBuilding;
      // The circuit type is fixed per class and is the only thing separating this constructor from
      // the other circuit classes' constructors.
      this.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWater;
    }

    #region Deep creation of new EmissionComponent

    public P5HeatEmissionComponent NewEmissionHeatWater(string pID, string pName)
    {
      // The component shares this circuit's building reference, so this circuit must have been
      // created with a building first.
      P5HeatEmissionComponent emission = new P5HeatEmissionComponent(pID, pName, this.m_Building);
      // The component gets the same circuit type as its parent. Code that reads the component's
      // type sees which kind of circuit created it.
      emission.enCircuitType     = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWater;
      // The parent link is the circuit's ID at call time. Changing strID later does not update
      // components created earlier.
      emission.strParentID       = this.strObjectID;
      // The ID is not checked for duplicates. Calling twice with the same pID adds two separate
      // components to the list.
      this.m_Emissions.Add(emission);
      return emission;
    }

    #endregion

    #region Properties

    /// <summary>
    /// TabelleC71  R71
    /// </summary>
    public bool bLowerTemperatureLevel
    {
      get { return m_bLowerTemperatureLevel; }
      set { m_bLowerTemperatureLevel = value; }
    }
    #endregion  

    #region ISerializable Members 
    /// <summary>
    /// Protected Konstruktor used for deserializsing, if the class has no own Serializer
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serialization Context</param>
    protected P5HeatWaterCircuit(SerializationInfo info, StreamingContext context)
      : base(info, context)
    {
      // GetBoolean looks the value up by name and throws a SerializationException if the key is
      // missing, so this string must stay identical to the key written in GetObjectData.
      m_bLowerTemperatureLevel = info.GetBoolean("m_bLowerTemperatureLevel");

      // The stored version number is never read back. A deserialized circuit always carries 10702,
      // so saving it again writes the current version, not the loaded one.
      m_SerVersionP5HeatWaterCircuit = 10702;
    }

    /// <summary>
    /// Interface member for serializsation
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serializsation Context</param>
    public void GetObjectData(SerializationInfo info, StreamingContext context)
    {
      // Each class writes its version under a key containing its own class name.
      // SerializationInfo.AddValue throws on a duplicate name, and the base class adds its own
      // entries into the same container.
      info.AddValue("m_SerVersionP5HeatWaterCircuit", m_SerVersionP5HeatWaterCircuit);
      // Serialisierung nach oben weitergeben
      base.GetObjectData(info, context);

      // Every key added here needs a matching read in the deserialization constructor. Otherwise
      // the value is dropped on reload and comes back as false.
      info.AddValue("m_bLowerTemperatureLevel", m_bLowerTemperatureLevel);
    }

    #endregion

  }

  /// <summary>
  /// Heating water circuit definition local level
  /// </summary>
  [Serializable]
  [ClassInterface(ClassInterfaceType.AutoDual)]
  [ComVisible(true)]
  public class P5HeatWaterForACCircuit : P5Circuit, ISerializable, System.ICloneable
  {
    #region private variables

    private int m_SerVersionP5HeatWaterForACCircuit = 10702;

    #endregion 

    #region Cloning and Constructor
    public override P0BaseClass CloneLeaf()
    {
      return this.CloneThis();
    }

    public object Clone()
    {
      return this.CloneThis();
    }
    
    /// <summary>
    /// CloneThis
    /// </summary>
    public P5HeatWaterForACCircuit CloneThis()
    {
      return new P5HeatWaterForACCircuit(this);
    }
    /// <summary>
    /// Copy Konstruktor
    /// </summary>
    /// <param name="pExistingObject">Existing object that has to be cloned</param>
    public P5HeatWaterForACCircuit(P5HeatWaterForACCircuit pExistingObject): 
      base(pExistingObject)
    {
    }

    /// <summary>
    /// Konstruktor
    /// </summary>
    public P5HeatWaterForACCircuit()
    {
    }
    /// <summary>
    /// Destructor
    /// </summary>
    ~P5HeatWaterForACCircuit()
    {
    }
    #endregion

    /// <summary>
    /// Konstruktor
    /// </summary>
    internal P5HeatWaterForACCircuit(string pID, string pName, DIN18599Building pBuilding)
    {
      this.strObjectID = pID;
      this.strName = pName; 
      this.m_Building = pBuilding;
      // The type HeatWaterForAC is fixed here and copied to every emission component this circuit
      // creates.
      this.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForAC;
    }

    #region Deep creation of new EmissionComponent

    public P5HeatEmissionComponent NewEmissionHeatWaterAC(string pID, string pName)
    {
      P5HeatEmissionComponent emission = new P5HeatEmissionComponent(pID, pName, this.m_Building);
      // This must match the parent circuit's type, which the constructor set to HeatWaterForAC.
      emission.enCircuitType     = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForAC;
      // The parent link is the circuit's current ID. No duplicate check is made on pID.
      emission.strParentID       = this.strObjectID;
      this.m_Emissions.Add(emission);
      return emission;
    }

    #endregion

    #region ISerializable Members 
    /// <summary>
    /// Protected Konstruktor used for deserializsing, if the class has no own Serializer
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serialization Context</param>
    protected P5HeatWaterForACCircuit(SerializationInfo info, StreamingContext context)
      : base(info, context)
    {
      // The version number is not read from the stream. A reloaded object always reports 10702.
      m_SerVersionP5HeatWaterForACCircuit = 10702;
    }

    /// <summary>
    /// Interface member for serializsation
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serializsation Context</param>
    public void GetObjectData(SerializationInfo info, StreamingContext context)
    {
      // This class writes only its version key. All other circuit data comes from the base class.
      info.AddValue("m_SerVersionP5HeatWaterForACCircuit", m_SerVersionP5HeatWaterForACCircuit);
      // Serialisierung nach oben weitergeben
      base.GetObjectData(info, context);
    }

    #endregion

  }

  /// <summary>
  /// Heating water circuit definition local level
  /// </summary>
  [Serializable]
  [ClassInterface(ClassInterfaceType.AutoDual)]
  [ComVisible(true)]
  public class P5HeatWaterForChillerCircuit : P5Circuit, ISerializable, System.ICloneable
  {
    #region private variables

    private int m_SerVersionP5HeatWaterForChillerCircuit = 10702;

    #endregion 

    #region Cloning and Constructor
    public override P0BaseClass CloneLeaf()
    {
      return this.CloneThis();
    }

    public object Clone()
    {
      return this.CloneThis();
    }
    
    /// <summary>
    /// CloneThis
    /// </summary>
    public P5HeatWaterForChillerCircuit CloneThis()
    {
      return new P5HeatWaterForChillerCircuit(this);
    }
    /// <summary>
    /// Copy Konstruktor
    /// </summary>
    /// <param name="pExistingObject">Existing object that has to be cloned</param>
    public P5HeatWaterForChillerCircuit(P5HeatWaterForChillerCircuit pExistingObject): 
      base(pExistingObject)
    {
    }

    /// <summary>
    /// Konstruktor
    /// </summary>
    public P5HeatWaterForChillerCircuit()
    {
    }
    /// <summary>
    /// Destructor
    /// </summary>
    ~P5HeatWaterForChillerCircuit()
    {
    }
    #endregion

    /// <summary>
    /// Konstruktor
    /// </summary>
    internal P5HeatWaterForChillerCircuit(string pID, string pName, DIN18599Building pBuilding)
    {
      this.strObjectID = pID;
      this.strName = pName; 
      this.m_Building = pBuilding;
      // The type HeatWaterForChiller is fixed here and copied to every emission component this
      // circuit creates.
      this.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForChiller;
    }

    #region Deep creation of new EmissionComponent

    public P5HeatEmissionComponent NewEmissionHeatWaterChiller(string pID, string pName)
    {
      P5HeatEmissionComponent emission = new P5HeatEmissionComponent(pID, pName, this.m_Building);
      // This must match the parent circuit's type, which the constructor set to
      // HeatWaterForChiller.
      emission.enCircuitType     = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForChiller;
      emission.strParentID       = this.strObjectID;
      this.m_Emissions.Add(emission);
      return emission;
    }

    #endregion

    #region ISerializable Members 
    /// <summary>
    /// Protected Konstruktor used for deserializsing, if the class has no own Serializer
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serialization Context</param>
    protected P5HeatWaterForChillerCircuit(SerializationInfo info, StreamingContext context)
      : base(info, context)
    {

      // The version number is not read from the stream. A reloaded object always reports 10702.
      m_SerVersionP5HeatWaterForChillerCircuit = 10702;
    }

    /// <summary>
    /// Interface member for serializsation
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serializsation Context</param>
    public void GetObjectData(SerializationInfo info, StreamingContext context)
    {
      // The key name includes the class name so it cannot clash with base entries in the same
      // SerializationInfo.
      info.AddValue("m_SerVersionP5HeatWaterForChillerCircuit", m_SerVersionP5HeatWaterForChillerCircuit);
      // Serialisierung nach oben weitergeben
      base.GetObjectData(info, context);
    }

    #endregion

  }

  /// <summary>
  /// Heating water circuit definition local level
  /// </summary>
  [Serializable]
  [ClassInterface(ClassInterfaceType.AutoDual)]
  [ComVisible(true)]
  public class P5HeatWaterForRVCircuit : P5Circuit, ISerializable, System.ICloneable
  {
    #region private variables

    /// <summary>
    /// This class uses 20010, unlike the other circuit classes in this file, which use 10702.
    /// </summary>
    private int m_SerVersionP5HeatWaterForRVCircuit = 20010;

    #endregion 

    #region Cloning and Constructor
    public override P0BaseClass CloneLeaf()
    {
      return this.CloneThis();
    }

    public object Clone()
    {
      return this.CloneThis();
    }
    
    /// <summary>
    /// CloneThis
    /// </summary>
    public P5HeatWaterForRVCircuit CloneThis()
    {
      return new P5HeatWaterForRVCircuit(this);
    }
    /// <summary>
    /// Copy Konstruktor
    /// </summary>
    /// <param name="pExistingObject">Existing object that has to be cloned</param>
    public P5HeatWaterForRVCircuit(P5HeatWaterForRVCircuit pExistingObject): 
      base(pExistingObject)
    {
    }

    /// <summary>
    /// Konstruktor
    /// </summary>
    public P5HeatWaterForRVCircuit()
    {
    }
    /// <summary>
    /// Destructor
    /// </summary>
    ~P5HeatWaterForRVCircuit()
    {
    }
    #endregion

    /// <summary>
    /// Konstruktor
    /// </summary>
    internal P5HeatWaterForRVCircuit(string pID, string pName, DIN18599Building pBuilding)
    {
      this.strObjectID = pID;
      this.strName = pName; 
      this.m_Building = pBuilding;
      // The type HeatWaterForRV is fixed here and copied to every emission component this circuit
      // creates.
      this.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForRV;
    }

    #region Deep creation of new EmissionComponent

    public P5HeatEmissionComponent NewEmissionHeatWaterRV(string pID, string pName)
    {
      P5HeatEmissionComponent emission = new P5HeatEmissionComponent(pID, pName, this.m_Building);
      // This must match the parent circuit's type, which the constructor set to HeatWaterForRV.
      emission.enCircuitType     = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForRV;
      emission.strParentID       = this.strObjectID;
      this.m_Emissions.Add(emission);
      return emission;
    }

    #endregion

    #region ISerializable Members 
    /// <summary>
    /// Protected Konstruktor used for deserializsing, if the class has no own Serializer
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serialization Context</param>
    protected P5HeatWaterForRVCircuit(SerializationInfo info, StreamingContext context)
      : base(info, context)
    {
      // The version number is not read from the stream. A reloaded object always reports 20010.
      m_SerVersionP5HeatWaterForRVCircuit = 20010;
    }

    /// <summary>
    /// Interface member for serializsation
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serializsation Context</param>
    public void GetObjectData(SerializationInfo info, StreamingContext context)
    {
      // The key name includes the class name so it cannot clash with base entries in the same
      // SerializationInfo.
      info.AddValue("m_SerVersionP5HeatWaterForRVCircuit", m_SerVersionP5HeatWaterForRVCircuit);
      // Serialisierung nach oben weitergeben
      base.GetObjectData(info, context);
    }

    #endregion

  }

  /// <summary>
  /// Definition der Allgemeinen Anlagenkonfiguration nach DIN 18599-5
  /// </summary>
  [Serializable]
  [ClassInterface(ClassInterfaceType.AutoDual)]
  [ComVisible(true)]
  public class P5OperatingConfiguration : ISerializable
  {
    #region private variables
	#region variables for connected plants
    private bool m_bCombinedHeatingDHW;
    private bool m_bConstantTemperatureBoilerBlender;
    private bool m_bConstantTemperatureBoiler;
    private bool m_bBiomassBoiler;
    private bool m_bCondensingBoiler;
    private bool m_bCombinationBoiler;
    private bool m_bSolarGeneration;
    private bool m_bHeatPump;
    private bool m_bCHP;

    #endregion
	#region variables for heating categories
    /// <summary>
    /// Both monthly series are created at construction because Reset and AddUp call into them
    /// without a null check.
    /// </summary>
    private P0GeneralModel.P0MonthlyValue m_ftheta_h_ac_VL = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();
    private P0GeneralModel.P0MonthlyValue m_ftheta_h_ac_RL = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();
		#endregion

    private float m_ftheta_VA;
    private float m_ftheta_RA;
    
    private bool m_bACUnitSupply;
    private bool m_bChillerUnitSupply;

    private bool   m_bMultiGeneratorPlant;
    private float  m_ftheta_r_Nutz;
    private float  m_ftheta_r_Nutz_RL;
    private float  m_ff_d_PM;
    private bool   m_bConnectedToDHWStation;

    /// <summary>
    /// These three heat pump flags start as true on construction. Every other flag starts as false.
    /// </summary>
    private bool m_bHeatPumpSinkIsWaterBasedDistributionSystem = true;
    private bool m_bHeatPumpSinkIsAir = true;
    private bool m_bHeatPumpSourceIsAir = true;
    private bool m_bHeatPumpIsControllable;

    /// <summary>
    /// The field is not initialized, so it starts at the enum's zero value.
    /// </summary>
    private DIN18599Enumerations.P58Enums.HgStationReturnTempConfiguration m_enStationConfiguration;

    #endregion

    #region constructor

    /// <summary>
    /// Konstruktor
    /// </summary>
    public P5OperatingConfiguration()
    {

    }
    /// <summary>
    /// Destructor
    /// </summary>
    ~P5OperatingConfiguration()
    {

    }
    #endregion

    #region public methods
    /// <summary>
    /// Reset clears the fields set below and resets both monthly series in place, keeping the same
    /// objects.
    /// </summary>
    public void Reset()
    {
      this.m_bCombinedHeatingDHW                 = false;
      this.m_bConstantTemperatureBoilerBlender   = false;
      this.m_bConstantTemperatureBoiler          = false;
      this.m_bBiomassBoiler                      = false;
      this.m_bCondensingBoiler                   = false;
      this.m_bCombinationBoiler                  = false;
      this.m_bSolarGeneration                    = false;
      this.m_bHeatPump                           = false;
      this.m_bCHP                                = false;
      // ftheta_VA, ftheta_RA and bConnectedToDHWStation go through their property setters. These
      // are plain assignments, so the result is the same as setting the fields.
      this.ftheta_VA                             = 0;
      this.ftheta_RA                             = 0;
      this.m_bACUnitSupply                       = false;
      this.m_bChillerUnitSupply                  = false;
      this.m_bMultiGeneratorPlant                = false;
      this.m_ftheta_r_Nutz                       = 0;
      this.m_ftheta_r_Nutz_RL                    = 0;

      // This calls into the current series object, so it throws a NullReferenceException if the
      // property was set to null.
      this.m_ftheta_h_ac_VL.Reset();
      this.m_ftheta_h_ac_RL.Reset();

      this.m_ff_d_PM                             = 0;
      this.bConnectedToDHWStation                = false;
    }

    #region AddUp
    /// <summary>
    /// add up for the Heating categories
    /// </summary>
    public void AddUp()
    {
      // The flow and return series are aggregated the same way. Both must be non-null here.
      this.m_ftheta_h_ac_VL.AddUpAverage();
      this.m_ftheta_h_ac_RL.AddUpAverage();
    }
    #endregion
    #endregion
    #region public properties
    public bool bCombinedHeatingDHW 
    { get { return m_bCombinedHeatingDHW; } set { m_bCombinedHeatingDHW = value; } }
    public bool bConstantTemperatureBoilerBlender 
    { get { return m_bConstantTemperatureBoilerBlender; } set { m_bConstantTemperatureBoilerBlender = value; } }
    public bool bConstantTemperatureBoiler
    { get { return m_bConstantTemperatureBoiler; } set { m_bConstantTemperatureBoiler = value; } }
    public bool bBiomassBoiler
    { get { return m_bBiomassBoiler; } set { m_bBiomassBoiler = value; } }
    public bool bCondensingBoiler 
    { get { return m_bCondensingBoiler; } set { m_bCondensingBoiler = value; } }
    public bool bCombinationBoiler
    { get { return m_bCombinationBoiler; } set { m_bCombinationBoiler = value; } }
    public bool bSolarGeneration
    { get { return m_bSolarGeneration; } set { m_bSolarGeneration = value; } }
    public bool bHeatPump
    { get { return m_bHeatPump; } set { m_bHeatPump = value; } }
    /// <summary>
    /// Reads and writes m_bCHP.
    /// </summary>
    public bool bCHP
    { get { return m_bCHP; } set { m_bCHP = value; } }
    /// <summary>
    /// Tiefste Vorlauftemperatur der Erzeuger zur Belegung der Einflussfaktoren
    /// </summary>
    public float ftheta_VA
    {
      get { return m_ftheta_VA; }
      set { m_ftheta_VA = value; }
    }
    /// <summary>
    /// Tiefste Rücklauftemperatur der Erzeuger zur Belegung der Einflussfaktoren
    /// </summary>
    public float ftheta_RA
    {
      get { return m_ftheta_RA; }
      set { m_ftheta_RA = value; }
    }

    public bool bACUnitSupply
    {
      get { return m_bACUnitSupply; }
      set { m_bACUnitSupply = value; }
    }
    public bool bChillerUnitSupply
    {
      get { return m_bChillerUnitSupply; }
      set { m_bChillerUnitSupply = value; }
    }
    public bool bMultiGeneratorPlant
    {
      get { return m_bMultiGeneratorPlant; }
      set { m_bMultiGeneratorPlant = value; }
    }
    public float ftheta_r_Nutz
    {
      get { return m_ftheta_r_Nutz; }
      set { m_ftheta_r_Nutz = value; }
    }
    public float ftheta_r_Nutz_RL
    {
      get { return m_ftheta_r_Nutz_RL; }
      set { m_ftheta_r_Nutz_RL = value; }
    }

    /// <summary>
    /// The setter replaces the series object and accepts null. After that, Reset and AddUp throw.
    /// </summary>
    public P0GeneralModel.P0MonthlyValue ftheta_h_ac_VL
    {
      get { return m_ftheta_h_ac_VL; }
      set { m_ftheta_h_ac_VL = value; }
    }
    public P0GeneralModel.P0MonthlyValue ftheta_h_ac_RL
    {
      get { return m_ftheta_h_ac_RL; }
      set { m_ftheta_h_ac_RL = value; }
    }
    /// <summary>
    /// Pump management factor, field m_ff_d_PM.
    /// </summary>
    public float ff_d_PM
    {
      get { return m_ff_d_PM; }
      set { m_ff_d_PM = value; }
    }

    public bool bConnectedToDHWStation
    {
      get { return m_bConnectedToDHWStation; }
      set { m_bConnectedToDHWStation = value; }
    }

    /// <summary>
    /// Flag, if the heat sink (technical Nutzen) of the heat pump is a wate based distribution system (DHW for instance)
    /// </summary>
    public bool bHeatPumpSinkIsWaterBasedDistributionSystem
    {
      get { return m_bHeatPumpSinkIsWaterBasedDistributionSystem; }
      set { m_bHeatPumpSinkIsWaterBasedDistributionSystem = value; }
    }

    /// <summary>
    /// Flag, if the heat sink (technical Nutzen) is Air
    /// </summary>
    public bool bHeatPumpSinkIsAir
    {
      get { return m_bHeatPumpSinkIsAir; }
      set { m_bHeatPumpSinkIsAir = value; }
    }

    /// <summary>
    /// Flag, if the heat source (of the heat pump) is Air
    /// </summary>
    public bool bHeatPumpSourceIsAir
    {
      get { return m_bHeatPumpSourceIsAir; }
      set { m_bHeatPumpSourceIsAir = value; }
    }

    /// <summary>
    /// Flag, if the heat pump is controlable
    /// </summary>
    public bool bHeatPumpIsControllable
    {
      get { return m_bHeatPumpIsControllable; }
      set { m_bHeatPumpIsControllable = value; }
    }

    public DIN18599Enumerations.P58Enums.HgStationReturnTempConfiguration enStationConfiguration
    {
      get { return m_enStationConfiguration; }
      set { m_enStationConfiguration = value; }
    }

    
    #endregion

    #region ISerializable Members 

    /// <summary>
    /// Protected Konstruktor used for deserializsing, if the class has no own Serializer
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serialization Context</param>
    protected P5OperatingConfiguration(SerializationInfo info, StreamingContext context)
    {
    }

    /// <summary>
    /// Interface member for serializsation
    /// </summary>
    /// <param name="info">Container with variables which have to be serialized</param>
    /// <param name="context">Serializsation Context</param>
    public void GetObjectData(SerializationInfo info, StreamingContext context)
    {
    }
    #endregion
  }
}
