using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Air duct of a residential ventilation distribution (P6HeatAirDistribution.NewPipe): a pipe
    /// component with the kind of duct (outside air or extract air, P6Enums.RVDuctType codes),
    /// which decides the air temperature in the duct, and the share f_a of the duct losses that
    /// counts as loss (1 outside the thermal envelope, 0.15 inside; set by the calculator).
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6CircuitPipeComponent : P58CircuitPipeComponent, ISerializable, ICloneable
    {
        private int m_SerVersionP6CircuitPipeComponent = 10702;
        protected short m_enumDuctType;
        [NonSerialized]
        protected float m_ff_a = 1.0f;

        public override P0BaseClass CloneLeaf()
        {
            return new P6CircuitPipeComponent(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6CircuitPipeComponent CloneThis()
        {
            return new P6CircuitPipeComponent(this);
        }

        #region Constructors

        public P6CircuitPipeComponent(P6CircuitPipeComponent pSource)
            : base(pSource)
        {
            if (pSource == null)
                return;
            m_enumDuctType = pSource.m_enumDuctType;
            m_ff_a = pSource.m_ff_a;
        }

        public P6CircuitPipeComponent()
        {
        }

        internal P6CircuitPipeComponent(string pID, string pName, DIN18599Building pBuilding)
            : base(pID, pName, pBuilding)
        {
        }

        #endregion //Constructors

        #region Properties

        public short enumDuctType
        {
            get { return m_enumDuctType; }
            set { m_enumDuctType = value; }
        }

        public float ff_a
        {
            get { return m_ff_a; }
            set { m_ff_a = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6CircuitPipeComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumDuctType = info.GetInt16("m_enumDuctType");
            m_ff_a = 1.0f;
            m_SerVersionP6CircuitPipeComponent = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6CircuitPipeComponent", m_SerVersionP6CircuitPipeComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_enumDuctType", m_enumDuctType);
        }

        #endregion //Serialization
    }
}
