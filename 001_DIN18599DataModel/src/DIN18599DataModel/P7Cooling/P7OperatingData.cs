using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Configuration of the cold supply as collected for one calculation (DIN V 18599-7): chiller,
    /// recooling and emission system of the units and circuits. The values are Int16 codes of the
    /// P7Enums, like the generator inputs they are taken from.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7OperatingConfiguration : ICloneable
    {
        public P7OperatingConfiguration()
        {
        }
        public P7OperatingConfiguration(P7OperatingConfiguration pSource)
        {
            if (pSource == null)
                return;
            enumCoolingSystem = pSource.enumCoolingSystem;
            enumSystemType = pSource.enumSystemType;
            enumChiller = pSource.enumChiller;
            enumCompressionChiller = pSource.enumCompressionChiller;
            enumControlReciprocatingCompressor = pSource.enumControlReciprocatingCompressor;
            enumRecooling = pSource.enumRecooling;
            enumColdWaterInlet = pSource.enumColdWaterInlet;
            enumGeothermalPumpControl = pSource.enumGeothermalPumpControl;
            bIsGasVRFSystem = pSource.bIsGasVRFSystem;
        }
        public object Clone()
        {
            return new P7OperatingConfiguration(this);
        }
        /// <summary>The configuration is collected again for every calculation.</summary>
        public void Reset()
        {
            enumCoolingSystem = 0;
            enumSystemType = 0;
            enumChiller = 0;
            enumCompressionChiller = 0;
            enumControlReciprocatingCompressor = 0;
            enumRecooling = 0;
            enumColdWaterInlet = 0;
            enumGeothermalPumpControl = 0;
            bIsGasVRFSystem = false;
        }
        /// <summary>Kühlsystem (Kaltwasser, Direktverdampfung, ...)</summary>
        public Int16 enumCoolingSystem { get; set; }
        /// <summary>Übergabesystem (Tabelle 5 DIN V 18599-7)</summary>
        public Int16 enumSystemType { get; set; }
        /// <summary>Kompressions- oder Absorptionskälte</summary>
        public Int16 enumChiller { get; set; }
        public Int16 enumCompressionChiller { get; set; }
        public Int16 enumControlReciprocatingCompressor { get; set; }
        /// <summary>Art der Rückkühlung</summary>
        public Int16 enumRecooling { get; set; }
        /// <summary>Kaltwassereintrittstemperatur (Kennwerttabelle PLV_AV)</summary>
        public Int16 enumColdWaterInlet { get; set; }
        public Int16 enumGeothermalPumpControl { get; set; }
        /// <summary>gasbetriebenes VRF-System</summary>
        public bool bIsGasVRFSystem { get; set; }
    }

    /// <summary>
    /// Operating data of one month of an emission, circuit or generation unit of Part 7: demands,
    /// output to the generation, operating times and temperatures.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7OperatingDataMonth : ICloneable
    {
        public P7OperatingDataMonth()
        {
        }
        public P7OperatingDataMonth(P7OperatingDataMonth pSource)
        {
            if (pSource == null)
                return;
            fQ_c_b = pSource.fQ_c_b;
            fQ_c_ac_b = pSource.fQ_c_ac_b;
            fQ_c_ac_ce = pSource.fQ_c_ac_ce;
            fQ_h_ac_b = pSource.fQ_h_ac_b;
            fQ_m_ac_b = pSource.fQ_m_ac_b;
            fQ_x_outg = pSource.fQ_x_outg;
            fQ_C_outg_therm = pSource.fQ_C_outg_therm;
            fVdot_mech = pSource.fVdot_mech;
            ft_C_op = pSource.ft_C_op;
            ft_c_op = pSource.ft_c_op;
            ft_c_ac_op = pSource.ft_c_ac_op;
            ft_h_ac_op = pSource.ft_h_ac_op;
            ft_RLT_Betrieb = pSource.ft_RLT_Betrieb;
            ft_rc_limit = pSource.ft_rc_limit;
            ft_VB = pSource.ft_VB;
            ft_WRG = pSource.ft_WRG;
            ftheta_h_ac_VL = pSource.ftheta_h_ac_VL;
            ftheta_h_ac_RL = pSource.ftheta_h_ac_RL;
        }
        public object Clone()
        {
            return new P7OperatingDataMonth(this);
        }
        public void Reset()
        {
            fQ_c_b = 0;
            fQ_c_ac_b = 0;
            fQ_c_ac_ce = 0;
            fQ_h_ac_b = 0;
            fQ_m_ac_b = 0;
            fQ_x_outg = 0;
            fQ_C_outg_therm = 0;
            fVdot_mech = 0;
            ft_C_op = 0;
            ft_c_op = 0;
            ft_c_ac_op = 0;
            ft_h_ac_op = 0;
            ft_RLT_Betrieb = 0;
            ft_rc_limit = 0;
            ft_VB = 0;
            ft_WRG = 0;
            ftheta_h_ac_VL = 0;
            ftheta_h_ac_RL = 0;
        }
        /// <summary>Nutzkältebedarf Kaltwasser</summary>
        public float fQ_c_b { get; set; }
        /// <summary>Nutzkältebedarf Kaltwasser für RLT-Kühler</summary>
        public float fQ_c_ac_b { get; set; }
        public float fQ_c_ac_ce { get; set; }
        /// <summary>Nutzwärmebedarf RLT-Erhitzer</summary>
        public float fQ_h_ac_b { get; set; }
        /// <summary>Nutzenergiebedarf Befeuchtung</summary>
        public float fQ_m_ac_b { get; set; }
        /// <summary>an die Erzeugung übergebene Energie</summary>
        public float fQ_x_outg { get; set; }
        public float fQ_C_outg_therm { get; set; }
        public float fVdot_mech { get; set; }
        /// <summary>Laufzeit des Kälteerzeugers</summary>
        public float ft_C_op { get; set; }
        public float ft_c_op { get; set; }
        public float ft_c_ac_op { get; set; }
        public float ft_h_ac_op { get; set; }
        /// <summary>Betriebszeit der RLT-Anlage</summary>
        public float ft_RLT_Betrieb { get; set; }
        public float ft_rc_limit { get; set; }
        /// <summary>Zeitanteil Befeuchtung</summary>
        public float ft_VB { get; set; }
        /// <summary>Zeitanteil Wärmerückgewinnung</summary>
        public float ft_WRG { get; set; }
        public float ftheta_h_ac_VL { get; set; }
        public float ftheta_h_ac_RL { get; set; }
    }

    /// <summary>
    /// Operating data of Part 7 of one emission component, circuit, AC unit or cold generation unit:
    /// the twelve monthly rows, the configuration, the relations to the zones and circuits served
    /// and the annual values. Collected again for every calculation, so nothing of it is saved.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P7OperatingData : ICloneable
    {
        private P7OperatingDataMonth[] m_Monthly = new P7OperatingDataMonth[12];
        private P7OperatingConfiguration m_Configuration = new P7OperatingConfiguration();
        private ArrayList m_ZoneRelationAir = new ArrayList();
        private ArrayList m_ZoneRelationColdWater = new ArrayList();
        private ArrayList m_ZoneRelationColdWaterForAC = new ArrayList();
        private ArrayList m_ZoneRelationCoolingRV = new ArrayList();
        private ArrayList m_CircuitRelationAir = new ArrayList();
        private ArrayList m_CircuitRelationColdWater = new ArrayList();
        private ArrayList m_CircuitRelationColdWaterForAC = new ArrayList();
        private ArrayList m_CircuitRelationCoolingRV = new ArrayList();

        public P7OperatingData()
        {
            for (short i = 0; i < 12; i++)
                m_Monthly[i] = new P7OperatingDataMonth();
        }

        /// <summary>
        /// Copies the annual values, the configuration and every monthly row; the relations are
        /// collected again for every calculation and start empty in the copy.
        /// </summary>
        public P7OperatingData(P7OperatingData pSource) : this()
        {
            if (pSource == null)
                return;
            for (short i = 0; i < 12; i++)
                m_Monthly[i] = new P7OperatingDataMonth(pSource.m_Monthly[i]);
            m_Configuration = new P7OperatingConfiguration(pSource.m_Configuration);
            enumHumidificationRequirement = pSource.enumHumidificationRequirement;
            enumTypeHeatRecovery = pSource.enumTypeHeatRecovery;
            fA_NGF = pSource.fA_NGF;
            fA_NGF_c_ac = pSource.fA_NGF_c_ac;
            fA_NGF_vh = pSource.fA_NGF_vh;
            fA_NGF_vc = pSource.fA_NGF_vc;
            fA_NGF_vm = pSource.fA_NGF_vm;
            fV = pSource.fV;
            fVdot_mech = pSource.fVdot_mech;
            fn_mech = pSource.fn_mech;
            fQ_c_b = pSource.fQ_c_b;
            fQ_c_ac_b = pSource.fQ_c_ac_b;
            fQ_h_ac_b = pSource.fQ_h_ac_b;
            fQ_x_outg = pSource.fQ_x_outg;
            fQdot_c_x_max = pSource.fQdot_c_x_max;
            fQdot_C_therm = pSource.fQdot_C_therm;
            fQdot_R_outg = pSource.fQdot_R_outg;
            fPLV_AV = pSource.fPLV_AV;
            ff_R_AV = pSource.ff_R_AV;
            ff_FC = pSource.ff_FC;
            ff_R_FC = pSource.ff_R_FC;
            ff_Nutz = pSource.ff_Nutz;
            ff_c_limit = pSource.ff_c_limit;
            ff_c_part = pSource.ff_c_part;
            ftheta_VL = pSource.ftheta_VL;
            ftheta_RL = pSource.ftheta_RL;
            ftheta_r_nutz = pSource.ftheta_r_nutz;
            ftheta_r_nutz_RL = pSource.ftheta_r_nutz_RL;
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P7OperatingData CloneThis()
        {
            return new P7OperatingData(this);
        }

        /// <summary>
        /// Clears all results of a previous calculation: the monthly rows, the annual values, the
        /// configuration and the zone and circuit relations.
        /// </summary>
        public void Reset()
        {
            for (short i = 0; i < 12; i++)
                m_Monthly[i].Reset();
            m_Configuration.Reset();
            m_ZoneRelationAir.Clear();
            m_ZoneRelationColdWater.Clear();
            m_ZoneRelationColdWaterForAC.Clear();
            m_ZoneRelationCoolingRV.Clear();
            m_CircuitRelationAir.Clear();
            m_CircuitRelationColdWater.Clear();
            m_CircuitRelationColdWaterForAC.Clear();
            m_CircuitRelationCoolingRV.Clear();
            enumHumidificationRequirement = 0;
            enumTypeHeatRecovery = 0;
            fA_NGF = 0;
            fA_NGF_c_ac = 0;
            fA_NGF_vh = 0;
            fA_NGF_vc = 0;
            fA_NGF_vm = 0;
            fV = 0;
            fVdot_mech = 0;
            fn_mech = 0;
            fQ_c_b = 0;
            fQ_c_ac_b = 0;
            fQ_h_ac_b = 0;
            fQ_x_outg = 0;
            fQdot_c_x_max = 0;
            fQdot_C_therm = 0;
            fQdot_R_outg = 0;
            fPLV_AV = 0;
            ff_R_AV = 0;
            ff_FC = 0;
            ff_R_FC = 0;
            ff_Nutz = 0;
            ff_c_limit = 0;
            ff_c_part = 0;
            ftheta_VL = 0;
            ftheta_RL = 0;
            ftheta_r_nutz = 0;
            ftheta_r_nutz_RL = 0;
        }

        /// <summary>
        /// Forms the annual demands and the annual output from the twelve monthly rows. Example:
        /// fQ_c_b of 200 in four summer months and 0 otherwise gives 800.
        /// </summary>
        public void AddUpMonth()
        {
            fQ_c_b = 0;
            fQ_c_ac_b = 0;
            fQ_h_ac_b = 0;
            fQ_x_outg = 0;
            for (short i = 0; i < 12; i++)
            {
                fQ_c_b += m_Monthly[i].fQ_c_b;
                fQ_c_ac_b += m_Monthly[i].fQ_c_ac_b;
                fQ_h_ac_b += m_Monthly[i].fQ_h_ac_b;
                fQ_x_outg += m_Monthly[i].fQ_x_outg;
            }
        }

        [ComVisible(false)]
        public P7OperatingDataMonth[] Monthly { get { return m_Monthly; } set { m_Monthly = value; } }
        public P7OperatingConfiguration Configuration { get { return m_Configuration; } set { m_Configuration = value; } }
        /// <summary>Relations (P0ZoneRelation) to the zones supplied by air circuits.</summary>
        public ArrayList ZoneRelationAir { get { return m_ZoneRelationAir; } set { m_ZoneRelationAir = value; } }
        public ArrayList ZoneRelationColdWater { get { return m_ZoneRelationColdWater; } set { m_ZoneRelationColdWater = value; } }
        public ArrayList ZoneRelationColdWaterForAC { get { return m_ZoneRelationColdWaterForAC; } set { m_ZoneRelationColdWaterForAC = value; } }
        public ArrayList ZoneRelationCoolingRV { get { return m_ZoneRelationCoolingRV; } set { m_ZoneRelationCoolingRV = value; } }
        /// <summary>Relations (P0CircuitRelation) of a unit to the air circuits it supplies.</summary>
        public ArrayList CircuitRelationAir { get { return m_CircuitRelationAir; } set { m_CircuitRelationAir = value; } }
        public ArrayList CircuitRelationColdWater { get { return m_CircuitRelationColdWater; } set { m_CircuitRelationColdWater = value; } }
        public ArrayList CircuitRelationColdWaterForAC { get { return m_CircuitRelationColdWaterForAC; } set { m_CircuitRelationColdWaterForAC = value; } }
        public ArrayList CircuitRelationCoolingRV { get { return m_CircuitRelationCoolingRV; } set { m_CircuitRelationCoolingRV = value; } }
        /// <summary>Feuchteanforderung</summary>
        public Int16 enumHumidificationRequirement { get; set; }
        /// <summary>Art der Wärmerückgewinnung</summary>
        public Int16 enumTypeHeatRecovery { get; set; }
        /// <summary>versorgte Nettogrundfläche</summary>
        public float fA_NGF { get; set; }
        public float fA_NGF_c_ac { get; set; }
        public float fA_NGF_vh { get; set; }
        public float fA_NGF_vc { get; set; }
        public float fA_NGF_vm { get; set; }
        /// <summary>versorgtes Volumen</summary>
        public float fV { get; set; }
        public float fVdot_mech { get; set; }
        public float fn_mech { get; set; }
        public float fQ_c_b { get; set; }
        public float fQ_c_ac_b { get; set; }
        public float fQ_h_ac_b { get; set; }
        public float fQ_x_outg { get; set; }
        /// <summary>maximale Kälteleistung</summary>
        public float fQdot_c_x_max { get; set; }
        public float fQdot_C_therm { get; set; }
        /// <summary>Rückkühlleistung</summary>
        public float fQdot_R_outg { get; set; }
        /// <summary>mittlerer Teillastfaktor PLV_AV</summary>
        public float fPLV_AV { get; set; }
        public float ff_R_AV { get; set; }
        /// <summary>Teilfaktor freie Kühlung</summary>
        public float ff_FC { get; set; }
        public float ff_R_FC { get; set; }
        public float ff_Nutz { get; set; }
        public float ff_c_limit { get; set; }
        public float ff_c_part { get; set; }
        public float ftheta_VL { get; set; }
        public float ftheta_RL { get; set; }
        public float ftheta_r_nutz { get; set; }
        public float ftheta_r_nutz_RL { get; set; }
    }
}
