/*
 * Represents a heating generation unit tied to a parent building. It holds monthly input values,
 * operating data, result and final-energy objects, and the generator and distribution lists
 * inherited from P58GenerationUnit. Factory methods create children with the unit's building and
 * append them to those lists. Reset clears the unit, its sub-objects, selected generators and
 * every distribution; AddUp accumulates the monthly values and the operating configuration.
 * GetLinkedGeneratorsDHW searches the building's DHW units for generators tied to this unit.
 * Serialization stores only the version, the monthly input values and the power-to-heat flag, and
 * reads older layouts by version.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    ///
    /// Aggregat: Aggregat Klasse
    /// 
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatGenerationUnit : P58GenerationUnit, ISerializable, ICloneable
    {
        //serialization version number of this class
        private int m_SerVersionP5HeatGenerationUnit = 10902;

        /// <summary>
        /// Older names of P58Enums.HgHeatGenerationType, the numbering of enumGenerationType.
        /// </summary>
        [ComVisible(true)]
        public enum GenerationType : short
        {
            /// <summary>
            /// Each member takes the numeric value of the matching HgHeatGenerationType member, so
            /// for these two cases a value can be cast between the enums without changing its
            /// number.
            /// </summary>
            DecentralHeatingDevice = (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.DecentralFuelSystem,
            ElectricHeating = (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.ElectricHeating,
        }

        /// <summary>
        /// The initializer runs in every constructor, including deserialization, so the pre-10901
        /// reader can fill the months in place.
        /// </summary>
        private P0MonthlyValue m_fQdot_d_in = new P0MonthlyValue();

        /// <summary>
        /// Neither GetObjectData nor the copy constructor handles this object, so copies and
        /// deserialized instances start with a fresh P5OperatingData.
        /// </summary>
        private P5OperatingData m_OperatingData = new P5OperatingData();

        /// <summary>
        /// Results are neither written nor copied; each new instance, including a deserialized one,
        /// gets an empty result object from this initializer.
        /// </summary>
        [NonSerialized()]
        private P5ResultsEnergyHeat m_ResultsEnergy = new P5ResultsEnergyHeat();

        /// <summary>
        /// Like the operating data, FinalEnergy and EnergyRatios come back as fresh instances after
        /// copying or deserialization; their setters replace the reference as given, and Reset
        /// calls FinalEnergy.Reset through the property.
        /// </summary>
        private P1FinalEnergy m_FinalEnergy = new P1FinalEnergy();

        private P58EnergyRatios m_EnergyRatios = new P58EnergyRatios();

        /// <summary>
        /// Read only from streams of version 10902 or later; older streams leave it false.
        /// </summary>
        private bool m_bPowerToHeat;

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatGenerationUnit(this);
        }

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

        public P58EnergyRatios EnergyRatios
        {
            get
            {
                return m_EnergyRatios;
            }
            set
            {
                m_EnergyRatios = value;
            }
        }

        public bool bPowerToHeat
        {
            get
            {
                return m_bPowerToHeat;
            }
            set
            {
                m_bPowerToHeat = value;
            }                           
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatGenerationUnit CloneThis()
        {
            return new P5HeatGenerationUnit(this);
        }
        
        #region Constructors		
        ///
        /// Copy constructor
        /// 
        ///Existing object to be copied
        ///
        /// Copy constructor
        /// 
        public P5HeatGenerationUnit(P5HeatGenerationUnit pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;

            // When the source has monthly values, a new P0MonthlyValue is built from them instead
            // of sharing the reference; otherwise the fresh initializer value stays.
            if (pExistingObject.m_fQdot_d_in!=null)
                m_fQdot_d_in = new P0MonthlyValue(pExistingObject.m_fQdot_d_in);

            // Only the monthly values and this flag are copied here; everything else either comes
            // from the base copy constructor or keeps its initializer.
            m_bPowerToHeat = pExistingObject.bPowerToHeat;
        }

        /// 
        /// Standard constructor
        /// 
        public P5HeatGenerationUnit()
            : base()
        {
        }

        /// 
        /// Destructor
        /// 
        ~P5HeatGenerationUnit()
        {
        }

        #endregion //Constructors

        /// <summary>
        /// Stores the parent building that every factory method passes to new children and that
        /// GetLinkedGeneratorsDHW searches; the unit type is fixed to Heating.
        /// </summary>
        internal P5HeatGenerationUnit(string pID, string pName, DIN18599Building pParentBuilding)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_Building = pParentBuilding;           
            enUnitType = P58Enums.HeatingDHW.Heating;
        }

        /// <summary>
        /// Resets the base data first, then this unit's sub-objects, then generators and
        /// distributions.
        /// </summary>
        public void Reset()
        {
            base.Reset();
            m_OperatingData.Reset();
            m_ResultsEnergy.Reset();
            FinalEnergy.Reset();
            m_fQdot_d_in.Reset();

            //Reset generators
            foreach (P58HeatGeneratorComponent p in m_Generators)
            {
                // Generators are reset by their enumGenerationType code. Codes 2 and 5 are reset
                // through a cast to a subclass, and codes 3, 4 and 11 directly. A code-2 or code-5
                // generator that is not of the cast type throws InvalidCastException, and
                // generators with any other code are not reset.
                if (p.enumGenerationType == 2)
                {
                    ((P5HeatGeneratorBiomassManuallyComponent)p).Reset();
                }

                if (p.enumGenerationType == 4)
                    p.Reset();

                if (p.enumGenerationType == 5)
                    ((P58HeatGeneratorHeatPumpComponent)p).Reset();

                if (p.enumGenerationType == 3)
                    p.Reset();

                if (p.enumGenerationType == 11)
                    p.Reset();

            }

            //Reset distribution
            foreach (P5HeatDistribution d in m_Distributions)
            {
                // Every distribution is reset, whatever its settings.
                d.Reset();
            }

            
        }

        /// <summary>
        /// Accumulates the base data, then the monthly input values, then the operating
        /// configuration; results and final energy are not touched here.
        /// </summary>
        public void AddUp()
        {
            base.AddUp();
            m_fQdot_d_in.AddUp();
            m_OperatingData.Configuration.AddUp();
        }

        /// <summary>
        /// Each generator factory gives the new child this unit's building and its current
        /// enUnitType; a later change to the unit type does not reach generators already created.
        /// </summary>
        public P5HeatGeneratorBiomassManuallyComponent NewGeneratorBiomassManually(string pID, string pName)
        {
            P5HeatGeneratorBiomassManuallyComponent n = new P5HeatGeneratorBiomassManuallyComponent(pID, pName, m_Building);
            n.enUnitType = enUnitType;
            m_Generators.Add(n);
            return n;
        }

        public P58HeatGeneratorComponent NewGeneratorElectric(string pID, string pName)
        {
            P58HeatGeneratorComponent n = new P58HeatGeneratorComponent(pID, pName, m_Building);
            n.enUnitType = enUnitType;
            m_Generators.Add(n);
            return n;
        }

        /// <summary>
        /// Builds the same component class with the same setup as NewGeneratorElectric; nothing
        /// here sets a generation type code, so the two results are alike until a caller changes
        /// them.
        /// </summary>
        public P58HeatGeneratorComponent NewGeneratorFuelDecentral(string pID, string pName)
        {
            P58HeatGeneratorComponent n = new P58HeatGeneratorComponent(pID, pName, m_Building);
            n.enUnitType = enUnitType;
            m_Generators.Add(n);
            return n;
        }

        public P58HeatGeneratorHallHeatingComponent NewGeneratorHallDecentral(string pID, string pName)
        {
            P58HeatGeneratorHallHeatingComponent n = new P58HeatGeneratorHallHeatingComponent(pID, pName, m_Building);
            n.enUnitType = enUnitType;
            m_Generators.Add(n);
            return n;
        }

        /// <summary>
        /// Unlike the generator factories, this one copies no unit type; it only creates the
        /// distribution with the building and appends it.
        /// </summary>
        public P5HeatDistribution NewStorageDistribution(string pID, string pName)
        {
            P5HeatDistribution n = new P5HeatDistribution(pID, pName, m_Building);
            m_Distributions.Add(n);
            return n;
        }

        /// <summary>
        /// Return all generators of the parent unit which heats the DHW unit
        /// </summary>
        /// <returns></returns>
        public P58HeatGeneratorComponent[] GetLinkedGeneratorsDHW()
        {
            // A generator is collected in two cases: its strLinkedDHWUnitID equals this unit's ID,
            // or it is a district component whose strLinkedGenerator names one of this unit's
            // generators. A generator can appear more than once; for example, if two of this
            // unit's generators share one ID and a district generator links to it, that district
            // generator is added twice.
            List<P58HeatGeneratorComponent> list = new List<P58HeatGeneratorComponent>();
            foreach (P8DHWGenerationUnit uDHW in m_Building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent generator in uDHW.Generators)
                {
                    if (generator.strLinkedDHWUnitID == strObjectID)
                    {
                        list.Add(generator);
                    }

                    if (generator is P58HeatGeneratorDistrictComponent)
                    {
                        foreach (P58HeatGeneratorComponent generatorThis in Generators)
                        {
                            if (generatorThis.strObjectID == (generator as P58HeatGeneratorDistrictComponent).strLinkedGenerator)
                            {
                                list.Add(generator);
                            }
                        }
                    }
                }
            }

            // Returns an empty array when no DHW unit holds a matching generator.
            return list.ToArray();
        }

        public P0MonthlyValue fQdot_d_in
        {
            get
            {
                return m_fQdot_d_in;
            }
            set
            {
                m_fQdot_d_in = value;
            }
        }

        public P5ResultsEnergyHeat ResultsEnergy
        {
            get
            {
                return m_ResultsEnergy;
            }
            set
            {
                m_ResultsEnergy = value;
            }
        }

        public P5OperatingData OperatingData
        {
            get
            {
                return m_OperatingData;
            }
            set
            {
                m_OperatingData = value;
            }
        }

        #region Serialization

        ///
        /// Deserialization constructor, called when object is deserialized
        /// 
        ///Serialization Information
        ///Streaming buffer for deserialization
        ///
        /// Deserialization constructor, called when object is deserialized
        /// 
        protected P5HeatGenerationUnit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // GetInt32 throws if the version entry is absent, so every stream this constructor
            // reads must carry it.
            int ser_version = info.GetInt32("m_SerVersionP5HeatGenerationUnit");

            // Example: version 10900 reads a float array into the existing months, needing at
            // least 12 entries or indexing throws, and leaves the flag false. Version 10901
            // replaces the monthly object with the stored one, and the flag stays false. Version
            // 10902 reads both.
            if (ser_version < 10901)
            {
                float[] fPGHC = (float[])info.GetValue("m_fQdot_d_in", typeof(float[]));
                for (short i = 0; i < 12; i++)
                {
                    m_fQdot_d_in[i] = fPGHC[i];
                }
            }
            else
            {
                m_fQdot_d_in = (P0MonthlyValue)info.GetValue("m_fQdot_d_in", typeof(P0MonthlyValue));
            }
            if (ser_version >= 10902)
                m_bPowerToHeat = info.GetBoolean("m_bPowerToHeat");

        }

        ///
        /// Serialization function
        /// 
        ///Serialization Information
        ///Streaming buffer for serialization
        ///
        /// Serialization function
        /// 
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Save serialization version number
            info.AddValue("m_SerVersionP5HeatGenerationUnit", m_SerVersionP5HeatGenerationUnit);
            // Always writes the 10902 layout: a P0MonthlyValue object rather than a float array,
            // plus the flag.
            base.GetObjectData(info, context);
            info.AddValue("m_fQdot_d_in", m_fQdot_d_in);
            info.AddValue("m_bPowerToHeat", m_bPowerToHeat);
        }
        #endregion //Serialization

    }
}
