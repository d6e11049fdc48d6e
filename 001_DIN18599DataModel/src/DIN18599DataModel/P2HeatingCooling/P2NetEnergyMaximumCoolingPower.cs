/*
 * Holds the state of a maximum cooling power calculation: a P2HeatTransferCoefficientVentilation
 * object, two P2NetEnergyMaximumCoolingPowerCase results and four float values. Every sub-object
 * starts as a fresh instance from its field initializer. The copy constructor replaces each one
 * with a copy only when the source's is non-null. Binary serialization writes all seven members
 * plus a version tag, and the deserialization constructor reads them back under the same keys.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	[Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class P2NetEnergyMaximumCoolingPower  : ISerializable, System.ICloneable {
		#region constructors
        private int m_SerVersionP2NetEnergyMaximumCoolingPower = 10702;

		public Object Clone()
		{
			return CloneThis();
		}

        /// <summary>
        /// clone creation
        /// </summary>
        public P2NetEnergyMaximumCoolingPower CloneThis() {
			return new P2NetEnergyMaximumCoolingPower(this);
		}

        /// <summary>
        /// A null source leaves all three sub-objects at their initializer instances and the floats
        /// at zero.
        /// </summary>
        public P2NetEnergyMaximumCoolingPower(P2NetEnergyMaximumCoolingPower pExistingObject) {
            if (pExistingObject == null) {
                return;
            }
            
            // Field initializers run before this body, so when a source sub-object is null the
            // clone keeps a new default instance rather than null. Either way, the clone never
            // shares a sub-object with the source.
            if (pExistingObject.m_H_V != null) {
                this.m_H_V = new P2HeatTransferCoefficientVentilation(pExistingObject.m_H_V);
            }
            if (pExistingObject.m_Qdot_c_max_july != null) {
                this.m_Qdot_c_max_july = new P2NetEnergyMaximumCoolingPowerCase(pExistingObject.m_Qdot_c_max_july);
            }
            if (pExistingObject.m_Qdot_c_max_sept != null) {
                this.m_Qdot_c_max_sept = new P2NetEnergyMaximumCoolingPowerCase(pExistingObject.m_Qdot_c_max_sept);
            }
            // The four results are value types and are copied directly.
            this.ftau = pExistingObject.ftau;
            this.ftheta_i_c_max_d = pExistingObject.ftheta_i_c_max_d;
            this.fQdot_c_max = pExistingObject.fQdot_c_max;
            this.fQdot_c_max_res = pExistingObject.fQdot_c_max_res;
        }

        public P2NetEnergyMaximumCoolingPower() {
		}

		/// <summary>
		/// The finalizer has an empty body, so it does no cleanup, but its presence still sends
		/// every instance through finalization before its memory is reclaimed.
		/// </summary>
		~P2NetEnergyMaximumCoolingPower()
        {
        }

        #endregion constructors

		#region member variables
        // heat transfer coefficient of ventilation
        [NonSerialized]
        private P2HeatTransferCoefficientVentilation m_H_V = new P2HeatTransferCoefficientVentilation();
        // maximum cooling power results for July
        [NonSerialized]
        private P2NetEnergyMaximumCoolingPowerCase m_Qdot_c_max_july = new P2NetEnergyMaximumCoolingPowerCase();
        // maximum cooling power results for September
        [NonSerialized]
        private P2NetEnergyMaximumCoolingPowerCase m_Qdot_c_max_sept = new P2NetEnergyMaximumCoolingPowerCase();
        private float m_ftau;
        private float m_ftheta_i_c_max_d;
        private float m_fQdot_c_max;
        private float m_fQdot_c_max_res;
        #endregion member variables
        #region structs, enums, events
        #endregion structs, enums, events
        #region properties
        // heat transfer coefficient of ventilation
        public P2HeatTransferCoefficientVentilation H_V {
            get { return m_H_V; }
            set { m_H_V = value; }
        }
        // maximum cooling power results for July
        public P2NetEnergyMaximumCoolingPowerCase Qdot_c_max_july {
            get { return m_Qdot_c_max_july; }
            set { m_Qdot_c_max_july = value; }
        }
        // maximum cooling power results for September
        public P2NetEnergyMaximumCoolingPowerCase Qdot_c_max_sept {
            get { return m_Qdot_c_max_sept; }
            set { m_Qdot_c_max_sept = value; }
        }
        public float ftau {
            get { return m_ftau; }
            set { m_ftau = value; }
        }
        public Single ftheta_i_c_max_d {
            get { return m_ftheta_i_c_max_d; }
            set { m_ftheta_i_c_max_d = value; }
        }
        public float fQdot_c_max {
            get { return m_fQdot_c_max; }
            set { m_fQdot_c_max = value; }
        }
        public float fQdot_c_max_res {
            get { return m_fQdot_c_max_res; }
            set { m_fQdot_c_max_res = value; }
        }
        #region serialization & resource, deserialization
        /// <summary>
        /// Does not read the version tag and has no fallback for missing keys, so every key written
        /// by GetObjectData must be present. The initializer instances created first are then
        /// replaced by what was read, including null if null was stored.
        /// </summary>
        protected P2NetEnergyMaximumCoolingPower(SerializationInfo info, StreamingContext context) {
            this.m_H_V = (P2HeatTransferCoefficientVentilation)info.GetValue("m_H_V", typeof(P2HeatTransferCoefficientVentilation));
            this.m_Qdot_c_max_july = (P2NetEnergyMaximumCoolingPowerCase)info.GetValue("m_Qdot_c_max_july",
                typeof(P2NetEnergyMaximumCoolingPowerCase));
            this.m_Qdot_c_max_sept = (P2NetEnergyMaximumCoolingPowerCase)info.GetValue("m_Qdot_c_max_sept",
                typeof(P2NetEnergyMaximumCoolingPowerCase));
            this.m_ftau = info.GetSingle("m_ftau");
            this.m_ftheta_i_c_max_d = info.GetSingle("m_ftheta_i_c_max_d");
            this.m_fQdot_c_max = info.GetSingle("m_fQdot_c_max");
            this.m_fQdot_c_max_res = info.GetSingle("m_fQdot_c_max_res");

            // Resets the field to the current version after reading, whatever version wrote the
            // stream.
            this.m_SerVersionP2NetEnergyMaximumCoolingPower = 10702;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2NetEnergyMaximumCoolingPower",
						  this.m_SerVersionP2NetEnergyMaximumCoolingPower);
            // The three sub-objects are written explicitly even though their fields are marked
            // NonSerialized. Through ISerializable, only this method decides what goes into the
            // stream.
            info.AddValue("m_H_V", m_H_V);
            info.AddValue("m_Qdot_c_max_july", m_Qdot_c_max_july);
            info.AddValue("m_Qdot_c_max_sept", m_Qdot_c_max_sept);
            info.AddValue("m_ftau", m_ftau);
            info.AddValue("m_ftheta_i_c_max_d", m_ftheta_i_c_max_d);
            info.AddValue("m_fQdot_c_max", m_fQdot_c_max);
            info.AddValue("m_fQdot_c_max_res", m_fQdot_c_max_res);
        }
        #endregion serialization & resource, deserialization
        #endregion properties
    }
}
