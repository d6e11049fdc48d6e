/*
 * Holds the results of the maximum cooling power case: the building's sinks and sources objects
 * plus three single values. Copying goes through the copy constructor, which gives the clone its
 * own sinks and sources objects. Binary serialization runs through ISerializable, with a version
 * number that controls which keys the serialization constructor expects. GetObjectData always
 * writes the current layout, version 10703. Data at versions from 10702 up carries every field,
 * and older data leaves the theta value at zero.
 */
using System;
using System.Runtime.InteropServices;

using System.Runtime.Serialization;

namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// P2 maximum cooling power case
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2NetEnergyMaximumCoolingPowerCase : System.Runtime.Serialization.ISerializable, System.ICloneable
    {
        #region Serialization

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            // Returns the same deep copy as CloneThis, typed as object so the class meets
            // ICloneable.
            return (object)CloneThis();
        }


        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2NetEnergyMaximumCoolingPowerCase CloneThis()
        {
            // Delegates to the copy constructor, so the copy's sinks and sources are new objects
            // rather than shared references.
            return new P2NetEnergyMaximumCoolingPowerCase(this);
        }


        /// <summary>
        /// Serialization version
        /// </summary>
        private int m_SerVersionP2NetEnergyMaximumCoolingPowerCase = 10703;
        #endregion


        /// <summary>
        /// sinks of the building
        /// </summary>
        [NonSerialized]
        private P2ResultsSinks m_Qdot_sink_max = new P2ResultsSinks();

        /// <summary>
        /// energy required for building
        /// </summary>
        [NonSerialized]
        private P2ResultsSources m_Qdot_source_max = new P2ResultsSources();

        /// <summary>
        /// results
        /// </summary>
        private float m_fQdot_c_max;

        /// <summary>
        /// results
        /// </summary>
        private float m_fQdot_c_max_res;

        /// <summary>
        /// no iteration for timesteps
        /// </summary>
        private float m_ftheta_V_mech_MaxCoolingPower;

        /// <summary>
        /// Copy constructor
        /// </summary>
        /// <param name="pExistingObject">the object, which will be cloned</param>
        public P2NetEnergyMaximumCoolingPowerCase(P2NetEnergyMaximumCoolingPowerCase pExistingObject)
        {
            // A null source leaves the field-initializer defaults in place: new empty sinks and
            // sources objects and all three floats at zero.
            if (pExistingObject == null)
            {
                return;
            }

            // If the source's sinks object is null, the new empty instance from the field
            // initializer is kept, so the copy's field is never null even when the source's is.
            if (pExistingObject.m_Qdot_sink_max != null)
            {
                this.m_Qdot_sink_max = new P2ResultsSinks(pExistingObject.m_Qdot_sink_max);
            }

            if (pExistingObject.m_Qdot_source_max != null)
            {
                this.m_Qdot_source_max = new P2ResultsSources(pExistingObject.m_Qdot_source_max);
            }


            // The floats are value types, so plain assignment gives the copy independent values.
            this.m_fQdot_c_max 				= pExistingObject.m_fQdot_c_max;
            this.m_fQdot_c_max_res			= pExistingObject.m_fQdot_c_max_res;
            this.m_ftheta_V_mech_MaxCoolingPower = pExistingObject.m_ftheta_V_mech_MaxCoolingPower;
        }

        /// <summary>
        /// Parameterless constructor
        /// </summary>
        public P2NetEnergyMaximumCoolingPowerCase()
		{
		}


        /// <summary>
        /// Destruktor
        /// </summary>
        ~P2NetEnergyMaximumCoolingPowerCase()
		{
		}


        #region Properties

        /// <summary>
        /// Get/Set
        /// </summary>
        public P2ResultsSinks Qdot_sink_max
        {
            set
            {
                // Stores the reference as given, with no copy, so later changes through the
                // caller's object show up here; CloneThis gives an independent copy.
                this.m_Qdot_sink_max = value;
            }
            get
            {
                return this.m_Qdot_sink_max;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public P2ResultsSources Qdot_source_max
        {
            set
            {
                this.m_Qdot_source_max = value;
            }
            get
            {
                return this.m_Qdot_source_max;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_c_max
        {
            set
            {
                this.m_fQdot_c_max = value;
            }
            get
            {
                return this.m_fQdot_c_max;
            }
        }

        
        /// <summary>
        /// Get/Set
        /// </summary>
        public float fQdot_c_max_res
        {
            set
            {
                this.m_fQdot_c_max_res = value;
            }
            get
            {
                return this.m_fQdot_c_max_res;
            }
        }

        
        /// <summary>
        /// Get/Set
        /// </summary>
        public float ftheta_V_mech_MaxCoolingPower
        {
            set
            {
                this.m_ftheta_V_mech_MaxCoolingPower = value;
            }
            get
            {
                return this.m_ftheta_V_mech_MaxCoolingPower;
            }
        }

        
        #endregion


        /// <summary>
        /// Initializes a new instance of the <see cref="P2NetEnergyMaximumCoolingPowerCase"/> class.
        /// Serialization constructor
        /// </summary>
        /// <param name="info">The info.</param>
        /// <param name="context">The context.</param>
        protected P2NetEnergyMaximumCoolingPowerCase(SerializationInfo info, StreamingContext context)
        {
            // The stored version is used only to decide whether the theta value is present in the
            // data.
            int iVersionNumber = (int)info.GetInt32("m_SerVersionP2NetEnergyMaximumCoolingPowerCase");

            // Although marked NonSerialized, this field is still written by GetObjectData and read
            // back here by name, because the class serializes itself through ISerializable.
            this.m_Qdot_sink_max = (P2ResultsSinks)info.GetValue("m_Qdot_sink_max", typeof(P2ResultsSinks));   // 10700
            this.m_Qdot_source_max = (P2ResultsSources)info.GetValue("m_Qdot_source_max", typeof(P2ResultsSources));   //  10700

            this.m_fQdot_c_max				= (float)info.GetSingle("m_fQdot_c_max"); // 10700
            this.m_fQdot_c_max_res			= (float)info.GetSingle("m_fQdot_c_max_res"); // 10700
            // Data written below version 10702 has no theta key, and reading it would throw, so
            // the field keeps its default of zero. Example: version 10700 leaves 0, and version
            // 10703 reads the stored value.
            if (iVersionNumber >= 10702)
                this.m_ftheta_V_mech_MaxCoolingPower = (float)info.GetSingle("m_ftheta_V_mech_MaxCoolingPower"); // 10703
        }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Writes the field's current version, 10703, and then every key, so the serialization
			// constructor finds all of them in data written by this method.
			info.AddValue("m_SerVersionP2NetEnergyMaximumCoolingPowerCase", this.m_SerVersionP2NetEnergyMaximumCoolingPowerCase);  //  10703
            info.AddValue("m_Qdot_sink_max", (object)(this.m_Qdot_sink_max));   // 10700
            info.AddValue("m_Qdot_source_max", (object)(this.m_Qdot_source_max));   // 10700

            info.AddValue("m_fQdot_c_max", (float)(this.m_fQdot_c_max)); // 10700
            info.AddValue("m_fQdot_c_max_res", (float)(this.m_fQdot_c_max_res)); // 10700
            info.AddValue("m_ftheta_V_mech_MaxCoolingPower", (float)(this.m_ftheta_V_mech_MaxCoolingPower)); //  10703
		}

	}
}
