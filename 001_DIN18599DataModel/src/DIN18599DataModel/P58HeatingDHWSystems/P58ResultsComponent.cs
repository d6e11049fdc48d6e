using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Monthly results of one component (pipe, pump, storage, emission, generator): the heat
    /// loss or delivered heat fQ_x, the auxiliary energy fQ_x_aux, the part of the losses that
    /// is released into the zones fQ_I_x and the heat produced fQ_x_prod. fValue holds the
    /// annual heat after AddUp.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58ResultsComponent : P0ResultsBaseClass, ISerializable, ICloneable
    {
        private int m_SerVersionP58ResultsComponent = 10702;

        private P0MonthlyValue m_fQ_x = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_x_aux = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_I_x = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_x_prod = new P0MonthlyValue();

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58ResultsComponent CloneThis()
        {
            return new P58ResultsComponent(this);
        }

        #region Constructors

        /// <summary>
        /// The monthly values are copied into new objects, so the copy does not share them.
        /// </summary>
        public P58ResultsComponent(P58ResultsComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fQ_x = new P0MonthlyValue(pExistingObject.m_fQ_x);
            m_fQ_x_aux = new P0MonthlyValue(pExistingObject.m_fQ_x_aux);
            m_fQ_I_x = new P0MonthlyValue(pExistingObject.m_fQ_I_x);
            m_fQ_x_prod = new P0MonthlyValue(pExistingObject.m_fQ_x_prod);
        }

        public P58ResultsComponent()
        {
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Forms the annual sums of the four monthly values; the component's own value is the
        /// annual heat fQ_x.
        /// </summary>
        public override void AddUp()
        {
            m_fQ_x.AddUp();
            m_fQ_x_aux.AddUp();
            m_fQ_I_x.AddUp();
            m_fQ_x_prod.AddUp();
            m_fValue = m_fQ_x.fValue;
        }

        public override void Reset()
        {
            base.Reset();
            m_fQ_x.Reset();
            m_fQ_x_aux.Reset();
            m_fQ_I_x.Reset();
            m_fQ_x_prod.Reset();
        }

        #endregion //Methods

        #region Properties

        public P0MonthlyValue fQ_x
        {
            get { return m_fQ_x; }
            set { m_fQ_x = value; }
        }

        public P0MonthlyValue fQ_x_aux
        {
            get { return m_fQ_x_aux; }
            set { m_fQ_x_aux = value; }
        }

        public P0MonthlyValue fQ_I_x
        {
            get { return m_fQ_I_x; }
            set { m_fQ_I_x = value; }
        }

        public P0MonthlyValue fQ_x_prod
        {
            get { return m_fQ_x_prod; }
            set { m_fQ_x_prod = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58ResultsComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_fQ_x = (P0MonthlyValue)info.GetValue("m_fQ_x", typeof(P0MonthlyValue));
            m_fQ_x_aux = (P0MonthlyValue)info.GetValue("m_fQ_x_aux", typeof(P0MonthlyValue));
            m_fQ_I_x = (P0MonthlyValue)info.GetValue("m_fQ_I_x", typeof(P0MonthlyValue));
            m_fQ_x_prod = (P0MonthlyValue)info.GetValue("m_fQ_x_prod", typeof(P0MonthlyValue));
            m_SerVersionP58ResultsComponent = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58ResultsComponent", m_SerVersionP58ResultsComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_fQ_x", m_fQ_x);
            info.AddValue("m_fQ_x_aux", m_fQ_x_aux);
            info.AddValue("m_fQ_I_x", m_fQ_I_x);
            info.AddValue("m_fQ_x_prod", m_fQ_x_prod);
        }

        #endregion //Serialization
    }
}
