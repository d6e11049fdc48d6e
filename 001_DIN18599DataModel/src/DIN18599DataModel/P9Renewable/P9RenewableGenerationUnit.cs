using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P9Renewable
{
    /// <summary>
    /// Renewable electricity of a building (DIN V 18599-9): the PV and wind generators, the
    /// battery if there is one, the use of the electricity produced (self use, heat pumps,
    /// electric direct heating) and the monthly electricity balance.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P9RenewableGenerationUnit : P0BaseClass, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P9RenewableGenerationUnit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P9RenewableGenerationUnit CloneThis()
        {
            return new P9RenewableGenerationUnit(this);
        }

        private int m_SerVersionP9RenewableGenerationUnit = 10702;

        /// <summary>P9RenewableGenerator objects</summary>
        private SOLRETECArrayList m_Generators = new SOLRETECArrayList();
        /// <summary>battery; null when the unit has none</summary>
        private P9Battery m_Battery;
        /// <summary>self use of the electricity produced is calculated</summary>
        private bool m_bCalculateSelfUse;
        /// <summary>use of the electricity produced for electric direct heating</summary>
        private Int16 m_enumESPuse;
        /// <summary>use of the electricity produced for heat pumps</summary>
        private Int16 m_enumHeatPumpUse;
        [NonSerialized]
        private P9ResultsEnergyRenewable m_ResultsEnergy = new P9ResultsEnergyRenewable();

        /// <summary>
        /// copy constructor: generators and battery are copied as new objects; the results start
        /// empty.
        /// </summary>
        public P9RenewableGenerationUnit(P9RenewableGenerationUnit pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_Generators = new SOLRETECArrayList(pExistingObject.m_Generators);
            if (pExistingObject.m_Battery != null)
                m_Battery = new P9Battery(pExistingObject.m_Battery);
            m_bCalculateSelfUse = pExistingObject.m_bCalculateSelfUse;
            m_enumESPuse = pExistingObject.m_enumESPuse;
            m_enumHeatPumpUse = pExistingObject.m_enumHeatPumpUse;
        }

        public P9RenewableGenerationUnit() : base()
        {
        }

        /// <summary>
        /// Forms the annual sums of the balance after the generators have added their production.
        /// </summary>
        public void AddUp()
        {
            m_ResultsEnergy.AddUp();
        }

        /// <summary>PV generators of the unit (P9RenewableGeneratorPV)</summary>
        public ArrayList GetPVGenerators()
        {
            ArrayList lFound = new ArrayList();
            foreach (P9RenewableGenerator lGenerator in m_Generators)
            {
                if (lGenerator is P9RenewableGeneratorPV)
                    lFound.Add(lGenerator);
            }
            return lFound;
        }

        /// <summary>wind turbines of the unit (P9RenewableGeneratorWind)</summary>
        public ArrayList GetWindGenerators()
        {
            ArrayList lFound = new ArrayList();
            foreach (P9RenewableGenerator lGenerator in m_Generators)
            {
                if (lGenerator is P9RenewableGeneratorWind)
                    lFound.Add(lGenerator);
            }
            return lFound;
        }

        /// <summary>
        /// Adds a new PV generator to the unit.
        /// </summary>
        public P9RenewableGeneratorPV NewP9RenewableGeneratorPV(string pID, string pName)
        {
            P9RenewableGeneratorPV lNew = new P9RenewableGeneratorPV(pID, pName);
            lNew.Building = Building;
            m_Generators.Add(lNew);
            return lNew;
        }

        public SOLRETECArrayList Generators { get { return m_Generators; } set { m_Generators = value; } }
        public P9Battery Battery { get { return m_Battery; } set { m_Battery = value; } }
        /// <summary>true when the unit has a battery</summary>
        public bool bHasBattery { get { return m_Battery != null; } }
        public bool bCalculateSelfUse { get { return m_bCalculateSelfUse; } set { m_bCalculateSelfUse = value; } }
        public Int16 enumESPuse { get { return m_enumESPuse; } set { m_enumESPuse = value; } }
        public Int16 enumHeatPumpUse { get { return m_enumHeatPumpUse; } set { m_enumHeatPumpUse = value; } }
        public P9ResultsEnergyRenewable ResultsEnergy { get { return m_ResultsEnergy; } set { m_ResultsEnergy = value; } }

        protected P9RenewableGenerationUnit(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP9RenewableGenerationUnit");
            m_Generators = (SOLRETECArrayList)info.GetValue("m_Generators", typeof(SOLRETECArrayList));
            m_Battery = (P9Battery)info.GetValue("m_Battery", typeof(P9Battery));
            m_bCalculateSelfUse = info.GetBoolean("m_bCalculateSelfUse");
            m_enumESPuse = info.GetInt16("m_enumESPuse");
            m_enumHeatPumpUse = info.GetInt16("m_enumHeatPumpUse");
            m_ResultsEnergy = new P9ResultsEnergyRenewable();
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9RenewableGenerationUnit", m_SerVersionP9RenewableGenerationUnit);
            base.GetObjectData(info, context);
            info.AddValue("m_Generators", m_Generators);
            info.AddValue("m_Battery", m_Battery);
            info.AddValue("m_bCalculateSelfUse", m_bCalculateSelfUse);
            info.AddValue("m_enumESPuse", m_enumESPuse);
            info.AddValue("m_enumHeatPumpUse", m_enumHeatPumpUse);
        }
    }
}
