using System;
using System.Linq;
using System.Text;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using System.Diagnostics.Contracts;
using System.Diagnostics;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Xml.Serialization;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Datamodel including monthly, hourly and annual heating energy balance and heat losses
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P6HeatGeneratorHeatPumpComponent : P58HeatGeneratorComponent, ISerializable, ICloneable
    {
        #region Serialisation

        /// <summary>
        /// This sub creates a copy of this heat pump component
        /// </summary>
        /// <returns>The cloned component</returns>
        public override P0BaseClass CloneLeaf()
        {
            // Copy through the copy constructor, so monthly series are duplicated and link ids are
            // shared as strings.
            return new P6HeatGeneratorHeatPumpComponent(this);
        }
        /// <summary>
        /// ICloneable entry point. It returns the same deep copy as CloneThis, but typed as object.
        /// </summary>
        public Object Clone()
        {
            return CloneThis();
        }
        public P6HeatGeneratorHeatPumpComponent CloneThis()
        {
            return new P6HeatGeneratorHeatPumpComponent(this);
        }
        #endregion // Serialisation

        #region Class members
        /// <summary>
        /// Written by GetObjectData and compared against the thresholds 20010, 30070, 40044, 49901,
        /// 49902 and 49903 in the deserialization constructor. It must stay at least as high as the
        /// newest threshold.
        /// </summary>
        private int m_SerVersionP6HeatGeneratorHeatPumpComponent = 49903;

        /// <summary>
        /// Specification of heat pump type
        /// </summary>
        private bool m_bReheatingElectric = true;

        /// <summary>
        /// Indicate whether m_ff_ce_WP_mth should be calculated according to 10.2-11
        /// </summary>
        private bool m_bf_ce_WP_mth_Standard = true;

        /// <summary>
        /// user defined reheating of DHW in the solar storage
        /// </summary>
        private P0MonthlyValue m_ff_ce_WP_mth = new P0MonthlyValue();

        /// <summary>
        /// Indicate whether m_ff_ce_NH_mth should be calculated according to 10.2-12
        /// </summary>
        private bool m_bf_ce_NH_mth_Standard = true;

        /// <summary>
        /// User definable monthly reheating factor due to the water tank
        /// </summary>
        private P0MonthlyValue m_ff_ce_NH_mth = new P0MonthlyValue();

        /// <summary>
        /// Indicate whether m_ff_V should be calculated according to DIN V4701-10 7.7.7.2 and
        /// 7.7.7.3 or is user defined
        /// </summary>
        private bool m_bRatioVolumeFlow_Standard = true;

        /// <summary>
        /// Factor of reduction of flow rate
        /// </summary>
        private float m_fRatioVolumeFlow;

        /// <summary>
        /// Duration in which the heat pump switches off during the day because of low
        /// electricity tariffs.
        /// </summary>
        private P0MonthlyValue m_t_off_hp = new P0MonthlyValue();

        /// <summary>
        /// Heat distribution: Floor heating or radiator heating
        /// </summary>
        private short m_enumTypeHeatDistribution = 0;

        /// <summary>
        /// Water content per one meter length of the pipes
        /// </summary>
        private float m_fWaterContent = 7.5f;

        /// <summary>
        /// Characteristic of the floor heating
        /// </summary>
        private short m_enumFloorHeatingCharacteristic = 0;

        /// <summary>
        /// Distance between the pipes (or radiators) of the heating circuit
        /// </summary>
        private float m_fDistancePipes = 25f;

        /// <summary>
        /// Unique ID of the linked ventilation unit
        /// </summary>
        private string m_strLinkedRVUnitID = "";

        /// <summary>
        /// Unique ID of the parent heating generation unit
        /// </summary>
        private string m_strParentUnitID;

        /// <summary>
        /// Unique ID of the linked static emission
        /// </summary>
        private string m_strLinkedStaticEmission;

        /// <summary>
        /// Spreading of the room air temperature between the inflow and the outflow of the pipes
        /// </summary>
        private float m_ff_T = 0.0F;

        /// <summary>
        /// Average temperature of the inflow and the outflow of the pipes
        /// </summary>
        private float m_ff_theta = 0.0F;

        /// <summary>
        /// volume flow rate of the pipe for floor heating or the radiators
        /// </summary>
        private float m_ff_V = 0.0F;

        /// <summary>
        /// Duration of the heat pump on time  to fill the DHW tank (including Legionella Protection) during switch on phase
        /// </summary>
        private P0MonthlyValue m_ft_on_w = new P0MonthlyValue();

        /// <summary>
        /// Duration of the heat pump on time to heat up the building with the electric heater during switch on phase
        /// (Additional Electric heater of the heat pump)
        /// </summary>
        private P0MonthlyValue m_ft_on_h = new P0MonthlyValue();

        /// <summary>
        /// maximum on time to fill the DHW tank (including Legionella Protection)
        /// </summary>
        private P0MonthlyValue m_ft_on_w_max = new P0MonthlyValue();

        /// <summary>
        /// Maximum on time to heat up the building with the electric heater of the heat pump
        /// </summary>
        private P0MonthlyValue m_ft_on_h_max = new P0MonthlyValue();

        /// <summary>
        /// Power consumption of the heat pump
        /// </summary>
        private P0MonthlyValue m_FC = new P0MonthlyValue();

        /// <summary>
        /// Parasitic power consumption of the heat pump during switch off phase
        /// </summary>
        private P0MonthlyValue m_f_Pint = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which charges the DHW tank during the start-up phase
        /// </summary>
        private P0MonthlyValue m_fQ_rv_w_f_WP = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which heats up the building with the electric heater during start-up phase
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_f_WP = new P0MonthlyValue();

        /// <summary>
        /// Heat flow which charges the DHW tank with the heat pump
        /// </summary>
        private P0MonthlyValue m_fQ_rv_w_g_WP = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate provided by the heat pump
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_g_WP = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate provided by the heat pump for heating the building materials
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_g_NH = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for filling the DHW tank
        /// </summary>
        private P0MonthlyValue m_fQ_rv_w_outg_max = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for filling the DHW tank
        /// </summary>
        private P0MonthlyValue m_fQ_w_outg_remaining = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for filling the DHW tank
        /// </summary>
        private P0MonthlyValue m_fQ_rv_w_outg = new P0MonthlyValue();

        /// <summary>
        /// Maximum Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_outg_max = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_outg = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        private P0MonthlyValue m_fQ_h_outg_remaining = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_outg_WUET = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_outg_NH = new P0MonthlyValue();

        private P0MonthlyValue m_fQ_rv_w_outg_NH = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate, which shouldn't be charged in the tank, because there is control concept of the heat pump
        /// </summary>
        private P0MonthlyValue m_fQ_rv_w_reg = new P0MonthlyValue();

        /// <summary>
        /// Heat flow rate, which shouldn't be charged in the tank, because there is control concept of the heat pump
        /// </summary>
        private P0MonthlyValue m_fQ_rv_h_reg = new P0MonthlyValue();

        /// <summary>
        /// additional emission losses of the hydraulic system (e.g. parasitic heat losses)
        /// </summary>
        private float m_fsigma_e_add = 0f;

        /// <summary>
        /// Additional hydraulic distribution operating temperature losses
        /// </summary>
        private float m_ftheta_sigma_add = 0f;

        /// <summary>
        /// Seasonal performance factor for heating
        /// </summary>
        private P0MonthlyValue m_fSPF_h = new P0MonthlyValue();

        /// <summary>
        /// Seasonal performance factor for DHW
        /// </summary>
        private P0MonthlyValue m_fSPF_w = new P0MonthlyValue();


        /// <summary>
        /// Results of the heat pump per bin
        /// </summary>
        [NonSerialized()]
        private P6ResultsHeatPumpPerBin[] m_bin;


        /// <summary>
        /// Results of the heat pump for DHW heating per bin
        /// </summary>
        [NonSerialized()]
        private P6ResultsHeatPumpPerBin[] m_binDHW;


        /// <summary>
        /// Results of the heat pump for air heating per bin
        /// </summary>
        [NonSerialized()]
        private P6ResultsHeatPumpPerBin[] m_binAirHeating;


        /// <summary>
        /// Priority of heat pump generation
        /// </summary>
        private RVHeatpumpPriority m_enPriorityOfGeneration;

        #region fields for Matlab Algorithm

        /// <summary>
        /// design temperature. If not set, design temperature of building is taken.
        /// </summary>
        private float m_ftheta_i_design = -1;

        /// <summary>
        /// Number of bins
        /// </summary>
        private short m_sn_bin = 5;

        /// <summary>
        /// Not copied or serialized, so it always reads false after cloning or loading.
        /// </summary>
        private bool m_bCombinedHeatPump = false;
        public bool bCombinedHeatPump { get { return m_bCombinedHeatPump; } set { m_bCombinedHeatPump = value; } }
        #endregion
        #endregion Class members

        /// <summary>
        /// copy constructor
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P6HeatGeneratorHeatPumpComponent(P6HeatGeneratorHeatPumpComponent pExistingObject)
            : base(pExistingObject)
        {
            // A null source leaves the base-copied state and the field initialisers in place
            // rather than throwing.
            if (pExistingObject == null)
                return;

            this.m_bReheatingElectric = pExistingObject.m_bReheatingElectric;
            this.m_bf_ce_WP_mth_Standard = pExistingObject.m_bf_ce_WP_mth_Standard;
            // Each monthly series is deep-copied so that the clone and the source never share
            // result arrays. A null source series leaves the clone's fresh empty series in place.
            if (pExistingObject.m_ff_ce_WP_mth != null)
                this.m_ff_ce_WP_mth = new P0MonthlyValue(pExistingObject.m_ff_ce_WP_mth);
            this.m_bf_ce_NH_mth_Standard = pExistingObject.m_bf_ce_NH_mth_Standard;
            if (pExistingObject.m_ff_ce_NH_mth != null)
                this.m_ff_ce_NH_mth = new P0MonthlyValue(pExistingObject.m_ff_ce_NH_mth);
            this.m_bRatioVolumeFlow_Standard = pExistingObject.m_bRatioVolumeFlow_Standard;
            this.m_fRatioVolumeFlow = pExistingObject.m_fRatioVolumeFlow;
            this.m_ff_T = pExistingObject.m_ff_T;
            this.m_ff_theta = pExistingObject.m_ff_theta;
            this.m_ff_V = pExistingObject.m_ff_V;
            this.m_fsigma_e_add = pExistingObject.m_fsigma_e_add;
            if (pExistingObject.m_ft_on_w != null)
                this.m_ft_on_w = new P0MonthlyValue(pExistingObject.m_ft_on_w);
            if (pExistingObject.m_ft_on_h != null)
                this.m_ft_on_h = new P0MonthlyValue(pExistingObject.m_ft_on_h);
            if (pExistingObject.m_ft_on_w_max != null)
                this.m_ft_on_w_max = new P0MonthlyValue(pExistingObject.m_ft_on_w_max);
            if (pExistingObject.m_ft_on_h_max != null)
                this.m_ft_on_h_max = new P0MonthlyValue(pExistingObject.m_ft_on_h_max);
            if (pExistingObject.m_fQ_rv_w_f_WP != null)
                this.m_fQ_rv_w_f_WP = new P0MonthlyValue(pExistingObject.m_fQ_rv_w_f_WP);
            if (pExistingObject.m_fQ_rv_h_f_WP != null)
                this.m_fQ_rv_h_f_WP = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_f_WP);
            if (pExistingObject.m_fQ_rv_w_g_WP != null)
                this.m_fQ_rv_w_g_WP = new P0MonthlyValue(pExistingObject.m_fQ_rv_w_g_WP);
            if (pExistingObject.m_fQ_rv_h_g_WP != null)
                this.m_fQ_rv_h_g_WP = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_g_WP);
            if (pExistingObject.m_fQ_rv_h_g_NH != null)
                this.m_fQ_rv_h_g_NH = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_g_NH);
            if (pExistingObject.m_fQ_rv_w_outg_max != null)
                this.m_fQ_rv_w_outg_max = new P0MonthlyValue(pExistingObject.m_fQ_rv_w_outg_max);
            if (pExistingObject.m_fQ_w_outg_remaining != null)
                this.m_fQ_w_outg_remaining = new P0MonthlyValue(pExistingObject.m_fQ_w_outg_remaining);
            if (pExistingObject.m_fQ_rv_w_outg != null)
                this.m_fQ_rv_w_outg = new P0MonthlyValue(pExistingObject.m_fQ_rv_w_outg);
            if (pExistingObject.m_fQ_rv_h_outg_max != null)
                this.m_fQ_rv_h_outg_max = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_outg_max);
            if (pExistingObject.m_fQ_rv_h_outg != null)
                this.m_fQ_rv_h_outg = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_outg);
            if (pExistingObject.m_fQ_rv_h_outg_WUET != null)
                this.m_fQ_rv_h_outg_WUET = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_outg_WUET);
            if(pExistingObject.m_fQ_rv_h_outg_NH != null)
                this.m_fQ_rv_h_outg_NH = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_outg_NH);
            if (pExistingObject.m_fQ_rv_w_reg != null)
                this.m_fQ_rv_w_reg = new P0MonthlyValue(pExistingObject.m_fQ_rv_w_reg);
            if (pExistingObject.m_fQ_rv_h_reg != null)
                this.m_fQ_rv_h_reg = new P0MonthlyValue(pExistingObject.m_fQ_rv_h_reg);
            if (pExistingObject.m_fQ_rv_w_outg_NH != null)
                this.m_fQ_rv_w_outg_NH = new P0MonthlyValue(pExistingObject.m_fQ_rv_w_outg_NH);
            if (pExistingObject.m_t_off_hp != null)
                this.m_t_off_hp = new P0MonthlyValue(pExistingObject.m_t_off_hp);
            if (pExistingObject.m_FC != null)
                this.m_FC = new P0MonthlyValue(pExistingObject.m_FC);
            if (pExistingObject.m_f_Pint != null)
                this.m_f_Pint = new P0MonthlyValue(pExistingObject.m_f_Pint);
            this.m_enumTypeHeatDistribution = pExistingObject.m_enumTypeHeatDistribution;
            this.m_fWaterContent = pExistingObject.m_fWaterContent;
            this.m_enumFloorHeatingCharacteristic = pExistingObject.m_enumFloorHeatingCharacteristic;
            this.m_fDistancePipes = pExistingObject.m_fDistancePipes;
            // The link ids are copied as plain strings without touching reference counts. A clone
            // therefore points at the same DHW, emission and ventilation units without being
            // counted as a holder.
            this.m_strLinkedStaticEmission = pExistingObject.m_strLinkedStaticEmission;
            this.m_strEnergySourceProd = pExistingObject.m_strEnergySourceProd;
            this.m_strParentUnitID = pExistingObject.m_strParentUnitID;
            // The bin arrays, m_fQ_h_outg_remaining, m_fSPF_h, m_fSPF_w, m_ftheta_sigma_add,
            // m_ftheta_i_design, m_sn_bin and m_bCombinedHeatPump are not copied, so the clone
            // keeps their initialiser values.
            this.enPriorityOfGeneration = pExistingObject.enPriorityOfGeneration;
            this.m_strLinkedRVUnitID = pExistingObject.m_strLinkedRVUnitID;
        }

        /// <summary>
        /// standard constructor for XMLSerialization
        /// </summary>
        public P6HeatGeneratorHeatPumpComponent()
        { }


        /// <summary>
        /// This is the primary constructor which should be used when active structural components are generated
        /// within the code.
        /// </summary>
        /// <param name="strKey">The key of the component (name, description, unique ID...)</param>
        internal P6HeatGeneratorHeatPumpComponent (string strKey, string strID, DIN18599Building pBuilding, string parentID)
        {
            m_strName = strKey;
            m_strObjectID = strID;
            // Fixed generation type code for this heat pump component, set before SetDefaults so
            // that defaults can depend on it.
            enumGenerationType = 12;

            // Stored directly because the public strParentUnitID setter ignores assignments.
            m_strParentUnitID = parentID;
            // Binds the component to the building through the base class (SetBuilding); the
            // private InitialiseBuildingReference of this class only copies the building's
            // produced-heat energy source.
            base.SetBuilding(pBuilding);
            // Defaults are applied after the building reference exists, since they may read
            // building data.
            SetDefaults();

            // Created last so it uses the building and object id that are already set.
            m_AmbientTemperature = new P0AmbientTemperature(m_Building, strObjectID, false);
        }

        #region Functions

        /// <summary>
        /// Removes the link to the DHW generation unit if a linked unit with the stored id exists.
        /// </summary>
        internal void CheckForLinkedDHWUnit()
        {
            // Assigning null through LinkedDHWUnit both releases the unit's reference count and
            // clears the id. The check on LinkedDHWUnit means an id whose unit no longer exists is
            // left as it is.
            if (this.m_strLinkedDHWUnitID != null && this.m_strLinkedDHWUnitID != "" && this.LinkedDHWUnit != null)
            {
                LinkedDHWUnit = null;
            }
        }

        private void InitialiseBuildingReference(DIN18599Building pBuilding)
        {
            // Throws if pBuilding or its BuildingParameters is null.
            this.strEnergySourceProd = pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalHeatingEnergy;
        }

        /// <summary>
        /// Resets all member of the datamodel.Results to 0
        /// </summary>
        public void Reset()
        {
            // Clears the base results first. The resets below clear only calculated results and
            // leave user inputs such as t_off_hp and the ce factors alone.
            base.Reset();
            this.m_ff_T = 0.0F;
            this.m_ff_theta = 0.0F;
            this.m_ff_V = 0.0F;


            // Every series reset here must exist. Replacing one with null through its public
            // setter makes Reset throw.
            this.m_fQ_rv_w_f_WP.Reset();
            this.m_fQ_rv_h_f_WP.Reset();
            this.m_fQ_rv_w_g_WP.Reset();
            this.m_fQ_rv_h_g_WP.Reset();
            this.m_fQ_rv_h_g_NH.Reset();
            this.m_fQ_rv_w_outg_max.Reset();
            this.m_fQ_w_outg_remaining.Reset();
            this.m_fQ_rv_w_outg.Reset();
            this.m_fQ_rv_h_outg_max.Reset();
            this.m_fQ_rv_h_outg.Reset();
            this.m_fQ_h_outg_remaining.Reset();
            this.m_fQ_rv_h_outg_WUET.Reset();
            this.m_fQ_rv_h_outg_NH.Reset();
            this.m_fQ_rv_w_outg_NH.Reset();
            this.m_fQ_rv_w_reg.Reset();
            this.m_fQ_rv_h_reg.Reset();
            this.m_ft_on_w.Reset();
            this.m_ft_on_w_max.Reset();
            this.m_ft_on_h_max.Reset();
            // m_ft_on_h, m_f_Pint and the SPF series are not reset here, so their values stay
            // until overwritten.
            this.m_FC.Reset();

            // The bin arrays are built during calculation and are null after loading or cloning,
            // so they are skipped when absent.
            if(bin != null)
                for( short n_bin=0; n_bin < bin.Length; n_bin++)
                    bin[n_bin].Reset();

            if (binDHW != null)
                for (short n_bin = 0; n_bin < binDHW.Length; n_bin++)
                    binDHW[n_bin].Reset();

            if (binAirHeating != null)
                for (short n_bin = 0; n_bin < binAirHeating.Length; n_bin++)
                    binAirHeating[n_bin].Reset();


        }


        /// <summary>
        /// Adds the current results of this building to the class properties which handle the summation
        /// of monthly results.
        /// </summary>
        public void AddUp()
        {
            // Summation follows the same per-series pattern as Reset. Factor-like series are
            // averaged, while energy and time series are added.
            base.AddUp();
            // The ce correction factors are averaged rather than summed because they are ratios,
            // not quantities.
            this.m_ff_ce_WP_mth.AddUpAverage();
            this.m_ff_ce_NH_mth.AddUpAverage();
            this.m_fQ_rv_w_f_WP.AddUp();
            this.m_fQ_rv_h_f_WP.AddUp();
            this.m_fQ_rv_w_g_WP.AddUp();
            this.m_fQ_rv_h_g_WP.AddUp();
            this.m_fQ_rv_h_g_NH.AddUp();
            this.m_fQ_rv_w_outg_max.AddUp();
            this.m_fQ_w_outg_remaining.AddUp();
            this.m_fQ_rv_w_outg.AddUp();
            this.m_fQ_rv_h_outg_max.AddUp();
            this.m_fQ_rv_h_outg.AddUp();
            this.m_fQ_h_outg_remaining.AddUp();
            this.m_fQ_rv_h_outg_WUET.AddUp();
            this.m_fQ_rv_h_outg_NH.AddUp();
            this.m_fQ_rv_w_outg_NH.AddUp();
            this.m_fQ_rv_w_reg.AddUp();
            this.m_fQ_rv_h_reg.AddUp();
            this.m_ft_on_w.AddUp();
            this.m_ft_on_w_max.AddUp();
            this.m_ft_on_h.AddUp();
            this.m_ft_on_h_max.AddUp();
            // FC is averaged like the factors above.
            this.m_FC.AddUpAverage();

            // Bin results are summed only when the calculation has created them.
            if(bin != null)
                for( short n_bin=0; n_bin < bin.Length; n_bin++)
                    bin[n_bin].AddUp();

            if (binDHW != null)
                for (short n_bin = 0; n_bin < binDHW.Length; n_bin++)
                    binDHW[n_bin].AddUp();

            if (binAirHeating != null)
                for (short n_bin = 0; n_bin < binAirHeating.Length; n_bin++)
                    binAirHeating[n_bin].AddUp();
        }

        #endregion // Functions

        #region Source Properties
        /// <summary>
        /// Get the reference ID of the assigned calculation type
        /// </summary>
        public string strParentUnitID
        {
            // The setter is empty, so the parent id can only come from the internal constructor or
            // a copy. A null value is flagged only in debug builds.
            get { Debug.Assert(m_strParentUnitID != null, "\nMissing Reference Source: Heating Generation Unit"); return m_strParentUnitID; }
            set {}
        }
        #endregion // Source Properties

        #region Class Properties
        /// <summary>
        /// Get or set the unique ID of the linked unit for DHW generation.
        /// </summary>
        /// <value>The unique ID of the reference object (as string).</value>
        public string strLinkedDHWUnitID
        {
            get { return base.m_strLinkedDHWUnitID; }
            set
            {
                // The old target's reference count is decremented before the id is replaced, so
                // each link holds exactly one count. Setting the same id again decrements and then
                // increments, leaving the count unchanged.
                if ((m_strLinkedDHWUnitID != null) && (m_strLinkedDHWUnitID != ""))
                {
                    // Remove reference count of current object
                    P8DHWGenerationUnit currentDerived = Building.GetUnitDHW(m_strLinkedDHWUnitID);
                    if (currentDerived != null)
                    {
                        currentDerived.iReferenceCount--;
                    }
                }
                // Null and empty both clear the link to "", so later checks against "" treat it as
                // unlinked.
                if ((value == null) || (value == ""))
                {
                    m_strLinkedDHWUnitID = "";
                }
                else
                {
                    m_strLinkedDHWUnitID = value;
                    // Add reference count to new object
                    P8DHWGenerationUnit newDerived = Building.GetUnitDHW(m_strLinkedDHWUnitID);
                    // If the id names no existing unit, the id is still stored but no count is
                    // added. Clearing it later then finds no unit, so the counts stay balanced.
                    if (newDerived != null)
                    {
                        newDerived.iReferenceCount++;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the linked DHW generation unit.
        /// </summary>
        /// <value>The calculation type object.</value>
        [XmlIgnore]
        public P8DHWGenerationUnit LinkedDHWUnit
        {
            get { return Building.GetUnitDHW(m_strLinkedDHWUnitID); }
            set
            {
                // Same counting rule as strLinkedDHWUnitID. The count moves from the old unit to
                // the new one, and passing null only releases the old count.
                if ((m_strLinkedDHWUnitID != null) && (m_strLinkedDHWUnitID != ""))
                {
                    // Remove reference count of current object
                    P8DHWGenerationUnit currentDerived = Building.GetUnitDHW(m_strLinkedDHWUnitID);
                    if (currentDerived != null)
                    {
                        currentDerived.iReferenceCount--;
                    }
                }
                if (value == null)
                {
                    this.m_strLinkedDHWUnitID = "";
                }
                else
                {
                    this.m_strLinkedDHWUnitID = value.strObjectID;
                    // Here the count is always raised because the object is given directly, unlike
                    // the id setter, which needs a lookup that can fail.
                    value.iReferenceCount++;
                }
            }
        }

        /// <summary>
        /// Gets or sets the linked static emission. This emission object is not derived from the P3ZoneControlComponent
        /// it describes the heat emission of the space heating by the heat pump.
        /// </summary>
        /// <value>The static emission.</value>
        public string strLinkedStaticEmission
        {
            get
            {
                return m_strLinkedStaticEmission;
            }
            set
            {
                P5HeatEmissionComponent oldEmissionComponent = null;
                // All heating water circuits are scanned because emissions are held per circuit
                // and found only by object id. When ids repeat, the last match wins.
                if (m_strLinkedStaticEmission != null && m_strLinkedStaticEmission != "")
                {
                    foreach (P5HeatWaterCircuit circuit in Building.CircuitHeatWater.Values)
                    {
                        foreach (P5HeatEmissionComponent emissionComponent in circuit.Emissions)
                        {
                            if (emissionComponent.strObjectID == m_strLinkedStaticEmission)
                                oldEmissionComponent = emissionComponent;
                        }
                    }
                    if (oldEmissionComponent != null)
                    {
                        // Remove reference count of current object
                        oldEmissionComponent.iReferenceCount--;
                    }
                }
                // Null and empty both store "", matching the DHW link convention.
                if (value == null || value == "")
                {
                    m_strLinkedStaticEmission = "";
                }
                else
                {
                    m_strLinkedStaticEmission = value;

                    P5HeatEmissionComponent newEmissionComponent = null;
                    foreach (P5HeatWaterCircuit circuit in Building.CircuitHeatWater.Values)
                    {
                        foreach (P5HeatEmissionComponent emissionComponent in circuit.Emissions)
                        {
                            if (emissionComponent.strObjectID == value)
                                newEmissionComponent = emissionComponent;
                        }
                    }
                    // An id with no matching emission is still stored, and no count is taken,
                    // which matches the skip in the release branch above.
                    if (newEmissionComponent != null)
                    {
                        newEmissionComponent.iReferenceCount++;
                    }
                }
            }
        }


        /// <summary>
        /// Gets or sets the linked static emission. This emission object is not derived from the P3ZoneControlComponent
        /// it describes the heat emission of the space heating by the heat pump.
        /// </summary>
        /// <value>The static emission.</value>
        [XmlIgnore]
        public P5HeatEmissionComponent LinkedStaticEmission
        {
            // Resolved on every read by scanning all circuits, and returns null when the id is
            // empty or matches no emission.
            get
            {
                P5HeatEmissionComponent oldEmissionComponent = null;
                if (m_strLinkedStaticEmission != null && m_strLinkedStaticEmission != "")
                {
                    foreach (P5HeatWaterCircuit circuit in Building.CircuitHeatWater.Values)
                    {
                        foreach (P5HeatEmissionComponent emissionComponent in circuit.Emissions)
                        {
                            if (emissionComponent.strObjectID == m_strLinkedStaticEmission)
                                oldEmissionComponent = emissionComponent;
                        }
                    }
                }

                return oldEmissionComponent;
            }
            set
            {
                // Goes through the string setter so the reference counts move along with the link.
                // A null value throws here, so use strLinkedStaticEmission = "" to unlink.
                this.strLinkedStaticEmission = value.strObjectID;
            }
        }

        /// <summary>
        /// Specification of heat pump type
        /// </summary>
        public bool bReheatingElectric
        {
            get { return m_bReheatingElectric; }
            set { m_bReheatingElectric = value; }
        }


        /// <summary>
        /// Indicate whether m_ff_ce_WP_mth should be calculated according to 10.2-11
        /// </summary>
        public bool bf_ce_WP_mth_Standard
        {
            get { return m_bf_ce_WP_mth_Standard; }
            set { m_bf_ce_WP_mth_Standard = value; }
        }

        /// <summary>
        /// user defined reheating of DHW in the solar storage
        /// </summary>
        public P0MonthlyValue ff_ce_WP_mth
        {
            get { return m_ff_ce_WP_mth; }
            set { m_ff_ce_WP_mth = value; }
        }


        /// <summary>
        /// Indicate whether m_ff_ce_NH_mth should be calculated according to 10.2-12
        /// </summary>
        public bool bf_ce_NH_mth_Standard
        {
            get { return m_bf_ce_NH_mth_Standard; }
            set { m_bf_ce_NH_mth_Standard = value; }
        }

        /// <summary>
        /// User definable monthly reheating factor due to the water tank
        /// </summary>
        public P0MonthlyValue ff_ce_NH_mth
        {
            get { return m_ff_ce_NH_mth; }
            set { m_ff_ce_NH_mth = value; }
        }


        /// <summary>
        /// Indicate whether m_ff_V should be calculated according to DIN V4701-10 7.7.7.2 and
        /// 7.7.7.3 or is user defined
        /// </summary>
        public bool bRatioVolumeFlow_Standard
        {
            get { return m_bRatioVolumeFlow_Standard; }
            set { m_bRatioVolumeFlow_Standard = value; }
        }

        /// <summary>
        /// Factor of reduction of flow rate
        /// </summary>
        public float fRatioVolumeFlow
        {
            get { return m_fRatioVolumeFlow; }
            set { m_fRatioVolumeFlow = value; }
        }

        /// <summary>
        /// Duration in which the heat pump switches off during the day because of low
        /// electricity tariffs.
        /// </summary>
        public P0MonthlyValue t_off_hp
        {
            get { return m_t_off_hp; }
            set { m_t_off_hp = value; }
        }


        /// <summary>
        /// Heat distribution: Floor heating or radiator heating
        /// </summary>
        public short enumTypeHeatDistribution
        {
            get { return m_enumTypeHeatDistribution; }
            set { m_enumTypeHeatDistribution = value; }
        }

        /// <summary>
        /// Water content per one meter length of the pipes
        /// </summary>
        public float fWaterContent
        {
            get { return m_fWaterContent; }
            set { m_fWaterContent = value; }
        }

        /// <summary>
        /// Characteristic of the floor heating
        /// </summary>
        public short enumFloorHeatingCharacteristic
        {
            get { return m_enumFloorHeatingCharacteristic; }
            set { m_enumFloorHeatingCharacteristic = value; }
        }

        /// <summary>
        /// Distance between the pipes (or radiators) of the heating circuit
        /// </summary>
        public float fDistancePipes
        {
            get { return m_fDistancePipes; }
            set { m_fDistancePipes = value; }
        }

        /// <summary>
        /// Spreading of the room air temperature between the inflow and the outflow of the pipes
        /// </summary>
        public float ff_T
        {
            get { return m_ff_T; }
            set { m_ff_T = value; }
        }

        /// <summary>
        /// Average temperature of the inflow and the outflow of the pipes
        /// </summary>
        public float ff_theta
        {
            get { return m_ff_theta; }
            set { m_ff_theta = value; }
        }

        /// <summary>
        /// volume flow rate of the pipe for floor heating or the radiators
        /// </summary>
        public float ff_V
        {
            get { return m_ff_V; }
            set { m_ff_V = value; }
        }

        /// <summary>
        /// Duration of the heat pump on time  to fill the DHW tank (including Legionella Protection) during switch on phase
        /// </summary>
        public P0MonthlyValue ft_on_w
        {
            get { return m_ft_on_w; }
            set { m_ft_on_w = value; }
        }

        /// <summary>
        /// Duration of the heat pump on time to heat up the building with the electric heater during switch on phase
        /// (Additional Electric heater of the heat pump)
        /// </summary>
        public P0MonthlyValue ft_on_h
        {
            get { return m_ft_on_h; }
            set { m_ft_on_h = value; }
        }

        /// <summary>
        /// maximum on time to fill the DHW tank (including Legionella Protection)
        /// </summary>
        public P0MonthlyValue ft_on_w_max
        {
            get { return m_ft_on_w_max; }
            set { m_ft_on_w_max = value; }
        }

        /// <summary>
        /// Maximum on time to heat up the building with the electric heater of the heat pump
        /// </summary>
        public P0MonthlyValue ft_on_h_max
        {
            get { return m_ft_on_h_max; }
            set { m_ft_on_h_max = value; }
        }

        /// <summary>
        /// Power consumption of the heat pump
        /// </summary>
        public P0MonthlyValue FC
        {
            get { return m_FC; }
            set { m_FC = value; }
        }

        /// <summary>
        /// Parasitic power consumption of the heat pump during switch off phase
        /// </summary>
        public P0MonthlyValue f_Pint
        {
            get { return m_f_Pint; }
            set { m_f_Pint = value; }
        }


        /// <summary>
        /// Heat flow rate which charges the DHW tank during the start-up phase
        /// </summary>
        public P0MonthlyValue fQ_rv_w_f_WP
        {
            get { return m_fQ_rv_w_f_WP; }
            set { m_fQ_rv_w_f_WP = value; }
        }

        /// <summary>
        /// Heat flow rate which heats up the building with the electric heater during start-up phase
        /// </summary>
        public P0MonthlyValue fQ_rv_h_f_WP
        {
            get { return m_fQ_rv_h_f_WP; }
            set { m_fQ_rv_h_f_WP = value; }
        }

        /// <summary>
        /// Heat flow which charges the DHW tank with the heat pump
        /// </summary>
        public P0MonthlyValue fQ_rv_w_g_WP
        {
            get { return m_fQ_rv_w_g_WP; }
            set { m_fQ_rv_w_g_WP = value; }
        }

        /// <summary>
        /// Heat flow rate provided by the heat pump
        /// </summary>
        public P0MonthlyValue fQ_rv_h_g_WP
        {
            get { return m_fQ_rv_h_g_WP; }
            set { m_fQ_rv_h_g_WP = value; }
        }

        /// <summary>
        /// Heat flow rate provided by the heat pump for heating the building materials
        /// </summary>
        public P0MonthlyValue fQ_rv_h_g_NH
        {
            get { return m_fQ_rv_h_g_NH; }
            set { m_fQ_rv_h_g_NH = value; }
        }

        /// <summary>
        /// Heat flow rate which the heat pump delivers for filling the DHW tank
        /// </summary>
        public P0MonthlyValue fQ_rv_w_outg_max
        {
            get { return m_fQ_rv_w_outg_max; }
            set { m_fQ_rv_w_outg_max = value; }
        }

        /// <summary>
        /// Heat flow rate which the heat pump delivers for filling the DHW tank
        /// </summary>
        public P0MonthlyValue fQ_w_outg_remaining
        {
            get { return m_fQ_w_outg_remaining; }
            set { m_fQ_w_outg_remaining = value; }
        }

        /// <summary>
        /// Heat flow rate which the heat pump delivers for filling the DHW tank
        /// </summary>
        public P0MonthlyValue fQ_rv_w_outg
        {
            get { return m_fQ_rv_w_outg; }
            set { m_fQ_rv_w_outg = value; }
        }

        /// <summary>
        /// Maximum Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        public P0MonthlyValue fQ_rv_h_outg_max
        {
            get { return m_fQ_rv_h_outg_max; }
            set { m_fQ_rv_h_outg_max = value; }
        }

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        public P0MonthlyValue fQ_rv_h_outg
        {
            get { return m_fQ_rv_h_outg; }
            set { m_fQ_rv_h_outg = value; }
        }

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        public P0MonthlyValue fQ_h_outg_remaining
        {
            get { return m_fQ_h_outg_remaining; }
            set { m_fQ_h_outg_remaining = value; }
        }

        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        public P0MonthlyValue fQ_rv_h_outg_WUET
        {
            get { return m_fQ_rv_h_outg_WUET; }
            set { m_fQ_rv_h_outg_WUET = value; }
        }
        /// <summary>
        /// Heat flow rate which the heat pump delivers for heating the building
        /// </summary>
        public P0MonthlyValue fQ_rv_h_outg_NH
        {
            get { return m_fQ_rv_h_outg_NH; }
            set { m_fQ_rv_h_outg_NH = value; }
        }

        public P0MonthlyValue fQ_rv_w_outg_NH
        {
            get { return m_fQ_rv_w_outg_NH; }
            set { m_fQ_rv_w_outg_NH = value; }
        }

        /// <summary>
        /// Heat flow rate, which shouldn't be charged in the tank, because there is control concept of the heat pump
        /// </summary>
        public P0MonthlyValue fQ_rv_w_reg
        {
            get { return m_fQ_rv_w_reg; }
            set { m_fQ_rv_w_reg = value; }
        }
        /// <summary>
        /// Heat flow rate, which shouldn't be charged in the tank, because there is control concept of the heat pump
        /// </summary>
        public P0MonthlyValue fQ_rv_h_reg
        {
            get { return m_fQ_rv_h_reg; }
            set { m_fQ_rv_h_reg = value; }
        }

        /// <summary>
        /// additional emission losses of the hydraulic system (e.g. parasitic heat losses)
        /// </summary>
        public float fsigma_e_add
        {
            get { return m_fsigma_e_add; }
            set { m_fsigma_e_add = value; }
        }

        /// <summary>
        /// Additional hydraulic distribution operating temperature losses
        /// </summary>
        public float ftheta_sigma_add
        {
            get { return m_ftheta_sigma_add; }
            set { m_ftheta_sigma_add = value; }
        }

        /// <summary>
        /// Results of the heat pump per bin
        /// </summary>
        public P6ResultsHeatPumpPerBin[] bin
        {
            get { return m_bin; }
            set { m_bin = value; }
        }

        /// <summary>
        /// Results of the heat pump for DHW heating per bin
        /// </summary>
        public P6ResultsHeatPumpPerBin[] binDHW
        {
            get { return m_binDHW; }
            set { m_binDHW = value; }
        }


        /// <summary>
        /// Results of the heat pump for air heating per bin
        /// </summary>
        public P6ResultsHeatPumpPerBin[] binAirHeating
        {
            get { return m_binAirHeating; }
            set { m_binAirHeating = value; }
        }


        /// <summary>
        /// enPriorityOfGeneration
        /// </summary>
        public RVHeatpumpPriority enPriorityOfGeneration
        {
            get { return m_enPriorityOfGeneration; }
            set { m_enPriorityOfGeneration = value; }
        }



        /// <summary>
        /// ftheta_i_design
        /// </summary>
        public float ftheta_i_design
        {
            get { return m_ftheta_i_design; }
            set { m_ftheta_i_design = value; }
        }

        /// <summary>
        /// sn_bin
        /// </summary>
        public short sn_bin
        {
            get { return m_sn_bin; }
            set { m_sn_bin = value; }
        }

        /// <summary>
        /// fSPF_h
        /// </summary>
        public P0MonthlyValue fSPF_h
        {
            get { return m_fSPF_h; }
            set { m_fSPF_h = value; }
        }

        /// <summary>
        /// fSPF_w
        /// </summary>
        public P0MonthlyValue fSPF_w
        {
            get { return m_fSPF_w; }
            set { m_fSPF_w = value; }
        }
        /// <summary>
        /// strLinkedRVUnitID
        /// </summary>
        public string strLinkedRVUnitID
        {
            get { return m_strLinkedRVUnitID; }
            set { m_strLinkedRVUnitID = value; }
        }



        #endregion // Class Properties

        #region Serialization
        /// <summary>
        /// The object deserialization constructor. We intentionally avoid the base class serialization constructor
        /// in order to provide MS compatibility.
        /// </summary>
        protected P6HeatGeneratorHeatPumpComponent(SerializationInfo info, StreamingContext context) :
            base(info, context) // Call the base class serialization constructor
        {
            // Get the number of the serialized version of the object
            int iVersion = 0;
            // The version entry is searched for rather than read directly because GetInt32 throws
            // when the name is absent, and streams written before versioning have no such entry.
            SerializationInfoEnumerator infoEnum = info.GetEnumerator();
            while (infoEnum.MoveNext())
            {
                if (infoEnum.Current.Name.Equals("m_SerVersionP6HeatGeneratorHeatPumpComponent"))
                {
                    iVersion = info.GetInt32("m_SerVersionP6HeatGeneratorHeatPumpComponent");
                    break;
                }
            }

            // Each block below reads only the fields that existed at or after its version, so a
            // stream written by an older build leaves later fields at their initialiser values. A
            // stream with no version entry reads as version 0 and keeps every field of this class
            // at its default.
            if (iVersion >= 20010)
            {
                this.m_bReheatingElectric = info.GetBoolean("m_bReheatingElectric");
                this.m_bf_ce_WP_mth_Standard = info.GetBoolean("m_bf_ce_WP_mth_Standard");
                this.m_ff_ce_WP_mth = (P0MonthlyValue)info.GetValue("m_ff_ce_WP_mth", typeof(P0MonthlyValue));
                this.m_bf_ce_NH_mth_Standard = info.GetBoolean("m_bf_ce_NH_mth_Standard");
                this.m_ff_ce_NH_mth = (P0MonthlyValue)info.GetValue("m_ff_ce_NH_mth", typeof(P0MonthlyValue));
                this.m_bRatioVolumeFlow_Standard = info.GetBoolean("m_bRatioVolumeFlow_Standard");
                this.m_fRatioVolumeFlow = info.GetSingle("m_fRatioVolumeFlow");
                this.m_ff_T = info.GetSingle("m_ff_T");
                this.m_ff_theta = info.GetSingle("m_ff_theta");
                this.m_ff_V = info.GetSingle("m_ff_V");
                this.m_ft_on_w = (P0MonthlyValue)info.GetValue("m_ft_on_w", typeof(P0MonthlyValue));
                this.m_ft_on_h = (P0MonthlyValue)info.GetValue("m_ft_on_h", typeof(P0MonthlyValue));
                this.m_ft_on_w_max = (P0MonthlyValue)info.GetValue("m_ft_on_w_max", typeof(P0MonthlyValue));
                this.m_ft_on_h_max = (P0MonthlyValue)info.GetValue("m_ft_on_h_max", typeof(P0MonthlyValue));
                this.m_fQ_rv_w_f_WP = (P0MonthlyValue)info.GetValue("m_fQ_rv_w_f_WP", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_f_WP = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_f_WP", typeof(P0MonthlyValue));
                this.m_fQ_rv_w_g_WP = (P0MonthlyValue)info.GetValue("m_fQ_rv_w_g_WP", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_g_WP = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_g_WP", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_g_NH = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_g_NH", typeof(P0MonthlyValue));
                this.m_fQ_rv_w_outg_max = (P0MonthlyValue)info.GetValue("m_fQ_rv_w_outg_max", typeof(P0MonthlyValue));
                this.m_fQ_w_outg_remaining = (P0MonthlyValue)info.GetValue("m_fQ_w_outg_remaining", typeof(P0MonthlyValue));
                this.m_fQ_rv_w_outg = (P0MonthlyValue)info.GetValue("m_fQ_rv_w_outg", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_outg_max = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_outg_max", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_outg = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_outg", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_outg_WUET = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_outg_WUET", typeof(P0MonthlyValue));
                this.m_fQ_rv_h_outg_NH = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_outg_NH", typeof(P0MonthlyValue));
                this.m_fQ_rv_w_reg = (P0MonthlyValue)info.GetValue("m_fQ_rv_w_reg", typeof(P0MonthlyValue));
                // Fields from version 20010 on. Every name listed here must also be written by
                // GetObjectData, or newer files fail to load.
                this.m_fQ_rv_h_reg = (P0MonthlyValue)info.GetValue("m_fQ_rv_h_reg", typeof(P0MonthlyValue));
            }
            if (iVersion >= 30070)
            {
                // Added at 30070. Older files keep the initial empty series and the default water
                // content of 7.5 and pipe distance of 25.
                this.m_t_off_hp = (P0MonthlyValue)info.GetValue("m_t_off_hp", typeof(P0MonthlyValue));
                this.m_FC = (P0MonthlyValue)info.GetValue("m_FC", typeof(P0MonthlyValue));
                this.m_f_Pint = (P0MonthlyValue)info.GetValue("m_f_Pint", typeof(P0MonthlyValue));
                this.m_enumTypeHeatDistribution = info.GetInt16("m_enumTypeHeatDistribution");
                this.m_fWaterContent = info.GetSingle("m_fWaterContent");
                this.m_enumFloorHeatingCharacteristic = info.GetInt16("m_enumFloorHeatingCharacteristic");
                this.m_fDistancePipes = info.GetSingle("m_fDistancePipes");
            }

            if (iVersion >= 40044)
            {
                // Added at 40044. Older files leave the emission link null, and the string setter
                // is bypassed, so no reference count is taken on load.
                this.m_strLinkedStaticEmission = info.GetString("m_strLinkedStaticEmission");
            }


            // Added at 49901. m_ftheta_sigma_add is loaded but not copied by the copy constructor.
            if (iVersion >= 49901)
            {
                this.m_fsigma_e_add = info.GetSingle("m_fsigma_e_add");
                this.m_ftheta_sigma_add = info.GetSingle("m_ftheta_sigma_add");
                // The priority is stored as a short and cast back to the enum. Changing the enum's
                // underlying numbering would remap values in saved files.
                this.m_enPriorityOfGeneration = (RVHeatpumpPriority)info.GetInt16("m_enPriorityOfGeneration");
            }


            // Streams older than 49902 carry the DHW link id under this class's data and it is
            // read into the base field here. From 49902 on, GetObjectData no longer writes it, so
            // newer streams depend on the base class to restore it.
            if (iVersion < 49902)
                this.m_strLinkedDHWUnitID = info.GetString("m_strLinkedDHWUnitID");


            // Older streams have no design temperature, and -1 marks it as unset so that the
            // building's design temperature is used. The field initialiser gives the same value,
            // and this line states the rule for old files.
            if (iVersion < 49902) // initialisation of m_ftheta_i_design
                this.m_ftheta_i_design = -1;



            // The linked ventilation unit id exists only from 49903, which matches the current
            // m_SerVersionP6HeatGeneratorHeatPumpComponent. Older files keep the initial empty
            // string.
            if (iVersion >= 49903)
            {
                m_strLinkedRVUnitID = info.GetString("m_strLinkedRVUnitID");
            }
        }

        /// <summary>
        /// This member function is a necessary part of the serialization process. It is used when serializing,
        /// as well as when deserializing the object we did not derive from the maximum serializable class but
        /// we add some members to the serialized ones.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Base data is written first and under the same SerializationInfo, so field names here
            // must not collide with names the base class writes.
            base.GetObjectData(info, context);
            info.AddValue("m_bReheatingElectric", m_bReheatingElectric);
            // Any new field added to GetObjectData needs this number raised and a matching version
            // block in the deserialization constructor. Otherwise older files would throw on the
            // missing name.
            info.AddValue("m_SerVersionP6HeatGeneratorHeatPumpComponent", m_SerVersionP6HeatGeneratorHeatPumpComponent);
            info.AddValue("m_bf_ce_WP_mth_Standard", m_bf_ce_WP_mth_Standard);
            info.AddValue("m_ff_ce_WP_mth", m_ff_ce_WP_mth);
            info.AddValue("m_bf_ce_NH_mth_Standard", m_bf_ce_NH_mth_Standard);
            info.AddValue("m_ff_ce_NH_mth", m_ff_ce_NH_mth);
            info.AddValue("m_bRatioVolumeFlow_Standard", m_bRatioVolumeFlow_Standard);
            info.AddValue("m_fRatioVolumeFlow", m_fRatioVolumeFlow);
            info.AddValue("m_ff_T", m_ff_T);
            info.AddValue("m_ff_theta", m_ff_theta);
            info.AddValue("m_ff_V", m_ff_V);
            info.AddValue("m_ft_on_w", m_ft_on_w);
            info.AddValue("m_ft_on_h", m_ft_on_h);
            info.AddValue("m_ft_on_w_max", m_ft_on_w_max);
            info.AddValue("m_ft_on_h_max", m_ft_on_h_max);
            info.AddValue("m_fQ_rv_w_f_WP", m_fQ_rv_w_f_WP);
            info.AddValue("m_fQ_rv_h_f_WP", m_fQ_rv_h_f_WP);
            info.AddValue("m_fQ_rv_w_g_WP", m_fQ_rv_w_g_WP);
            info.AddValue("m_fQ_rv_h_g_WP", m_fQ_rv_h_g_WP);
            info.AddValue("m_fQ_rv_h_g_NH", m_fQ_rv_h_g_NH);
            info.AddValue("m_fQ_rv_w_outg_max", m_fQ_rv_w_outg_max);
            info.AddValue("m_fQ_w_outg_remaining", m_fQ_w_outg_remaining);
            info.AddValue("m_fQ_rv_w_outg", m_fQ_rv_w_outg);
            info.AddValue("m_fQ_rv_h_outg_max", m_fQ_rv_h_outg_max);
            info.AddValue("m_fQ_rv_h_outg", m_fQ_rv_h_outg);
            info.AddValue("m_fQ_rv_h_outg_WUET", m_fQ_rv_h_outg_WUET);
            info.AddValue("m_fQ_rv_h_outg_NH", m_fQ_rv_h_outg_NH);
            info.AddValue("m_fQ_rv_w_reg", m_fQ_rv_w_reg);
            info.AddValue("m_fQ_rv_h_reg", m_fQ_rv_h_reg);
            info.AddValue("m_t_off_hp", m_t_off_hp);
            info.AddValue("m_FC", m_FC);
            info.AddValue("m_f_Pint", m_f_Pint);
            info.AddValue("m_enumTypeHeatDistribution", m_enumTypeHeatDistribution);
            info.AddValue("m_fWaterContent", m_fWaterContent);
            info.AddValue("m_enumFloorHeatingCharacteristic", m_enumFloorHeatingCharacteristic);
            info.AddValue("m_fDistancePipes", m_fDistancePipes);
            info.AddValue("m_strLinkedStaticEmission", m_strLinkedStaticEmission);
            info.AddValue("m_fsigma_e_add", m_fsigma_e_add);
            info.AddValue("m_ftheta_sigma_add", m_ftheta_sigma_add);
            // Written as a short so that the read side's GetInt16 matches. Both sides must change
            // together.
            info.AddValue("m_enPriorityOfGeneration", (short)m_enPriorityOfGeneration);
            // m_ftheta_i_design, m_sn_bin, m_fSPF_h, m_fSPF_w, m_fQ_h_outg_remaining,
            // m_fQ_rv_w_outg_NH and m_bCombinedHeatPump are not written, so after a round trip
            // they hold their initialiser values. The bin arrays are [NonSerialized] and come back
            // null.
            info.AddValue("m_strLinkedRVUnitID", m_strLinkedRVUnitID);
        }
        #endregion // ISerializable members

    }
}
