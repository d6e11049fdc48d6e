/*
 * Holds the results of the maximum heating power calculation as six single-precision values:
 * heating maximum, its residual form, the T and V maxima, the mechanical ventilation minimum and a
 * supply temperature. Copying is a field-by-field copy through the copy constructor. Serialization
 * runs through ISerializable. GetObjectData always writes version 10703 with all six keys, and the
 * serialization constructor reads the theta value only from data at version 10702 or later.
 */
using System;
using System.Runtime.InteropServices;

using System.Runtime.Serialization;

namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// maximum heating power needed, to meet setpoint temperature
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2NetEnergyMaximumHeatingPower : System.Runtime.Serialization.ISerializable, System.ICloneable
    {
        #region Serialization

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            // Returns the result of CloneThis as object to meet ICloneable.
            return (object)CloneThis();
        }


        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2NetEnergyMaximumHeatingPower CloneThis()
        {
            // All fields are floats, so the copy constructor gives a fully independent copy.
            return new P2NetEnergyMaximumHeatingPower(this);
        }

        /// <summary>
        /// Serialization version
        /// </summary>
        private int m_SerVersionP2NetEnergyMaximumHeatingPower = 10703;
        #endregion
        /// <summary>
        /// 
        /// </summary>
        private float m_fQdot_h_max;

        /// <summary>
        /// 
        /// </summary>
        private float m_fQdot_h_max_res;

        /// <summary>
        /// 
        /// </summary>
        private float m_fQdot_T_max;

        /// <summary>
        /// 
        /// </summary>
        private float m_fQdot_V_max;

        /// <summary>
        /// 
        /// </summary>
        private float m_fQdot_V_mech_min;

        /// <summary>
        /// no iteration for timesteps
        /// </summary>
        private float m_ftheta_V_mech_MaxHeatingPower;




        /// <summary>
        /// 
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P2NetEnergyMaximumHeatingPower(P2NetEnergyMaximumHeatingPower pExistingObject)
        {
            // A null source yields an object with all six values at zero.
            if (pExistingObject == null)
            {
                return;
            }
            // Field-by-field value copy; the class has no reference-typed fields.
            this.m_fQdot_h_max			= pExistingObject.m_fQdot_h_max;
            this.m_fQdot_h_max_res		= pExistingObject.m_fQdot_h_max_res;
            this.m_fQdot_T_max			= pExistingObject.m_fQdot_T_max;
            this.m_fQdot_V_max			= pExistingObject.m_fQdot_V_max;
            this.m_fQdot_V_mech_min     = pExistingObject.m_fQdot_V_mech_min;
            this.m_ftheta_V_mech_MaxHeatingPower   = pExistingObject.m_ftheta_V_mech_MaxHeatingPower;
        }

        /// <summary>
        /// 
        /// </summary>
        public P2NetEnergyMaximumHeatingPower()
        {
        }





        #region Properties

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_h_max
        {
            set
            {
                // Plain store, with no range check; negative or NaN values are kept as given.
                m_fQdot_h_max = value;
            }
            get
            {
                return this.m_fQdot_h_max;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_h_max_res
        {
            set
            {
                this.m_fQdot_h_max_res = value;
            }
            get
            {
                return this.m_fQdot_h_max_res;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_T_max
        {
            set
            {
                this.m_fQdot_T_max = value;
            }
            get
            {
                return this.m_fQdot_T_max;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_V_max
        {
            set
            {
                this.m_fQdot_V_max = value;
            }
            get
            {
                return this.m_fQdot_V_max;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_V_mech_min
        {
            set
            {
                this.m_fQdot_V_mech_min = value;
            }
            get
            {
                return this.m_fQdot_V_mech_min;
            }
        }


        /// <summary>
        /// Get/Set
        /// </summary>
        public float ftheta_V_mech_MaxHeatingPower
        {
            set
            {
                this.m_ftheta_V_mech_MaxHeatingPower = value;
            }
            get
            {
                return this.m_ftheta_V_mech_MaxHeatingPower;
            }
        }
        #endregion

        
        /// <summary>
        /// Serialisation constructor
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P2NetEnergyMaximumHeatingPower(SerializationInfo info, StreamingContext context)
        {
            // The version number only gates the theta value below.
            int iVersionNumber = (int)info.GetInt32("m_SerVersionP2NetEnergyMaximumHeatingPower");

            // The first five keys are read unconditionally, so data missing any of them makes
            // GetSingle throw a SerializationException.
            this.m_fQdot_h_max			= (float)info.GetSingle("m_fQdot_h_max"); // 10703
            this.m_fQdot_h_max_res		= (float)info.GetSingle("m_fQdot_h_max_res"); // 10703
            this.m_fQdot_T_max			= (float)info.GetSingle("m_fQdot_T_max"); // 10703
            this.m_fQdot_V_max			= (float)info.GetSingle("m_fQdot_V_max"); // 10703
            this.m_fQdot_V_mech_min     = (float)info.GetSingle("m_fQdot_V_mech_min"); // 10703
            // Data older than 10702 carries no theta key, so the field stays at zero. Example:
            // version 10701 gives 0, and 10703 gives the stored value.
            if (iVersionNumber >= 10702)
                this.m_ftheta_V_mech_MaxHeatingPower = (float)info.GetSingle("m_ftheta_V_mech_MaxHeatingPower"); // 10703
        }

        /// <summary>
        /// Serialisation function
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
            // The current version is written first; the reader finds keys by name, so the order of
            // AddValue calls does not affect reading.
            info.AddValue("m_SerVersionP2NetEnergyMaximumHeatingPower", this.m_SerVersionP2NetEnergyMaximumHeatingPower); // 10703
            info.AddValue("m_fQdot_h_max", (float)(this.m_fQdot_h_max)); // 10703
            info.AddValue("m_fQdot_h_max_res", (float)(this.m_fQdot_h_max_res)); // 10703
            info.AddValue("m_fQdot_T_max", (float)(this.m_fQdot_T_max)); // 10703
            info.AddValue("m_fQdot_V_max", (float)(this.m_fQdot_V_max)); // 10703
            info.AddValue("m_fQdot_V_mech_min", (float)(this.m_fQdot_V_mech_min)); // 10703
            info.AddValue("m_ftheta_V_mech_MaxHeatingPower", (float)(this.m_ftheta_V_mech_MaxHeatingPower)); // 10703
        }

	}
}
