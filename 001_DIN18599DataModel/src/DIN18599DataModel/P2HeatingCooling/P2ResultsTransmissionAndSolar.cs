/*
 * Collects a zone's transmission and solar data: a construction-element result set for the heating
 * case and another for the cooling case, an adjacency setting and a calculation flag for each
 * case, three transmission coefficients and monthly solar values.
 */
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsTransmissionAndSolar
    {
        #region Member Variables
        /// <summary>
        /// Internal fields let code in the same assembly write these values directly, without going
        /// through the properties. The zone ID starts as an empty string, not null.
        /// </summary>
        internal string m_strZoneID = "";

        /// <summary>
        /// Two independent objects, so heating and cooling results share no state unless a setter
        /// assigns the same instance to both.
        /// </summary>
        internal P2ResultsConstructionElementCaseHeatingOrCooling m_Heating = new P2ResultsConstructionElementCaseHeatingOrCooling();
        internal P2ResultsConstructionElementCaseHeatingOrCooling m_Cooling = new P2ResultsConstructionElementCaseHeatingOrCooling();

        /// <summary>
        /// Protected, so derived classes can read or replace the monthly values directly.
        /// </summary>
        protected DIN18599DataModel.P0GeneralModel.P0MonthlyValue m_Q_S = new P0MonthlyValue();

        internal float m_fH_T_tot;
        internal float m_fH_T_net;
        internal float m_fH_T_wb;
        #endregion
        #region Constructors and Finalizers

        public P2ResultsTransmissionAndSolar()
        {
        }
        #endregion
        #region Methods and Operators
        public bool bCalculateWithFXCaseHeating
        { get; set; }
        public bool bCalculateWithFXCaseCooling
        { get; set; }
        public bool bUseValueOfDIN13370
        { get; set; }
        public string strZoneID { get => m_strZoneID; set => m_strZoneID = value; }
        public P2ResultsConstructionElementCaseHeatingOrCooling Heating { get => m_Heating; set => m_Heating = value; }
        public P2ResultsConstructionElementCaseHeatingOrCooling Cooling { get => m_Cooling; set => m_Cooling = value; }
        /// <summary>
        /// Both adjacency settings default to AdjacentTo.Internal until they are set.
        /// </summary>
        public AdjacentTo enAdjacentToCaseHeating
        { get; set; } = AdjacentTo.Internal;
        public AdjacentTo enAdjacentToCaseCooling
        { get; set; } = AdjacentTo.Internal;

        public float fH_T_tot
        { get => m_fH_T_tot; set => m_fH_T_tot = value; }
        public float fH_T_net
        { get => m_fH_T_net; set => m_fH_T_net = value; }
        public float fH_T_wb
        { get => m_fH_T_wb; set => m_fH_T_wb = value; }
        public P0MonthlyValue Q_S { get => m_Q_S; set => m_Q_S = value; }


        #endregion
    }
}
