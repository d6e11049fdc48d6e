/*
 * Holds three radiation reduction factors as floats on top of the inherited result base. The copy
 * constructor and the ISerializable pair carry these three values together with the base class's
 * state. The serialization constructor reads all three keys unconditionally and then sets its
 * version to 10702. Reset and AddUp are empty overrides, so they leave the factors unchanged.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;

namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// reduction factors for radiation due to overheating protection, angle of incidence, shading
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2ReductionFactorsForRadiation : P0ResultsBaseClass, System.Runtime.Serialization.ISerializable, System.ICloneable
    {
        /// <summary>
        /// The three reduction factors; they default to zero and are copied and serialized as plain
        /// floats.
        /// </summary>
        private float m_fF_f;
        private float m_fF_h;
        private float m_fF_O;

        /// <summary>
        /// serialization version
        /// </summary>
        private int m_SerVersionP2ReductionFactorsForRadiation = 10702;


        #region File Menu Commands

        /// <summary>
        /// 
        /// </summary>
        public P2ReductionFactorsForRadiation()
        {
        }



        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            return (object)CloneThis();
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2ReductionFactorsForRadiation CloneThis()
        {
            // Uses the internal copy constructor, which copies the base part and then the three
            // factors.
            return new P2ReductionFactorsForRadiation(this);
        }

        #endregion

        /// <summary>
        /// copyConstructor
        /// </summary>
        /// <param name="pSource">the reductionfactors for the heat gains</param>
        internal P2ReductionFactorsForRadiation(P2ReductionFactorsForRadiation pSource) : base(pSource)
        {
            // Value copy of each factor; there are no reference fields to copy deeply.
            this.m_fF_f = pSource.m_fF_f;

            this.m_fF_h = pSource.m_fF_h;

            this.m_fF_O = pSource.m_fF_O;

        }

        #region Konstruktor

        /// <summary>
        /// 
        /// </summary>
        public override void Reset()
        {

        }

        /// <summary>
        /// 
        /// </summary>
        public override void AddUp()
        {

        }

        #endregion

        #region Properties





        /// <summary>
        /// 
        /// </summary>
        public float fF_f
        {
            get { return this.m_fF_f; }
            set { this.m_fF_f = value; }
        }


        /// <summary>
        /// 
        /// </summary>
        public float fF_h
        {
            get { return this.m_fF_h; }
            set { this.m_fF_h = value; }
        }

        /// <summary>
        /// 
        /// </summary>
        public float fF_O
        {
            get { return this.m_fF_O; }
            set { this.m_fF_O = value; }
        }

        #endregion


        #region Serialisation



        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P2ReductionFactorsForRadiation(SerializationInfo info, StreamingContext context) : base(info, context)
        {

            // All three keys must be present, or GetSingle throws.
            this.m_fF_f = (float)info.GetSingle("m_fF_f"); // 10702

            this.m_fF_h = (float)info.GetSingle("m_fF_h"); // 10702

            this.m_fF_O = (float)info.GetSingle("m_fF_O"); // 10702

            // The version is set after reading and not taken from the data, so a re-save always
            // writes 10702.
            this.m_SerVersionP2ReductionFactorsForRadiation = 10702;

        }


        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Written by name before the base entries; the reader does not depend on this order.
            info.AddValue("m_SerVersionP2ReductionFactorsForRadiation", this.m_SerVersionP2ReductionFactorsForRadiation);

            // The class lists ISerializable itself, so this hiding method is the one the formatter
            // calls; it must forward to the base to keep the inherited entries.
            base.GetObjectData(info, context);

            info.AddValue("m_fF_f", (float)(this.m_fF_f)); // 10702

            info.AddValue("m_fF_h", (float)(this.m_fF_h)); // 10702

            info.AddValue("m_fF_O", (float)(this.m_fF_O)); // 10702

        }

        #endregion
    }
}
