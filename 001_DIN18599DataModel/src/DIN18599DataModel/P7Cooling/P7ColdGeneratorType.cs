/*
 * Describes one cold generator type by ten Int16 selection codes (chiller kind, compressor,
 * compressor control, refrigerant, recooling, recooling circuit, cold water inlet, room system,
 * steam generation), four temperatures and a silencer flag, added to the data inherited from
 * P58Generator. All these fields start at 0 or false and are filled one by one through their
 * properties. The three clone methods all end in the copy constructor. The serialization pair
 * writes and reads the same fifteen field keys after the version key.
 */
using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Cold generator type [P7 Kälteerzeuger]: the building keeps one object per generator type in
    /// P7Generators, and the P7ColdGeneratorComponent objects of the cold generation units refer to
    /// it by ID (reference counted). Age, nominal output and deletion follow the heat generator
    /// type P58Generator. The selections are Int16 codes of the P7Enums, like the defaults in
    /// P7Structures.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7ColdGenerator : P58Generator, ISerializable, ICloneable
    {
        /// <summary>
        /// Overrides the base class's leaf clone, so a clone requested through a P58Generator or
        /// P0BaseClass reference still yields a P7ColdGenerator with all its codes.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ColdGenerator(this);
        }

        /// <summary>
        /// The new keyword hides any same-named member of P58Generator: a call made through a
        /// P58Generator-typed reference binds to that member and not to this one, whereas CloneLeaf
        /// is dispatched virtually.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        /// <summary>
        /// Typed copy for callers that hold a P7ColdGenerator; it gives the same result as Clone
        /// without the cast.
        /// </summary>
        public new P7ColdGenerator CloneThis()
        {
            return new P7ColdGenerator(this);
        }

        /// <summary>
        /// Format number saved with each generator type under its own key, ahead of the base data.
        /// </summary>
        private int m_SerVersionP7ColdGenerator = 10702;
        /// <summary>
        /// The selection codes are raw Int16 values; no range check against the P7Enums is made
        /// here, so any Int16 is kept, copied and saved as given.
        /// </summary>
        private Int16 m_enumChiller;
        private Int16 m_enumCompressionChiller;
        private Int16 m_enumCompressor;
        private Int16 m_enumControlReciprocatingCompressor;
        private Int16 m_enumRefrigerantMedium;
        private Int16 m_enumRecooling;
        private Int16 m_enumRecoolingCircuit;
        private Int16 m_enumColdWaterInlet;
        private Int16 m_enumRoomSystem;
        private Int16 m_enumSteamGeneration;
        /// <summary>
        /// The temperatures are plain floats that stay 0 until they are set.
        /// </summary>
        private float m_fWaterOutletTemperature;
        private float m_fEvaporationTemperature;
        private float m_fHeatWaterInletTemperature;
        private float m_fHeatWaterOutletTemperature;
        private bool m_bAdditionalSilencer;

        /// <summary>
        /// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
        /// </summary>
        public P7ColdGenerator(P7ColdGenerator pExistingObject)
            : base(pExistingObject)
        {
            // With a null source only the base copy runs; every code and temperature stays 0 and
            // the silencer flag stays false.
            if (pExistingObject == null)
                return;
            // Every field is a value type, so the copy shares no state with the source; a new
            // field must be added here as well as in both serialization methods.
            m_enumChiller = pExistingObject.m_enumChiller;
            m_enumCompressionChiller = pExistingObject.m_enumCompressionChiller;
            m_enumCompressor = pExistingObject.m_enumCompressor;
            m_enumControlReciprocatingCompressor = pExistingObject.m_enumControlReciprocatingCompressor;
            m_enumRefrigerantMedium = pExistingObject.m_enumRefrigerantMedium;
            m_enumRecooling = pExistingObject.m_enumRecooling;
            m_enumRecoolingCircuit = pExistingObject.m_enumRecoolingCircuit;
            m_enumColdWaterInlet = pExistingObject.m_enumColdWaterInlet;
            m_enumRoomSystem = pExistingObject.m_enumRoomSystem;
            m_enumSteamGeneration = pExistingObject.m_enumSteamGeneration;
            m_fWaterOutletTemperature = pExistingObject.m_fWaterOutletTemperature;
            m_fEvaporationTemperature = pExistingObject.m_fEvaporationTemperature;
            m_fHeatWaterInletTemperature = pExistingObject.m_fHeatWaterInletTemperature;
            m_fHeatWaterOutletTemperature = pExistingObject.m_fHeatWaterOutletTemperature;
            m_bAdditionalSilencer = pExistingObject.m_bAdditionalSilencer;
        }

        /// <summary>
        /// Leaves all codes and temperatures at 0 and the silencer flag false.
        /// </summary>
        public P7ColdGenerator()
        {
        }

        ~P7ColdGenerator()
        {
        }

        /// <summary>
        /// Constructor for Object, called by DIN18599Building.NewColdGenerator
        /// </summary>
        internal P7ColdGenerator(string pID, string pName)
        {
            // Only ID and name are set; the codes stay 0 until the user selects them.
            strObjectID = pID;
            strName = pName;
        }

        /// <summary>Kompressions- oder Absorptionskältemaschine (P7Enums.Chiller)</summary>
        public Int16 enumChiller { get { return m_enumChiller; } set { m_enumChiller = value; } }
        /// <summary>Bauart der Kompressionskältemaschine</summary>
        public Int16 enumCompressionChiller { get { return m_enumCompressionChiller; } set { m_enumCompressionChiller = value; } }
        /// <summary>Verdichterart (P7Enums.ChillerCompressor)</summary>
        public Int16 enumCompressor { get { return m_enumCompressor; } set { m_enumCompressor = value; } }
        /// <summary>Regelung des Hubkolbenverdichters</summary>
        public Int16 enumControlReciprocatingCompressor { get { return m_enumControlReciprocatingCompressor; } set { m_enumControlReciprocatingCompressor = value; } }
        /// <summary>Kältemittel</summary>
        public Int16 enumRefrigerantMedium { get { return m_enumRefrigerantMedium; } set { m_enumRefrigerantMedium = value; } }
        /// <summary>Art der Rückkühlung</summary>
        public Int16 enumRecooling { get { return m_enumRecooling; } set { m_enumRecooling = value; } }
        /// <summary>Rückkühlkreis (Wasserkreis der Rückkühlung)</summary>
        public Int16 enumRecoolingCircuit { get { return m_enumRecoolingCircuit; } set { m_enumRecoolingCircuit = value; } }
        /// <summary>Kaltwassereintrittstemperatur (Kennwerttabelle PLV_AV)</summary>
        public Int16 enumColdWaterInlet { get { return m_enumColdWaterInlet; } set { m_enumColdWaterInlet = value; } }
        /// <summary>Raumklimasystem (Direktverdampfung)</summary>
        public Int16 enumRoomSystem { get { return m_enumRoomSystem; } set { m_enumRoomSystem = value; } }
        /// <summary>Dampferzeugung der Absorptionskälte</summary>
        public Int16 enumSteamGeneration { get { return m_enumSteamGeneration; } set { m_enumSteamGeneration = value; } }
        /// <summary>Kaltwasseraustrittstemperatur</summary>
        public float fWaterOutletTemperature { get { return m_fWaterOutletTemperature; } set { m_fWaterOutletTemperature = value; } }
        /// <summary>Verdampfungstemperatur</summary>
        public float fEvaporationTemperature { get { return m_fEvaporationTemperature; } set { m_fEvaporationTemperature = value; } }
        /// <summary>Heizwassereintrittstemperatur (Absorption)</summary>
        public float fHeatWaterInletTemperature { get { return m_fHeatWaterInletTemperature; } set { m_fHeatWaterInletTemperature = value; } }
        /// <summary>Heizwasseraustrittstemperatur (Absorption)</summary>
        public float fHeatWaterOutletTemperature { get { return m_fHeatWaterOutletTemperature; } set { m_fHeatWaterOutletTemperature = value; } }
        /// <summary>zusätzlicher Schalldämpfer am Rückkühlwerk</summary>
        public bool bAdditionalSilencer { get { return m_bAdditionalSilencer; } set { m_bAdditionalSilencer = value; } }

        // construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
        protected P7ColdGenerator(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Keys are read by name, so the order may differ from GetObjectData; a stream that
            // lacks any key makes SerializationInfo throw a SerializationException.
            int iSerVersion = info.GetInt32("m_SerVersionP7ColdGenerator");
            m_enumChiller = info.GetInt16("m_enumChiller");
            m_enumCompressionChiller = info.GetInt16("m_enumCompressionChiller");
            m_enumCompressor = info.GetInt16("m_enumCompressor");
            m_enumControlReciprocatingCompressor = info.GetInt16("m_enumControlReciprocatingCompressor");
            m_enumRefrigerantMedium = info.GetInt16("m_enumRefrigerantMedium");
            m_enumRecooling = info.GetInt16("m_enumRecooling");
            m_enumRecoolingCircuit = info.GetInt16("m_enumRecoolingCircuit");
            m_enumColdWaterInlet = info.GetInt16("m_enumColdWaterInlet");
            m_enumRoomSystem = info.GetInt16("m_enumRoomSystem");
            m_enumSteamGeneration = info.GetInt16("m_enumSteamGeneration");
            m_fWaterOutletTemperature = info.GetSingle("m_fWaterOutletTemperature");
            m_fEvaporationTemperature = info.GetSingle("m_fEvaporationTemperature");
            m_fHeatWaterInletTemperature = info.GetSingle("m_fHeatWaterInletTemperature");
            m_fHeatWaterOutletTemperature = info.GetSingle("m_fHeatWaterOutletTemperature");
            m_bAdditionalSilencer = info.GetBoolean("m_bAdditionalSilencer");
        }

        // implementation of the ISerializable interface
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Writes the version key first, then lets P58Generator add its data, then adds the
            // fifteen own fields under their field names, which the deserialization constructor
            // reads back.
            info.AddValue("m_SerVersionP7ColdGenerator", m_SerVersionP7ColdGenerator);
            base.GetObjectData(info, context);
            info.AddValue("m_enumChiller", m_enumChiller);
            info.AddValue("m_enumCompressionChiller", m_enumCompressionChiller);
            info.AddValue("m_enumCompressor", m_enumCompressor);
            info.AddValue("m_enumControlReciprocatingCompressor", m_enumControlReciprocatingCompressor);
            info.AddValue("m_enumRefrigerantMedium", m_enumRefrigerantMedium);
            info.AddValue("m_enumRecooling", m_enumRecooling);
            info.AddValue("m_enumRecoolingCircuit", m_enumRecoolingCircuit);
            info.AddValue("m_enumColdWaterInlet", m_enumColdWaterInlet);
            info.AddValue("m_enumRoomSystem", m_enumRoomSystem);
            info.AddValue("m_enumSteamGeneration", m_enumSteamGeneration);
            info.AddValue("m_fWaterOutletTemperature", m_fWaterOutletTemperature);
            info.AddValue("m_fEvaporationTemperature", m_fEvaporationTemperature);
            info.AddValue("m_fHeatWaterInletTemperature", m_fHeatWaterInletTemperature);
            info.AddValue("m_fHeatWaterOutletTemperature", m_fHeatWaterOutletTemperature);
            info.AddValue("m_bAdditionalSilencer", m_bAdditionalSilencer);
        }
    }
}
