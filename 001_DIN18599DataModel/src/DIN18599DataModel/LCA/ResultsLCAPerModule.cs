/*
 * Stores one impact category as 24 independent float fields, all starting at 0: eleven module
 * values from A1_3 to D2, the self-used electricity, four base amounts, six requirements and two
 * totals. Properties are bare get/set pairs, so no value is derived from another here; any
 * combined figure, such as Total_Plus or requirement_Plus_total, is written in by the calling
 * code. The public parameterless constructor and public read/write properties are what the
 * XmlSerializer needs to fill an instance from the calculation table. The [Serializable] attribute
 * lets the default binary formatter copy all fields.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// Values of one impact category (GWP in kg CO2-eq, PENRT in MJ) per life-cycle module of
    /// DIN EN 15978: A1-3 production, B1 use (refrigerant leakage), B4 replacement, B6 operational
    /// energy (B6_1 per DIN V 18599, B6_2 further electricity, B6_3 user electricity), C3/C4 end of
    /// life and D1/D2 benefits beyond the system boundary. The same class holds the per-unit
    /// values of a data set of the QNG calculation table (read with the XmlSerializer, so the
    /// property names are the element names) and the base amounts, reference requirements and
    /// totals of the building.
    /// </summary>
    [Serializable()]
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class ResultsLCAPerModule
    {
        /// <summary>
        /// Because every field defaults to 0, an element missing from a table entry read by the
        /// XmlSerializer leaves that module at 0 rather than failing.
        /// </summary>
        private float m_A1_3 = 0.0f;
        private float m_B1 = 0.0f;
        private float m_B4 = 0.0f;
        /// <summary>
        /// B6 sits beside B6_1, B6_2 and B6_3 as its own field and is not computed from them here,
        /// so changing a sub-module does not change B6.
        /// </summary>
        private float m_B6 = 0.0f;
        private float m_B6_1 = 0.0f;
        private float m_B6_2 = 0.0f;
        private float m_B6_3 = 0.0f;
        private float m_C3 = 0.0f;
        private float m_C4 = 0.0f;
        private float m_D1 = 0.0f;
        private float m_D2 = 0.0f;
        /// <summary>
        /// Not a life-cycle module value, but stored alongside them in the same object.
        /// </summary>
        private float m_ElectricalEnergy_SelfUsed = 0.0f;
        /// <summary>
        /// Base amounts come in A_C and D1 pairs for each of the two levels Plus and Premium; the
        /// property names are also the XML element names, so renaming one changes which element is
        /// read.
        /// </summary>
        private float m_baseAmount_Plus_A_C = 0.0f;
        private float m_baseAmount_Plus_D1 = 0.0f;
        private float m_baseAmount_Premium_A_C = 0.0f;
        private float m_baseAmount_Premium_D1 = 0.0f;
        /// <summary>
        /// Three requirement values per level: A_C, D1 and a separate total, which is its own field
        /// and is not recalculated when A_C or D1 change.
        /// </summary>
        private float m_requirement_Plus_A_C = 0.0f;
        private float m_requirement_Plus_D1 = 0.0f;
        private float m_requirement_Plus_total = 0.0f;
        private float m_requirement_Premium_A_C = 0.0f;
        private float m_requirement_Premium_D1 = 0.0f;
        private float m_requirement_Premium_total = 0.0f;
        /// <summary>
        /// Building totals per level, again plain stored values with no link to the module fields.
        /// </summary>
        private float m_Total_Plus = 0.0f;
        private float m_Total_Premium = 0.0f;

        /// <summary>
        /// Must stay public and parameterless, since the XmlSerializer creates instances through
        /// it.
        /// </summary>
        public ResultsLCAPerModule()
        {
        }

        public float A1_3
        {
            get { return m_A1_3; }
            set { m_A1_3 = value; }
        }
        public float B1
        {
            get { return m_B1; }
            set { m_B1 = value; }
        }
        public float B4
        {
            get { return m_B4; }
            set { m_B4 = value; }
        }
        public float B6
        {
            get { return m_B6; }
            set { m_B6 = value; }
        }
        public float B6_1
        {
            get { return m_B6_1; }
            set { m_B6_1 = value; }
        }
        public float B6_2
        {
            get { return m_B6_2; }
            set { m_B6_2 = value; }
        }
        public float B6_3
        {
            get { return m_B6_3; }
            set { m_B6_3 = value; }
        }
        public float C3
        {
            get { return m_C3; }
            set { m_C3 = value; }
        }
        public float C4
        {
            get { return m_C4; }
            set { m_C4 = value; }
        }
        public float D1
        {
            get { return m_D1; }
            set { m_D1 = value; }
        }
        public float D2
        {
            get { return m_D2; }
            set { m_D2 = value; }
        }
        public float ElectricalEnergy_SelfUsed
        {
            get { return m_ElectricalEnergy_SelfUsed; }
            set { m_ElectricalEnergy_SelfUsed = value; }
        }
        public float baseAmount_Plus_A_C
        {
            get { return m_baseAmount_Plus_A_C; }
            set { m_baseAmount_Plus_A_C = value; }
        }
        public float baseAmount_Plus_D1
        {
            get { return m_baseAmount_Plus_D1; }
            set { m_baseAmount_Plus_D1 = value; }
        }
        public float baseAmount_Premium_A_C
        {
            get { return m_baseAmount_Premium_A_C; }
            set { m_baseAmount_Premium_A_C = value; }
        }
        public float baseAmount_Premium_D1
        {
            get { return m_baseAmount_Premium_D1; }
            set { m_baseAmount_Premium_D1 = value; }
        }
        public float requirement_Plus_A_C
        {
            get { return m_requirement_Plus_A_C; }
            set { m_requirement_Plus_A_C = value; }
        }
        public float requirement_Plus_D1
        {
            get { return m_requirement_Plus_D1; }
            set { m_requirement_Plus_D1 = value; }
        }
        public float requirement_Plus_total
        {
            get { return m_requirement_Plus_total; }
            set { m_requirement_Plus_total = value; }
        }
        public float requirement_Premium_A_C
        {
            get { return m_requirement_Premium_A_C; }
            set { m_requirement_Premium_A_C = value; }
        }
        public float requirement_Premium_D1
        {
            get { return m_requirement_Premium_D1; }
            set { m_requirement_Premium_D1 = value; }
        }
        public float requirement_Premium_total
        {
            get { return m_requirement_Premium_total; }
            set { m_requirement_Premium_total = value; }
        }
        public float Total_Plus
        {
            get { return m_Total_Plus; }
            set { m_Total_Plus = value; }
        }
        public float Total_Premium
        {
            get { return m_Total_Premium; }
            set { m_Total_Premium = value; }
        }
    }
}
