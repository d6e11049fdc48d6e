/*
 * Holds the outcome of one renewable-heat check as plain state: flags, float values and a list of
 * warning codes. There is no logic here beyond storage; whatever runs the check writes the
 * properties and appends to ListOfWarnings, and readers only get values back. Clear returns an
 * instance to the state of a freshly built one, so the same object can be reused for a new run.
 * Every public property except ListOfWarnings is exposed to COM through the generated dual class
 * interface. Adding, removing or reordering members therefore changes what COM clients bind to.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV.Supplement2
{
    /// <summary>
    /// GEG 2024 results of the 65 % renewable heat rule (§§ 71-74 GEG): which simple fulfilment
    /// options (bSimple..., fSimple...) apply, the values of the detailed calculation
    /// (fDetailled...), the computed shares (fCalc...) and the warning codes raised on the way.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
    public class Supplement2ResultsForGEG24
    {
        /// <summary>
        /// Each flag starts as false by language default, which is the same value Clear writes. A
        /// new field must also be reset in Clear, or a reused instance will carry the old run's
        /// value into the next one.
        /// </summary>
        private bool m_bSimpleResult;
        private bool m_bDetailledResult;
        private bool m_bCertificationForHeating;
        private bool m_bCertificationForDHW;
        private bool m_bCertificationForCombinedHeatingAndDHW;
        private bool m_bSimpleHeatpump;
        private bool m_bSimpleHeatpumpDHW;
        private bool m_bSimpleHybridHeatPumpBivAlt;
        private bool m_bSimpleHybridHeatPumpBivAltDHW;
        private bool m_bSimpleHybridHeatPumpBivParallel;
        private bool m_bSimpleHybridHeatPumpBivParallelDHW;
        private bool m_bSimpleSolarthermal;
        private bool m_bSimpleSolarthermalHybrid;
        private bool m_bSimpleBiomassHeating;
        private bool m_bSimpleBiomassDHW;
        private bool m_bSimpleDistrict;
        private bool m_bSimpleDistrictDHW;
        private bool m_bSimpleDecentralElFlowHeaterDHWElect;
        private bool m_bSimpleDecentralElFlowHeaterDHWOther;
        private bool m_bSimpleElectricityResNewBuilding;
        private bool m_bSimpleElectricityResExistingNewSystems;
        private bool m_bSimpleElectricityResExistingOldSystems;
        /// <summary>
        /// Each float starts at 0. No unit, range or sign is enforced anywhere in this class, so a
        /// value means only what the code that wrote it put in.
        /// </summary>
        private float m_fSimpleHybridHeatPumpRatio;
        private float m_fSimpleSolarthermalApertureArea;
        private float m_fSimpleSolarthermalRefApertureArea;
        private float m_fSimpleSolarthermalRemainingRatio;
        private float m_fSimpleBiogasBiooilRatioHeating;
        private float m_fSimpleBiogasBiooilRatioDHW;
        /// <summary>
        /// The Detailled values are independent fields, not computed from one another. For example,
        /// fDetailledQoutgTotal is not derived here from the other Qoutg fields. Any sum or
        /// consistency between them exists only if the writer keeps it.
        /// </summary>
        private float m_fDetailledPA;
        private float m_fDetailledQhoutg;
        private float m_fDetailledQwoutg;
        private float m_fDetailledQhoutg_RLT;
        private float m_fDetailledQoutgTotal;
        private float m_fDetailledQin;
        private float m_fDetailledQsol;
        private float m_fDetailledQoutgWP;
        private float m_fDetailledQoutWP_RLT;
        private float m_fDetailledQoutg_Abwaerme;
        private float m_fDetailledQoutg_Bio;
        private float m_fDetailledQoutg_EE_Brennstoff;
        private float m_fDetailledQoutg_Strom;
        private float m_fDetailledQoutg_Waermenetz;
        private float m_fDetailledQ_EE;
        private float m_fDetailledQ_EE_star;
        /// <summary>
        /// The two Calc fields are stored the same way as the inputs. Nothing in this class
        /// recomputes them when a Detailled value changes, so they can go stale if a caller edits
        /// inputs afterwards.
        /// </summary>
        private float m_fCalcDAstar_EE;
        private float m_fCalcDA_EE_Brennstoff;
        /// <summary>
        /// Codes of the warnings (e.g. "GEG_Warning_0001"), appended by the generator checks.
        /// </summary>
        private List<string> m_ListOfWarnings = new List<string>();

        /// <summary>
        /// The body is empty because the field defaults already match what Clear sets. The warning
        /// list is created by its initializer, so a new instance never has a null list.
        /// </summary>
        public Supplement2ResultsForGEG24()
        {
        }

        /// <summary>
        /// Sets every flag and value back to false/0 and empties ListOfWarnings.
        /// </summary>
        public void Clear()
        {
            // The assignments are independent, so their order does not matter. The only rule is
            // completeness: every field must appear here, matching the list of declarations above.
            m_bSimpleResult = false;
            m_bDetailledResult = false;
            m_bCertificationForHeating = false;
            m_bCertificationForDHW = false;
            m_bCertificationForCombinedHeatingAndDHW = false;
            m_bSimpleHeatpump = false;
            m_bSimpleHeatpumpDHW = false;
            m_bSimpleHybridHeatPumpBivAlt = false;
            m_bSimpleHybridHeatPumpBivAltDHW = false;
            m_bSimpleHybridHeatPumpBivParallel = false;
            m_bSimpleHybridHeatPumpBivParallelDHW = false;
            m_bSimpleSolarthermal = false;
            m_bSimpleSolarthermalHybrid = false;
            m_bSimpleBiomassHeating = false;
            m_bSimpleBiomassDHW = false;
            m_bSimpleDistrict = false;
            m_bSimpleDistrictDHW = false;
            m_bSimpleDecentralElFlowHeaterDHWElect = false;
            m_bSimpleDecentralElFlowHeaterDHWOther = false;
            m_bSimpleElectricityResNewBuilding = false;
            m_bSimpleElectricityResExistingNewSystems = false;
            m_bSimpleElectricityResExistingOldSystems = false;
            m_fSimpleHybridHeatPumpRatio = 0F;
            m_fSimpleSolarthermalApertureArea = 0F;
            m_fSimpleSolarthermalRefApertureArea = 0F;
            m_fSimpleSolarthermalRemainingRatio = 0F;
            m_fSimpleBiogasBiooilRatioHeating = 0F;
            m_fSimpleBiogasBiooilRatioDHW = 0F;
            m_fDetailledPA = 0F;
            m_fDetailledQhoutg = 0F;
            m_fDetailledQwoutg = 0F;
            m_fDetailledQhoutg_RLT = 0F;
            m_fDetailledQoutgTotal = 0F;
            m_fDetailledQin = 0F;
            m_fDetailledQsol = 0F;
            m_fDetailledQoutgWP = 0F;
            m_fDetailledQoutWP_RLT = 0F;
            m_fDetailledQoutg_Abwaerme = 0F;
            m_fDetailledQoutg_Bio = 0F;
            m_fDetailledQoutg_EE_Brennstoff = 0F;
            m_fDetailledQoutg_Strom = 0F;
            m_fDetailledQoutg_Waermenetz = 0F;
            m_fDetailledQ_EE = 0F;
            m_fDetailledQ_EE_star = 0F;
            m_fCalcDAstar_EE = 0F;
            m_fCalcDA_EE_Brennstoff = 0F;
            // Empties the existing list in place rather than assigning a new one. Any reference a
            // caller obtained earlier from ListOfWarnings therefore sees the empty list too, and
            // appends after Clear land in the same object.
            m_ListOfWarnings.Clear();
        }

        /// <summary>
        /// Like every property below, this is a direct pass-through to its field, with no
        /// validation or side effect. Setting it does not touch any other flag or value.
        /// </summary>
        public bool bSimpleResult
        {
            get { return m_bSimpleResult; }
            set { m_bSimpleResult = value; }
        }
        /// <summary>
        /// Kept separately from bSimpleResult. Nothing here makes the two exclusive, so both can be
        /// true, both false, or either one alone, depending on the writer.
        /// </summary>
        public bool bDetailledResult
        {
            get { return m_bDetailledResult; }
            set { m_bDetailledResult = value; }
        }
        /// <summary>
        /// The three certification flags are separate booleans. Setting the combined one does not
        /// set the heating or DHW flag, or the other way round.
        /// </summary>
        public bool bCertificationForHeating
        {
            get { return m_bCertificationForHeating; }
            set { m_bCertificationForHeating = value; }
        }
        public bool bCertificationForDHW
        {
            get { return m_bCertificationForDHW; }
            set { m_bCertificationForDHW = value; }
        }
        public bool bCertificationForCombinedHeatingAndDHW
        {
            get { return m_bCertificationForCombinedHeatingAndDHW; }
            set { m_bCertificationForCombinedHeatingAndDHW = value; }
        }
        public bool bSimpleHeatpump
        {
            get { return m_bSimpleHeatpump; }
            set { m_bSimpleHeatpump = value; }
        }
        public bool bSimpleHeatpumpDHW
        {
            get { return m_bSimpleHeatpumpDHW; }
            set { m_bSimpleHeatpumpDHW = value; }
        }
        public bool bSimpleHybridHeatPumpBivAlt
        {
            get { return m_bSimpleHybridHeatPumpBivAlt; }
            set { m_bSimpleHybridHeatPumpBivAlt = value; }
        }
        public bool bSimpleHybridHeatPumpBivAltDHW
        {
            get { return m_bSimpleHybridHeatPumpBivAltDHW; }
            set { m_bSimpleHybridHeatPumpBivAltDHW = value; }
        }
        public bool bSimpleHybridHeatPumpBivParallel
        {
            get { return m_bSimpleHybridHeatPumpBivParallel; }
            set { m_bSimpleHybridHeatPumpBivParallel = value; }
        }
        public bool bSimpleHybridHeatPumpBivParallelDHW
        {
            get { return m_bSimpleHybridHeatPumpBivParallelDHW; }
            set { m_bSimpleHybridHeatPumpBivParallelDHW = value; }
        }
        public bool bSimpleSolarthermal
        {
            get { return m_bSimpleSolarthermal; }
            set { m_bSimpleSolarthermal = value; }
        }
        public bool bSimpleSolarthermalHybrid
        {
            get { return m_bSimpleSolarthermalHybrid; }
            set { m_bSimpleSolarthermalHybrid = value; }
        }
        public bool bSimpleBiomassHeating
        {
            get { return m_bSimpleBiomassHeating; }
            set { m_bSimpleBiomassHeating = value; }
        }
        public bool bSimpleBiomassDHW
        {
            get { return m_bSimpleBiomassDHW; }
            set { m_bSimpleBiomassDHW = value; }
        }
        public bool bSimpleDistrict
        {
            get { return m_bSimpleDistrict; }
            set { m_bSimpleDistrict = value; }
        }
        public bool bSimpleDistrictDHW
        {
            get { return m_bSimpleDistrictDHW; }
            set { m_bSimpleDistrictDHW = value; }
        }
        public bool bSimpleDecentralElFlowHeaterDHWElect
        {
            get { return m_bSimpleDecentralElFlowHeaterDHWElect; }
            set { m_bSimpleDecentralElFlowHeaterDHWElect = value; }
        }
        public bool bSimpleDecentralElFlowHeaterDHWOther
        {
            get { return m_bSimpleDecentralElFlowHeaterDHWOther; }
            set { m_bSimpleDecentralElFlowHeaterDHWOther = value; }
        }
        public bool bSimpleElectricityResNewBuilding
        {
            get { return m_bSimpleElectricityResNewBuilding; }
            set { m_bSimpleElectricityResNewBuilding = value; }
        }
        public bool bSimpleElectricityResExistingNewSystems
        {
            get { return m_bSimpleElectricityResExistingNewSystems; }
            set { m_bSimpleElectricityResExistingNewSystems = value; }
        }
        public bool bSimpleElectricityResExistingOldSystems
        {
            get { return m_bSimpleElectricityResExistingOldSystems; }
            set { m_bSimpleElectricityResExistingOldSystems = value; }
        }
        /// <summary>
        /// Accepts any float, including negative values, NaN or infinity. A caller that needs a
        /// ratio or area in a certain range must check it before writing or after reading.
        /// </summary>
        public float fSimpleHybridHeatPumpRatio
        {
            get { return m_fSimpleHybridHeatPumpRatio; }
            set { m_fSimpleHybridHeatPumpRatio = value; }
        }
        public float fSimpleSolarthermalApertureArea
        {
            get { return m_fSimpleSolarthermalApertureArea; }
            set { m_fSimpleSolarthermalApertureArea = value; }
        }
        public float fSimpleSolarthermalRefApertureArea
        {
            get { return m_fSimpleSolarthermalRefApertureArea; }
            set { m_fSimpleSolarthermalRefApertureArea = value; }
        }
        public float fSimpleSolarthermalRemainingRatio
        {
            get { return m_fSimpleSolarthermalRemainingRatio; }
            set { m_fSimpleSolarthermalRemainingRatio = value; }
        }
        public float fSimpleBiogasBiooilRatioHeating
        {
            get { return m_fSimpleBiogasBiooilRatioHeating; }
            set { m_fSimpleBiogasBiooilRatioHeating = value; }
        }
        public float fSimpleBiogasBiooilRatioDHW
        {
            get { return m_fSimpleBiogasBiooilRatioDHW; }
            set { m_fSimpleBiogasBiooilRatioDHW = value; }
        }
        /// <summary>
        /// The Detailled setters store the value as given. Reading one back returns exactly what
        /// was last written, or 0 after construction or Clear.
        /// </summary>
        public float fDetailledPA
        {
            get { return m_fDetailledPA; }
            set { m_fDetailledPA = value; }
        }
        public float fDetailledQhoutg
        {
            get { return m_fDetailledQhoutg; }
            set { m_fDetailledQhoutg = value; }
        }
        public float fDetailledQwoutg
        {
            get { return m_fDetailledQwoutg; }
            set { m_fDetailledQwoutg = value; }
        }
        public float fDetailledQhoutg_RLT
        {
            get { return m_fDetailledQhoutg_RLT; }
            set { m_fDetailledQhoutg_RLT = value; }
        }
        public float fDetailledQoutgTotal
        {
            get { return m_fDetailledQoutgTotal; }
            set { m_fDetailledQoutgTotal = value; }
        }
        public float fDetailledQin
        {
            get { return m_fDetailledQin; }
            set { m_fDetailledQin = value; }
        }
        public float fDetailledQsol
        {
            get { return m_fDetailledQsol; }
            set { m_fDetailledQsol = value; }
        }
        public float fDetailledQoutgWP
        {
            get { return m_fDetailledQoutgWP; }
            set { m_fDetailledQoutgWP = value; }
        }
        public float fDetailledQoutWP_RLT
        {
            get { return m_fDetailledQoutWP_RLT; }
            set { m_fDetailledQoutWP_RLT = value; }
        }
        public float fDetailledQoutg_Abwaerme
        {
            get { return m_fDetailledQoutg_Abwaerme; }
            set { m_fDetailledQoutg_Abwaerme = value; }
        }
        public float fDetailledQoutg_Bio
        {
            get { return m_fDetailledQoutg_Bio; }
            set { m_fDetailledQoutg_Bio = value; }
        }
        public float fDetailledQoutg_EE_Brennstoff
        {
            get { return m_fDetailledQoutg_EE_Brennstoff; }
            set { m_fDetailledQoutg_EE_Brennstoff = value; }
        }
        public float fDetailledQoutg_Strom
        {
            get { return m_fDetailledQoutg_Strom; }
            set { m_fDetailledQoutg_Strom = value; }
        }
        public float fDetailledQoutg_Waermenetz
        {
            get { return m_fDetailledQoutg_Waermenetz; }
            set { m_fDetailledQoutg_Waermenetz = value; }
        }
        public float fDetailledQ_EE
        {
            get { return m_fDetailledQ_EE; }
            set { m_fDetailledQ_EE = value; }
        }
        public float fDetailledQ_EE_star
        {
            get { return m_fDetailledQ_EE_star; }
            set { m_fDetailledQ_EE_star = value; }
        }
        /// <summary>
        /// Read and written like the other floats. If the writer never sets it, it reads as 0,
        /// which a reader cannot tell apart from a computed zero.
        /// </summary>
        public float fCalcDAstar_EE
        {
            get { return m_fCalcDAstar_EE; }
            set { m_fCalcDAstar_EE = value; }
        }
        public float fCalcDA_EE_Brennstoff
        {
            get { return m_fCalcDA_EE_Brennstoff; }
            set { m_fCalcDA_EE_Brennstoff = value; }
        }
        /// <summary>
        /// Hidden from COM because a generic List cannot be exposed through the class interface.
        /// COM clients therefore cannot read the warnings through this type.
        /// </summary>
        [ComVisible(false)]
        public List<string> ListOfWarnings
        {
            // Has a getter only, so the list instance cannot be replaced from outside. Callers add
            // codes by calling methods on the returned list, and duplicates are not filtered.
            get { return m_ListOfWarnings; }
        }
    }
}
