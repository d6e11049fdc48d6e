/*
 * Stores one cooling-fluid entry: generator type, fluid name, fill amount in kg, a GWP100 factor,
 * leakage and recycling rates, replacements and a calculation period that starts at 50. The class
 * only holds these values and computes nothing from them. Clone and CloneThis go through the copy
 * constructor. GetObjectData and the protected deserialization constructor write and read the same
 * named entries, and the stored version decides whether ID and name are read.
 */
using System;
using System.Text;
using System.Runtime.Serialization;

using System.Runtime.InteropServices;
namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// Exposed to COM with an automatic dual class interface and marked for serialization through
    /// ISerializable. COM clients can create it only through the public parameterless constructor.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable()]            // for remoting and file serialization
    public class LCACoolingFluids : ICloneable, ISerializable
    {
        #region Attributes

            /// <summary>
            /// used for serialization and saving as binary or remoting
            /// </summary>
            private int m_SerVersionLCACoolingFluids = 2;

            /// <summary>
            /// ObjectGuid
            /// </summary>
            private string m_strObjectID = System.Guid.NewGuid().ToString();

            /// <summary>
            /// Name
            /// </summary>
            private string m_strName = "";

            /// <summary>
            /// Generator type
            /// </summary>
            private string m_strGeneratorType = "";

            /// <summary>
            /// Cooling fluid
            /// </summary>
            private string m_strCoolingFluid = "";

            /// <summary>
            /// Amount of cooling fluid in kg
            /// </summary>
            private float m_fAmountInKG = 0.0f;
            
            /// <summary>
            /// Global warming potential (100 years)
            /// </summary>
            private float m_fGWP100 = 0.0f;

            /// <summary>
            /// Leakage rate
            /// </summary>
            private float m_fLeckageRate = 0.0f;

            /// <summary>
            /// Recycling rate
            /// </summary>
            private float m_fRecyclingRate = 0.0f;

            /// <summary>
            /// Replacements
            /// </summary>
            private float m_fReplacements = 0.0f;

            /// <summary>
            /// Calculation period
            /// </summary>
            private float m_fCalculationPeriod = 50.0f;

        #endregion

        #region Properties

            /// <summary>
            /// Starts as a new GUID string. Clones and streams of version 2 or higher replace it
            /// with the source's ID.
            /// </summary>
            public string strObjectID
            {
                set
                {
                    this.m_strObjectID = value;
                }
                get
                {
                    return this.m_strObjectID;
                }
            }

            public string strName
            {
                set
                {
                    this.m_strName = value;
                }
                get
                {
                    return this.m_strName;
                }
            }

            public string strGeneratorType
            {
                set
                {
                    this.m_strGeneratorType = value;
                }
                get
                {
                    return this.m_strGeneratorType;
                }
            }

            public string strCoolingFluid
            {
                set
                {
                    this.m_strCoolingFluid = value;
                }
                get
                {
                    return this.m_strCoolingFluid;
                }
            }

            /// <summary>
            /// Together with fGWP100 and the two rates, this value is stored as given, with no
            /// range or sign check.
            /// </summary>
            public float fAmountInKG
            {
                set
                {
                    this.m_fAmountInKG = value;
                }
                get
                {
                    return this.m_fAmountInKG;
                }
            }


            public float fGWP100
            {
                set
                {
                    this.m_fGWP100 = value;
                }
                get
                {
                    return this.m_fGWP100;
                }
            }
            
            /// <summary>
            /// No range check is applied, so whatever scale a caller uses for this rate is kept as
            /// it is.
            /// </summary>
            public float fLeckageRate
            {
                set
                {
                    this.m_fLeckageRate = value;
                }
                get
                {
                    return this.m_fLeckageRate;
                }
            }


            public float fRecyclingRate
            {
                set
                {
                    this.m_fRecyclingRate = value;
                }
                get
                {
                    return this.m_fRecyclingRate;
                }
            }

            public float fReplacements
            {
                set
                {
                    this.m_fReplacements= value;
                }
                get
                {
                    return this.m_fReplacements;
                }
            }

            /// <summary>
            /// The initial value of 50.0 applies to new objects and to copies of a null source.
            /// Deserialization always overwrites it.
            /// </summary>
            public float fCalculationPeriod
            {
                set
                {
                    this.m_fCalculationPeriod = value;
                }
                get
                {
                    return this.m_fCalculationPeriod;
                }
            }



        #endregion

            /// <summary>
            /// clone the whole object
            /// </summary>
            /// <returns></returns>
            public System.Object Clone()
            {
                return this.CloneThis();
            }

            public DIN18599DataModel.LCA.LCACoolingFluids CloneThis()
            {
                return new LCACoolingFluids(this);
            }
            /// <summary>
            /// Field initializers run before this body, so a null source yields an object with a
            /// fresh GUID, empty strings, zero values and a 50.0 period.
            /// </summary>
            public LCACoolingFluids(LCACoolingFluids pExistingObject)
            {
                if(pExistingObject == null)
                {
                    return;
                }

                // The copy keeps the source's ID rather than the fresh GUID.
                this.strObjectID = pExistingObject.strObjectID;
                this.strName = pExistingObject.strName;
            
                this.strGeneratorType = pExistingObject.strGeneratorType;
                this.strCoolingFluid = pExistingObject.strCoolingFluid;
                this.fAmountInKG = pExistingObject.fAmountInKG;
                this.fGWP100 = pExistingObject.fGWP100;
                this.fLeckageRate = pExistingObject.fLeckageRate;
                this.fRecyclingRate = pExistingObject.fRecyclingRate;
                this.fReplacements = pExistingObject.fReplacements;
                this.fCalculationPeriod = pExistingObject.fCalculationPeriod;

            }

        #region Constructor, Destructor & Clear

            /// <summary>
            /// Constructor
            /// </summary>
            public LCACoolingFluids()
            {
            }

        #endregion

        #region Serialization

            /// <summary>
            /// constructor for deserialisation
            /// </summary>
            /// <param name="info"></param>
            /// <param name="context"></param>
            protected LCACoolingFluids(SerializationInfo info, StreamingContext context) 
            {
                // Read without a presence check, so a stream lacking the version key, or any of
                // the eight keys below, throws and deserialization fails.
                int intSerializationVersion = info.GetInt32("m_SerVersionLCACoolingFluids");
                this.strGeneratorType = info.GetString("strGeneratorType");
                this.strCoolingFluid = info.GetString("strCoolingFluid");
                this.fAmountInKG = info.GetSingle("fAmountInKG");
                this.fGWP100 = info.GetSingle("fGWP100");
                this.fLeckageRate= info.GetSingle("fLeckageRate");
                this.fRecyclingRate= info.GetSingle("fRecyclingRate");
                this.fReplacements= info.GetSingle("fReplacements");
                this.fCalculationPeriod= info.GetSingle("fCalculationPeriod");

                // Version 1 streams carry no ID or name, so such objects keep a fresh GUID and an
                // empty name. The current version 2 reads both.
                if(intSerializationVersion >1)
                {
                    this.strObjectID = info.GetString("strObjectID");
                    this.strName= info.GetString("strName");
                }
            }

            /// <summary>
            /// Serialization 
            /// </summary>
            /// <param name="info"></param>
            /// <param name="context"></param>
            public void GetObjectData(SerializationInfo info, StreamingContext context)
            {
                // Always writes version 2 and all ten values, so any object saved by this class
                // meets every read in the deserialization constructor.
                info.AddValue("m_SerVersionLCACoolingFluids", this.m_SerVersionLCACoolingFluids);
                info.AddValue("strObjectID", this.strObjectID);
                info.AddValue("strName", this.strName);
                info.AddValue("strGeneratorType", this.strGeneratorType);
                info.AddValue("strCoolingFluid", this.strCoolingFluid);
                info.AddValue("fAmountInKG", this.fAmountInKG);
                info.AddValue("fGWP100", this.fGWP100);
                info.AddValue("fLeckageRate", this.fLeckageRate);
                info.AddValue("fRecyclingRate", this.fRecyclingRate);
                info.AddValue("fReplacements", this.fReplacements);
                info.AddValue("fCalculationPeriod", this.fCalculationPeriod);
            }
        #endregion
    }
}
