using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Air distribution of a heat air circuit (P6HeatAirCircuit.NewDistribution): its pipes are
    /// the air ducts (P6CircuitPipeComponent) and its pumps the fans (P6CircuitPumpComponent).
    /// The distribution type RV leads the P58 distribution calculator into the duct and fan
    /// branch of DIN V 18599-6.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6HeatAirDistribution : P5HeatDistribution, ISerializable, ICloneable
    {
        private int m_SerVersionP6HeatAirDistribution = 10702;

        public override P0BaseClass CloneLeaf()
        {
            return new P6HeatAirDistribution(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6HeatAirDistribution CloneThis()
        {
            return new P6HeatAirDistribution(this);
        }

        #region Constructors

        public P6HeatAirDistribution(P6HeatAirDistribution pExistingObject)
            : base(pExistingObject)
        {
        }

        public P6HeatAirDistribution()
        {
            enTypeOfDistribution = P58Enums.HeatingDHW.RV;
        }

        internal P6HeatAirDistribution(string pID, string pName, DIN18599Building pBuilding)
            : base(pID, pName, pBuilding)
        {
            enTypeOfDistribution = P58Enums.HeatingDHW.RV;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// The new air duct is appended and returned.
        /// </summary>
        public new P6CircuitPipeComponent NewPipe(string pID, string pName)
        {
            P6CircuitPipeComponent oPipe = new P6CircuitPipeComponent(pID, pName, m_Building);
            m_Pipes.Add(oPipe);
            return oPipe;
        }

        /// <summary>
        /// The new fan is appended and returned.
        /// </summary>
        public new P6CircuitPumpComponent NewPump(string pID, string pName)
        {
            P6CircuitPumpComponent oPump = new P6CircuitPumpComponent(pID, pName, m_Building);
            m_Pumps.Add(oPump);
            return oPump;
        }

        #endregion //Methods

        #region Serialization

        protected P6HeatAirDistribution(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_SerVersionP6HeatAirDistribution = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6HeatAirDistribution", m_SerVersionP6HeatAirDistribution);
            base.GetObjectData(info, context);
        }

        #endregion //Serialization
    }
}
