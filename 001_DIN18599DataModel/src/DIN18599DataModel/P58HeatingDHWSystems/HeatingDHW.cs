/*
 * Models the hot water side of a heating and hot water calculation: a distribution with
 * circulation and temperature inputs, emission objects, a generation unit that owns lists of
 * generators and distributions, and several generator types. Every class copies itself through its
 * copy constructor, reached by CloneLeaf, Clone or CloneThis. Every class also persists through
 * ISerializable, writing its own version number under its own key, and several classes read fields
 * only when the stored number is high enough, so older streams still load. The generation unit's
 * New… methods create generators and distributions, tie each one to the unit's building and unit
 * type, and add it to the unit's lists. The unit's Reset then walks those same lists to clear
 * calculation state before a new run.
 */
using System;
using System.Linq;

using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;

using HdNetTypeDHW = DIN18599DataModel.DIN18599Enumerations.P58Enums.HdNetTypeDHW;
using HdDistributionType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HdDistributionType;
using HeatingDHW = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW;
using HeatGeneratorType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatGeneratorType;
using BuildingGroup = DIN18599DataModel.DIN18599Enumerations.P0Enums.BuildingGroup;
using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;

namespace DIN18599DataModel.P58HeatingDHWSystems
    {
    /// <summary>
    /// This class provides a HeatingDHW distribution object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWDistribution :
            P58Distribution,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            /// <summary>
            /// Override used by the base hierarchy's cloning; it builds the copy with the copy
            /// constructor, so the copy carries both the base state and the fields copied below.
            /// </summary>
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWDistribution(this);
                }

            /// <summary>
            /// ICloneable entry point; it delegates to CloneThis, so all three clone routes end in
            /// the same copy constructor.
            /// </summary>
            public Object Clone()
                {
                return (CloneThis());
                }

            /// <summary>
            /// Typed counterpart of Clone, which spares callers a cast from Object.
            /// </summary>
            public P8DHWDistribution CloneThis()
                {
                return new P8DHWDistribution(this);
                }

            #region Constructors
            //***********************

            public P8DHWDistribution(P8DHWDistribution pExistingObject)
                : base(pExistingObject)
                {
                // The cast to Object forces a reference comparison even if an == operator is
                // overloaded in the hierarchy. A null source still passes through the base copy
                // constructor first, then leaves every field here at its initializer value, e.g.
                // bStandard true and enBuildingGroup_design Undefined.
                if ((Object)pExistingObject == null) return;
                // Every copied field is a value type or an enum, so the copy shares no state with
                // the source.
                sCirculation = pExistingObject.sCirculation;
                bStandard = pExistingObject.bStandard;
                fScheduledCirculationTime = pExistingObject.fScheduledCirculationTime;
                enumDHWSystemType = pExistingObject.enumDHWSystemType;
                ft_Nutz_T = pExistingObject.ft_Nutz_T;
                ft_Nutz_T_circOff = pExistingObject.ft_Nutz_T_circOff;
                ft_Nutz_T_circOn = pExistingObject.ft_Nutz_T_circOn;
                fdeltatheta_z = pExistingObject.fdeltatheta_z;
                fQdot_w_d = pExistingObject.fQdot_w_d;
                enNetTypeDHW = pExistingObject.enNetTypeDHW;
                enBuildingGroup = pExistingObject.enBuildingGroup;
                enBuildingGroup_design = pExistingObject.enBuildingGroup_design;
                enumBuildingType = pExistingObject.enumBuildingType;
                enumDistributionType = pExistingObject.enumDistributionType;
                }

            /// <summary>
            /// Leaves ID, name and building unset and skips SetDefaults; fields keep their
            /// initializers, so bz_Standard is true and the design building group is Undefined.
            /// </summary>
            public P8DHWDistribution()
                {
                }

            /// <summary>
            /// Called by P8DHWGenerationUnit.NewStorageDistribution; it sets identity and owning
            /// building on the base, then applies SetDefaults so the object is marked as a DHW
            /// distribution.
            /// </summary>
            internal P8DHWDistribution(string pID,string pName, DIN18599Building pParentBuilding)
                {
                base.strObjectID = pID;
                base.strName = pName;
                base.Building = pParentBuilding;
                SetDefaults();
                }
            //***********************
            #endregion

            #region Eingaben
            //***********************

            /// This function sets all "user defined" variables to sensible default values.
            private void SetDefaults()
                {
                // Marks the distribution as DHW rather than heating; the zeroes put circulation
                // and system type at their value 0.
                enTypeOfDistribution=HeatingDHW.DHW;
                sCirculation=0;
                enumDHWSystemType=0;
                }

            /// This function resets all variables so the calculation can easily be restarted.
            new public void Reset()
                {
                // Declared with new, not override, so a call through a P58Distribution reference
                // runs only the base Reset. P8DHWGenerationUnit.Reset therefore iterates its
                // distributions typed as P8DHWDistribution, which makes this version run.
                base.Reset();

                // Only the computed temperatures, circulation temperature difference and heat flow
                // are cleared; inputs such as circulation, fz, bz_Standard and the net, building
                // and distribution types survive a restart.
                ft_Nutz_T = 0.0f;
                ft_Nutz_T_circOff = 0.0f;
                ft_Nutz_T_circOn = 0.0f;
                fdeltatheta_z = 0.0f;
                fQdot_w_d = 0.0f;
                }


            /// SchlupfEnum als Property. Das spart den Cast, erspart aber nicht die Property
            public short enumCirculation
                {
                // Pass-through to sCirculation with no range check; any short is stored and later
                // written under m_enumCirculation as is.
                get
                    {
                    return sCirculation;
                    }
                set
                    {
                    sCirculation=value;
                    }
                }


            /// Ist Zirkulationszeit unabh. von Gebäudenutzung?
            public bool bz_Standard
                {
                get
                    {
                    return bStandard;
                    }
                set
                    {
                    bStandard=value;
                    }
                }

            /// Zirkulationsverlust. nur wenn bZ_Standard false
            public float fz
                {
                // The flag is not consulted here: the value is stored and returned whatever
                // bz_Standard holds, and it is serialized under m_fz in both cases.
                get
                    {
                    return fScheduledCirculationTime;
                    }
                set
                    {
                    fScheduledCirculationTime=value;
                    }
                }


            /// SchlupfEnum als Property. Das spart den Cast, erspart aber nicht die Property
            public short enumDHWSystemType
                {
                // Backs m_sDHWSystemType, which SetDefaults sets to 0 and GetObjectData writes
                // under m_enumDHWSystemType.
                get
                    {
                    return m_sDHWSystemType;
                    }
                set
                    {
                    m_sDHWSystemType=value;
                    }
                }




            /// Ist Warmwassernutztemperatur unabh. von Gebäudenutzung?
            public float ft_Nutz_T
                {
                // Cleared to 0 by Reset together with the two circulation variants below, unlike
                // the input properties above.
                get
                    {
                    return f_t_Nutz_T;
                    }
                set
                    {
                    f_t_Nutz_T=value;
                    }
                }

            /// Ist Warmwassernutztemperatur bei abgeschalteter Zirkualtion unabh. von Gebäudenutzung?
            public float ft_Nutz_T_circOff
                {
                get
                    {
                    return f_t_Nutz_T_circOff;
                    }
                set
                    {
                    f_t_Nutz_T_circOff=value;
                    }
                }

            /// Ist Warmwassernutztemperatur bei  Zirkualtion unabh. von Gebäudenutzung?
            public float ft_Nutz_T_circOn
                {
                get
                    {
                    return f_t_Nutz_T_circOn;
                    }
                set
                    {
                    f_t_Nutz_T_circOn=value;
                    }
                }

            /// Zirkulationsverlust
            public float fdeltatheta_z
                {
                get
                    {
                    return f_deltatheta_z;
                    }
                set
                    {
                    f_deltatheta_z=value;
                    }
                }

            /// konstanter Wärmestrom bei WG140 und WG141
            public float fQdot_w_d
                {
                get
                    {
                    return f_Q_dot_w_d;
                    }
                set
                    {
                    f_Q_dot_w_d=value;
                    }
                }

            /// Art der Trinkwasser-Netze 
            [XmlIgnore]
            public short enumNetTypeDHW 
                {
                get
                    {
                    // Short view of the same field as enNetTypeDHW. XmlIgnore keeps XML output to
                    // one copy of the value, written through the enum property. The setter casts
                    // without validation, so a short with no named HdNetTypeDHW member is kept as
                    // a bare numeric enum value.
                    return (short)m_enNetTypeDHW;
                    }
                set
                    {
                    m_enNetTypeDHW = (HdNetTypeDHW)value;
                    }
                }

            /// Art der Trinkwasser-Netze 
            public HdNetTypeDHW enNetTypeDHW
                {
                get
                    {
                    return m_enNetTypeDHW;
                    }
                set
                    {
                    m_enNetTypeDHW = value;
                    }
                }

            /// Gebäudeklasse 
            [XmlIgnore]
            public short enumBuildingGroup
                {
                get
                    {
                    // Same field as enBuildingGroup, exposed as a short with the same unchecked
                    // cast in the setter.
                    return (short)m_enBuildingGroup;
                    }
                set
                    {
                    m_enBuildingGroup = (BuildingGroup)value;
                    }
                }

            /// Gebäudeklasse 
            public BuildingGroup enBuildingGroup
                {
                get
                    {
                    return m_enBuildingGroup;
                    }
                set
                    {
                    m_enBuildingGroup = value;
                    }
                }

            // ===== 17-04 =====
            /// Gebäudeklasse 
            [XmlIgnore]
            public short enumBuildingGroup_design
                {
                get
                    {
                    // Short view of m_enBuildingGroup_design. The field starts as
                    // BuildingGroup.Undefined, and streams older than version 49902 fill it from
                    // enBuildingGroup during deserialization.
                    return (short)m_enBuildingGroup_design;
                    }
                set
                    {
                    m_enBuildingGroup_design = (BuildingGroup)value;
                    }
                }

            /// Gebäudeklasse 
            public BuildingGroup enBuildingGroup_design
                {
                get
                    {
                    return m_enBuildingGroup_design;
                    }
                set
                    {
                    m_enBuildingGroup_design = value;
                    }
                }
            // ===== 17-04 =====

            /// Gebäudeklasse 
            public short enumBuildingType 
                {
                get
                    {
                    // Stored as a plain short with no enum type behind it; streams older than
                    // version 40001 leave it at 0.
                    return m_sBuildingType;
                    }
                set
                    {
                    m_sBuildingType = value;
                    }
                }

            // ==================== changed 2021-03-02 ====================
            /// Verteilertyp
            public short enumDistributionType
                {
                get
                    {
                    // Short view of m_enDistributionType; the setter casts any short without
                    // checking it against HdDistributionType.
                    return (short)m_enDistributionType;
                    }
                set
                    {
                    m_enDistributionType = (HdDistributionType)value;
                    }
                }

            /// Verteilertyp
            public HdDistributionType enDistributionType
                {
                get
                    {
                    return m_enDistributionType;
                    }
                set
                    {
                    m_enDistributionType = value;
                    }
                }
            // ==================== changed 2021-03-02 ====================

            private int m_iSerVersion = 49903;  // Serialna verzia

            // Data
            private short sCirculation;
            /// <summary>
            /// Starts true, and SetDefaults does not change it, so new distributions begin with
            /// bz_Standard set.
            /// </summary>
            private bool bStandard = true;
            /// <summary>
            /// Exposed as fz and serialized under m_fz.
            /// </summary>
            private float fScheduledCirculationTime;
            private short m_sDHWSystemType;
            private float f_t_Nutz_T;
            private float f_t_Nutz_T_circOff;
            private float f_t_Nutz_T_circOn;
            private float f_deltatheta_z;
            private float f_Q_dot_w_d;
            // ==================== changed 2021-03-02 ====================
            private HdNetTypeDHW m_enNetTypeDHW;
            // ==================== changed 2021-03-02 ====================
            private BuildingGroup m_enBuildingGroup;
            // ===== 17-04 =====
            private BuildingGroup m_enBuildingGroup_design = BuildingGroup.Undefined;
            // ===== 17-04 =====
            private short m_sBuildingType;
            // ==================== changed 2021-03-02 ====================
            private HdDistributionType m_enDistributionType;
            // ==================== changed 2021-03-02 ====================

            #endregion

            //***********************
            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWDistribution( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                // Read first because the branches below depend on it; it is the number
                // GetObjectData wrote from m_iSerVersion, currently 49903.
                int tli_SerVersion = info.GetInt32( "m_SerVersionP8DHWDistribution" );

                // These nine values are read whatever the version, so every loadable stream must
                // contain them; a missing name makes SerializationInfo throw
                // SerializationException.
                sCirculation = info.GetInt16( "m_enumCirculation" );
                bStandard = info.GetBoolean( "m_bz_Standard" );
                fScheduledCirculationTime = info.GetSingle( "m_fz" );
                enumDHWSystemType = info.GetInt16( "m_enumDHWSystemType" );
                ft_Nutz_T = info.GetSingle( "m_ft_Nutz_T" );
                ft_Nutz_T_circOff = info.GetSingle( "m_ft_Nutz_T_circOff" );
                ft_Nutz_T_circOn = info.GetSingle( "m_ft_Nutz_T_circOn" );
                fdeltatheta_z = info.GetSingle( "m_fdeltatheta_z" );
                fQdot_w_d = info.GetSingle( "m_fQdot_w_d" );
                // Example: a stream of version 40050 reads m_enumBuildingType here and takes the
                // first branch below, reading both enums as Int16. It then reads
                // m_enumBuildingGroup as Int16 and copies enBuildingGroup into the design group. A
                // stream older than 40001 leaves enumBuildingType at 0.
                if (tli_SerVersion >= 40001)
                    {
                    enumBuildingType = info.GetInt16 ( "m_enumBuildingType" ); // 10.09.2010 - 400.1
                    }

                // The two enums have three encodings. Below 40099 both are stored as Int16. From
                // 40099 through 49902 the net type is still Int16 but the distribution type is a
                // boxed enum read with GetValue. From 49903 both are enums, matching what
                // GetObjectData writes now.
                if (tli_SerVersion < 40099) // 07.02.2011 - 401.0
                    {
                    enNetTypeDHW = (HdNetTypeDHW) info.GetInt16( "m_enumNetTypeDHW" );
                    enDistributionType = (HdDistributionType) info.GetInt16( "m_enumDistributionType" );
                    }
                else if  (tli_SerVersion < 49903) // 02.03.2021
                    {
                    // Read into a short and then cast, giving the same net type result as the
                    // first branch.
                    short tlsh_NetTypeDHW = info.GetInt16( "m_enumNetTypeDHW" );
                    enNetTypeDHW = (HdNetTypeDHW) tlsh_NetTypeDHW;
                    enDistributionType = (HdDistributionType) info.GetValue ("m_enumDistributionType", typeof(HdDistributionType)); 
                    }
                else
                    {
                    enNetTypeDHW = (HdNetTypeDHW) info.GetValue("m_enumNetTypeDHW", typeof(HdNetTypeDHW));
                    enDistributionType = (HdDistributionType) info.GetValue ("m_enumDistributionType", typeof(HdDistributionType));
                    }

                // The building group is enum-typed from 49901 and Int16 from 30046 through 49900.
                // Before 30046 it is absent, and the field keeps its default zero value.
                if (tli_SerVersion >= 49901) // 02.03.2021
                    {
                    enBuildingGroup = (BuildingGroup)info.GetValue ( "m_enumBuildingGroup", typeof(BuildingGroup) );
                    }
                else if (tli_SerVersion >= 30046) // 27.04.2012 - 300.46
                    {
                    enBuildingGroup = (BuildingGroup)info.GetInt16 ( "m_enumBuildingGroup" );
                    }

                // ===== 17-04 =====
                if (tli_SerVersion >= 49902)
                    {
                    // Streams from 49902 on carry the design group as a value of its own.
                    enBuildingGroup_design = (BuildingGroup)info.GetInt16 ( "m_enumBuildingGroup_design" ); // 27.03.2021 - 499.02
                    }
                else
                    {
                    // Older streams have no separate design group, so it mirrors the building
                    // group just read; that is why the building group branches must run before
                    // this one.
                    enBuildingGroup_design = enBuildingGroup;
                    }
                // ===== 17-04 =====
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                // Each class writes its version under its own key, so this class and its base keep
                // separate version numbers within the same SerializationInfo.
                info.AddValue( "m_SerVersionP8DHWDistribution", m_iSerVersion );

                // Base data goes into the same SerializationInfo, and AddValue rejects a duplicate
                // name, so the keys here must stay distinct from the base's keys.
                base.GetObjectData(info, context);

                info.AddValue( "m_enumCirculation", sCirculation );
                info.AddValue( "m_bz_Standard", bStandard );
                info.AddValue( "m_fz", fScheduledCirculationTime );
                info.AddValue( "m_enumDHWSystemType", m_sDHWSystemType );
                info.AddValue( "m_ft_Nutz_T", f_t_Nutz_T );
                info.AddValue( "m_ft_Nutz_T_circOff", f_t_Nutz_T_circOff );
                info.AddValue( "m_ft_Nutz_T_circOn", f_t_Nutz_T_circOn );
                info.AddValue( "m_fdeltatheta_z", f_deltatheta_z );
                info.AddValue( "m_fQdot_w_d", f_Q_dot_w_d );
                // Enums are added as enum values, the form the version 49903 branch of the
                // constructor reads back with GetValue.
                info.AddValue( "m_enumNetTypeDHW",  m_enNetTypeDHW );
                info.AddValue( "m_enumBuildingGroup", m_enBuildingGroup );
                // ===== 17-04 =====
                info.AddValue( "m_enumBuildingGroup_design", m_enBuildingGroup_design );
                // ===== 17-04 =====
                info.AddValue( "m_enumBuildingType",  m_sBuildingType );
                // Every field the constructor reads is written here, including the computed values
                // that Reset clears, so a round trip at the current version restores the whole
                // state of this level.
                info.AddValue( "m_enumDistributionType", m_enDistributionType);
                }

            //***********************
            #endregion
            }

    /// <summary>
    /// This class provides a HeatingDHW emission object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWEmission :
            P58Emission,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            /// <summary>
            /// Same clone pattern as the distribution; every route ends in the copy constructor
            /// below.
            /// </summary>
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWEmission(this);
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWEmission CloneThis()
                {
                return new P8DHWEmission(this);
                }

            #region Constructors
            //***********************

            public P8DHWEmission(P8DHWEmission pExistingObject)
                : base(pExistingObject)
                {
                // There are no fields of this class to copy; the check only returns after the base
                // copy has run.
                if ((Object)pExistingObject == null) return;
                }

            public P8DHWEmission()
                {
                }

            ~P8DHWEmission()
                {
                }

            /// <summary>
            /// Unlike the other internal constructors here, this one takes no building; it marks
            /// the emission as a DHW circuit through the base's enumCircuitType.
            /// </summary>
            internal P8DHWEmission(string pID,string pName)
                {
                base.strObjectID = pID;
                base.strName = pName;
                enumCircuitType = (short)CircuitType.DHW;
                }
            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWEmission( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                // Nothing of this class is read from the stream, and m_SerVersionP8DHWEmission is
                // not looked at. The field is set to the same value its initializer gives, so
                // saving again writes 10702.
                m_iSerVersion = 10702;
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                // The version is written even though the constructor above does not read it back.
                info.AddValue( "m_SerVersionP8DHWEmission", m_iSerVersion );

                base.GetObjectData(info, context);
                }

            //***********************
            #endregion

            private int m_iSerVersion = 10702;
            }

    /// <summary>
    /// This class provides a HeatingDHW emission component object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWEmissionComponent :
            P58EmissionComponent,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWEmissionComponent(this);
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWEmissionComponent CloneThis()
                {
                return new P8DHWEmissionComponent(this);
                }

            #region Constructors
            //***********************

            public P8DHWEmissionComponent(P8DHWEmissionComponent pExistingObject)
                : base(pExistingObject)
                {
                // m_OperatingData is not copied; the copy keeps the new instance its field
                // initializer creates.
                if ((Object)pExistingObject == null) return;
                }

            public P8DHWEmissionComponent()
                {
                }

            ~P8DHWEmissionComponent()
                {
                }

            /// <summary>
            /// Sets identity and building only; no defaults are applied here.
            /// </summary>
            internal P8DHWEmissionComponent(string pID,string pName, DIN18599Building pParentBuilding)
                {
                base.strObjectID = pID;
                base.strName = pName;
                base.Building = pParentBuilding;
                }
            //***********************
            #endregion

            #region Eingaben
            //***********************

            /// This function resets all variables so the calculation can easily be restarted.
            new public void Reset()
                {
                // Hides the base Reset with new; after the base state is cleared, the operating
                // data is cleared as well. This needs OperatingData to be non-null, otherwise the
                // call throws NullReferenceException.
                base.Reset();

                m_OperatingData.Reset();
                }

            /// <summary>
            /// The setter swaps the whole instance, so a caller that still holds the old reference
            /// no longer sees what Reset clears.
            /// </summary>
            public P8OperatingData OperatingData
                {
                get {return m_OperatingData;}
                set {m_OperatingData = value;}
                }

            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWEmissionComponent( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                // Operating data is neither read here nor written by GetObjectData; after
                // deserialization it is the fresh instance from the field initializer.
                m_iSerVersion = 10702;
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                info.AddValue( "m_SerVersionP8DHWEmissionComponent", m_iSerVersion );

                base.GetObjectData(info, context);
                }

            //***********************
            #endregion

            private int m_iSerVersion = 10702;
            private P8OperatingData m_OperatingData = new P8OperatingData();
            }

    /// <summary>
    /// This class provides a HeatingDHW generation unit object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWGenerationUnit :
            P58GenerationUnit,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWGenerationUnit(this);
                }

            /// <summary>
            /// This class neither copies it in the copy constructor nor writes it in GetObjectData,
            /// so a copied or deserialized unit starts with a new P1FinalEnergy from the
            /// initializer.
            /// </summary>
            public P1FinalEnergy FinalEnergy
                {
                get
                    {
                    return m_FinalEnergy;
                    }
                set
                    {
                    m_FinalEnergy = value;
                    }
                }

            /// PowerToHeat?
            public bool bPowerToHeat
                {
                // Copied by the copy constructor and serialized from version 10703 on; older
                // streams leave it false.
                get 
                    {
                    return m_bPowerToHeat;
                    }
                set 
                    {
                    m_bPowerToHeat = value;
                    }
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWGenerationUnit CloneThis()
                {
                return new P8DHWGenerationUnit(this);
                }

            #region Constructors
            //***********************

            public P8DHWGenerationUnit(P8DHWGenerationUnit pExistingObject)
                : base(pExistingObject)
                {
                // At this level only bPowerToHeat is copied. Operating data, results and final
                // energy come from the field initializers as new instances.
                if ((Object)pExistingObject == null) return;

                bPowerToHeat = pExistingObject.bPowerToHeat;
                }

            public P8DHWGenerationUnit()
                {
                }

            ~P8DHWGenerationUnit()
                {
                }

            /// <summary>
            /// Sets identity, building and the DHW unit type; the New… factory methods pass that
            /// unit type on to each object they create.
            /// </summary>
            internal P8DHWGenerationUnit(string pID,string pName, DIN18599Building pParentBuilding)
                {
                base.strObjectID = pID;
                base.strName = pName;
                base.Building = pParentBuilding;

                enUnitType = HeatingDHW.DHW;
                }
            //***********************
            #endregion

            #region Eingaben
            //***********************

            /// This function resets all variables so the calculation can easily be restarted.
            new public void Reset()
                {
                // Clears base state first, then this unit's operating data and results, then
                // selected generators and every distribution in m_Distributions.
                base.Reset();
                this.m_OperatingData.Reset();
                this.m_Results.Reset();

                // Only generators whose enumGenerationType is DHWElectric or DHWHeatedStorage are
                // reset; other generator types in the list keep their state.
                foreach (P58HeatGeneratorComponent tleh_GEComp in this.m_Generators)
                    {
                    if (tleh_GEComp.enumGenerationType == (short)P58Enums.HgHeatGenerationType.DHWElectric)
                        {
                        tleh_GEComp.Reset();
                        }

                    if (tleh_GEComp.enumGenerationType == (short)P58Enums.HgHeatGenerationType.DHWHeatedStorage)
                        {
                        // Throws InvalidCastException if a generator reports DHWHeatedStorage but
                        // is not a P8DHWGeneratorHeatedStorageComponent. Through the cast
                        // reference, the call binds to that type's Reset rather than the base one
                        // where Reset is hidden with new.
                        P8DHWGeneratorHeatedStorageComponent tlhs = (P8DHWGeneratorHeatedStorageComponent)(object)tleh_GEComp;
                        tlhs.Reset();
                        }
                    }

                // The foreach casts each element to P8DHWDistribution, so every entry must be of
                // that type; in return, the DHW Reset runs rather than only the base version.
                foreach (P8DHWDistribution tlnd_Distr in this.m_Distributions)
                    {
                    tlnd_Distr.Reset();
                    }
                }


            // ============================
            //  Elektrospeicher  
            public P58HeatGeneratorComponent NewGeneratorElectric (string pID,string pName)
                {
                // Creates a general P58HeatGeneratorComponent bound to this unit's building, and
                // copies the unit type so it matches the unit, e.g. DHW for a unit built by the
                // internal constructor.
                P58HeatGeneratorComponent tleh_GE = new P58HeatGeneratorComponent (pID, pName, this.m_Building);                
                tleh_GE.enUnitType =  this.enUnitType;

                // Adding it to m_Generators is what lets Reset find it; the object is returned so
                // the caller can finish setting it up.
                this.m_Generators.Add (tleh_GE);

                return tleh_GE;
                }


            // ============================
            //  Elektrospeicher  
            public P8DHWGeneratorHeatedStorageComponent NewGeneratorHeatedStorage (string pID,string pName)
                {
                // Unlike the electric, station and gas flow heater factories, this one also
                // records strParentUnitID, so the storage can refer back to this unit by its ID.
                P8DHWGeneratorHeatedStorageComponent tlhs = new P8DHWGeneratorHeatedStorageComponent (pID, pName, this.m_Building);
                this.m_Generators.Add (tlhs);
                tlhs.enUnitType =  this.enUnitType;
                tlhs.strParentUnitID = this.strObjectID;

                return tlhs;
                }

            // ============================
            //  Durchlauferhitzer  
            public P8DHWGeneratorStationComponent NewGeneratorStation (string pID,string pName)
                {
                // Stations get the unit type but no parent unit ID.
                P8DHWGeneratorStationComponent tlst = new P8DHWGeneratorStationComponent (pID, pName, this.m_Building);
                this.m_Generators.Add (tlst);
                tlst.enUnitType =  this.enUnitType;

                return tlst;
                }


            // ============================
            //  Durchlauferhitzer  
            public P8DHWGeneratorGasFlowHeaterComponent NewGeneratorGasFlowHeater (string pID,string pName)
                {
                // Builds the gas flow heater component, whose internal constructor uses the
                // building passed here to create its ambient temperature object.
                P8DHWGeneratorGasFlowHeaterComponent tlst = new P8DHWGeneratorGasFlowHeaterComponent (pID, pName, this.m_Building);
                this.m_Generators.Add (tlst);
                tlst.enUnitType =  this.enUnitType;

                return tlst;
                }


            // ============================
            //  DHW via Heating  
            public P8DHWGeneratorLinkedToHeating NewGeneratorLinkedToHeating (string pID,string pName)
                {
                // Like heated storage, a generator linked to heating gets strParentUnitID,
                // pointing back to this unit.
                P8DHWGeneratorLinkedToHeating tlst = new P8DHWGeneratorLinkedToHeating (pID, pName, this.m_Building);
                this.m_Generators.Add (tlst);
                tlst.enUnitType =  this.enUnitType;
                tlst.strParentUnitID = this.strObjectID;

                return tlst;
                }


            // ============================
            //  Verteilung  
            public P8DHWDistribution NewStorageDistribution (string pID,string pName)
                {
                // The distribution's internal constructor runs SetDefaults, so it starts as a DHW
                // distribution with circulation and system type 0; it goes into m_Distributions,
                // where Reset reaches it.
                P8DHWDistribution tlnd = new P8DHWDistribution (pID, pName, this.m_Building);
                this.m_Distributions.Add (tlnd);

                return tlnd;
                }


            /// <summary>
            /// Reset clears these results, and they are not persisted; see the field below.
            /// </summary>
            public P8ResultsEnergyDHW ResultsEnergy
                {
                get
                    {
                    return this.m_Results;
                    }
                set
                    {
                    this.m_Results = value;
                    }
                }

            /// <summary>
            /// Cleared by Reset; the setter swaps the instance that later Reset calls will clear.
            /// </summary>
            public P8OperatingData OperatingData
                {
                get {return m_OperatingData;}
                set {m_OperatingData = value;}
                }

            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWGenerationUnit( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                // Streams of version 10703 or later carry m_bPowerToHeat; older ones leave the
                // field false from its initializer.
                int tli_SerVersion = info.GetInt32( "m_SerVersionP8DHWGenerationUnit" );
                if (tli_SerVersion >= 10703)
                    {
                    m_bPowerToHeat = info.GetBoolean( "m_bPowerToHeat" );
                    }
                }

            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                // Writes 10703, the version from which m_bPowerToHeat is part of the stream.
                info.AddValue( "m_SerVersionP8DHWGenerationUnit", m_iSerVersion );

                base.GetObjectData(info, context);

                info.AddValue( "m_bPowerToHeat", m_bPowerToHeat );
                }
            //***********************
            #endregion

            private int m_iSerVersion = 10703;
            /// <summary>
            /// GetObjectData here does not write it, so each deserialized unit starts with a new
            /// instance.
            /// </summary>
            private P8OperatingData m_OperatingData = new P8OperatingData();
            /// <summary>
            /// GetObjectData never adds the results, so after deserialization the initializer
            /// supplies an empty P8ResultsEnergyDHW.
            /// </summary>
            [NonSerialized]
            private P8ResultsEnergyDHW m_Results = new P8ResultsEnergyDHW();
            private P1FinalEnergy m_FinalEnergy = new P1FinalEnergy();
            private bool m_bPowerToHeat = false;
            }

    /// <summary>
    /// This class provides a HeatingDHW electric generator object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWGeneratorElectric :
            P58Generator,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWGeneratorElectric(this);
                }

            /// <summary>
            /// A plain short with no enum cast, written under m_enumControlType.
            /// </summary>
            public short enumControlType
                {
                get
                    {
                    return m_sControlType;
                    }
                set
                    {
                    m_sControlType = value;
                    }
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWGeneratorElectric CloneThis()
                {
                return new P8DHWGeneratorElectric(this);
                }

            #region Constructors
            //***********************

            public P8DHWGeneratorElectric(P8DHWGeneratorElectric pExistingObject)
                : base(pExistingObject)
                {
                if ((Object)pExistingObject == null) return;

                // Only the control type is added on top of the base copy.
                m_sControlType = pExistingObject.m_sControlType;
                }

            public P8DHWGeneratorElectric()
                {
                }

            ~P8DHWGeneratorElectric()
                {
                }

            /// <summary>
            /// Marks the generator as DHWElectric, one of the two generation types that
            /// P8DHWGenerationUnit.Reset checks for.
            /// </summary>
            internal P8DHWGeneratorElectric(string pID,string pName)
                {
                base.strObjectID = pID;
                base.strName = pName;
                enumGenerationType = (short)P58Enums.HgHeatGenerationType.DHWElectric;
                }
            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWGeneratorElectric( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                int tli_SerVersion = info.GetInt32( "m_SerVersionP8DHWGeneratorElectric" );
                // Control type exists in streams from version 40046 on; older ones leave it at 0.
                if (tli_SerVersion >= 40046) // 07.03.2013
                    {
                    m_sControlType = info.GetInt16( "m_enumControlType" );
                    }
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                info.AddValue( "m_SerVersionP8DHWGeneratorElectric", m_iSerVersion );

                base.GetObjectData(info, context);

                info.AddValue( "m_enumControlType", m_sControlType );
                }

            //***********************
            #endregion

            private int m_iSerVersion = 40046;
            private short m_sControlType;
            }

    /// <summary>
    /// This class provides a HeatingDHW gas flow heater object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWGeneratorGasFlowHeater :
            P58HeatGeneratorBoiler,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWGeneratorGasFlowHeater(this);
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWGeneratorGasFlowHeater CloneThis()
                {
                return new P8DHWGeneratorGasFlowHeater(this);
                }

            #region Constructors
            //***********************

            public P8DHWGeneratorGasFlowHeater(P8DHWGeneratorGasFlowHeater pExistingObject)
                : base(pExistingObject)
                {
                if ((Object)pExistingObject == null) return;

                // Copies the unit count; a null source leaves it at its initializer value of 1.
                m_sNumberOfUnits = pExistingObject.m_sNumberOfUnits;
                }

            public P8DHWGeneratorGasFlowHeater()
                {
                }

            ~P8DHWGeneratorGasFlowHeater()
                {
                }

            internal P8DHWGeneratorGasFlowHeater(string pID,string pName)
                {
                base.strObjectID = pID;
                base.strName = pName;
                // Marks the generator as DHWGasFlowHeater.
                enumGenerationType = (short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater;
                }


            /// <summary>
            /// Starts at 1; the setter accepts any short, including zero or negative values.
            /// </summary>
            public short sNumberOfUnits
                {
                get {return m_sNumberOfUnits;}
                set {m_sNumberOfUnits = value;}
                }
            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWGeneratorGasFlowHeater( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                // m_sNumberOfUnits is read whatever the stored version is, so a stream without it
                // fails with SerializationException.
                int tli_SerVersion = info.GetInt32( "m_SerVersionP8DHWGasFlowHeater" );
                m_sNumberOfUnits = info.GetInt16 ( "m_sNumberOfUnits" );
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                // Written under m_SerVersionP8DHWGasFlowHeater, the same key the constructor
                // reads; the current value is 49901.
                info.AddValue( "m_SerVersionP8DHWGasFlowHeater", m_iSerVersion );

                base.GetObjectData(info, context);

                info.AddValue( "m_sNumberOfUnits", m_sNumberOfUnits );
                }

            //***********************
            #endregion

            private int m_iSerVersion = 49901;
            private short m_sNumberOfUnits=1;
            }

    /// <summary>
    /// This class provides a HeatingDHW gas flow heater component object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWGeneratorGasFlowHeaterComponent :
            P58HeatGeneratorBoilerComponent,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWGeneratorGasFlowHeaterComponent(this);
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWGeneratorGasFlowHeaterComponent CloneThis()
                {
                return new P8DHWGeneratorGasFlowHeaterComponent(this);
                }

            #region Constructors
            //***********************

            public P8DHWGeneratorGasFlowHeaterComponent(P8DHWGeneratorGasFlowHeaterComponent pExistingObject)
                : base(pExistingObject)
                {
                if ((Object)pExistingObject == null) return;

                // Deep copy through P0MonthlyValue's copy constructor, so source and copy do not
                // share monthly values. If the source holds null, the copy keeps the empty
                // instance from the field initializer rather than null.
                if (pExistingObject.m_Q_w_zuend != null)
                    {
                    m_Q_w_zuend = new P0MonthlyValue (pExistingObject.m_Q_w_zuend); 
                    }
                }

            public P8DHWGeneratorGasFlowHeaterComponent()
                {
                }

            ~P8DHWGeneratorGasFlowHeaterComponent()
                {
                }

            internal P8DHWGeneratorGasFlowHeaterComponent(string pID,string pName, DIN18599Building pParentBuilding)
                {
                base.strObjectID = pID;
                base.strName = pName;
                // Uses the same DHWGasFlowHeater generation type as P8DHWGeneratorGasFlowHeater.
                enumGenerationType = (short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater;
                base.Building = pParentBuilding;

                // SetDefaults is inherited from the base; it runs after ID and building have been
                // assigned.
                SetDefaults();

                // Created last because it is built from m_Building and strObjectID; run earlier,
                // it would receive an unset building and ID.
                this.m_AmbientTemperature = new P0AmbientTemperature (this.m_Building, this.strObjectID, false);
                }


            /// This function add up the components.
            new public void AddUp()
                {
                // Base totals are added up first, then the monthly zuend energy; this requires
                // Q_w_zuend to be non-null.
                base.AddUp();
                m_Q_w_zuend.AddUp();
                }

            /// flag to specify monthly energy demand e_gen_zuend
            public P0MonthlyValue Q_w_zuend
                {
                // The setter replaces the object outright, and AddUp and GetObjectData then work
                // on the new instance.
                get {return m_Q_w_zuend;}
                set {m_Q_w_zuend = value;}
                }



            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWGeneratorGasFlowHeaterComponent( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                int tli_SerVersion = info.GetInt32( "m_SerVersionP8DHWGeneratorGasFlowHeaterComponent" );
                // Read whatever the stored version, and it replaces the initializer's instance; a
                // null that was stored comes back as null.
                m_Q_w_zuend = (P0MonthlyValue)info.GetValue( "m_Q_w_zuend", typeof(P0MonthlyValue) );
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                info.AddValue( "m_SerVersionP8DHWGeneratorGasFlowHeaterComponent", m_iSerVersion );

                base.GetObjectData(info, context);

                // Stored as a whole object, so its monthly values travel with the component.
                info.AddValue( "m_Q_w_zuend", m_Q_w_zuend );
                }

            //***********************
            #endregion

            private int m_iSerVersion = 49901;
            private P0MonthlyValue m_Q_w_zuend = new P0MonthlyValue();
            }

    /// <summary>
    /// This class provides a HeatingDHW heated storage object
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P8DHWGeneratorHeatedStorage :
            P58Generator,
            System.Runtime.Serialization.ISerializable,
            ICloneable
            {
            override public P0BaseClass CloneLeaf()
                {
                return new P8DHWGeneratorHeatedStorage(this);
                }

            public Object Clone()
                {
                return (CloneThis());
                }

            public P8DHWGeneratorHeatedStorage CloneThis()
                {
                return new P8DHWGeneratorHeatedStorage(this);
                }

            #region Constructors
            //***********************

            public P8DHWGeneratorHeatedStorage(P8DHWGeneratorHeatedStorage pExistingObject)
                : base(pExistingObject)
                {
                if ((Object)pExistingObject == null) return;

                // ===== 17-04 ===== new BKI2017 storage data
                bStandard = pExistingObject.bStandard;
                // Copies the flag and the value exposed as feta_k_100; both are value types.
                fbeta_k_100 = pExistingObject.fbeta_k_100;
                }

            public P8DHWGeneratorHeatedStorage()
                {
                }

            ~P8DHWGeneratorHeatedStorage()
                {
                }

            internal P8DHWGeneratorHeatedStorage(string pID,string pName)
                {
                base.strObjectID = pID;
                base.strName = pName;
                // Marks the generator as DHWHeatedStorage.
                enumGenerationType = (short)P58Enums.HgHeatGenerationType.DHWHeatedStorage;
                }

            /// used for calculated from BKI 2017 database parameters
            public bool beta_k_100_Standard
                {
                // Backs bStandard, which starts true.
                get
                    {
                    return bStandard;
                    }
                set
                    {
				    bStandard = value;
                    }
                }

            /// used for calculated from BKI2017 database parameters
            public float feta_k_100
                {
                // Exposed as feta_k_100 but stored in fbeta_k_100, and serialized under
                // m_feta_k_100.
                get
                    {
                    return fbeta_k_100;
                    }
                set
                    {
                    fbeta_k_100=value;
                    }
                }


            //***********************
            #endregion

            #region Serialisierung
            //***********************

            //This constructor is used by the deserializtion mechanism
            /// This constructor controls the serialization of this object.
            protected P8DHWGeneratorHeatedStorage( SerializationInfo info, StreamingContext context )
                : base( info, context )
                {
                // Files written before the storage data was added lack these two values; they
                // then keep their defaults.
                try
                    {
                    // If the flag is present but m_feta_k_100 is missing, the second read throws:
                    // the flag keeps the value just read and fbeta_k_100 stays 0.
                    bStandard = info.GetBoolean("m_beta_k_100_Standard");
                    fbeta_k_100 = info.GetSingle("m_feta_k_100");
                    }
                catch (SerializationException)
                    {
                    }
		        // The stored version is not read; the field is set to 10702, the same as its
		        // initializer, so saving again writes 10702.
		        m_iSerVersion = 10702;
                }
            /// method for serialize. Can only be called by the SerializationProcess.
            public void GetObjectData(SerializationInfo info, StreamingContext context)
                {
                // SerializationInfo is keyed by name, so the order of the AddValue calls does not
                // affect reading.
                info.AddValue( "m_SerVersionP8DHWGeneratorHeatedStorage", m_iSerVersion );

                base.GetObjectData(info, context);

                // ===== 17-04 ===== new BKI2017 storage data
                info.AddValue("m_beta_k_100_Standard", bStandard); 
                // Both keys are always written now, so streams saved by this code take the success
                // path of the try block when loaded.
                info.AddValue("m_feta_k_100", fbeta_k_100); 
                }

            //***********************
            #endregion

            private int m_iSerVersion = 10702;
            /// <summary>
            /// Zero until it is set, copied or read from a stream.
            /// </summary>
            private float fbeta_k_100;
            private bool bStandard = true;
            }
    }
