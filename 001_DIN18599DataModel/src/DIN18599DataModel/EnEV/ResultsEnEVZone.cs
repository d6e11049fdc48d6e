/*
 * Holds per-zone figures: a window ratio object, a ResultsEnEVHT object, a ResultsEnEVA instance,
 * reference and size floats, six consideration flags, a user ID string and a
 * ResultsEnEVPrimaryEnergy total. The class computes nothing itself. The nested results change
 * only through their own AddUp and Reset calls, made by whoever holds them. Clone and the copy
 * constructor deep-copy every nested object, and the property setters store references as given.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
    [Serializable]
    [ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsEnEVZone : ISerializable, System.ICloneable
    {
        public object Clone()
        {
            return this.CloneThis();
        }

        public ResultsEnEVZone CloneThis()
        {
            return new ResultsEnEVZone( this );
        }

        [NonSerialized]
        private ResultsEnEVWindowWallRatio m_f;
        private float m_fH_T_ref;
        [NonSerialized]
        private ResultsEnEVA m_A = new ResultsEnEVA ();
        private float m_fV_e;
        private float m_fA_Ve;

        private bool m_bConsiderHeating;
        private bool m_bConsiderCooling;
        private bool m_bConsiderSteam;
        private bool m_bConsiderDHW;
        private bool m_bConsiderLigthing;
        private bool m_bConsiderAuxVentilation;
     
        /// <summary>
        /// Starts empty. The copy constructor carries it over, and the parameterless constructor
        /// does not assign it.
        /// </summary>
        private string m_strUserIDForSimplifiedCalculation = "";
        /// <summary>
        /// Set by initializer, so it is non-null even when the copy constructor returns early for a
        /// null source.
        /// </summary>
        private ResultsEnEVHT m_H_T = new ResultsEnEVHT();

        /// <summary>
        /// Also set by initializer. The copy constructor replaces it with a copy of the source's
        /// total.
        /// </summary>
        private ResultsEnEVPrimaryEnergy m_Q_p_zone = new ResultsEnEVPrimaryEnergy();

        /// <summary>
        /// The copy also takes strUserIDForSimplifiedCalculation and Q_p_zone from the existing
        /// object.
        /// </summary>
        public ResultsEnEVZone(ResultsEnEVZone pExistingObject)
            
        {
            // A null source returns here: H_T, Q_p_zone and A keep their initializer instances, f
            // stays null, the floats stay 0 and the flags stay false.
            if (pExistingObject == null) return;
            // Each nested object is rebuilt through its own copy constructor, so changing the
            // copy's results does not alter the source.
            this.m_f = new ResultsEnEVWindowWallRatio (pExistingObject.m_f);
            this.m_fH_T_ref = pExistingObject.m_fH_T_ref;
            this.m_A = new ResultsEnEVA (pExistingObject.m_A);
            this.m_fV_e = pExistingObject.m_fV_e;
            this.m_fA_Ve = pExistingObject.m_fA_Ve;
            this.m_bConsiderHeating = pExistingObject.m_bConsiderHeating;
            this.m_bConsiderCooling = pExistingObject.m_bConsiderCooling;
            this.m_bConsiderSteam = pExistingObject.m_bConsiderSteam;
            this.m_bConsiderDHW = pExistingObject.m_bConsiderDHW;
            this.m_bConsiderLigthing = pExistingObject.m_bConsiderLigthing;
            this.m_bConsiderAuxVentilation = pExistingObject.m_bConsiderAuxVentilation;
            this.m_H_T = new ResultsEnEVHT (pExistingObject.m_H_T);
            this.m_strUserIDForSimplifiedCalculation = pExistingObject.m_strUserIDForSimplifiedCalculation;
            this.m_Q_p_zone = new ResultsEnEVPrimaryEnergy (pExistingObject.m_Q_p_zone);
        }

        /// <summary>
        /// Sets f and A to new instances and clears the floats and flags. H_T, Q_p_zone and the
        /// user ID take their field initializer values.
        /// </summary>
        public ResultsEnEVZone()
        {
            this.m_f                 = new ResultsEnEVWindowWallRatio();
            this.m_fH_T_ref          = 0F;
            this.m_A = new ResultsEnEVA();
            this.m_fV_e              = 0F;
            this.m_fA_Ve             = 0F;
            this.m_bConsiderHeating  = false;
            this.m_bConsiderCooling  = false;
            this.m_bConsiderSteam    = false;
            this.m_bConsiderDHW      = false;
            this.m_bConsiderLigthing = false;
            this.m_bConsiderAuxVentilation = false;
        }
        /// <summary>
        /// The setter stores the given reference, so the zone then shares that object with the
        /// caller.
        /// </summary>
        public ResultsEnEVWindowWallRatio f
        {
            get { return m_f; }
            set { m_f = value; }
        }
        public float fH_T_ref
        {
            get { return m_fH_T_ref; }
            set { m_fH_T_ref = value; }
        }
        public ResultsEnEVA A
        {
            get { return m_A; }
            set { m_A = value; }
        }
        public float fV_e
        {
            get { return m_fV_e; }
            set { m_fV_e = value; }
        }
        public float fA_Ve
        {
            get { return m_fA_Ve; }
            set { m_fA_Ve = value; }
        }
        public bool bConsiderHeating
        {
            get { return m_bConsiderHeating; }
            set { m_bConsiderHeating = value; }
        }
        public bool bConsiderCooling
        {
            get { return m_bConsiderCooling; }
            set { m_bConsiderCooling = value; }
        }
        public bool bConsiderSteam
        {
            get { return m_bConsiderSteam; }
            set { m_bConsiderSteam = value; }
        }
        public bool bConsiderDHW
        {
            get { return m_bConsiderDHW; }
            set { m_bConsiderDHW = value; }
        }
        public bool bConsiderLigthing
        {
            get { return m_bConsiderLigthing; }
            set { m_bConsiderLigthing = value; }
        }
        public bool bConsiderAuxVentilation
        {
            get { return m_bConsiderAuxVentilation; }
            set { m_bConsiderAuxVentilation = value; }
        }
        public string strUserIDForSimplifiedCalculation
        {
            get { return m_strUserIDForSimplifiedCalculation; }
            set { m_strUserIDForSimplifiedCalculation = value; }
        }
        public ResultsEnEVHT H_T
        {
            get { return m_H_T; }
            set { m_H_T = value; }
        }
        /// <summary>
        /// Stores the given reference. Later AddUp calls on that object change what the zone
        /// reports.
        /// </summary>
        public ResultsEnEVPrimaryEnergy Q_p_zone
        {
            get { return m_Q_p_zone; }
            set { m_Q_p_zone = value; }
        }

        protected ResultsEnEVZone (SerializationInfo info, StreamingContext context)
        {
        }
        
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
        }
    }
}
