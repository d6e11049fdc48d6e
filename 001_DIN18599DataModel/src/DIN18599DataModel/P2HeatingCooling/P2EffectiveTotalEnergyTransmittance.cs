/*
 * Holds the fa and fg_tot values and a P2ReductionFactorsForRadiation object for one result, and
 * copies and serializes them. The copy constructor builds a separate F_s instance. The
 * serialization pair writes a version number first, so streams written before fg_tot was stored
 * still load, with fg_tot left at zero.
 */
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - EffectiveTotalEnergyTransmittance Class
	/// </summary>
	[Serializable, ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class P2EffectiveTotalEnergyTransmittance : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region "Class members"
		/// <summary>
		/// Written out as the layout version; the reading constructor compares the stored number
		/// against 40049 to decide whether fg_tot is present.
		/// </summary>
		private int m_SerVersion = 40049;
		private float	m_fa;
		private	float	m_fg_tot;
        private P2ReductionFactorsForRadiation m_F_s = new P2ReductionFactorsForRadiation();
        #endregion

        #region "Construktor"

        /// <summary>
        /// Copies the source value by value, except that F_s gets its own
        /// P2ReductionFactorsForRadiation built from the source's, so changing one object's factors
        /// leaves the other untouched.
        /// </summary>
        public P2EffectiveTotalEnergyTransmittance(P2EffectiveTotalEnergyTransmittance pExistingObject)
            : base(pExistingObject)
        {
            if(pExistingObject == null)
                return;

            F_s = new P2ReductionFactorsForRadiation(pExistingObject.F_s);
            m_fa = pExistingObject.m_fa;
            m_fg_tot = pExistingObject.m_fg_tot;
        }

		public P2EffectiveTotalEnergyTransmittance() {}

        #endregion

        /// <summary>
        /// Reset and AddUp are both empty here, so calling them leaves fa, fg_tot and the inherited
        /// total as they were assigned.
        /// </summary>
        public override void Reset()
        {
        }

        public override void AddUp()
        {
        }

        public P2ReductionFactorsForRadiation F_s
        {
            get { return m_F_s; }
            set { m_F_s = value; }
        }

        public float fa
        {
            get { return m_fa; }
            set { m_fa = value; }
        }

        public float fg_tot
        {
            get { return m_fg_tot; }
            set { m_fg_tot = value; }
        }

        #region "Serialize"

        protected P2EffectiveTotalEnergyTransmittance(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // GetInt32 throws when the version entry is missing, so every stream this class reads
            // must carry it.
            int mSerVersionP2EffectiveTotalEnergyTransmittance = info.GetInt32("m_SerVersionP2EffectiveTotalEnergyTransmittance");

            this.m_F_s = (P2ReductionFactorsForRadiation) info.GetValue("m_F_s", typeof(P2ReductionFactorsForRadiation));
            this.m_fa = info.GetSingle("m_fa");

            // Older layouts have no fg_tot entry; for example a stored version of 40048 skips this
            // read and fg_tot stays 0.
            if (mSerVersionP2EffectiveTotalEnergyTransmittance >= 40049)
                this.m_fg_tot = info.GetSingle("m_fg_tot");
            
        }

        /// <summary>
        /// Because the class lists ISerializable itself, this hiding method is the one a formatter
        /// calls; the keys written here must match the ones the reading constructor asks for.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP2EffectiveTotalEnergyTransmittance", this.m_SerVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_F_s", this.m_F_s);
            info.AddValue("m_fa", this.m_fa);
            info.AddValue("m_fg_tot", this.m_fg_tot);
        }

        #endregion

    }
}
