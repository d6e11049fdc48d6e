using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P10BoundaryConditions
{
    /// <summary>
    /// Boundary conditions of a zone (DIN V 18599-10): the user profile of the zone and the
    /// alternatives chosen for it, the partial uses, the DHW demands of the zone and those of
    /// other zones delegated to it, the goods brought into the zone and the individual holidays.
    /// The user profile is kept by the building and linked by ID (reference counted, like a
    /// partial use).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10BoundaryCondition : P0BaseClass, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P10BoundaryCondition(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P10BoundaryCondition CloneThis()
        {
            return new P10BoundaryCondition(this);
        }

        private int m_SerVersionP10BoundaryCondition = 10702;

        #region members
        private string m_strUserProfileID = "";
        /// <summary>profile object while the boundary condition is not bound to a building</summary>
        [NonSerialized]
        private P10UserProfile m_UserProfile;
        /// <summary>P10PartialUse objects</summary>
        private ArrayList m_alPartialUse = new ArrayList();
        /// <summary>P10DHWDemand objects of the zone</summary>
        private ArrayList m_alDHWDemand = new ArrayList();
        /// <summary>P10DHWDemandDefinedInAnotherZone objects: demands of other zones covered by this zone</summary>
        private ArrayList m_alDHWDemandsFromOtherZones = new ArrayList();
        /// <summary>P2Goods objects brought into the zone</summary>
        private ArrayList m_Goods = new ArrayList();
        /// <summary>individual holidays per month [d]</summary>
        private P0MonthlyValue m_d_individual_holidays = new P0MonthlyValue();
        private P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters m_enCorrectionDHWDemandForResidentialBuildings;
        /// <summary>operating times of the lighting are taken from the main use of the building</summary>
        private bool m_bUseOperatingTimesFromMainUseInBuilding = false;
        /// <summary>DIN V 18599-10, 6.5.2: the alternative maintained illuminance is used</summary>
        private bool m_bUseAlternativeValueForMaintenanceIlluminance = false;
        /// <summary>maintained illuminance given for the zone [lx]</summary>
        private float m_fAlternativeValueForMaintenanceIlluminance = 0;
        /// <summary>the alternative internal gains of the facilities are used</summary>
        private bool m_bUseAlternativeValueForInternalGainsDueToFacilities = false;
        /// <summary>the alternative minimum outside air flow per area is used</summary>
        private bool m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea = false;
        /// <summary>basis of the minimum outside air flow (persons or area)</summary>
        private Int16 m_enumMinimumExternalAirFlowBasedOn = 0;
        /// <summary>occupancy density level of the user profile (low, medium, high)</summary>
        private Int16 m_enumOccupancyDensity = 0;
        /// <summary>the values of DIN V 18599-10 table 4 are used</summary>
        private bool m_bUseValuesOfP10Table4 = false;
        /// <summary>the residential ventilation system is demand dependent</summary>
        private bool m_bIsResidentialVentilationSystemIsDemandDepending = false;
        /// <summary>the residential ventilation system is demand dependent per room</summary>
        private bool m_bIsResidentialVentilationSystemDemandDependingPerRoom = false;
        /// <summary>partial heating of single zone buildings is applied</summary>
        private bool m_bApplyPartialHeatingForSingleZoneBuildings = false;
        /// <summary>simplified approach for the partially heated area of residential buildings</summary>
        private bool m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings = false;
        /// <summary>the DHW demand of the user profile is not used for residential buildings</summary>
        private bool m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings = false;
        /// <summary>a standard profile is used for a low heated zone</summary>
        private bool m_bIsStandardProfileUsedForLowHeatedZone = false;
        /// <summary>share of the building area heated in partial operation a_tb; -1 when not given</summary>
        private float m_fa_tb_design = -1;
        /// <summary>electric demand given for the zone [Wh/(m²d)]; -1 when not given</summary>
        private float m_fq_el_b_design = -1;
        /// <summary>share of the zone area that is cooled</summary>
        private float m_fA_N_c = 1;
        #endregion

        #region constructors
        /// <summary>
        /// copy constructor: partial uses, DHW demands, goods and the delegated demands are copied
        /// as new objects.
        /// </summary>
        public P10BoundaryCondition(P10BoundaryCondition pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_strUserProfileID = pExistingObject.m_strUserProfileID;
            m_UserProfile = pExistingObject.m_UserProfile;
            foreach (P10PartialUse pPartialUse in pExistingObject.m_alPartialUse)
                m_alPartialUse.Add(new P10PartialUse(pPartialUse));
            foreach (P10DHWDemand pDHWDemand in pExistingObject.m_alDHWDemand)
                m_alDHWDemand.Add(new P10DHWDemand(pDHWDemand));
            foreach (P10DHWDemandDefinedInAnotherZone pDemand in pExistingObject.m_alDHWDemandsFromOtherZones)
                m_alDHWDemandsFromOtherZones.Add(new P10DHWDemandDefinedInAnotherZone(pDemand));
            foreach (DIN18599DataModel.P2HeatingCooling.P2Goods pGoods in pExistingObject.m_Goods)
                m_Goods.Add(new DIN18599DataModel.P2HeatingCooling.P2Goods(pGoods));
            if (pExistingObject.m_d_individual_holidays != null)
                m_d_individual_holidays = new P0MonthlyValue(pExistingObject.m_d_individual_holidays);
            m_enCorrectionDHWDemandForResidentialBuildings = pExistingObject.m_enCorrectionDHWDemandForResidentialBuildings;
            m_bUseOperatingTimesFromMainUseInBuilding = pExistingObject.m_bUseOperatingTimesFromMainUseInBuilding;
            m_bUseAlternativeValueForMaintenanceIlluminance = pExistingObject.m_bUseAlternativeValueForMaintenanceIlluminance;
            m_fAlternativeValueForMaintenanceIlluminance = pExistingObject.m_fAlternativeValueForMaintenanceIlluminance;
            m_bUseAlternativeValueForInternalGainsDueToFacilities = pExistingObject.m_bUseAlternativeValueForInternalGainsDueToFacilities;
            m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea = pExistingObject.m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea;
            m_enumMinimumExternalAirFlowBasedOn = pExistingObject.m_enumMinimumExternalAirFlowBasedOn;
            m_enumOccupancyDensity = pExistingObject.m_enumOccupancyDensity;
            m_bUseValuesOfP10Table4 = pExistingObject.m_bUseValuesOfP10Table4;
            m_bIsResidentialVentilationSystemIsDemandDepending = pExistingObject.m_bIsResidentialVentilationSystemIsDemandDepending;
            m_bIsResidentialVentilationSystemDemandDependingPerRoom = pExistingObject.m_bIsResidentialVentilationSystemDemandDependingPerRoom;
            m_bApplyPartialHeatingForSingleZoneBuildings = pExistingObject.m_bApplyPartialHeatingForSingleZoneBuildings;
            m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings = pExistingObject.m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings;
            m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings = pExistingObject.m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings;
            m_bIsStandardProfileUsedForLowHeatedZone = pExistingObject.m_bIsStandardProfileUsedForLowHeatedZone;
            m_fa_tb_design = pExistingObject.m_fa_tb_design;
            m_fq_el_b_design = pExistingObject.m_fq_el_b_design;
            m_fA_N_c = pExistingObject.m_fA_N_c;
        }

        public P10BoundaryCondition() : base()
        {
        }
        #endregion

        #region methods
        /// <summary>
        /// Returns the DHW demand of the zone with the given ID, or null.
        /// </summary>
        public P10DHWDemand GetDHWDemand(string pID)
        {
            foreach (P10DHWDemand pDHWDemand in m_alDHWDemand)
            {
                if (pDHWDemand.strObjectID == pID)
                    return pDHWDemand;
            }
            return null;
        }

        /// <summary>
        /// Registers a DHW demand of another zone that is covered by this zone. A demand already
        /// registered is not added a second time.
        /// </summary>
        public void AddIDOfZoneToWhichHeatingDemandIsDelegated(string pZoneID, string pZoneName, string pDHWDemandID, string pDHWDemandName)
        {
            foreach (P10DHWDemandDefinedInAnotherZone pDemand in m_alDHWDemandsFromOtherZones)
            {
                if (pDemand.strZoneIDWhereDemandIsDefined == pZoneID && pDemand.strDHWDemandID == pDHWDemandID)
                    return;
            }
            m_alDHWDemandsFromOtherZones.Add(new P10DHWDemandDefinedInAnotherZone(pZoneID, pZoneName, pDHWDemandID, pDHWDemandName));
        }

        /// <summary>
        /// Removes the registration of a DHW demand of another zone.
        /// </summary>
        public void RemoveIDOfZoneToWhichHeatingDemandIsDelegated(string pZoneID, string pDHWDemandID)
        {
            ArrayList lFound = new ArrayList();
            foreach (P10DHWDemandDefinedInAnotherZone pDemand in m_alDHWDemandsFromOtherZones)
            {
                if (pDemand.strZoneIDWhereDemandIsDefined == pZoneID && pDemand.strDHWDemandID == pDHWDemandID)
                    lFound.Add(pDemand);
            }
            foreach (P10DHWDemandDefinedInAnotherZone pDemand in lFound)
                m_alDHWDemandsFromOtherZones.Remove(pDemand);
        }
        #endregion

        #region properties
        /// <summary>
        /// ID of the user profile of the zone. Setting it binds the profile of the building with
        /// that ID (a standard profile is added to the building when missing).
        /// </summary>
        public string strUserProfileID
        {
            get { return m_strUserProfileID; }
            set
            {
                if (m_Building == null)
                {
                    // not bound to a building yet: only the ID is kept
                    m_strUserProfileID = value;
                    return;
                }
                UserProfile = m_Building.GetUserProfile(value);
            }
        }

        /// <summary>
        /// The user profile of the zone. Null is ignored. The reference counts follow the link: the
        /// former profile loses one, the new one gains one and is added to the building if missing.
        /// </summary>
        [XmlIgnore()]
        public P10UserProfile UserProfile
        {
            get
            {
                if (m_Building != null && m_strUserProfileID != null && m_Building.UserProfiles.ContainsKey(m_strUserProfileID))
                    return m_Building.GetUserProfile(m_strUserProfileID);
                return m_UserProfile;
            }
            set
            {
                if (value == null)
                    return;
                m_UserProfile = value;
                if (m_Building == null)
                {
                    m_strUserProfileID = value.strObjectID;
                    return;
                }
                if (m_strUserProfileID != null && m_Building.UserProfiles.ContainsKey(m_strUserProfileID))
                {
                    P10UserProfile pOldProfile = m_Building.GetUserProfile(m_strUserProfileID);
                    if (pOldProfile != null)
                        pOldProfile.iReferenceCount--;
                }
                if (m_Building.IsUserProfileAvailable(value) == false)
                    m_Building.AddUserProfile(value);
                m_strUserProfileID = value.strObjectID;
                value.iReferenceCount++;
            }
        }

        public ArrayList alPartialUse { get { return m_alPartialUse; } set { m_alPartialUse = value; } }
        public ArrayList alDHWDemand { get { return m_alDHWDemand; } set { m_alDHWDemand = value; } }
        public ArrayList alDHWDemandsFromOtherZones { get { return m_alDHWDemandsFromOtherZones; } set { m_alDHWDemandsFromOtherZones = value; } }
        public ArrayList Goods { get { return m_Goods; } set { m_Goods = value; } }
        public P0MonthlyValue d_individual_holidays { get { return m_d_individual_holidays; } set { m_d_individual_holidays = value; } }

        /// <summary>true when at least one month has individual holidays</summary>
        public bool HasIndividualHolidays
        {
            get
            {
                if (m_d_individual_holidays == null)
                    return false;
                for (int i = 0; i < 12; i++)
                {
                    if (m_d_individual_holidays[i] > 0f)
                        return true;
                }
                return false;
            }
        }

        public P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters enCorrectionDHWDemandForResidentialBuildings
        {
            get { return m_enCorrectionDHWDemandForResidentialBuildings; }
            set { m_enCorrectionDHWDemandForResidentialBuildings = value; }
        }
        /// <summary>operating times of the lighting are taken from the main use of the building</summary>
        public bool bUseOperatingTimesFromMainUseInBuilding { get { return m_bUseOperatingTimesFromMainUseInBuilding; } set { m_bUseOperatingTimesFromMainUseInBuilding = value; } }
        /// <summary>DIN V 18599-10, 6.5.2: the alternative maintained illuminance is used</summary>
        public bool bUseAlternativeValueForMaintenanceIlluminance { get { return m_bUseAlternativeValueForMaintenanceIlluminance; } set { m_bUseAlternativeValueForMaintenanceIlluminance = value; } }
        /// <summary>maintained illuminance given for the zone [lx]</summary>
        public float fAlternativeValueForMaintenanceIlluminance { get { return m_fAlternativeValueForMaintenanceIlluminance; } set { m_fAlternativeValueForMaintenanceIlluminance = value; } }
        /// <summary>the alternative internal gains of the facilities are used</summary>
        public bool bUseAlternativeValueForInternalGainsDueToFacilities { get { return m_bUseAlternativeValueForInternalGainsDueToFacilities; } set { m_bUseAlternativeValueForInternalGainsDueToFacilities = value; } }
        /// <summary>the alternative minimum outside air flow per area is used</summary>
        public bool bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea { get { return m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea; } set { m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea = value; } }
        /// <summary>basis of the minimum outside air flow (persons or area)</summary>
        public Int16 enumMinimumExternalAirFlowBasedOn { get { return m_enumMinimumExternalAirFlowBasedOn; } set { m_enumMinimumExternalAirFlowBasedOn = value; } }
        /// <summary>occupancy density level of the user profile (low, medium, high)</summary>
        public Int16 enumOccupancyDensity { get { return m_enumOccupancyDensity; } set { m_enumOccupancyDensity = value; } }
        /// <summary>the values of DIN V 18599-10 table 4 are used</summary>
        public bool bUseValuesOfP10Table4 { get { return m_bUseValuesOfP10Table4; } set { m_bUseValuesOfP10Table4 = value; } }
        /// <summary>the residential ventilation system is demand dependent</summary>
        public bool bIsResidentialVentilationSystemIsDemandDepending { get { return m_bIsResidentialVentilationSystemIsDemandDepending; } set { m_bIsResidentialVentilationSystemIsDemandDepending = value; } }
        /// <summary>the residential ventilation system is demand dependent per room</summary>
        public bool bIsResidentialVentilationSystemDemandDependingPerRoom { get { return m_bIsResidentialVentilationSystemDemandDependingPerRoom; } set { m_bIsResidentialVentilationSystemDemandDependingPerRoom = value; } }
        /// <summary>partial heating of single zone buildings is applied</summary>
        public bool bApplyPartialHeatingForSingleZoneBuildings { get { return m_bApplyPartialHeatingForSingleZoneBuildings; } set { m_bApplyPartialHeatingForSingleZoneBuildings = value; } }
        /// <summary>simplified approach for the partially heated area of residential buildings</summary>
        public bool bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings { get { return m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings; } set { m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings = value; } }
        /// <summary>the DHW demand of the user profile is not used for residential buildings</summary>
        public bool bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings { get { return m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings; } set { m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings = value; } }
        /// <summary>a standard profile is used for a low heated zone</summary>
        public bool bIsStandardProfileUsedForLowHeatedZone { get { return m_bIsStandardProfileUsedForLowHeatedZone; } set { m_bIsStandardProfileUsedForLowHeatedZone = value; } }
        /// <summary>share of the building area heated in partial operation a_tb; -1 when not given</summary>
        public float fa_tb_design { get { return m_fa_tb_design; } set { m_fa_tb_design = value; } }
        /// <summary>electric demand given for the zone [Wh/(m²d)]; -1 when not given</summary>
        public float fq_el_b_design { get { return m_fq_el_b_design; } set { m_fq_el_b_design = value; } }
        /// <summary>share of the zone area that is cooled</summary>
        public float fA_N_c { get { return m_fA_N_c; } set { m_fA_N_c = value; } }
        #endregion

        #region serialization
        protected P10BoundaryCondition(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP10BoundaryCondition");
            m_strUserProfileID = info.GetString("m_strUserProfileID");
            m_alPartialUse = (ArrayList)info.GetValue("m_alPartialUse", typeof(ArrayList));
            m_alDHWDemand = (ArrayList)info.GetValue("m_alDHWDemand", typeof(ArrayList));
            m_alDHWDemandsFromOtherZones = (ArrayList)info.GetValue("m_alDHWDemandsFromOtherZones", typeof(ArrayList));
            m_Goods = (ArrayList)info.GetValue("m_Goods", typeof(ArrayList));
            m_d_individual_holidays = (P0MonthlyValue)info.GetValue("m_d_individual_holidays", typeof(P0MonthlyValue));
            m_enCorrectionDHWDemandForResidentialBuildings = (P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters)info.GetValue("m_enCorrectionDHWDemandForResidentialBuildings", typeof(P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters));
            m_bUseOperatingTimesFromMainUseInBuilding = info.GetBoolean("m_bUseOperatingTimesFromMainUseInBuilding");
            m_bUseAlternativeValueForMaintenanceIlluminance = info.GetBoolean("m_bUseAlternativeValueForMaintenanceIlluminance");
            m_fAlternativeValueForMaintenanceIlluminance = info.GetSingle("m_fAlternativeValueForMaintenanceIlluminance");
            m_bUseAlternativeValueForInternalGainsDueToFacilities = info.GetBoolean("m_bUseAlternativeValueForInternalGainsDueToFacilities");
            m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea = info.GetBoolean("m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea");
            m_enumMinimumExternalAirFlowBasedOn = info.GetInt16("m_enumMinimumExternalAirFlowBasedOn");
            m_enumOccupancyDensity = info.GetInt16("m_enumOccupancyDensity");
            m_bUseValuesOfP10Table4 = info.GetBoolean("m_bUseValuesOfP10Table4");
            m_bIsResidentialVentilationSystemIsDemandDepending = info.GetBoolean("m_bIsResidentialVentilationSystemIsDemandDepending");
            m_bIsResidentialVentilationSystemDemandDependingPerRoom = info.GetBoolean("m_bIsResidentialVentilationSystemDemandDependingPerRoom");
            m_bApplyPartialHeatingForSingleZoneBuildings = info.GetBoolean("m_bApplyPartialHeatingForSingleZoneBuildings");
            m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings = info.GetBoolean("m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings");
            m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings = info.GetBoolean("m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings");
            m_bIsStandardProfileUsedForLowHeatedZone = info.GetBoolean("m_bIsStandardProfileUsedForLowHeatedZone");
            m_fa_tb_design = info.GetSingle("m_fa_tb_design");
            m_fq_el_b_design = info.GetSingle("m_fq_el_b_design");
            m_fA_N_c = info.GetSingle("m_fA_N_c");
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP10BoundaryCondition", m_SerVersionP10BoundaryCondition);
            base.GetObjectData(info, context);
            info.AddValue("m_strUserProfileID", m_strUserProfileID);
            info.AddValue("m_alPartialUse", m_alPartialUse);
            info.AddValue("m_alDHWDemand", m_alDHWDemand);
            info.AddValue("m_alDHWDemandsFromOtherZones", m_alDHWDemandsFromOtherZones);
            info.AddValue("m_Goods", m_Goods);
            info.AddValue("m_d_individual_holidays", m_d_individual_holidays);
            info.AddValue("m_enCorrectionDHWDemandForResidentialBuildings", m_enCorrectionDHWDemandForResidentialBuildings);
            info.AddValue("m_bUseOperatingTimesFromMainUseInBuilding", m_bUseOperatingTimesFromMainUseInBuilding);
            info.AddValue("m_bUseAlternativeValueForMaintenanceIlluminance", m_bUseAlternativeValueForMaintenanceIlluminance);
            info.AddValue("m_fAlternativeValueForMaintenanceIlluminance", m_fAlternativeValueForMaintenanceIlluminance);
            info.AddValue("m_bUseAlternativeValueForInternalGainsDueToFacilities", m_bUseAlternativeValueForInternalGainsDueToFacilities);
            info.AddValue("m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea", m_bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea);
            info.AddValue("m_enumMinimumExternalAirFlowBasedOn", m_enumMinimumExternalAirFlowBasedOn);
            info.AddValue("m_enumOccupancyDensity", m_enumOccupancyDensity);
            info.AddValue("m_bUseValuesOfP10Table4", m_bUseValuesOfP10Table4);
            info.AddValue("m_bIsResidentialVentilationSystemIsDemandDepending", m_bIsResidentialVentilationSystemIsDemandDepending);
            info.AddValue("m_bIsResidentialVentilationSystemDemandDependingPerRoom", m_bIsResidentialVentilationSystemDemandDependingPerRoom);
            info.AddValue("m_bApplyPartialHeatingForSingleZoneBuildings", m_bApplyPartialHeatingForSingleZoneBuildings);
            info.AddValue("m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings", m_bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings);
            info.AddValue("m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings", m_bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings);
            info.AddValue("m_bIsStandardProfileUsedForLowHeatedZone", m_bIsStandardProfileUsedForLowHeatedZone);
            info.AddValue("m_fa_tb_design", m_fa_tb_design);
            info.AddValue("m_fq_el_b_design", m_fq_el_b_design);
            info.AddValue("m_fA_N_c", m_fA_N_c);
        }
        #endregion
    }
}
