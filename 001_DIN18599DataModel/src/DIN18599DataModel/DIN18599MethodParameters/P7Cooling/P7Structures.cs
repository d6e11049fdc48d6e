/*
 * Holds two mutable value-type records of cooling-system default settings, one for a unit and one
 * for a circuit, nested inside a COM-exposed class that has no state or logic of its own. Each
 * property reads and writes exactly one private field with no checks. A freshly created record
 * therefore starts with zeros, false and null strings until a caller fills it in. Because both
 * records are structs, assigning or passing one copies all of its fields, so edits to a copy never
 * reach the original.
 */
using System;

namespace DIN18599DataModel.DIN18599MethodParameters.P7Cooling
{
    /// <summary>
    /// AutoDual together with ComVisible(true) makes COM generate a dual interface for this class.
    /// The public parameterless constructor below is what lets COM clients create it.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7Structures
    {
        /// <summary>
        /// The constructor is empty because the class holds no instance data. The nested structs
        /// are reached through the type name, as P7Structures.structP7DefaultsUnit, not through an
        /// instance.
        /// </summary>
        public P7Structures()
        { }

        /// <summary>
        /// ComVisible(false) keeps this nested struct out of the COM type library even though its
        /// enclosing class is exposed, so only .NET code can use it directly.
        /// </summary>
        [System.Runtime.InteropServices.ComVisible(false)]
        public struct structP7DefaultsUnit
        {
            /// <summary>
            /// Selector codes in this struct are stored as raw Int16 values, not as enum types, and
            /// nothing here checks their range. Any code that reads them has to map or reject
            /// numbers it does not know.
            /// </summary>
            private Int16 m_enumCoolingSystem; 
            private float m_ftheta_VL_Unit;    
            private float m_ftheta_RL_Unit;    
            private Int16 m_enumHeatRecovery;   
            /// <summary>
            /// Boolean fields default to false in a struct, so an unset flag reads the same as one
            /// that was deliberately switched off.
            /// </summary>
            private bool m_bIntegratedFluidCirculationSystem;
            private Int16 m_enumTypeWaterMoistener;
            private Int16 m_enumTypeControl;  
            private Int16 m_enumSetpointMoisture; 
            private Int16 m_enumTypeSteamMoistener;
            /// <summary>
            /// The string fields stay null in a default-constructed struct. Any reader must cope
            /// with null here rather than expect an empty name.
            /// </summary>
            private string m_strEnergySource_Humidifier;
            private Int16 m_enumChiller; 
            private string m_strEnergySource_Chiller;
            private Int16 m_enumCompressionChiller; 
            private Int16 m_enumCompressor;
            private Int16 m_enumControlReciprocatingCompressor;
            private Int16 m_enumRefrigerantMedium;
            /// <summary>
            /// Float settings such as this one hold 0 until they are assigned. Nothing records
            /// whether a value was ever set, so a real 0 cannot be told apart from a missing entry.
            /// </summary>
            private float m_fWaterOutletTemperature;
            private float m_fEvaporationTemperature;
            private Int16 m_enumRoomSystem;
            private Int16 m_enumRecooling;
            private Int16 m_enumColdWaterInlet;
            private Int16 m_enumRecoolingCircuit;
            private bool m_bAdditionalSilencer;
            private float m_fHeatWaterInletTemperature;
            private Int16 m_enumSteamGeneration;

            /// <summary>
            /// These properties pass straight through to their fields. Setting one on a copy
            /// changes only that copy. The compiler rejects such a write outright when the copy
            /// comes directly from a property or method return, so callers must take the struct
            /// into a variable, change it there, and store it back.
            /// </summary>
            public Int16 enumCoolingSystem {
                get { return m_enumCoolingSystem; }
                set { m_enumCoolingSystem = value; } }
            public float ftheta_VL_Unit
            {
                get { return m_ftheta_VL_Unit; }
                set { m_ftheta_VL_Unit = value; }
            }
            public float ftheta_RL_Unit
            {
                get { return m_ftheta_RL_Unit; }
                set { m_ftheta_RL_Unit = value; }
            }
            public Int16 enumHeatRecovery {
                get { return m_enumHeatRecovery; }
                set { m_enumHeatRecovery = value; } }
            public bool bIntegratedFluidCirculationSystem
            {
                get { return m_bIntegratedFluidCirculationSystem; }
                set { m_bIntegratedFluidCirculationSystem = value; }
            }
            public Int16 enumTypeWaterMoistener {
                get { return m_enumTypeWaterMoistener; }
                set { m_enumTypeWaterMoistener = value; } }
            public Int16 enumTypeControl {
                get { return m_enumTypeControl; }
                set { m_enumTypeControl = value; } }
            public Int16 enumSetpointMoisture {
                get { return m_enumSetpointMoisture; }
                set { m_enumSetpointMoisture = value; } }
            public Int16 enumTypeSteamMoistener {
                get { return m_enumTypeSteamMoistener; }
                set { m_enumTypeSteamMoistener = value; } }
            public string strEnergySource_Humidifier
            {
                get { return m_strEnergySource_Humidifier; }
                set { m_strEnergySource_Humidifier = value; }
            }
            public Int16 enumChiller {
                get { return m_enumChiller; }
                set { m_enumChiller = value; } }
            public string strEnergySource_Chiller
            {
                get { return m_strEnergySource_Chiller; }
                set { m_strEnergySource_Chiller = value; }
            }
            public Int16 enumCompressionChiller {
                get { return m_enumCompressionChiller; }
                set { m_enumCompressionChiller = value; } }
            public Int16 enumCompressor {
                get { return m_enumCompressor; }
                set { m_enumCompressor = value; } }
            public Int16 enumControlReciprocatingCompressor {
                get { return m_enumControlReciprocatingCompressor; }
                set { m_enumControlReciprocatingCompressor = value; } }
            public Int16 enumRefrigerantMedium
            {
                get { return m_enumRefrigerantMedium; }
                set { m_enumRefrigerantMedium = value; }
            }
            public float fWaterOutletTemperature
            {
                get { return m_fWaterOutletTemperature; }
                set { m_fWaterOutletTemperature = value; }
            }
            public float fEvaporationTemperature
            {
                get { return m_fEvaporationTemperature; }
                set { m_fEvaporationTemperature = value; }
            }
            public Int16 enumRoomSystem {
                get { return m_enumRoomSystem; }
                set { m_enumRoomSystem = value; } }
            public Int16 enumRecooling {
                get { return m_enumRecooling; }
                set { m_enumRecooling = value; } }
            public Int16 enumColdWaterInlet {
                get { return m_enumColdWaterInlet; }
                set { m_enumColdWaterInlet = value; } }
            public Int16 enumRecoolingCircuit {
                get { return m_enumRecoolingCircuit; }
                set { m_enumRecoolingCircuit = value; } }
            public bool bAdditionalSilencer
            {
                get { return m_bAdditionalSilencer; }
                set { m_bAdditionalSilencer = value; }
            }
            public float fHeatWaterInletTemperature
            {
                get { return m_fHeatWaterInletTemperature; }
                set { m_fHeatWaterInletTemperature = value; }
            }
            public Int16 enumSteamGeneration {
                get { return m_enumSteamGeneration; }
                set { m_enumSteamGeneration = value; } }
        }

        /// <summary>
        /// This is the circuit-level counterpart of the unit record, mixing temperatures, on/off
        /// flags, ratios and Int16 selector codes. It has no string fields and no constructor of
        /// its own, so every member starts at zero or false.
        /// </summary>
        [System.Runtime.InteropServices.ComVisible(false)]
        public struct structP7DefaultsCircuit
        {
            private float m_ftheta_VL_Circuit;
            private float m_ftheta_RL_Circuit;
            private bool m_bHydraulicBalance;
            private Int16 m_enumOperationModePumps;
            private bool m_bHydraulicDecoupling;
            private bool m_bOverflowValve;
            private float m_fRatioVdot_Z;
            private bool m_bExistingBuilding;
            private bool m_bElectronicAdaption;
            private bool m_bPumpControled;
            private float m_fL;
            private float m_fc_cl;
            private float m_frho_cl;
            private float m_fny_cl;
            private Int16 m_enumWUeE;
            private Int16 m_enumWUeV;
            private Int16 m_enumRV;
            private Int16 m_enumKT;
            private Int16 m_enumUeG;
            private Int16 m_enumRSV;
            private Int16 m_enumWUe;
            private float m_fContribution;
            private Int16 m_enumEmissionType_ColdWater;    
            private Int16 m_enumEmissionType_DirectEvaporation;
            private bool m_bDistributionInMashine;
            private Int16 m_enumPipePlacement;
            /// <summary>
            /// These backing fields belong to fA_K_A_ColdAir and fA_K_A_HeatAir. Their spelling
            /// differs from the property names and carries a leading underscore, so a search by
            /// property name will not find them.
            /// </summary>
            private float _m_fA_KA_ColdAir;
            private float _m_fA_KA_HeatAir;

            public float ftheta_VL_Circuit
            {
                get { return m_ftheta_VL_Circuit; }
                set { m_ftheta_VL_Circuit = value; }
            }
            public float ftheta_RL_Circuit
            {
                get { return m_ftheta_RL_Circuit; }
                set { m_ftheta_RL_Circuit = value; }
            }
            public bool bHydraulicBalance
            {
                get { return m_bHydraulicBalance; }
                set { m_bHydraulicBalance = value; }
            }
            public Int16 enumOperationModePumps {
                get { return m_enumOperationModePumps; }
                set { m_enumOperationModePumps = value; } }
            public bool bHydraulicDecoupling
            {
                get { return m_bHydraulicDecoupling; }
                set { m_bHydraulicDecoupling = value; }
            }
            public bool bOverflowValve
            {
                get { return m_bOverflowValve; }
                set { m_bOverflowValve = value; }
            }
            public float fRatioVdot_Z
            {
                get { return m_fRatioVdot_Z; }
                set { m_fRatioVdot_Z = value; }
            }
            public bool bExistingBuilding
            {
                get { return m_bExistingBuilding; }
                set { m_bExistingBuilding = value; }
            }
            public bool bElectronicAdaption
            {
                get { return m_bElectronicAdaption; }
                set { m_bElectronicAdaption = value; }
            }
            public bool bPumpControled
            {
                get { return m_bPumpControled; }
                set { m_bPumpControled = value; }
            }
            public float fL
            {
                get { return m_fL; }
                set { m_fL = value; }
            }
            public float fc_cl
            {
                get { return m_fc_cl; }
                set { m_fc_cl = value; }
            }
            public float frho_cl
            {
                get { return m_frho_cl; }
                set { m_frho_cl = value; }
            }
            public float fny_cl
            {
                get { return m_fny_cl; }
                set { m_fny_cl = value; }
            }
            public Int16 enumWUeE {
                get { return m_enumWUeE; }
                set { m_enumWUeE = value; } }
            public Int16 enumWUeV {
                get { return m_enumWUeV; }
                set { m_enumWUeV = value; } }
            public Int16 enumRV {
                get { return m_enumRV; }
                set { m_enumRV = value; } }
            public Int16 enumKT {
                get { return m_enumKT; }
                set { m_enumKT = value; } }
            public Int16 enumUeG {
                get { return m_enumUeG; }
                set { m_enumUeG = value; } }
            public Int16 enumRSV {
                get { return m_enumRSV; }
                set { m_enumRSV = value; } }
            public Int16 enumWUe {
                get { return m_enumWUe; }
                set { m_enumWUe = value; } }
            public float fContribution
            {
                get { return m_fContribution; }
                set { m_fContribution = value; }
            }
            public Int16 enumEmissionType_ColdWater {
                get { return m_enumEmissionType_ColdWater; }
                set { m_enumEmissionType_ColdWater = value; } }
            public Int16 enumEmissionType_DirectEvaporation {
                get { return m_enumEmissionType_DirectEvaporation; }
                set { m_enumEmissionType_DirectEvaporation = value; } }
            public bool bDistributionInMashine
            {
                get { return m_bDistributionInMashine; }
                set { m_bDistributionInMashine = value; }
            }
            public Int16 enumPipePlacement {
                get { return m_enumPipePlacement; }
                set { m_enumPipePlacement = value; } }
            public float fA_K_A_ColdAir
            {
                get { return _m_fA_KA_ColdAir; }
                set { _m_fA_KA_ColdAir = value; }
            }
            public float fA_K_A_HeatAir
            {
                get { return _m_fA_KA_HeatAir; }
                set { _m_fA_KA_HeatAir = value; }
            }
        }
    }
}
