/*
 * Describes one elevator for the life-cycle assessment. It holds four enum choices (usage
 * category, efficiency class, nominal load, velocity), each paired with a report text, plus two
 * LCACalculationData objects named BaseComponent and FloorDepending. Copying is deep: the copy
 * constructor builds new LCACalculationData instances from the source's ones. GetObjectData writes
 * the enums, texts and both nested objects, and the formatter handles the nested ones through
 * their own GetObjectData. The deserialization constructor reads more groups the higher the stored
 * version is.
 */
using System;
using System.Text;
using System.Runtime.Serialization;

using System.Runtime.InteropServices;
namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// Uses the same COM and ISerializable setup as LCACalculationData. The two nested
    /// LCACalculationData fields start as new empty instances and are null only if a caller assigns
    /// null.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable()]            // for remoting and file serialization
    public class LCAElevator : ISerializable, ICloneable
    {
        #region Attributes

            /// <summary>
            /// used for serialization and saving as binary or remoting
            /// </summary>
            private int m_SerVersionLCAElevator = 5;

            /// <summary>
            /// ObjectGuid
            /// </summary>
            private string m_strObjectID = System.Guid.NewGuid().ToString();

            /// <summary>
            /// Name
            /// </summary>
            private string m_strName = "";

            /// <summary>
            /// Usage category
            /// </summary>
            private DIN18599DataModel.LCA.LCAEnums.CategoryElevatorUsage m_enumCategory = DIN18599DataModel.LCA.LCAEnums.CategoryElevatorUsage.NotSet;
            
            /// <summary>
            /// Usage category text for the report
            /// </summary>
            private string m_strCategoryForReport = "";
            
            /// <summary>
            /// Efficiency class
            /// </summary>
            private DIN18599DataModel.LCA.LCAEnums.EfficiencyClass m_enumEfficiencyClass = DIN18599DataModel.LCA.LCAEnums.EfficiencyClass.NotSet;

            /// <summary>
            /// Efficiency class text for the report
            /// </summary>
            private string m_strEfficiencyClassForReport = "";
            
            /// <summary>
            /// Nominal load
            /// </summary>
            private DIN18599DataModel.LCA.LCAEnums.NominalLoad m_enumNominalLoad = DIN18599DataModel.LCA.LCAEnums.NominalLoad.NotSet;

            /// <summary>
            /// Nominal load text for the report
            /// </summary>
            private string m_strNominalLoadForReport = "";
            
            /// <summary>
            /// Velocity
            /// </summary>
            private DIN18599DataModel.LCA.LCAEnums.Velocity m_enumVelocity = DIN18599DataModel.LCA.LCAEnums.Velocity.NotSet;

            /// <summary>
            /// Velocity text for the report
            /// </summary>
            private string m_strVelocityForReport = "";

            /// <summary>
            /// The ecological calculation data for the base component
            /// </summary>
            private LCACalculationData m_theLCACalculationElements_BaseComponent = new LCACalculationData();

            /// <summary>
            /// The ecological calculation data for the trip dependent environmental burdens
            /// </summary>
            private LCACalculationData m_theLCACalculationElements_FloorDepending = new LCACalculationData();

        #endregion

        #region Properties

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

            /// <summary>
            /// NotSet is the initial value for this enum and the other three. The report texts are
            /// separate fields, not derived from the enums here, so setting one does not change the
            /// other.
            /// </summary>
            public DIN18599DataModel.LCA.LCAEnums.CategoryElevatorUsage enumCategory
            {
                set
                {
                    this.m_enumCategory = value;
                }
                get
                {
                    return this.m_enumCategory;
                }
            }

            public string strCategoryForReport
            {
                set
                {
                    this.m_strCategoryForReport = value;
                }
                get
                {
                    return this.m_strCategoryForReport;
                }
            }

            public DIN18599DataModel.LCA.LCAEnums.EfficiencyClass enumEfficiencyClass
            {
                set
                {
                    this.m_enumEfficiencyClass = value;
                }
                get
                {
                    return this.m_enumEfficiencyClass;
                }
            }

            public string strEfficiencyClassForReport
            {
                set
                {
                    this.m_strEfficiencyClassForReport = value;
                }
                get
                {
                    return this.m_strEfficiencyClassForReport;
                }
            }


            public DIN18599DataModel.LCA.LCAEnums.NominalLoad enumNominalLoad
            {
                set
                {
                    this.m_enumNominalLoad = value;
                }
                get
                {
                    return this.m_enumNominalLoad;
                }
            }

            public string strNominalLoadForReport
            {
                set
                {
                    this.m_strNominalLoadForReport = value;
                }
                get
                {
                    return this.m_strNominalLoadForReport;
                }
            }


            public DIN18599DataModel.LCA.LCAEnums.Velocity enumVelocity
            {
                set
                {
                    this.m_enumVelocity = value;
                }
                get
                {
                    return this.m_enumVelocity;
                }
            }

            public string strVelocityForReport
            {
                set
                {
                    this.m_strVelocityForReport = value;
                }
                get
                {
                    return this.m_strVelocityForReport;
                }
            }        
        
            /// <summary>
            /// The ecological calculation data for the base component
            /// </summary>
            public LCACalculationData theLCACalculationElements_BaseComponent
            {
                // Stores the reference as given, so the elevator and the caller then share one
                // LCACalculationData object, and null is kept as null.
                set
                {
                    this.m_theLCACalculationElements_BaseComponent = value;
                }
                get
                {
                    return this.m_theLCACalculationElements_BaseComponent;
                }
            }
        

            /// <summary>
            /// The ecological calculation data for the trip dependent environmental burdens
            /// </summary>
            public LCACalculationData theLCACalculationElements_FloorDepending
            {
                set
                {
                    this.m_theLCACalculationElements_FloorDepending = value;
                }
                get
                {
                    return this.m_theLCACalculationElements_FloorDepending;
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

            public DIN18599DataModel.LCA.LCAElevator CloneThis()
            {
                return new LCAElevator(this);
            }
            /// <summary>
            /// Initializers first create two fresh LCACalculationData objects, so a null child in
            /// the source becomes an empty child in the copy rather than null.
            /// </summary>
            public LCAElevator(LCAElevator pExistingObject)
            {
                if(pExistingObject == null)
                {
                    return;
                }

                // The copy shares its source's ID instead of the GUID generated by the
                // initializer.
                this.strObjectID = pExistingObject.strObjectID;
                this.strName = pExistingObject.strName;
                this.enumCategory = pExistingObject.enumCategory;
                this.enumEfficiencyClass = pExistingObject.enumEfficiencyClass;
                this.enumNominalLoad = pExistingObject.enumNominalLoad;
                this.enumVelocity = pExistingObject.enumVelocity;
                this.strCategoryForReport = pExistingObject.strCategoryForReport;
                this.strEfficiencyClassForReport = pExistingObject.strEfficiencyClassForReport;
                this.strNominalLoadForReport = pExistingObject.strNominalLoadForReport;
                this.strVelocityForReport = pExistingObject.strVelocityForReport;
                // Each non-null child is copied through LCACalculationData's copy constructor, so
                // changing a child of the clone leaves the source's child untouched.
                if(pExistingObject.theLCACalculationElements_BaseComponent != null)
                {
                    this.theLCACalculationElements_BaseComponent = new LCACalculationData(pExistingObject.theLCACalculationElements_BaseComponent);
                }
                if(pExistingObject.theLCACalculationElements_FloorDepending != null)
                {
                    this.theLCACalculationElements_FloorDepending = new LCACalculationData(pExistingObject.theLCACalculationElements_FloorDepending);
                }
            }

        #region Constructor, Destructor & Clear

            /// <summary>
            /// Constructor
            /// </summary>
            public LCAElevator()
            {
            }

        #endregion

        #region Serialization

            /// <summary>
            /// constructor for deserialisation
            /// </summary>
            /// <param name="info"></param>
            /// <param name="context"></param>
            protected LCAElevator(SerializationInfo info, StreamingContext context) 
            {
                // The version key is read without a check, so a stream without it throws before
                // anything else is read.
                int intSerializationVersion = info.GetInt32("m_SerVersionLCAElevator");
                // The enum reads share one try block. If enumEfficiencyClass is missing, for
                // example, enumNominalLoad and enumVelocity are skipped too and stay NotSet, while
                // enumCategory keeps the value already read.
                try
                {
                    this.enumCategory = (DIN18599DataModel.LCA.LCAEnums.CategoryElevatorUsage)info.GetValue("enumCategory", typeof(DIN18599DataModel.LCA.LCAEnums.CategoryElevatorUsage));
                    this.enumEfficiencyClass = (DIN18599DataModel.LCA.LCAEnums.EfficiencyClass)info.GetValue("enumEfficiencyClass", typeof(DIN18599DataModel.LCA.LCAEnums.EfficiencyClass));
                    this.enumNominalLoad = (DIN18599DataModel.LCA.LCAEnums.NominalLoad)info.GetValue("enumNominalLoad", typeof(DIN18599DataModel.LCA.LCAEnums.NominalLoad));
                    this.enumVelocity = (DIN18599DataModel.LCA.LCAEnums.Velocity)info.GetValue("enumVelocity", typeof(DIN18599DataModel.LCA.LCAEnums.Velocity));
                 }
                catch
                {                    
                }

                // These thresholds use greater-than: version 3 adds ID and name, 4 adds the report
                // texts, and 5 adds the nested objects. The reads sit outside any try, so a
                // missing key at a qualifying version fails deserialization.
                if(intSerializationVersion > 2)
                {
                    this.strObjectID = info.GetString("strObjectID");
                    this.strName= info.GetString("strName");
                }
                if(intSerializationVersion > 3)
                {
                    this.strCategoryForReport = info.GetString("strCategoryForReport");
                    this.strEfficiencyClassForReport = info.GetString("strEfficiencyClassForReport");
                    this.strNominalLoadForReport= info.GetString("strNominalLoadForReport");
                    this.strVelocityForReport= info.GetString("strVelocityForReport");             
                }
                if(intSerializationVersion > 4)
                {
                    // GetValue rebuilds each child through LCACalculationData's deserialization
                    // constructor. Streams of version 4 or lower keep the empty children the field
                    // initializers created.
                    this.theLCACalculationElements_BaseComponent = (LCACalculationData)info.GetValue("theLCACalculationElements_BaseComponent", typeof(LCACalculationData));
                    this.theLCACalculationElements_FloorDepending = (LCACalculationData)info.GetValue("theLCACalculationElements_FloorDepending", typeof(LCACalculationData));
                }
            }

            /// <summary>
            /// Serialization 
            /// </summary>
            /// <param name="info"></param>
            /// <param name="context"></param>
            public void GetObjectData(SerializationInfo info, StreamingContext context)
            {
                // The current version is 5, which passes all three checks in the reader, so every
                // written entry is read back.
                info.AddValue("m_SerVersionLCAElevator", this.m_SerVersionLCAElevator);
                info.AddValue("strObjectID", this.strObjectID);
                info.AddValue("strName", this.strName);
                info.AddValue("enumCategory", this.enumCategory);
                info.AddValue("enumEfficiencyClass", this.enumEfficiencyClass);
                info.AddValue("enumNominalLoad", this.enumNominalLoad);
                info.AddValue("enumVelocity", this.enumVelocity);
                info.AddValue("strCategoryForReport", this.strCategoryForReport);
                info.AddValue("strEfficiencyClassForReport", this.strEfficiencyClassForReport);
                info.AddValue("strNominalLoadForReport", this.strNominalLoadForReport);
                info.AddValue("strVelocityForReport", this.strVelocityForReport);
                // The nested objects are added as objects, so the formatter stores each with its
                // own version entry and keys, which that class's reader then interprets.
                info.AddValue("theLCACalculationElements_BaseComponent", this.theLCACalculationElements_BaseComponent);
                info.AddValue("theLCACalculationElements_FloorDepending", this.theLCACalculationElements_FloorDepending);
            }
        #endregion
    }
}
