/*
 * Holds a temperature correction entry for one construction element type: two numeric factors, a
 * design value and flags that choose whether the heating and cooling cases use Fx. Unset numeric
 * values default to -1 and the type to NotDefined. The serialization constructor accepts several
 * stored layouts and picks keys by version: flags from 30012, the design value from 30029, and the
 * enum written as an object from 40099. GetObjectData always writes the newest layout at version
 * 40099.
 */
using System;
using System.Runtime.InteropServices;

using DIN18599DataModel.P0GeneralModel;

using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

using DIN18599DataModel.DIN18599Utilities;

using System.Runtime.Serialization;


namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// transiton coeffcient region, part of the whole equation
	/// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2TemperatureCorrectionFactor : ISerializable, System.ICloneable
	{

		/// <summary>
		/// serialization version No.
		/// </summary>
        private int m_SerVersionP2TemperatureCorrectionFactor = 40099;


        #region File Menu Commands

        /// <summary>
        /// 
        /// </summary>
        public P2TemperatureCorrectionFactor()
        {
        }


        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            // Returns CloneThis as object for ICloneable.
            return (object)CloneThis();
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2TemperatureCorrectionFactor CloneThis()
        {
            // All fields are values or an enum, so the copy constructor produces a fully
            // independent copy.
            return new P2TemperatureCorrectionFactor(this);
        }

        #endregion

		#region Konstruktor

        /// <summary>
        /// CopyConstructor
        /// </summary>
        /// <param name="pTemperatureCorrectionFactor">the other Temperaturcorrection factor object</param>
        internal P2TemperatureCorrectionFactor(P2TemperatureCorrectionFactor pTemperatureCorrectionFactor)
		{
			// A null source leaves the defaults: element type NotDefined, the three floats at -1
			// and both flags false.
			if(pTemperatureCorrectionFactor==null)
			{
				return;
			}
			// Copies every field, including the design value and both flags.
			this.m_enum_1_ConstructionElementType 	= pTemperatureCorrectionFactor.m_enum_1_ConstructionElementType;
			this.m_fB 							= pTemperatureCorrectionFactor.m_fB;				
			this.m_fRx							= pTemperatureCorrectionFactor.m_fRx;
            this.m_bCalculateCaseHeatingWithFx  = pTemperatureCorrectionFactor.m_bCalculateCaseHeatingWithFx;
            this.m_bCalculateCaseCoolingWithFx = pTemperatureCorrectionFactor.m_bCalculateCaseCoolingWithFx;
            this.m_fRx_design = pTemperatureCorrectionFactor.m_fRx_design;
        }

		#endregion

        /// <summary>
        /// 
        /// </summary>
        protected ConstructionElementType m_enum_1_ConstructionElementType = ConstructionElementType.NotDefined;


		/// <summary>
		/// 
		/// </summary>
		private float m_fB	=	-1;

        /// <summary>
        /// 
        /// </summary>
		private float m_fRx			=	-1;

        /// <summary>
        /// 
        /// </summary>
        private float m_fRx_design  =   -1;


        /// <summary>
        /// 
        /// </summary>
        private bool m_bCalculateCaseHeatingWithFx  = false;

        /// <summary>
        /// Serialized under the key "m_bCalculateCaseCoolingForExistingNRBuildingsWithFx"; the
        /// reader and writer must keep that exact name.
        /// </summary>
        private bool m_bCalculateCaseCoolingWithFx  = false;

      
        #region Properties

        /// <summary>
        /// 
        /// </summary>
        public short enumConstructionElementType
        {
            // A short view of the same enum field. The cast accepts any short, including values
            // with no named member, and stores them unchanged.
            get { return (short)this.m_enum_1_ConstructionElementType; }
            set { this.m_enum_1_ConstructionElementType = (ConstructionElementType)value; }
        }

		
        /// <summary>
        /// 
        /// </summary>
        public ConstructionElementType enConstructionElementType
        {
            get { return this.m_enum_1_ConstructionElementType; }
            set { this.m_enum_1_ConstructionElementType = value; }
        }

		/// <summary>
		/// 
		/// </summary>
		public float fB
		{
			get{return this.m_fB;}
			set{this.m_fB=value;}
		}


		/// <summary>
		/// 
		/// </summary>
		public float fRx
		{
			get{return this.m_fRx;}
			set{this.m_fRx=value;}
		}



        /// <summary>
        /// 
        /// </summary>
        public float fRx_design
        {
            get { return this.m_fRx_design; }
            set { this.m_fRx_design = value; }
        }


        /// <summary>
        /// 
        /// </summary>
        public bool bCalculateCaseHeatingWithFx
        {
            get { return this.m_bCalculateCaseHeatingWithFx; }
            set { this.m_bCalculateCaseHeatingWithFx = value; }
        }


        /// <summary>
        /// 
        /// </summary>
        public bool bCalculateCaseCoolingWithFx
        {
            get { return this.m_bCalculateCaseCoolingWithFx; }
            set { this.m_bCalculateCaseCoolingWithFx = value; }
        }
        #endregion

		#region Serialisation

		/// <summary>
		/// 
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
        protected P2TemperatureCorrectionFactor(SerializationInfo info, StreamingContext context)
		{

            // The version decides which keys are read for the flags, the design value and the
            // element type.
            int iVersionNumber = (int)info.GetInt32("m_SerVersionP2TemperatureCorrectionFactor");

            // m_fRx is read only when the stored data contains it; otherwise it keeps its
            // default of -1.
            this.m_fB = (float)info.GetSingle("m_fB");  // 10700
            foreach (SerializationEntry entry in info)
            {
                if (entry.Name == "m_fRx")
                    this.m_fRx = (float)info.GetSingle("m_fRx");
            }

            // Data older than 30012 has no flag keys, so both flags are set to false instead of
            // being read.
            if (iVersionNumber < 30012)
            {
                this.m_bCalculateCaseHeatingWithFx = false;

                this.m_bCalculateCaseCoolingWithFx = false;
            }
            else
            {
                this.m_bCalculateCaseHeatingWithFx = (bool)info.GetBoolean("m_bCalculateCaseHeatingWithFx");

                // The key name differs from the field name; it must stay equal to the one written
                // in GetObjectData.
                this.m_bCalculateCaseCoolingWithFx = (bool)info.GetBoolean("m_bCalculateCaseCoolingForExistingNRBuildingsWithFx");
            }


        // Data older than 30029 has no design key; the field keeps its initializer value of -1.
        // Example: version 30020 reads the flags but leaves the design value at -1.
        if (iVersionNumber >= 30029)
            this.m_fRx_design = (float)info.GetSingle("m_fRx_design");

        // Below 40099 the type was stored as Int16 under "m_enumConstructionElementType"; from
        // 40099 it is stored as the enum object under "m_enConstructionElementType".
        if (iVersionNumber < 40099)
            this.m_enum_1_ConstructionElementType = (ConstructionElementType)info.GetInt16("m_enumConstructionElementType");
        else
            this.m_enum_1_ConstructionElementType = (ConstructionElementType)info.GetValue("m_enConstructionElementType", typeof(ConstructionElementType));
		}


        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Always writes the current version 40099 with every key, so new data takes the newest
			// branch of each version check when read.
			info.AddValue("m_SerVersionP2TemperatureCorrectionFactor",this.m_SerVersionP2TemperatureCorrectionFactor);
			info.AddValue("m_fB",(float)(this.m_fB));
			info.AddValue("m_fRx",(float)(this.m_fRx));

            info.AddValue("m_bCalculateCaseHeatingWithFx", (bool)(this.m_bCalculateCaseHeatingWithFx));

            info.AddValue("m_bCalculateCaseCoolingForExistingNRBuildingsWithFx", (bool)(this.m_bCalculateCaseCoolingWithFx));

            info.AddValue("m_fRx_design", (float)(this.m_fRx_design));

            info.AddValue("m_enConstructionElementType", (object)(this.m_enum_1_ConstructionElementType));

        }


		#endregion
	}
}
