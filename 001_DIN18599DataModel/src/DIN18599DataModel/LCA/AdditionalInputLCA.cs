using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// Additional input of the life-cycle assessment (QNG) that the energy model does not hold:
    /// requirement level, building class and usages, areas, elevators, refrigerants, further
    /// components and the materials of the construction layers. Saved with the building
    /// (DIN18599Building.theAdditionalInputLCA).
    /// </summary>
    [Serializable()]            // for remoting and file serialization
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class AdditionalInputLCA : ICloneable
    {
        /// <summary>
        /// QNG level to be proven; NotSet raises QNG_Error_0003 when the reference values are set
        /// </summary>
        private LCAEnums.LevelQNG m_enumLevelOfRequirement = LCAEnums.LevelQNG.NotSet;
        /// <summary>
        /// building class when no usages are given
        /// </summary>
        private LCAEnums.LCAClass m_enumLCAClass;
        /// <summary>
        /// net room area (NRF) [m²]; base of the residential reference values and of the low-voltage systems
        /// </summary>
        private float m_fArea_nrf = 0.0f;
        /// <summary>
        /// heated part of the net room area [m²]
        /// </summary>
        private float m_fArea_nrf_heated = 0.0f;
        /// <summary>
        /// gross floor area (BGF) [m²]
        /// </summary>
        private float m_fArea_bgf = 0.0f;
        /// <summary>
        /// horizontal projection of the roof [m²]; half of it carries the PV of the reference building
        /// </summary>
        private float m_fA_RoofHorizontalArea = 0.0f;
        /// <summary>
        /// area under video surveillance [m²]
        /// </summary>
        private float m_fVideoSurveilleidArea = 0.0f;
        /// <summary>
        /// area of trade [m²]
        /// </summary>
        private float m_fAreaOfTrade = 0.0f;
        /// <summary>
        /// number of low-voltage systems (each adds the demand for fArea_nrf to B6_2)
        /// </summary>
        private int m_iNumberOfLowVoltageSystems = 0;
        private int m_iNumberOfCarParking = 0;
        private int m_iNumberOfWorkplaces = 0;
        private int m_iNumberOfUpperStoreys = 0;
        private int m_iNumberOfLowerStoreys = 0;
        private string m_strTypeOfBusinessAreas = "";
        /// <summary>
        /// usages of a non-residential building with their class and area
        /// </summary>
        private List<LCAUsage> m_BuildingUsages = new List<LCAUsage>();
        /// <summary>
        /// refrigerants of the cooling plant (module B1)
        /// </summary>
        private List<LCACoolingFluids> m_CoolingFluids = new List<LCACoolingFluids>();
        /// <summary>
        /// elevators (electricity of module B6_2)
        /// </summary>
        private List<LCAElevator> m_Elevators = new List<LCAElevator>();
        /// <summary>
        /// further components (stairs, oil tanks, ...); each entry also counts once for the low-voltage demand of B6_2
        /// </summary>
        private List<LCACalculationData> m_StairsOilTanks_Etc = new List<LCACalculationData>();
        /// <summary>
        /// materials the layers of the constructions refer to by ID
        /// </summary>
        private List<LCAMaterial> m_Materials = new List<LCAMaterial>();

        public AdditionalInputLCA()
        {
        }

        /// <summary>
        /// Copy constructor; the list entries are copied too, so the copy can be changed without
        /// touching the source. A null source leaves the defaults.
        /// </summary>
        public AdditionalInputLCA(AdditionalInputLCA pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            this.m_enumLevelOfRequirement = pExistingObject.m_enumLevelOfRequirement;
            this.m_enumLCAClass = pExistingObject.m_enumLCAClass;
            this.m_fArea_nrf = pExistingObject.m_fArea_nrf;
            this.m_fArea_nrf_heated = pExistingObject.m_fArea_nrf_heated;
            this.m_fArea_bgf = pExistingObject.m_fArea_bgf;
            this.m_fA_RoofHorizontalArea = pExistingObject.m_fA_RoofHorizontalArea;
            this.m_fVideoSurveilleidArea = pExistingObject.m_fVideoSurveilleidArea;
            this.m_fAreaOfTrade = pExistingObject.m_fAreaOfTrade;
            this.m_iNumberOfLowVoltageSystems = pExistingObject.m_iNumberOfLowVoltageSystems;
            this.m_iNumberOfCarParking = pExistingObject.m_iNumberOfCarParking;
            this.m_iNumberOfWorkplaces = pExistingObject.m_iNumberOfWorkplaces;
            this.m_iNumberOfUpperStoreys = pExistingObject.m_iNumberOfUpperStoreys;
            this.m_iNumberOfLowerStoreys = pExistingObject.m_iNumberOfLowerStoreys;
            this.m_strTypeOfBusinessAreas = pExistingObject.m_strTypeOfBusinessAreas;
            if (pExistingObject.m_BuildingUsages != null)
            {
                foreach (LCAUsage each in pExistingObject.m_BuildingUsages)
                {
                    this.m_BuildingUsages.Add(new LCAUsage(each));
                }
            }
            if (pExistingObject.m_CoolingFluids != null)
            {
                foreach (LCACoolingFluids each in pExistingObject.m_CoolingFluids)
                {
                    this.m_CoolingFluids.Add(new LCACoolingFluids(each));
                }
            }
            if (pExistingObject.m_Elevators != null)
            {
                foreach (LCAElevator each in pExistingObject.m_Elevators)
                {
                    this.m_Elevators.Add(new LCAElevator(each));
                }
            }
            if (pExistingObject.m_StairsOilTanks_Etc != null)
            {
                foreach (LCACalculationData each in pExistingObject.m_StairsOilTanks_Etc)
                {
                    this.m_StairsOilTanks_Etc.Add(new LCACalculationData(each));
                }
            }
            if (pExistingObject.m_Materials != null)
            {
                foreach (LCAMaterial each in pExistingObject.m_Materials)
                {
                    this.m_Materials.Add(new LCAMaterial(each));
                }
            }
        }

        public object Clone()
        {
            return this.CloneThis();
        }
        public AdditionalInputLCA CloneThis()
        {
            return new AdditionalInputLCA(this);
        }

        /// <summary>
        /// Returns the material with the given ID, or null when there is none.
        /// </summary>
        public LCAMaterial GetMaterialByID(string pID)
        {
            if (m_Materials == null)
            {
                return null;
            }
            foreach (LCAMaterial each in m_Materials)
            {
                if (each.strObjectID == pID)
                {
                    return each;
                }
            }
            return null;
        }

        public LCAEnums.LevelQNG enumLevelOfRequirement
        {
            get { return m_enumLevelOfRequirement; }
            set { m_enumLevelOfRequirement = value; }
        }
        public LCAEnums.LCAClass enumLCAClass
        {
            get { return m_enumLCAClass; }
            set { m_enumLCAClass = value; }
        }
        public float fArea_nrf
        {
            get { return m_fArea_nrf; }
            set { m_fArea_nrf = value; }
        }
        public float fArea_nrf_heated
        {
            get { return m_fArea_nrf_heated; }
            set { m_fArea_nrf_heated = value; }
        }
        public float fArea_bgf
        {
            get { return m_fArea_bgf; }
            set { m_fArea_bgf = value; }
        }
        public float fA_RoofHorizontalArea
        {
            get { return m_fA_RoofHorizontalArea; }
            set { m_fA_RoofHorizontalArea = value; }
        }
        public float fVideoSurveilleidArea
        {
            get { return m_fVideoSurveilleidArea; }
            set { m_fVideoSurveilleidArea = value; }
        }
        public float fAreaOfTrade
        {
            get { return m_fAreaOfTrade; }
            set { m_fAreaOfTrade = value; }
        }
        public int iNumberOfLowVoltageSystems
        {
            get { return m_iNumberOfLowVoltageSystems; }
            set { m_iNumberOfLowVoltageSystems = value; }
        }
        public int iNumberOfCarParking
        {
            get { return m_iNumberOfCarParking; }
            set { m_iNumberOfCarParking = value; }
        }
        public int iNumberOfWorkplaces
        {
            get { return m_iNumberOfWorkplaces; }
            set { m_iNumberOfWorkplaces = value; }
        }
        public int iNumberOfUpperStoreys
        {
            get { return m_iNumberOfUpperStoreys; }
            set { m_iNumberOfUpperStoreys = value; }
        }
        public int iNumberOfLowerStoreys
        {
            get { return m_iNumberOfLowerStoreys; }
            set { m_iNumberOfLowerStoreys = value; }
        }
        public string strTypeOfBusinessAreas
        {
            get { return m_strTypeOfBusinessAreas; }
            set { m_strTypeOfBusinessAreas = value; }
        }
        [ComVisible(false)]
        public List<LCAUsage> BuildingUsages
        {
            get { return m_BuildingUsages; }
            set { m_BuildingUsages = value; }
        }
        [ComVisible(false)]
        public List<LCACoolingFluids> CoolingFluids
        {
            get { return m_CoolingFluids; }
            set { m_CoolingFluids = value; }
        }
        [ComVisible(false)]
        public List<LCAElevator> Elevators
        {
            get { return m_Elevators; }
            set { m_Elevators = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> StairsOilTanks_Etc
        {
            get { return m_StairsOilTanks_Etc; }
            set { m_StairsOilTanks_Etc = value; }
        }
        [ComVisible(false)]
        public List<LCAMaterial> Materials
        {
            get { return m_Materials; }
            set { m_Materials = value; }
        }
    }
}
