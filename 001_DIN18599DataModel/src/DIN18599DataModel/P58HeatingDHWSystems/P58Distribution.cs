using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using System.Collections;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Distribution of a circuit or of a generation unit (DIN V 18599-5/-8): its pipe and pump
    /// components and the monthly results of the distribution. Base of P5HeatDistribution and
    /// P8DHWDistribution; enTypeOfDistribution tells whether it carries heating or DHW.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58Distribution : P0ComponentHVAC, ISerializable, ICloneable
    {
        private int m_SerVersionP58Distribution = 10702;

        protected ArrayList m_Pipes = new ArrayList();
        protected ArrayList m_Pumps = new ArrayList();
        protected P58Enums.HeatingDHW m_enTypeOfDistribution = P58Enums.HeatingDHW.NotDefined;
        [NonSerialized]
        protected P58ResultsComponent m_ResultsEnergy = new P58ResultsComponent();

        public override P0BaseClass CloneLeaf()
        {
            return new P58Distribution(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58Distribution CloneThis()
        {
            return new P58Distribution(this);
        }

        #region Constructors

        public P58Distribution(P58Distribution pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            foreach (P0BaseClass oPipe in pExistingObject.m_Pipes) m_Pipes.Add(oPipe.CloneLeaf());
            foreach (P0BaseClass oPump in pExistingObject.m_Pumps) m_Pumps.Add(oPump.CloneLeaf());
            m_enTypeOfDistribution = pExistingObject.m_enTypeOfDistribution;
        }

        public P58Distribution()
        {
        }

        #endregion //Constructors

        /// <summary>
        /// Number of months of the monthly balance; the calculators loop over it.
        /// </summary>
        public const short MonthOfAYear = 12;

        #region Methods

        /// <summary>
        /// Clears the results of the distribution and of its pipes and pumps; the user inputs stay.
        /// </summary>
        public void Reset()
        {
            m_ResultsEnergy.Reset();
            foreach (P58CircuitPipeComponent oPipe in m_Pipes)
                oPipe.Reset();
            foreach (P58CircuitPumpComponent oPump in m_Pumps)
                oPump.Reset();
        }

        /// <summary>
        /// The new pipe is appended and returned; it refers to no pipe object until strPipeID or
        /// Pipe is set.
        /// </summary>
        public P58CircuitPipeComponent NewPipe(string pID, string pName)
        {
            P58CircuitPipeComponent oPipe = new P58CircuitPipeComponent(pID, pName, m_Building);
            m_Pipes.Add(oPipe);
            return oPipe;
        }

        public P58CircuitPumpComponent NewPump(string pID, string pName)
        {
            P58CircuitPumpComponent oPump = new P58CircuitPumpComponent(pID, pName, m_Building);
            m_Pumps.Add(oPump);
            return oPump;
        }

        #endregion //Methods

        #region Properties

        /// <summary>Pipe components (P58CircuitPipeComponent).</summary>
        public ArrayList Pipes
        {
            get { return m_Pipes; }
            set { m_Pipes = value; }
        }

        /// <summary>Pump components (P58CircuitPumpComponent).</summary>
        public ArrayList Pumps
        {
            get { return m_Pumps; }
            set { m_Pumps = value; }
        }

        public P58Enums.HeatingDHW enTypeOfDistribution
        {
            get { return m_enTypeOfDistribution; }
            set { m_enTypeOfDistribution = value; }
        }

        /// <summary>Monthly losses and auxiliary energy of the distribution; results are not saved.</summary>
        public P58ResultsComponent ResultsEnergy
        {
            get { return m_ResultsEnergy; }
            set { m_ResultsEnergy = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58Distribution(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_Pipes = (ArrayList)info.GetValue("m_Pipes", typeof(ArrayList));
            m_Pumps = (ArrayList)info.GetValue("m_Pumps", typeof(ArrayList));
            m_enTypeOfDistribution = (P58Enums.HeatingDHW)info.GetValue("m_enTypeOfDistribution", typeof(P58Enums.HeatingDHW));
            m_ResultsEnergy = new P58ResultsComponent();
            m_SerVersionP58Distribution = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58Distribution", m_SerVersionP58Distribution);
            base.GetObjectData(info, context);
            info.AddValue("m_Pipes", m_Pipes);
            info.AddValue("m_Pumps", m_Pumps);
            info.AddValue("m_enTypeOfDistribution", m_enTypeOfDistribution);
        }

        #endregion //Serialization
    }
}
