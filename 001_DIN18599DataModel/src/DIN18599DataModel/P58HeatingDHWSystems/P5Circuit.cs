/*
 * Holds one heating circuit's temperatures, operating data and per-run energy results next to the
 * emission and distribution lists it inherits, and carries them through copying and custom binary
 * serialization. NewDistribution and GetDistribution manage the inherited distribution list: they
 * create entries bound to the circuit's building and find them by object ID. Reset clears the
 * operating data, the results and each listed emission and distribution. AddUp totals the base
 * data first and then the operating configuration. On save the version key goes in before the base
 * class writes its keys, and loading reads the same names back.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// A heating circuit holding its emission components and heat distributions; only the two
    /// temperature fields are copied here, and they and the operating data are serialized here,
    /// everything else comes from the base class.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5Circuit : P58Circuit, System.Runtime.Serialization.ISerializable, ICloneable
    {
        protected float m_ftheta_VA;
        protected float m_ftheta_RA;

        public override P0BaseClass CloneLeaf()
        {
            return (new P5Circuit(this));
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5Circuit CloneThis()
        {
            return (new P5Circuit(this));
        }

        /// <summary>
        /// Written under its own key so each level of the hierarchy keeps a separate version number
        /// in the same SerializationInfo. 10703 added the operating data.
        /// </summary>
        private int m_SerVersion = 10703;
        protected P5OperatingData m_OperatingData = new P5OperatingData();
        /// <summary>
        /// Left out of the stream; after loading, the field initializer has already given the
        /// circuit a new results object.
        /// </summary>
        [NonSerialized]
        protected P5ResultsEnergyHeat m_ResultsEnergy = new P5ResultsEnergyHeat();
        public P5Circuit(P5Circuit pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            m_ftheta_VA = pExistingObject.m_ftheta_VA;
            m_ftheta_RA = pExistingObject.m_ftheta_RA;
        }

        public P5Circuit()
        {
        }

        ~P5Circuit()
        {
        }

        /// <summary>
        /// The foreach casts each element of the inherited lists to the P5 type, so any emission or
        /// distribution of another type in them throws InvalidCastException here.
        /// </summary>
        public void Reset()
        {
            m_OperatingData.Reset();
            m_ResultsEnergy.Reset();

            foreach (P5HeatEmissionComponent p5EmissionComponent in m_Emissions)
                p5EmissionComponent.Reset();

            foreach (P5HeatDistribution hd in m_Distributions)
                hd.Reset();
        }

        /// <summary>
        /// Adds up the inherited circuit data through the base class and then the configuration
        /// held in the operating data.
        /// </summary>
        public void AddUp()
        {
            base.AddUp();
            m_OperatingData.Configuration.AddUp();
        }


        /// <summary>
        /// No check for an existing ID is made. Calling this twice with the same pID adds two
        /// entries, and GetDistribution then returns only the first one.
        /// </summary>
        public P5HeatDistribution NewDistribution(string pID, string pName)
        {
            P5HeatDistribution p5HeatDistribution = new P5HeatDistribution(pID, pName, m_Building);
            m_Distributions.Add(p5HeatDistribution);
            return (p5HeatDistribution);
        }

        /// <summary>
        /// Compares IDs with ordinal, case-sensitive string equality in list order and returns null
        /// when nothing matches.
        /// </summary>
        public P5HeatDistribution GetDistribution(string pID)
        {
            foreach (P5HeatDistribution hd in m_Distributions)
            {
                if (hd.strObjectID.Equals(pID))
                {
                    return (hd);
                }
            }
            return (null);
        }

        public float ftheta_VA
        {
            get { return (m_ftheta_VA); }
            set { m_ftheta_VA = value; }
        }

        public float ftheta_RA
        {
            get { return (m_ftheta_RA); }
            set { m_ftheta_RA = value; }
        }

        public P5ResultsEnergyHeat ResultsEnergy
        {
            get { return (m_ResultsEnergy); }
            set { m_ResultsEnergy = value; }
        }

        public P5OperatingData OperatingData
        {
            get { return (m_OperatingData); }
            set { m_OperatingData = value; }
        }

        protected P5Circuit(System.Runtime.Serialization.SerializationInfo data, System.Runtime.Serialization.StreamingContext pContext)
            : base(data, pContext)
        {
            m_ftheta_VA = data.GetSingle("m_ftheta_VA");
            m_ftheta_RA = data.GetSingle("m_ftheta_RA");
            // Streams before 10703 carry no operating data; the circuit keeps a new one.
            if (data.GetInt32("m_SerVersionP5Circuit") >= 10703)
                m_OperatingData = (P5OperatingData)data.GetValue("m_OperatingData", typeof(P5OperatingData));
            // Whatever version was read, the object is marked as 10703, so saving a loaded old
            // stream writes it in the current layout with operating data.
            m_SerVersion = 10703;
        }

        /// <summary>
        /// Declared new and reached by the formatter because this class lists ISerializable again.
        /// Each key written here must match a name the loading constructor reads.
        /// </summary>
        public new void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            info.AddValue("m_SerVersionP5Circuit", m_SerVersion);
            base.GetObjectData(info, context);
            info.AddValue("m_ftheta_VA", m_ftheta_VA);
            info.AddValue("m_ftheta_RA", m_ftheta_RA);
            info.AddValue("m_OperatingData", m_OperatingData);
        }
    } // class P5Circuit
} //DIN18599DataModel.P58HeatingDHWSystems 
