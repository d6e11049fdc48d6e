using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Control of a ventilation heat pump: multipoint (on/off) or speed controlled. Only
    /// multipoint heat pumps have standard data per temperature bin (P58CalculatorGenerationAmendment1.VentilationHeatPump.cs raises
    /// P58_Calculator_Error_0010 for speed controlled ones without own data).
    /// </summary>
    [ComVisible(true)]
    public enum P6HeatpumpRVControlType : short
    {
        Multipoint = 0,
        SpeedControlled = 1
    }

    /// <summary>
    /// Heat pump of a residential ventilation system (DIN18599Building.NewHeatGeneratorHeatPumpRV,
    /// stored with the P58 generators, referred to by P6HeatGeneratorHeatPumpComponent.Generator).
    /// enumHeatPumpRV is the kind of heat pump (0/2: heating, three measuring points -3/+4/+10 °C;
    /// 1: ventilation and DHW, one measuring point 21 °C; 3: heating only). The data per
    /// temperature bin (P6HeatGeneratorHeatPumpDataPerBin) are the user's, or the standard values
    /// the generation calculator writes when bDataPerBin_Standard is set.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6HeatGeneratorHeatPump : P58Generator, ISerializable, ICloneable
    {
        private int m_SerVersionP6HeatGeneratorHeatPump = 10702;

        protected short m_enumHeatPumpRV;
        protected P6HeatpumpRVControlType m_enControlTypeHeatpump = P6HeatpumpRVControlType.Multipoint;
        protected bool m_bDataPerBin_Standard = true;
        protected bool m_bDIN_EN_14511;
        protected ArrayList m_DataPerBinHeating = new ArrayList();
        protected ArrayList m_DataPerBinDHW = new ArrayList();

        public override P0BaseClass CloneLeaf()
        {
            return new P6HeatGeneratorHeatPump(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6HeatGeneratorHeatPump CloneThis()
        {
            return new P6HeatGeneratorHeatPump(this);
        }

        #region Constructors

        /// <summary>
        /// The data per bin are cloned one by one through CloneLeaf.
        /// </summary>
        public P6HeatGeneratorHeatPump(P6HeatGeneratorHeatPump pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumHeatPumpRV = pExistingObject.m_enumHeatPumpRV;
            m_enControlTypeHeatpump = pExistingObject.m_enControlTypeHeatpump;
            m_bDataPerBin_Standard = pExistingObject.m_bDataPerBin_Standard;
            m_bDIN_EN_14511 = pExistingObject.m_bDIN_EN_14511;
            if (pExistingObject.m_DataPerBinHeating != null)
            {
                foreach (P0BaseClass oData in pExistingObject.m_DataPerBinHeating)
                    m_DataPerBinHeating.Add(oData.CloneLeaf());
            }
            if (pExistingObject.m_DataPerBinDHW != null)
            {
                foreach (P0BaseClass oData in pExistingObject.m_DataPerBinDHW)
                    m_DataPerBinDHW.Add(oData.CloneLeaf());
            }
        }

        public P6HeatGeneratorHeatPump()
        {
        }

        internal P6HeatGeneratorHeatPump(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enGenerationType = P58Enums.HgHeatGenerationType.HeatPumpRV;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Kind of ventilation heat pump (see class remarks).</summary>
        public short enumHeatPumpRV
        {
            get { return m_enumHeatPumpRV; }
            set { m_enumHeatPumpRV = value; }
        }

        public P6HeatpumpRVControlType enControlTypeHeatpump
        {
            get { return m_enControlTypeHeatpump; }
            set { m_enControlTypeHeatpump = value; }
        }

        public bool bDataPerBin_Standard
        {
            get { return m_bDataPerBin_Standard; }
            set { m_bDataPerBin_Standard = value; }
        }

        /// <summary>True: the data are measured according to DIN EN 14511 (temperature correction f_T).</summary>
        public bool bDIN_EN_14511
        {
            get { return m_bDIN_EN_14511; }
            set { m_bDIN_EN_14511 = value; }
        }

        /// <summary>Data per temperature bin for heating (P6HeatGeneratorHeatPumpDataPerBin).</summary>
        public ArrayList DataPerBinHeating
        {
            get { return m_DataPerBinHeating; }
            set { m_DataPerBinHeating = value; }
        }

        /// <summary>Data per temperature bin for DHW (P6HeatGeneratorHeatPumpDataPerBin).</summary>
        public ArrayList DataPerBinDHW
        {
            get { return m_DataPerBinDHW; }
            set { m_DataPerBinDHW = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6HeatGeneratorHeatPump(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumHeatPumpRV = info.GetInt16("m_enumHeatPumpRV");
            m_enControlTypeHeatpump = (P6HeatpumpRVControlType)info.GetInt16("m_enControlTypeHeatpump");
            m_bDataPerBin_Standard = info.GetBoolean("m_bDataPerBin_Standard");
            m_bDIN_EN_14511 = info.GetBoolean("m_bDIN_EN_14511");
            m_DataPerBinHeating = (ArrayList)info.GetValue("m_DataPerBinHeating", typeof(ArrayList));
            m_DataPerBinDHW = (ArrayList)info.GetValue("m_DataPerBinDHW", typeof(ArrayList));
            m_SerVersionP6HeatGeneratorHeatPump = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6HeatGeneratorHeatPump", m_SerVersionP6HeatGeneratorHeatPump);
            base.GetObjectData(info, context);
            info.AddValue("m_enumHeatPumpRV", m_enumHeatPumpRV);
            info.AddValue("m_enControlTypeHeatpump", (short)m_enControlTypeHeatpump);
            info.AddValue("m_bDataPerBin_Standard", m_bDataPerBin_Standard);
            info.AddValue("m_bDIN_EN_14511", m_bDIN_EN_14511);
            info.AddValue("m_DataPerBinHeating", m_DataPerBinHeating);
            info.AddValue("m_DataPerBinDHW", m_DataPerBinDHW);
        }

        #endregion //Serialization
    }
}
