/*
 * Base of the renewable generators. It adds to P0BaseClass only the monthly electricity produced,
 * a result that is neither saved nor copied. P9RenewableGenerationUnit keeps these objects in its
 * Generators list and tells PV generators from wind generators by their runtime type.
 */
using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P9Renewable
{
    /// <summary>
    /// Generator of renewable electricity of a building (DIN V 18599-9): the base of PV and wind generators. ResultsEnergy holds the monthly electricity produced.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P9RenewableGenerator : P0BaseClass, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P9RenewableGenerator(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P9RenewableGenerator CloneThis()
        {
            return new P9RenewableGenerator(this);
        }

        private int m_SerVersionP9RenewableGenerator = 10702;

        /// <summary>electricity produced per month [kWh]</summary>
        [NonSerialized]
        private P0MonthlyValue m_ResultsEnergy = new P0MonthlyValue();

        /// <summary>
        /// The produced energy is not copied: the copy keeps the empty P0MonthlyValue from the
        /// field initializer, so its results must be calculated again.
        /// </summary>
        public P9RenewableGenerator(P9RenewableGenerator pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
        }

        public P9RenewableGenerator() : base()
        {
        }

        /// <summary>
        /// Reached through the internal constructor of P9RenewableGeneratorPV from the unit's
        /// NewP9RenewableGeneratorPV, which then sets Building and adds the generator to the list.
        /// </summary>
        internal P9RenewableGenerator(string pID, string pName) : base(pID, pName)
        {
        }
        public P0MonthlyValue ResultsEnergy { get { return m_ResultsEnergy; } set { m_ResultsEnergy = value; } }

        /// <summary>
        /// Only the version key is read; after loading, the results start as a new, empty monthly
        /// value.
        /// </summary>
        protected P9RenewableGenerator(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP9RenewableGenerator");
            m_ResultsEnergy = new P0MonthlyValue();
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9RenewableGenerator", m_SerVersionP9RenewableGenerator);
            base.GetObjectData(info, context);
        }
    }
}
