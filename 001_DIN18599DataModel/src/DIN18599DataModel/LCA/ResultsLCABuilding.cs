/*
 * Bundles one complete LCA run. It holds two independently created ResultSetLCA objects for the
 * actual and the reference building, the residential ratio, and seven lists of LCACalculationData
 * split by source: materials, windows, HVAC, additional items, energy sources, and grouped forms
 * of materials and windows. All members are plain get/set properties with no checks. Every list
 * and result set starts empty rather than null, so a freshly created object can be filled item by
 * item.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// LCA (QNG) results of a building (DIN18599Building.EnergyResultsLCA, not saved with the
    /// building): the result sets of the actual and of the reference building and the lists of
    /// calculation data the impacts were summed from. The QNG navigator replaces the whole object
    /// on every run.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class ResultsLCABuilding
    {
        /// <summary>
        /// Separate instances from the start, so filling the actual building never touches the
        /// reference values.
        /// </summary>
        private ResultSetLCA m_theResultsBuildingAsIs = new ResultSetLCA();
        private ResultSetLCA m_theResultsReferenceBuilding = new ResultSetLCA();
        /// <summary>
        /// Residential: ratio of the primary energy of the actual building to that of the
        /// reference building; picks the base amounts.
        /// </summary>
        private float m_RatioResidentialBuildingAsIsToReferenceBuilding = 0.0f;
        /// <summary>
        /// Ungrouped data sets; the grouped lists at the end are separate List objects, so adding
        /// to one does not add to the other.
        /// </summary>
        private List<LCACalculationData> m_theLCACalculationData_Materials = new List<LCACalculationData>();
        private List<LCACalculationData> m_theLCACalculationData_Windows = new List<LCACalculationData>();
        private List<LCACalculationData> m_theLCACalculationData_HVAC = new List<LCACalculationData>();
        private List<LCACalculationData> m_theLCACalculationData_Additional = new List<LCACalculationData>();
        private List<LCACalculationData> m_theLCACalculationData_Energysources = new List<LCACalculationData>();
        /// <summary>
        /// Grouped views of materials and windows; nothing here derives them from the ungrouped
        /// lists, so the filling code has to fill both.
        /// </summary>
        private List<LCACalculationData> m_theLCACalculationData_GroupedMaterials = new List<LCACalculationData>();
        private List<LCACalculationData> m_theLCACalculationData_GroupedWindows = new List<LCACalculationData>();

        /// <summary>
        /// The field initializers already create both result sets and all seven lists.
        /// </summary>
        public ResultsLCABuilding()
        {
        }

        public ResultSetLCA theResultsBuildingAsIs
        {
            get { return m_theResultsBuildingAsIs; }
            set { m_theResultsBuildingAsIs = value; }
        }
        public ResultSetLCA theResultsReferenceBuilding
        {
            get { return m_theResultsReferenceBuilding; }
            set { m_theResultsReferenceBuilding = value; }
        }
        /// <summary>
        /// Starts at 0 and keeps that value until the filling code sets it.
        /// </summary>
        public float RatioResidentialBuildingAsIsToReferenceBuilding
        {
            get { return m_RatioResidentialBuildingAsIsToReferenceBuilding; }
            set { m_RatioResidentialBuildingAsIsToReferenceBuilding = value; }
        }
        /// <summary>
        /// Each list property is hidden from COM because a generic List cannot pass through COM
        /// interop; assigning null through a setter leaves later readers to handle null.
        /// </summary>
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_Materials
        {
            get { return m_theLCACalculationData_Materials; }
            set { m_theLCACalculationData_Materials = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_Windows
        {
            get { return m_theLCACalculationData_Windows; }
            set { m_theLCACalculationData_Windows = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_HVAC
        {
            get { return m_theLCACalculationData_HVAC; }
            set { m_theLCACalculationData_HVAC = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_Additional
        {
            get { return m_theLCACalculationData_Additional; }
            set { m_theLCACalculationData_Additional = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_Energysources
        {
            get { return m_theLCACalculationData_Energysources; }
            set { m_theLCACalculationData_Energysources = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_GroupedMaterials
        {
            get { return m_theLCACalculationData_GroupedMaterials; }
            set { m_theLCACalculationData_GroupedMaterials = value; }
        }
        [ComVisible(false)]
        public List<LCACalculationData> theLCACalculationData_GroupedWindows
        {
            get { return m_theLCACalculationData_GroupedWindows; }
            set { m_theLCACalculationData_GroupedWindows = value; }
        }
    }
}
