/*
 * Holds one life-cycle-assessment line item: descriptive texts, QNG reference codes, lifetimes and
 * a replacement count, quantities (amount, area, thickness, volume, weight), the fGWP and fPENRT
 * values, a DIN 276 cost group and three flags. Every field sits behind a plain get/set property
 * with no checks. Clone and CloneThis both go through the copy constructor, which copies each
 * property one by one. GetObjectData writes named entries, and the protected deserialization
 * constructor reads them back, with the version stored in the stream deciding which entries it
 * expects. ResetAll and ResetGWPPENRT zero numeric values and leave the rest alone.
 */
using System;
using System.Text;
using System.Runtime.Serialization;

using System.Runtime.InteropServices;
namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// LCA Calculation data base class
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable()]            // for remoting and file serialization
    public class LCACalculationData : ISerializable, ICloneable
    {
        #region Attributes

            /// <summary>
            /// used for serialization and saving as binary or remoting
            /// </summary>
            private int m_SerVersionLCACalculationData = 499052;

            /// <summary>
            /// ObjectGuid
            /// </summary>
            private string m_strObjectID = System.Guid.NewGuid().ToString();

            /// <summary>
            /// Name
            /// </summary>
            private string m_strName = "";

            /// <summary>
            /// Product type abbreviation
            /// </summary>
            private string m_strType = "";

            /// <summary>
            /// Additional information
            /// </summary>
            private string m_strAdditionalInfo = "";


            /// <summary>
            /// Additional information
            /// </summary>
            private string m_strAdditionalInfo2 = "";

            /// <summary>
            /// Additional information
            /// </summary>
            private string m_strAdditionalInfo3 = "";

            /// <summary>
            /// Additional information
            /// </summary>
            private string m_strAdditionalInfo4 = "";

            /// <summary>
            /// QNG Unit
            /// </summary>
            private string m_strUnit = "";

            /// <summary>
            /// QNG Code
            /// </summary>
            private string m_strQNGCode = "";

            /// <summary>
            /// QNG Code for design => on demonsration
            /// </summary>
            private string m_strQNGCode_design = "";

            /// <summary>
            /// QNG Name
            /// </summary>
            private string m_strQNGName = "";

            /// <summary>
            /// UUID from the QNG
            /// </summary>
            private string m_strUUID = "";

            /// <summary>
            /// Refurbishment cycle in a
            /// </summary>
            private int m_iTechnicalLifetime = 0;

            /// <summary>
            /// Refurbishment cycle in a for design => on demonsration
            /// </summary>
            private int m_iTechnicalLifetime_design = 0;

            /// <summary>
            /// number of the replacements if the calculation period is shorter then the refurbishment cycle
            /// </summary>
            private Int16 m_sNumberOfReplacements = 0;

            /// <summary>
            /// Amount
            /// </summary>
            private float m_fAmount = 0.0f;

            /// <summary>
            /// Area
            /// </summary>
            private float m_fArea = 0.0f;

            /// <summary>
            /// Thickness
            /// </summary>
            private float m_fThickness = 0.0f;

            /// <summary>
            /// Volume
            /// </summary>
            private float m_fVolume = 0.0f;

            /// <summary>
            /// Weight
            /// </summary>
            private float m_fWeight = 0.0f;

            /// <summary>
            /// Global Worming Potential in kg C02 equ
            /// </summary>
            private float m_fGWP = 0.0f;

            /// <summary>
            /// Primary Primary energy, nonrenewable
            /// </summary>
            private float m_fPENRT = 0.0f;

            
            
            /// <summary>
            /// Cost group DIN 276
            /// </summary>
            private Int16 m_sCostGroupDIN276 = 0;

            /// <summary>
            /// DIN 276 KG separability attributes
            /// </summary>
            private bool m_bConsideredAsNewForKG300_LCA = false;                // KG300_LCA
            /// <summary>
            /// The new and existing flags are independent booleans, and nothing in this class stops
            /// both being true or both being false. Together with the renewable-raw-materials flag,
            /// they are the last values read during deserialization, inside their own try.
            /// </summary>
            private bool m_bConsideredAsExistingForKG300_LCA = false;           // KG300_LCA

            /// <summary>
            /// DIN 276 KG separability renewable raw materials
            /// </summary>
            private bool m_bConsideredForBuildingMassOfRenewableRawMaterials = true;

        #endregion

        #region Properties

            /// <summary>
            /// Starts as a new GUID string from the field initializer. The copy constructor and
            /// deserialization overwrite it, so a clone carries the same ID as its source. The
            /// setter accepts any string, including null.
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

            /// <summary>
            /// This is also the only text that ToString returns.
            /// </summary>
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

            public string strType
            {
                set
                {
                    this.m_strType = value;
                }
                get
                {
                    return this.m_strType;
                }
            }

            public string strAdditionalInfo
            {
                set
                {
                    this.m_strAdditionalInfo = value;
                }
                get
                {
                    return this.m_strAdditionalInfo;
                }
            }

            /// <summary>
            /// This value is read back only from streams whose version is at least 499045, so older
            /// streams leave it empty.
            /// </summary>
            public string strAdditionalInfo2
            {
                set
                {
                    this.m_strAdditionalInfo2 = value;
                }
                get
                {
                    return this.m_strAdditionalInfo2;
                }
            }

            /// <summary>
            /// This value is read back only in the 499052 block, together with strAdditionalInfo4
            /// and sNumberOfReplacements.
            /// </summary>
            public string strAdditionalInfo3
            {
                set
                {
                    this.m_strAdditionalInfo3 = value;
                }
                get
                {
                    return this.m_strAdditionalInfo3;
                }
            }

            public string strAdditionalInfo4
            {
                set
                {
                    this.m_strAdditionalInfo4 = value;
                }
                get
                {
                    return this.m_strAdditionalInfo4;
                }
            }


            public string strUnit
            {
                set
                {
                    this.m_strUnit = value;
                }
                get
                {
                    return this.m_strUnit;
                }
            }

            
            /// <summary>
            /// Read inside the first try block during deserialization, so a stream missing
            /// iTechnicalLifetime or iTechnicalLifetime_design leaves this empty.
            /// </summary>
            public string strQNGCode
            {
                set
                {
                    this.m_strQNGCode = value;
                }
                get
                {
                    return this.m_strQNGCode;
                }
            }

            /// <summary>
            /// Copied, written and read alongside strQNGCode, but this class keeps no link between
            /// the two values.
            /// </summary>
            public string strQNGCode_design
            {
                set
                {
                    this.m_strQNGCode_design = value;
                }
                get
                {
                    return this.m_strQNGCode_design;
                }
            }

            public string strQNGName
            {
                set
                {
                    this.m_strQNGName = value;
                }
                get
                {
                    return this.m_strQNGName;
                }
            }


            /// <summary>
            /// A plain string, separate from strObjectID. It is never generated, starts empty and
            /// is read back only from version 499050 on.
            /// </summary>
            public string strUUID
            {
                set
                {
                    this.m_strUUID = value;
                }
                get
                {
                    return this.m_strUUID;
                }
            }

            /// <summary>
            /// Refurbishment cycle in a
            /// </summary>
            public int iTechnicalLifetime
            {
                // There is no range check, so zero (also the initial value) or a negative number
                // of years is stored as given.
                set
                {
                    this.m_iTechnicalLifetime = value;
                }
                get
                {
                    return this.m_iTechnicalLifetime;
                }
            }

            /// <summary>
            /// Refurbishment cycle in a for design => on demonsration
            /// </summary>
            public int iTechnicalLifetime_design
            {
                set
                {
                    this.m_iTechnicalLifetime_design = value;
                }
                get
                {
                    return this.m_iTechnicalLifetime_design;
                }
            }

            /// <summary>
            /// Stored as Int16, so it cannot hold values beyond 32767. It is written with the Int16
            /// AddValue overload and read back with GetInt16.
            /// </summary>
            public Int16 sNumberOfReplacements
            {
                set
                {
                    this.m_sNumberOfReplacements = value;
                }
                get
                {
                    return this.m_sNumberOfReplacements;
                }
            }

            /// <summary>
            /// Amount
            /// </summary>
            public float fAmount
            {
                set
                {
                    this.m_fAmount = value;
                }
                get
                {
                    return this.m_fAmount;
                }
            }

            /// <summary>
            /// Area
            /// </summary>
            public float fArea
            {
                set
                {
                    this.m_fArea = value;
                }
                get
                {
                    return this.m_fArea;
                }
            }

            /// <summary>
            /// Thickness
            /// </summary>
            public float fThickness
            {
                set
                {
                    this.m_fThickness = value;
                }
                get
                {
                    return this.m_fThickness;
                }
            }

            /// <summary>
            /// Volume
            /// </summary>
            public float fVolume
            {
                set
                {
                    this.m_fVolume = value;
                }
                get
                {
                    return this.m_fVolume;
                }
            }

            /// <summary>
            /// Weight in Kg
            /// </summary>
            public float fWeight
            {
                // Read back only for streams of version 49902 or higher, and only if every read
                // before it in the same try block succeeded.
                set
                {
                    this.m_fWeight = value;
                }
                get
                {
                    return this.m_fWeight;
                }
            }


            /// <summary>
            /// Global Worming Potential in kg C02 equ
            /// </summary>
            public float fGWP
            {
                // fGWP and fPENRT are not among the values GetObjectData writes, so both hold 0.0
                // after a serialization round trip. Only the copy constructor carries them over.
                set
                {
                    this.m_fGWP = value;
                }
                get
                {
                    return this.m_fGWP;
                }
            }

            /// <summary>
            /// Primary Primary energy, nonrenewable in MJ
            /// </summary>
            public float fPENRT
            {
                set
                {
                    this.m_fPENRT = value;
                }
                get
                {
                    return this.m_fPENRT;
                }
            }



            /// <summary>
            /// Cost group DIN 276 in Kg (e.g. 311 or 433)
            /// </summary>
            public Int16 sCostGroupDIN276
            {
                // An Int16 holds three-digit groups such as 311 or 433. No range is checked, and 0
                // is the initial value.
                set
                {
                    this.m_sCostGroupDIN276 = value;
                }
                get
                {
                    return this.m_sCostGroupDIN276;
                }
            }

            /// <summary>
            /// DIN 276 KG separability attributes
            /// </summary>
            public bool ConsideredAsNewForKG300_LCA
            {
                set
                {
                    this.m_bConsideredAsNewForKG300_LCA = value;
                }
                get
                {
                    return this.m_bConsideredAsNewForKG300_LCA;
                }
            }

            /// <summary>
            /// DIN 276 KG separability attributes
            /// </summary>
            public bool ConsideredAsExistingForKG300_LCA
            {
                set
                {
                    this.m_bConsideredAsExistingForKG300_LCA = value;
                }
                get
                {
                    return this.m_bConsideredAsExistingForKG300_LCA;
                }
            }

            /// <summary>
            /// DIN 276 KG separability renewable raw materials
            /// </summary>
            public bool IsConsideredForBuildingMassOfRenewableRawMaterials
            {
                // This is the only flag whose initial value is true, so a new object reports true
                // until a caller sets it.
                set
                {
                    this.m_bConsideredForBuildingMassOfRenewableRawMaterials = value;
                }
                get
                {
                    return this.m_bConsideredForBuildingMassOfRenewableRawMaterials;
                }
            }

        #endregion



            /// <summary>
            /// clone the whole object
            /// </summary>
            /// <returns></returns>
            public System.Object Clone()
            {
                // Returns the same copy as CloneThis, typed as object to meet ICloneable.
                return this.CloneThis();
            }

            /// <summary>
            /// The typed counterpart of Clone, so callers get LCACalculationData without a cast.
            /// </summary>
            public DIN18599DataModel.LCA.LCACalculationData CloneThis()
            {
                return new LCACalculationData(this);
            }
            /// <summary>
            /// Field initializers run before this body, so the new object already has a fresh GUID
            /// and all defaults. With a null source it returns exactly that, like a newly
            /// constructed object.
            /// </summary>
            public LCACalculationData(LCACalculationData pExistingObject)
            {
                if(pExistingObject == null)
                {
                    return;
                }

                // Copying strObjectID makes the copy share its source's ID. A caller that needs a
                // distinct identity has to assign a new ID afterwards.
                this.strObjectID = pExistingObject.strObjectID;
                this.strName = pExistingObject.strName;
                this.fAmount = pExistingObject.fAmount;
                this.iTechnicalLifetime = pExistingObject.iTechnicalLifetime;
                this.iTechnicalLifetime_design = pExistingObject.iTechnicalLifetime_design;
                this.sNumberOfReplacements = pExistingObject.sNumberOfReplacements;
                this.strQNGCode = pExistingObject.strQNGCode;
                this.strQNGCode_design = pExistingObject.strQNGCode_design;
                this.strQNGName = pExistingObject.strQNGName;
                this.strUUID = pExistingObject.strUUID;
                this.fWeight = pExistingObject.fWeight;
                this.strAdditionalInfo = pExistingObject.strAdditionalInfo;
                this.strAdditionalInfo2 = pExistingObject.strAdditionalInfo2;
                this.strAdditionalInfo3 = pExistingObject.strAdditionalInfo3;
                this.strAdditionalInfo4 = pExistingObject.strAdditionalInfo4;
                this.fArea = pExistingObject.fArea;
                this.fThickness = pExistingObject.fThickness;
                this.fVolume = pExistingObject.fVolume;
                this.strType = pExistingObject.strType;
                // fGWP and fPENRT are copied here even though GetObjectData leaves them out.
                this.fGWP = pExistingObject.fGWP;
                this.fPENRT = pExistingObject.fPENRT;
                this.strUnit = pExistingObject.strUnit;
                this.sCostGroupDIN276 = pExistingObject.sCostGroupDIN276;
                this.ConsideredAsNewForKG300_LCA = pExistingObject.ConsideredAsNewForKG300_LCA;
                this.ConsideredAsExistingForKG300_LCA = pExistingObject.ConsideredAsExistingForKG300_LCA;
                // This copies all 26 properties. A new property must be added here, to
                // GetObjectData and to the deserialization constructor, or clones and saved
                // streams will lose it.
                this.IsConsideredForBuildingMassOfRenewableRawMaterials = pExistingObject.IsConsideredForBuildingMassOfRenewableRawMaterials;

            }

        #region Constructor, Destructor & Clear

            /// <summary>
            /// Constructor
            /// </summary>
            public LCACalculationData()
            {

            }

        #endregion

            /// <summary>
            /// testing porposes
            /// </summary>
            /// <returns></returns>
            public override string ToString()
            {
                // Returns strName alone, so two items with the same name print alike, and an
                // unnamed item prints as an empty string.
                return this.strName;
            }


        #region Serialization

            /// <summary>
            /// constructor for deserialisation
            /// </summary>
            /// <param name="info"></param>
            /// <param name="context"></param>
            protected LCACalculationData(SerializationInfo info, StreamingContext context) 
            {
                bool blnSerInfoFound = false;
                int intSerializationVersion;

                // check if version info is there
                foreach(SerializationEntry entry in info)
                {
                    // Scanning the entries first avoids the exception that GetInt32 would throw
                    // for a missing key.
                    if(entry.Name == "m_SerVersionLCACalculationData")
                    {
                        blnSerInfoFound = true;
                        break;
                    }
                }

                // no deserialize if no serinfo was found
                if(blnSerInfoFound == false)
                {
                    // Without a version entry nothing is read, so every field keeps its
                    // initializer value, including a newly generated strObjectID.
                    return;
                }

                // The stored version, not this object's own m_SerVersionLCACalculationData, steers
                // the reads below. That field always keeps 499052, so a loaded object is written
                // back with the current version and all current keys.
                intSerializationVersion = info.GetInt32("m_SerVersionLCACalculationData");


                // try the actual properties. if they do not exist in the subsequent overwriting method it will not be overwritten
                try
                {
                    // Reads in this try stop at the first missing key. For example, if
                    // iTechnicalLifetime_design is absent, the exception skips strQNGCode,
                    // strQNGCode_design, fAmount and fWeight, which keep their initial values.
                    this.iTechnicalLifetime = info.GetInt32("iTechnicalLifetime");
                    this.iTechnicalLifetime_design = info.GetInt32("iTechnicalLifetime_design");
                    this.strQNGCode = info.GetString("strQNGCode");
                    this.strQNGCode_design = info.GetString("strQNGCode_design");
                    this.fAmount = info.GetSingle("fAmount");

                    // A stream of version 49902 or 499052 reads fWeight here, while one of version
                    // 49901 leaves it at 0.0.
                    if(intSerializationVersion >= 49902)
                    {
                        this.fWeight = info.GetSingle("fWeight");
                    }
                }
                catch
                {

                }

                // These reads sit outside any try. Once a stream's version reaches a threshold,
                // every key in that block must be present, or the exception leaves the constructor
                // and deserialization fails.
                if(intSerializationVersion >= 49903)
                {
                    this.strObjectID = info.GetString("strObjectID");
                    this.strName = info.GetString("strName");
                }
                if(intSerializationVersion >= 49904)
                {
                    this.strAdditionalInfo = info.GetString("strAdditionalInfo");
                }
                if(intSerializationVersion >= 499045)
                {
                    this.strAdditionalInfo2 = info.GetString("strAdditionalInfo2");
                }
                if(intSerializationVersion >= 499046)
                {
                    this.fArea = info.GetSingle("fArea");
                    this.fThickness = info.GetSingle("fThickness");
                    this.fVolume = info.GetSingle("fVolume");
                }
                if(intSerializationVersion >= 499047)
                {
                    this.strType = info.GetString("strType");
                }
                // The thresholds rise in order. For example, a stream of version 499048 reads
                // everything up to strQNGName and leaves strUnit, strUUID, sCostGroupDIN276 and
                // the 499052 block at their defaults.
                if(intSerializationVersion >= 499048)
                {
                    this.strQNGName = info.GetString("strQNGName");
                }
                if(intSerializationVersion >= 499049)
                {
                    this.strUnit= info.GetString("strUnit");
                }
                if(intSerializationVersion >= 499050)
                {
                    this.strUUID= info.GetString("strUUID");
                }
                if(intSerializationVersion >= 499051)
                {
                    this.sCostGroupDIN276 = info.GetInt16("sCostGroupDIN276");
                }
                // The current version, 499052, passes every check above, so an object written by
                // this class is read back completely, apart from fGWP and fPENRT.
                if(intSerializationVersion >= 499052)
                {
                    this.sNumberOfReplacements = info.GetInt16("sNumberOfReplacements");
                    this.strAdditionalInfo3 = info.GetString("strAdditionalInfo3");
                    this.strAdditionalInfo4 = info.GetString("strAdditionalInfo4");
                    // A stream of this version without the three flags keeps the initial values:
                    // false, false and true.
                    try
                    {
                        this.ConsideredAsNewForKG300_LCA = info.GetBoolean("ConsideredAsNewForKG300_LCA");
                        this.ConsideredAsExistingForKG300_LCA = info.GetBoolean("ConsideredAsExistingForKG300_LCA");
                        this.IsConsideredForBuildingMassOfRenewableRawMaterials = info.GetBoolean("IsConsideredForBuildingMassOfRenewableRawMaterials");
                    }
                    catch
                    {

                    }
                }
            }

            /// <summary>
            /// Serialization 
            /// </summary>
            /// <param name="info"></param>
            /// <param name="context"></param>
            public void GetObjectData(SerializationInfo info, StreamingContext context)
            {
                // The version is added under the exact name the reader scans for. Renaming this
                // key would make the reader treat every stream as unversioned and read nothing.
                info.AddValue("m_SerVersionLCACalculationData", this.m_SerVersionLCACalculationData);


                // Every key is written regardless of version, and the reader chooses which ones to
                // use from the version it finds.
                info.AddValue("strObjectID", this.strObjectID);
                info.AddValue("strName", this.strName);
                info.AddValue("iTechnicalLifetime", this.iTechnicalLifetime);
                info.AddValue("iTechnicalLifetime_design", this.iTechnicalLifetime_design);
                info.AddValue("strQNGCode", this.strQNGCode);
                info.AddValue("strQNGCode_design", this.strQNGCode_design);
                info.AddValue("fAmount", this.fAmount);
                info.AddValue("fWeight", this.fWeight);
                info.AddValue("strAdditionalInfo", this.strAdditionalInfo);
                info.AddValue("strAdditionalInfo2", this.strAdditionalInfo2);
                info.AddValue("fArea", this.fArea);
                info.AddValue("fThickness", this.fThickness);
                info.AddValue("fVolume", this.fVolume);
                info.AddValue("strType", this.strType);
                info.AddValue("strQNGName", this.strQNGName);
                info.AddValue("strUnit", this.strUnit);
                info.AddValue("strUUID", this.strUUID);
                // Written from the Int16 property, so the stored type matches GetInt16 on the read
                // side.
                info.AddValue("sCostGroupDIN276", this.sCostGroupDIN276);
                info.AddValue("strAdditionalInfo3", this.strAdditionalInfo3);
                info.AddValue("strAdditionalInfo4", this.strAdditionalInfo4);
                info.AddValue("sNumberOfReplacements", this.sNumberOfReplacements);
                info.AddValue("ConsideredAsNewForKG300_LCA", this.ConsideredAsNewForKG300_LCA);
                info.AddValue("ConsideredAsExistingForKG300_LCA", this.ConsideredAsExistingForKG300_LCA);
                info.AddValue("IsConsideredForBuildingMassOfRenewableRawMaterials", this.IsConsideredForBuildingMassOfRenewableRawMaterials);
            }
        #endregion

            /// <summary>
            /// Zeroes the seven float values, including fGWP and fPENRT. Names, codes, lifetimes,
            /// replacement count, cost group and flags stay as they are.
            /// </summary>
            public void ResetAll()
            {
                this.fAmount = 0.0f;
                this.fArea = 0.0f;
                this.fThickness = 0.0f;
                this.fVolume = 0.0f;
                this.fWeight = 0.0f;
                this.fGWP = 0.0f;
                this.fPENRT = 0.0f;
            }

            /// <summary>
            /// Zeroes only fGWP and fPENRT and leaves the quantities, so it is a narrower form of
            /// ResetAll.
            /// </summary>
            public void ResetGWPPENRT()
            {
                this.fGWP = 0.0f;
                this.fPENRT = 0.0f;
            }
    }
}
