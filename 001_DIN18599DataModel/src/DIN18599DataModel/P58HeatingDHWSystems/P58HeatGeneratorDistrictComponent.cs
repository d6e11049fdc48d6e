/*
 * Models a district-heating heat generator as a P58HeatGeneratorComponent. It adds a
 * control-inside-station flag, two float values, two monthly value series, and an optional two-way
 * link to another district generator component. Copies deep-copy the monthly series but carry the
 * link only as the partner's object ID. That ID stays pending until ResolveLink finds the matching
 * generator among the building's heating and DHW units. Binary serialization writes a version
 * number first, and the reading constructor uses it to accept older streams that stored the
 * temperatures as single floats.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Exposed to COM with an auto-dual interface, and serialized through ISerializable using the
    /// version field below.
    /// </summary>
    [Serializable, ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    public class P58HeatGeneratorDistrictComponent : P58HeatGeneratorComponent, ISerializable, ICloneable
    {
        // Member variables
        private bool m_bControlInsideStation;
        private float m_fphi_DS;
        private float m_fH_DS;
        private P0MonthlyValue m_Theta_DS = new P0MonthlyValue();
        private P0MonthlyValue m_Theta_sek_DS = new P0MonthlyValue();
        /// <summary>
        /// The partner generator; the LinkedGenerator setter keeps both sides pointing at each
        /// other.
        /// </summary>
        private P58HeatGeneratorDistrictComponent m_LinkedGenerator;
        /// <summary>
        /// Partner object ID taken over by the copy constructor; ResolveLink uses it to find the
        /// actual partner object.
        /// </summary>
        private string m_LinkedGenerator_Serialisation = "";

        // a copy function that is inherited from ICloneable
        /// <summary>
        ///	Creats an identical carbon copy of the current class.
        /// </summary>
        public override P0GeneralModel.P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorDistrictComponent(this);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P58HeatGeneratorDistrictComponent CloneThis()
        {
            return new P58HeatGeneratorDistrictComponent(this);

        }

        /// <summary>
        /// Version written into every stream; streams below this value carry the two temperatures
        /// as plain floats and no link.
        /// </summary>
        private int m_SerVersionP58HeatGeneratorDistrictComponent = 30064;

        #region Member Properties

        #endregion


        #region Contructors
        /// <summary>
        /// Sets up a new UGeneratorDistrict with an existing one with the same content.
        /// </summary>
        /// <param name="pExistingObject"> the existing district generator to take values from</param>
        public P58HeatGeneratorDistrictComponent(P58HeatGeneratorDistrictComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;

            // Data
            m_bControlInsideStation = pExistingObject.m_bControlInsideStation;
            m_fphi_DS = pExistingObject.m_fphi_DS;
            m_fH_DS = pExistingObject.m_fH_DS;
            if (pExistingObject.m_Theta_DS != null)
                m_Theta_DS = new P0MonthlyValue(pExistingObject.m_Theta_DS);
            if (pExistingObject.m_Theta_sek_DS != null)
                m_Theta_sek_DS = new P0MonthlyValue(pExistingObject.m_Theta_sek_DS);


            strLinkedGenerator = pExistingObject.strLinkedGenerator;
            // The copy does not reference the source's partner directly; m_LinkedGenerator stays
            // null until ResolveLink is called with this pending ID.
            if (pExistingObject.m_LinkedGenerator != null)
                m_LinkedGenerator_Serialisation = pExistingObject.strLinkedGenerator;
        }
        /// <summary>
        ///		Sets up and initializes a new instance of the UGeneratorDistrict class.
        /// </summary>
        public P58HeatGeneratorDistrictComponent()
        {
        }
        ~P58HeatGeneratorDistrictComponent()
        {
        }

        /// <summary>
        /// Builds a generator for the given building, using the parent's ID and type string as its
        /// own ID and name, and marks it as district heating.
        /// </summary>
        internal P58HeatGeneratorDistrictComponent(string strParentObjectID, string strParentObjectType, 
                                                    DIN18599Building pBui)
        {
			m_strObjectID = strParentObjectID;
			m_strName = strParentObjectType;

			enGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.DistrictHeating;
			Building = pBui;
			
			// Building is already set here, before the defaults and the link are reset.
			ResetValues();

			// Needs Building assigned first, since the ambient temperature is built for it.
			m_AmbientTemperature = new P0AmbientTemperature(Building, strObjectID, false);
        }

        #endregion

        /// <summary>
        /// Applies the defaults, then clears the flag and unlinks through the property setter, so
        /// any current partner also drops its back reference.
        /// </summary>
        private void ResetValues()
        {
            SetDefaults();

			m_bControlInsideStation = false;

            LinkedGenerator = null;
        }

        /// <summary>
        /// Zeroes the floats and resets both monthly series in place; the flag and the link are
        /// left unchanged.
        /// </summary>
        public void Reset()
        {
            //Call of the base method first
            base.Reset();

            // Local member variables
            m_fphi_DS = 0f	;
            m_fH_DS = 0f	;

            m_Theta_DS.Reset();
            m_Theta_sek_DS.Reset();
        }


        #region Member functions
        #endregion

        #region Member Variables
        public bool bControlInsideStation
        {
            get
            {
                return m_bControlInsideStation;
            }
            set
            {
                m_bControlInsideStation = value;
            }
        }
        public float fphi_DS
        {
            get
            {
                return m_fphi_DS;
            }
            set
            {
                m_fphi_DS = value;
            }
        }
        public float fH_DS
        {
            get
            {
                return m_fH_DS;
            }
            set
            {
                m_fH_DS = value;
            }
        }
        public P0MonthlyValue Theta_DS
        {
            get
            {
                return m_Theta_DS;
            }
            set
            {
                m_Theta_DS = value;
            }
        }
        public P0MonthlyValue Theta_sek_DS
        {
            get
            {
                return m_Theta_sek_DS;
            }
            set
            {
                m_Theta_sek_DS = value;
            }
        }

        /// <summary>
        /// Excluded from XML serialization.
        /// </summary>
        [XmlIgnore()]
        public P58HeatGeneratorDistrictComponent LinkedGenerator
        {
            get
            {
                return m_LinkedGenerator;
            }
            // Linking A to B sets A's field, then calls B.LinkedGenerator = A. B drops its old
            // partner, stores A, and calls A.LinkedGenerator = B, which returns at the equality
            // check because A already holds B; that check is what stops the recursion.
            set
            {
                if (m_LinkedGenerator == value)
                    return;

                // DeleteLinkedGenerator only nulls the old partner's field, so unlinking it does
                // not recurse back here.
                if (m_LinkedGenerator != null)
                    m_LinkedGenerator.DeleteLinkedGenerator();
                m_LinkedGenerator = value;

                if (m_LinkedGenerator != null)
                    m_LinkedGenerator.LinkedGenerator = this;

            }
        }
        /// <summary>
        /// Returns the partner's object ID, or an empty string when there is no partner.
        /// </summary>
        public string strLinkedGenerator
        {
            get
            {
                if (m_LinkedGenerator != null)
                    return m_LinkedGenerator.strObjectID;
                else
                    return "";
            }
            set
            {
            }
        }
        #endregion
        #region Serialisation

        /// <summary>
        /// Looks through heating units first, then DHW units, and takes the first district
        /// generator whose ID equals the pending ID. It assigns the field directly, so the
        /// partner's back link is not set by this call. If nothing matches, the current link is
        /// kept. Building must be set before calling.
        /// </summary>
        public void ResolveLink()
        {
            foreach (P5HeatGenerationUnit pSys in Building.UnitHeating.Values)
				foreach (P58HeatGeneratorComponent pGen in pSys.Generators)
                    if (pGen is P58HeatGeneratorDistrictComponent && 
                            pGen.strObjectID == m_LinkedGenerator_Serialisation)
                    {
                        m_LinkedGenerator = pGen as P58HeatGeneratorDistrictComponent;
                        return;
                    }
                
            foreach (P8DHWGenerationUnit pSys in Building.UnitDHW.Values)
                foreach (P58HeatGeneratorComponent pGen in pSys.Generators)
                    if (pGen is P58HeatGeneratorDistrictComponent &&
                            pGen.strObjectID == m_LinkedGenerator_Serialisation)
                    {
                        m_LinkedGenerator = pGen as P58HeatGeneratorDistrictComponent;
                        return;
                    }
        }

        /// <summary>
        /// Clears only this side of the link, without touching the partner.
        /// </summary>
        public void DeleteLinkedGenerator()
        {
            m_LinkedGenerator = null;
        }


        /// <summary>
        ///		Constructor. Internally called by the runtime to create de-serializes object.
        /// </summary>
        protected P58HeatGeneratorDistrictComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // The version is read first, because it decides which keys exist in the stream.
            int version = info.GetInt32("m_SerVersionP58HeatGeneratorDistrictComponent");

            // Member variables
            m_bControlInsideStation = info.GetBoolean("m_bControlInsideStation");
            m_fphi_DS = info.GetSingle("m_fphi_DS");
            m_fH_DS = info.GetSingle("m_fH_DS");

            // Field initializers have already created both series, so the legacy floats are spread
            // as constant monthly values. Streams at this version also hold no link, so
            // m_LinkedGenerator stays null.
            if (version < 30064)
            {
                m_Theta_DS.SetConstantValues(info.GetSingle("m_ftheta_DS"));
                m_Theta_sek_DS.SetConstantValues(info.GetSingle("m_ftheta_sek_DS")); ;
            }
            else
            {
                m_Theta_DS = (P0MonthlyValue)info.GetValue("m_Theta_DS", typeof(P0MonthlyValue));
                m_Theta_sek_DS = (P0MonthlyValue)info.GetValue("m_Theta_sek_DS", typeof(P0MonthlyValue));

                // Restored as the serialized object reference itself, not through the setter, so
                // no link bookkeeping runs here.
                m_LinkedGenerator = (P58HeatGeneratorDistrictComponent)info.GetValue("m_LinkedGenerator", typeof(P58HeatGeneratorDistrictComponent));
            }
        }

        /// <summary>
        ///		Serialization function. Called by the runtime to serialize this instance of the class.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Serialisation Version
            info.AddValue("m_SerVersionP58HeatGeneratorDistrictComponent", m_SerVersionP58HeatGeneratorDistrictComponent);

            // The version key is added before the base data, and every key name must match what
            // the deserialization constructor reads.
            base.GetObjectData(info, context);

            // Member variables
            info.AddValue("m_bControlInsideStation", m_bControlInsideStation);
            info.AddValue("m_fphi_DS", m_fphi_DS);
            info.AddValue("m_fH_DS", m_fH_DS);

            info.AddValue("m_Theta_DS", m_Theta_DS);
            info.AddValue("m_Theta_sek_DS", m_Theta_sek_DS);

            info.AddValue("m_LinkedGenerator", m_LinkedGenerator);
        }

        #endregion
    }
}
