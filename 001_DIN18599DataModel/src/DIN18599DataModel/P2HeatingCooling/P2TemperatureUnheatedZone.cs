/*
 * Holds the state for an unheated zone: a heat flow result object and a float sum, on top of the
 * inherited result base. The parameterless constructor calls Reset, which zeroes the inherited
 * fValue and the sum and puts in a fresh heat flow object. Copying rebuilds the heat flow object,
 * and serialization writes and reads both fields by name.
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
    /// summary for temperatureRegion for steady profile
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2TemperatureUnheatedZone : P0ResultsBaseClass, System.Runtime.Serialization.ISerializable, System.ICloneable
    {
        #region Serialization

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
        public P2TemperatureUnheatedZone CloneThis()
        {
            // The copy constructor gives the clone its own heat flow object.
            return new P2TemperatureUnheatedZone(this);
        }


        /// <summary>
        /// Serialization version
        /// </summary>
        private int m_SerVersionP2TemperatureUnheatedZone = 10702;
        #endregion

        /// <summary>
        /// 
        /// </summary>
        [NonSerialized]
        private P2ResultsHeatFlowUnheatedZone m_Phi_U = new P2ResultsHeatFlowUnheatedZone();

        /// <summary>
        /// 
        /// </summary>
        private float m_fSum_theta_i_mult_H;
        /// <summary>
        /// 
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P2TemperatureUnheatedZone(P2TemperatureUnheatedZone pExistingObject) : base(pExistingObject)
        {
            // A null source leaves the object with the field-initializer state: a new heat flow
            // object and a zero sum.
            if (pExistingObject == null)
            {
                return;
            }

            // A null heat flow in the source keeps the new instance from the field initializer
            // instead of copying null.
            if (pExistingObject.m_Phi_U != null)
            {
                this.m_Phi_U = new P2ResultsHeatFlowUnheatedZone(pExistingObject.m_Phi_U);
            }
            this.m_fSum_theta_i_mult_H = pExistingObject.m_fSum_theta_i_mult_H;
        }


        /// <summary>
        /// 
        /// </summary>
        public P2TemperatureUnheatedZone()
        {
            // Reset sets the inherited value, the heat flow object and the sum to their starting
            // state.
            this.Reset();
        }


        /// <summary>
        /// 
        /// </summary>
        ~P2TemperatureUnheatedZone()
        {
        }


        #region Properties

        /// <summary>
        /// Get/Set
        /// </summary>
        public P2ResultsHeatFlowUnheatedZone Phi_U
        {
            set
            {
                this.m_Phi_U = value;
            }
            get
            {
                return this.m_Phi_U;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public float fSum_theta_i_mult_H
        {
            set
            {
                this.m_fSum_theta_i_mult_H = value;
            }
            get
            {
                return this.m_fSum_theta_i_mult_H;
            }
        }

        #endregion

        /// <summary>
        /// 
        /// </summary>
        public override void Reset()
        {
            // fValue is the inherited result value, so Reset clears base state as well as this
            // class's fields.
            this.fValue = 0;
            // A new object replaces the old one; any reference to the previous heat flow held
            // elsewhere no longer reflects this zone.
            this.m_Phi_U = new P2ResultsHeatFlowUnheatedZone();
            this.m_fSum_theta_i_mult_H = 0;
        }


        /// <summary>
        /// 
        /// </summary>
        public override void AddUp()
        {
        }

      
        
        #region Serialization

        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P2TemperatureUnheatedZone(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            // Although marked NonSerialized, the heat flow is read here by name, because
            // serialization goes through ISerializable.
            this.m_Phi_U = (P2ResultsHeatFlowUnheatedZone)info.GetValue("m_Phi_U", typeof(P2ResultsHeatFlowUnheatedZone)); // 10702
            this.m_fSum_theta_i_mult_H = (float)info.GetSingle("m_fSum_theta_i_mult_H"); // 10702

            // The version is not read from the data; the object reports 10702 afterwards, so a
            // re-save writes 10702.
            this.m_SerVersionP2TemperatureUnheatedZone = 10702;
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Version written first; the reader finds each key by name.
            info.AddValue("m_SerVersionP2TemperatureUnheatedZone", this.m_SerVersionP2TemperatureUnheatedZone); // 10702

            // This class lists ISerializable itself, so the formatter calls this hiding method,
            // which forwards to the base to keep the inherited entries.
            base.GetObjectData(info, context);


            info.AddValue("m_Phi_U", (object)(this.m_Phi_U)); // 10702
            info.AddValue("m_fSum_theta_i_mult_H", (float)(this.m_fSum_theta_i_mult_H)); // 10702
            
        }

        #endregion
    }
}
