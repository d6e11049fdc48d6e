using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary>
    /// Row of DIN V 18599-3 tables A.15 / A.16: reduction factors of the heating or cooling demand of a sorption-based AC configuration, one value per month. The row is selected by the
    /// number of the AC configuration (as P3ACDefaultConfiguration.Nr).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ReductionFactorsForSorptionBasedAC : ICloneable
    {
        private short m_sNr;
        private float[] m_fValues = new float[12];

        public ReductionFactorsForSorptionBasedAC()
        {
        }

        public ReductionFactorsForSorptionBasedAC(ReductionFactorsForSorptionBasedAC pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_sNr = pExistingObject.m_sNr;
            m_fValues = (float[])pExistingObject.m_fValues.Clone();
        }

        public object Clone()
        {
            return new ReductionFactorsForSorptionBasedAC(this);
        }

        /// <summary>number of the AC configuration</summary>
        public short Nr { get { return m_sNr; } set { m_sNr = value; } }
        /// <summary>monthly values (January to December)</summary>
        [ComVisible(false)]
        public float[] fValues { get { return m_fValues; } set { m_fValues = value; } }
    }

    /// <summary>
    /// Row of DIN V 18599-3 table B.4: relative operating times of a sorption-based AC configuration, one value per month. The row is selected by the
    /// number of the AC configuration (as P3ACDefaultConfiguration.Nr).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class RelativeOperatingTimeSorptionBasedAC : ICloneable
    {
        private short m_sNr;
        private float[] m_fValues = new float[12];

        public RelativeOperatingTimeSorptionBasedAC()
        {
        }

        public RelativeOperatingTimeSorptionBasedAC(RelativeOperatingTimeSorptionBasedAC pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_sNr = pExistingObject.m_sNr;
            m_fValues = (float[])pExistingObject.m_fValues.Clone();
        }

        public object Clone()
        {
            return new RelativeOperatingTimeSorptionBasedAC(this);
        }

        /// <summary>number of the AC configuration</summary>
        public short Nr { get { return m_sNr; } set { m_sNr = value; } }
        /// <summary>monthly values (January to December)</summary>
        [ComVisible(false)]
        public float[] fValues { get { return m_fValues; } set { m_fValues = value; } }
    }

    /// <summary>
    /// Row of DIN V 18599-3 table B.3: reduction factors of the relative operating times of the components with indirect evaporative cooling, one value per month. The row is selected by the
    /// number of the AC configuration (as P3ACDefaultConfiguration.Nr).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller : ICloneable
    {
        private short m_sNr;
        private float[] m_fValues = new float[12];

        public ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller()
        {
        }

        public ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller(ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_sNr = pExistingObject.m_sNr;
            m_fValues = (float[])pExistingObject.m_fValues.Clone();
        }

        public object Clone()
        {
            return new ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller(this);
        }

        /// <summary>number of the AC configuration</summary>
        public short Nr { get { return m_sNr; } set { m_sNr = value; } }
        /// <summary>monthly values (January to December)</summary>
        [ComVisible(false)]
        public float[] fValues { get { return m_fValues; } set { m_fValues = value; } }
    }
}
