/*
 * Holds the results of a gas sorption heat pump in a generation unit: four P0MonthlyValue series
 * for the final and auxiliary energy of heating and DHW, plus one annual efficiency. Reset clears
 * them and AddUp forms annual sums of the series. Both run the base version first, so the
 * inherited results go through the same steps. Only the version tag and the base data are written
 * to the serialization stream, and a loaded object starts with new, empty series.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Gas sorption heat pump placed in a generation unit (DIN V 18599-5/-8): monthly final energy
    /// (gas) and auxiliary energy for heating and for DHW, and the annual efficiency of heating.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorSorptionHeatPumpComponent : P58HeatGeneratorComponent, ISerializable, ICloneable
    {
        private int m_SerVersionP58HeatGeneratorSorptionHeatPumpComponent = 10702;

        /// <summary>
        /// Each series is created with the object, so the getters return a series even before any
        /// calculation has run.
        /// </summary>
        protected P0MonthlyValue m_Qh_f = new P0MonthlyValue();
        protected P0MonthlyValue m_Qh_aux = new P0MonthlyValue();
        protected P0MonthlyValue m_Qw_f = new P0MonthlyValue();
        protected P0MonthlyValue m_Qw_aux = new P0MonthlyValue();
        protected float m_fEta_h_op_a;

        public override P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorSorptionHeatPumpComponent(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58HeatGeneratorSorptionHeatPumpComponent CloneThis()
        {
            return new P58HeatGeneratorSorptionHeatPumpComponent(this);
        }

        #region Constructors

        public P58HeatGeneratorSorptionHeatPumpComponent(P58HeatGeneratorSorptionHeatPumpComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
        }

        public P58HeatGeneratorSorptionHeatPumpComponent()
        {
        }

        /// <summary>
        /// SetBuilding runs before the ambient temperature object is created, since that object is
        /// given m_Building together with the object identifier.
        /// </summary>
        internal P58HeatGeneratorSorptionHeatPumpComponent(string pID, string pName, DIN18599Building pBuilding)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enGenerationType = P58Enums.HgHeatGenerationType.SorptionGasHeatPump;
            SetBuilding(pBuilding);
            m_AmbientTemperature = new P0AmbientTemperature(m_Building, strObjectID, false);
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears the monthly results of a previous calculation.
        /// </summary>
        public new void Reset()
        {
            // Because Reset hides the base method rather than overriding it, this body runs only
            // on a reference of this type; a call through a base-typed reference runs only the
            // base Reset.
            base.Reset();
            m_Qh_f.Reset();
            m_Qh_aux.Reset();
            m_Qw_f.Reset();
            m_Qw_aux.Reset();
            m_fEta_h_op_a = 0.0f;
        }

        /// <summary>
        /// Forms the annual sums of the monthly results.
        /// </summary>
        public new void AddUp()
        {
            // The efficiency is a single value and is not summed. As with Reset, a call through a
            // base-typed reference runs only the base AddUp.
            base.AddUp();
            m_Qh_f.AddUp();
            m_Qh_aux.AddUp();
            m_Qw_f.AddUp();
            m_Qw_aux.AddUp();
        }

        #endregion //Methods

        #region Properties

        /// <summary>Monthly final energy for heating in kWh.</summary>
        public P0MonthlyValue Qh_f
        {
            get { return m_Qh_f; }
            set { m_Qh_f = value; }
        }

        /// <summary>Monthly auxiliary energy for heating in kWh.</summary>
        public P0MonthlyValue Qh_aux
        {
            get { return m_Qh_aux; }
            set { m_Qh_aux = value; }
        }

        /// <summary>Monthly final energy for DHW in kWh.</summary>
        public P0MonthlyValue Qw_f
        {
            get { return m_Qw_f; }
            set { m_Qw_f = value; }
        }

        /// <summary>Monthly auxiliary energy for DHW in kWh.</summary>
        public P0MonthlyValue Qw_aux
        {
            get { return m_Qw_aux; }
            set { m_Qw_aux = value; }
        }

        /// <summary>Annual efficiency of heating.</summary>
        public float fEta_h_op_a
        {
            get { return m_fEta_h_op_a; }
            set { m_fEta_h_op_a = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Nothing of this class is read from the stream: the four series are created empty and
        /// m_fEta_h_op_a stays 0, so a loaded object holds no results of its own.
        /// </summary>
        protected P58HeatGeneratorSorptionHeatPumpComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_Qh_f = new P0MonthlyValue();
            m_Qh_aux = new P0MonthlyValue();
            m_Qw_f = new P0MonthlyValue();
            m_Qw_aux = new P0MonthlyValue();
            m_SerVersionP58HeatGeneratorSorptionHeatPumpComponent = 10702;
        }

        /// <summary>
        /// Hides the base method. The re-listed ISerializable makes the formatter call this one,
        /// which writes only the version tag and then delegates to the base.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorSorptionHeatPumpComponent", m_SerVersionP58HeatGeneratorSorptionHeatPumpComponent);
            base.GetObjectData(info, context);
        }

        #endregion //Serialization
    }
}
