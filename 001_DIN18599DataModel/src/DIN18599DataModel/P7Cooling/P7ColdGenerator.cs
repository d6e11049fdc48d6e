/*
 * Holds serializable, COM-visible data classes for the cooling part of a building model: three
 * cold generator component variants (ground probes, ground water and the one suffixed RV), two
 * circuit kinds with their distribution classes, and a cold water emission class. All these
 * classes share one pattern. A copy constructor does the copying and every clone method ends in
 * it. An internal constructor taking ID, name and building applies defaults. GetObjectData and a
 * protected constructor write and read named SerializationInfo entries after the base class has
 * handled its own. The generator components stamp a version number on save and read later-added
 * fields only when the stored number is high enough. The circuits create their distributions and
 * emissions, keep them in the inherited m_AddOns and m_P2Emissions collections, and pass Reset
 * down to their distributions and to a results object that is never saved.
 */
using System;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters;
using System.Runtime.Serialization.Formatters.Soap;

using DIN18599DataModel.DIN18599Enumerations;					// all enumerations
using DIN18599DataModel.P0GeneralModel;                // P0 general model classes
using DIN18599DataModel.P7Cooling;

namespace DIN18599DataModel.P7Cooling
{
	//============================================================================================
	//	final specialization classes
	//============================================================================================
	#region final Import and Export classes for CoolingGenerator

	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdGeneratorComponentGroundProbes : P7ColdGeneratorComponent, ISerializable, ICloneable
	{
		/// <summary>
		/// Clone hook shared by the model hierarchy. It returns a new ground probes component built
		/// by the copy constructor, so exactly the fields copied there, plus whatever the base copy
		/// constructor copies, carry over to the clone.
		/// </summary>
		public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdGeneratorComponentGroundProbes( this );
		}

		/// <summary>
		/// ICloneable entry point typed as object. It forwards to CloneThis, so it yields the same
		/// kind of independent copy as CloneLeaf.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// Typed clone call. All three clone methods build the new object through the copy
		/// constructor, so a field added to this class must also be copied there or clones will
		/// hold its initializer value.
		/// </summary>
		public P7ColdGeneratorComponentGroundProbes CloneThis()
		{
			return new P7ColdGeneratorComponentGroundProbes( this );
		}

		// object definitions: begin             
		private Int32	m_SerVersionP7ColdGeneratorComponentGroundProbes = 49901;

		/// <summary>
		/// Each field below is saved and restored under a key equal to its own name. Renaming a
		/// field without also changing the key strings in GetObjectData and the deserialization
		/// constructor breaks the loading of files already written.
		/// </summary>
		private Int16			m_enumProbeType;
		private float			m_flt_ES;
		private Int16			m_sNumProbes;
		private float			m_fq_ES;
		private Int16			m_enumGroundType;
		private Int16			m_enumGroundProbesPumpType;
		private Int16			m_enumGroundProbesPumpControl;
		/// <summary>
		/// Starts as an empty P0MonthlyValue, so a newly constructed object does not hold null
		/// here. Only the property setter or loading a stream that stored null can make this field
		/// null.
		/// </summary>
		private P0GeneralModel.P0MonthlyValue	m_QC_reg_GS = new P0GeneralModel.P0MonthlyValue();
		/// <summary>
		/// Read on load only when the stored version is at least 49901. Objects loaded from a
		/// stream stamped lower keep the float default of 0 here.
		/// </summary>
		private float m_fRequiredProbeLength;
		// object definitions: end               


		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdGeneratorComponentGroundProbes( P7ColdGeneratorComponentGroundProbes pExistingObject )
			: base( pExistingObject )
		{
			// With a null source, this class's own fields keep their initializer values: zeros and
			// an empty monthly value.
			if( pExistingObject == null ) return;
			
			// Scalar settings are copied as values, after the base copy constructor has already
			// run for the inherited part.
			m_enumProbeType								= pExistingObject.m_enumProbeType;						
			m_flt_ES									= pExistingObject.m_flt_ES;									
			m_sNumProbes								= pExistingObject.m_sNumProbes;							
			m_fq_ES                                     = pExistingObject.m_fq_ES;                                  
			m_enumGroundType                            = pExistingObject.m_enumGroundType;                         
			m_enumGroundProbesPumpType                  = pExistingObject.m_enumGroundProbesPumpType;               
			m_enumGroundProbesPumpControl               = pExistingObject.m_enumGroundProbesPumpControl;            
			// The clone gets its own P0MonthlyValue constructed from the source's, not the same
			// reference. When the source holds null, the empty instance from the field initializer
			// stays in place, so a clone never inherits a null here.
			if( pExistingObject.m_QC_reg_GS			 != null ) m_QC_reg_GS			= new P0GeneralModel.P0MonthlyValue( pExistingObject.m_QC_reg_GS		);
			m_fRequiredProbeLength = pExistingObject.m_fRequiredProbeLength;
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdGeneratorComponentGroundProbes()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdGeneratorComponentGroundProbes()
		{
		}


		/// <summary>
		/// Path used when the model creates a new component. The base constructor takes ID, name
		/// and building, and then SetDefaults applies building-dependent defaults on top of the
		/// zero-initialized fields of this class.
		/// </summary>
		internal P7ColdGeneratorComponentGroundProbes( string pID, string pName,
								  DIN18599Building pParentP7DIN18599Building )
			: base( pID, pName, pParentP7DIN18599Building )
		{
			SetDefaults( pParentP7DIN18599Building );															
			return;
		}

		/// <summary>
		/// Kept as a raw Int16 code. The setter stores any value without a range check, so it is up
		/// to the caller to keep it within the codes the rest of the model understands.
		/// </summary>
		public Int16 enumProbeType																										
		{
			get																															
			{																															
				return m_enumProbeType;																									
			}
			set																									
			{
				m_enumProbeType = value;
			}
		}
		/// <summary>
		/// Plain float accessor without validation; negative values and NaN are stored and saved as
		/// given.
		/// </summary>
		public float flt_ES																							
		{																															
			get																																									
			{																															
				return m_flt_ES;																									
			}
			set																									
			{
				m_flt_ES = value;
			}
		}
		/// <summary>
		/// Int16 count stored as given; the setter does not reject zero or negative numbers.
		/// </summary>
		public Int16 sNumProbes																							
		{																															
			get																																
			{																															
				return m_sNumProbes;																									
			}
			set																							
			{
				m_sNumProbes = value;
			}
		}
		public float fq_ES                                                                                                                                      
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                               
			{                                                                                                                                                               
				return m_fq_ES;                                                                                                                                              
			}
			set                                                                                                                                     
			{
				m_fq_ES = value;
			}
		}
		public Int16 enumGroundType                                                                                                                                     
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                 
			{                                                                                                                                                               
				return m_enumGroundType;                                                                                                                                     
			}
			set                                                                                                                                     
			{
				m_enumGroundType = value;
			}
		}
		public Int16 enumGroundProbesPumpType                                                                                                                           
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                           
			{                                                                                                                                                               
				return m_enumGroundProbesPumpType;                                                                                                                           
			}
			set                                                                                                                             
			{
				m_enumGroundProbesPumpType = value;
			}
		}
		public Int16 enumGroundProbesPumpControl                                                                                                                        
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                   
			{                                                                                                                                                               
				return m_enumGroundProbesPumpControl;                                                                                                                        
			}
			set                                                                                                                                 
			{
				m_enumGroundProbesPumpControl = value;
			}
		}
		/// <summary>
		/// The getter hands out the live instance, so a caller that edits it changes this
		/// component's monthly data directly. The setter stores the given reference, and a null
		/// stored here is written as null on save.
		/// </summary>
		public P0GeneralModel.P0MonthlyValue QC_reg_GS                                                                                                                  
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                        
			{                                                                                                                                                               
				return m_QC_reg_GS;                                                                                                                                          
			}
			set                                                                                                                                
			{
				m_QC_reg_GS = value;
			}
		}
		/// <summary>
		/// Saved on every save. On load it is restored only from streams stamped 49901 or higher.
		/// </summary>
		public float fRequiredProbeLength
		{
			get
			{
				return m_fRequiredProbeLength;
			}
			set
			{
				m_fRequiredProbeLength = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdGeneratorComponentGroundProbes( SerializationInfo pInfoP7ColdGeneratorComponentGroundProbes, StreamingContext pContextP7ColdGeneratorComponentGroundProbes )
			: base( pInfoP7ColdGeneratorComponentGroundProbes, pContextP7ColdGeneratorComponentGroundProbes )
		{
			// The version written by GetObjectData decides which optional keys this stream holds.
			// GetInt32 throws when the key is missing, so every stream loaded here must carry it.
			Int32 iVersionPower = pInfoP7ColdGeneratorComponentGroundProbes.GetInt32( "m_SerVersionP7ColdGeneratorComponentGroundProbes" );

			// From here to m_QC_reg_GS every key is read unconditionally. A stream lacking any of
			// them makes GetInt16, GetSingle or GetValue throw, and the whole object fails to
			// load.
			m_enumProbeType								= pInfoP7ColdGeneratorComponentGroundProbes.GetInt16		( "m_enumProbeType"									);								
			m_flt_ES									= pInfoP7ColdGeneratorComponentGroundProbes.GetSingle		( "m_flt_ES"										);											
			m_sNumProbes								= pInfoP7ColdGeneratorComponentGroundProbes.GetInt16		( "m_sNumProbes"									);									
			m_fq_ES                                     = pInfoP7ColdGeneratorComponentGroundProbes.GetSingle		( "m_fq_ES"                                         );                                          
			m_enumGroundType                            = pInfoP7ColdGeneratorComponentGroundProbes.GetInt16		( "m_enumGroundType"                                );                                          
			m_enumGroundProbesPumpType                  = pInfoP7ColdGeneratorComponentGroundProbes.GetInt16		( "m_enumGroundProbesPumpType"                      );                                          
			m_enumGroundProbesPumpControl               = pInfoP7ColdGeneratorComponentGroundProbes.GetInt16		( "m_enumGroundProbesPumpControl"                   );                                          
			// GetValue returns the stored object as is. If null was saved, the field becomes null
			// here and replaces the empty instance from the field initializer.
			m_QC_reg_GS									= (P0GeneralModel.P0MonthlyValue) pInfoP7ColdGeneratorComponentGroundProbes.GetValue( "m_QC_reg_GS", typeof(P0GeneralModel.P0MonthlyValue)  );
			// Example: a stream stamped 49901 supplies the probe length, while one stamped 49900
			// skips this read and the length stays 0. Either way the field initializer has already
			// set the version field to 49901, so the next save writes 49901 together with the
			// current length.
			if( iVersionPower >= 49901 )
				m_fRequiredProbeLength = pInfoP7ColdGeneratorComponentGroundProbes.GetSingle( "m_fRequiredProbeLength" );
		}

		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add additional member variables
			info.AddValue( "m_SerVersionP7ColdGeneratorComponentGroundProbes", m_SerVersionP7ColdGeneratorComponentGroundProbes );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_enumProbeType", m_enumProbeType );
			// Each key here must match the name the deserialization constructor asks for. It must
			// also differ from every key the base class adds, because SerializationInfo rejects a
			// name added twice.
			info.AddValue( "m_flt_ES", m_flt_ES );
			info.AddValue( "m_sNumProbes", m_sNumProbes );
			info.AddValue( "m_fq_ES", m_fq_ES );
			info.AddValue( "m_enumGroundType", m_enumGroundType );
			info.AddValue( "m_enumGroundProbesPumpType", m_enumGroundProbesPumpType );
			info.AddValue( "m_enumGroundProbesPumpControl", m_enumGroundProbesPumpControl );
			// Added as an object reference and serialized as part of the same object graph. A null
			// reference is stored as null and comes back as null on load.
			info.AddValue( "m_QC_reg_GS", m_QC_reg_GS );
			// Written on every save regardless of the version read at load, so a stream produced
			// by this method always satisfies the 49901 gate in the deserialization constructor.
			info.AddValue("m_fRequiredProbeLength", m_fRequiredProbeLength);
		}
	} // *** Ende: class P7ColdGeneratorComponentGroundProbes


    #endregion
    #region final Import and Export classes for CoolingGenerator

    /// <summary>
    /// AutoDual exposes the public members of this class to COM through a generated dual interface.
    /// Adding, removing or reordering public members therefore changes what COM clients see.
    /// </summary>
    [SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdGeneratorComponentGroundWater : P7ColdGeneratorComponent, ISerializable, ICloneable
	{
		/// <summary>
		/// Clone hook for the ground water component. As with the other generator components, the
		/// new object comes from the copy constructor.
		/// </summary>
		public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdGeneratorComponentGroundWater( this );
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis and returns the copy as object.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// Typed clone through the copy constructor. Fields not copied there keep their initializer
		/// values in the clone.
		/// </summary>
		public P7ColdGeneratorComponentGroundWater CloneThis()
		{
			return new P7ColdGeneratorComponentGroundWater( this );
		}

		// object definitions: begin             
		private Int32	m_SerVersionP7ColdGeneratorComponentGroundWater = 49901;

		/// <summary>
		/// Saved and restored under these exact names. On load, the stored version number gates
		/// only m_QC_reg_GW.
		/// </summary>
		private float			m_fm_dot_GW;
		private float			m_ftheta_W_Rueck;
		private Int16			m_enumGroundWaterPumpType;
		private Int16			m_enumGroundWaterPumpControl;
		/// <summary>
		/// Starts as an empty instance. Newly built objects, and objects loaded from streams that
		/// skip this key, therefore still hold a non-null monthly value.
		/// </summary>
		private P0GeneralModel.P0MonthlyValue	m_QC_reg_GW = new P0GeneralModel.P0MonthlyValue();
		// object definitions: end               


		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdGeneratorComponentGroundWater( P7ColdGeneratorComponentGroundWater pExistingObject )
			: base( pExistingObject )
		{
			// The monthly values in m_QC_reg_GW are deep copied. When the source holds null, the
			// clone keeps the empty P0MonthlyValue from the field initializer.
			if( pExistingObject == null ) return;
			
			// The scalar settings are copied as plain values. The inherited part has already been
			// copied by the base copy constructor before these lines run.
			m_fm_dot_GW									= pExistingObject.m_fm_dot_GW;								
			m_ftheta_W_Rueck							= pExistingObject.m_ftheta_W_Rueck;							
			m_enumGroundWaterPumpType                   = pExistingObject.m_enumGroundWaterPumpType;                
			m_enumGroundWaterPumpControl                = pExistingObject.m_enumGroundWaterPumpControl;             
			if( pExistingObject.m_QC_reg_GW			 != null ) m_QC_reg_GW			= new P0GeneralModel.P0MonthlyValue( pExistingObject.m_QC_reg_GW		);
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdGeneratorComponentGroundWater()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdGeneratorComponentGroundWater()
		{
		}


		/// <summary>
		/// Creation path for new components: base constructor with ID, name and building, then
		/// building-dependent defaults through SetDefaults.
		/// </summary>
		internal P7ColdGeneratorComponentGroundWater( string pID, string pName,
								  DIN18599Building pParentP7DIN18599Building )
			: base( pID, pName, pParentP7DIN18599Building )
		{
			SetDefaults( pParentP7DIN18599Building );															
			return;
		}

		/// <summary>
		/// Plain float accessor, like the other scalar properties here. Any value, including
		/// negative numbers or NaN, is stored and later saved as given.
		/// </summary>
		public float fm_dot_GW																											
		{																															
			get																															
			{																															
				return m_fm_dot_GW;																										
			}
			set																									
			{
				m_fm_dot_GW = value;
			}
		}
		/// <summary>
		/// Stored as given without a range check and saved under m_ftheta_W_Rueck.
		/// </summary>
		public float ftheta_W_Rueck																							
		{																															
			get																																								
			{																															
				return m_ftheta_W_Rueck;																									
			}
			set																									
			{
				m_ftheta_W_Rueck = value;
			}
		}
		/// <summary>
		/// Raw Int16 code. The setter does not check it against any list of valid codes.
		/// </summary>
		public Int16 enumGroundWaterPumpType                                                                                                                            
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                            
			{                                                                                                                                                               
				return m_enumGroundWaterPumpType;                                                                                                                            
			}
			set                                                                                                                     
			{
				m_enumGroundWaterPumpType = value;
			}
		}
		public Int16 enumGroundWaterPumpControl                                                                                                                         
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                    
			{                                                                                                                                                               
				return m_enumGroundWaterPumpControl;                                                                                                                         
			}
			set                                                                                                                         
			{
				m_enumGroundWaterPumpControl = value;
			}
		}
		/// <summary>
		/// Returns the stored reference itself, so changes made through it affect this component
		/// and are saved with it. Assigning null here makes the next save store null.
		/// </summary>
		public P0GeneralModel.P0MonthlyValue QC_reg_GW                                                                                                                  
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                        
			{                                                                                                                                                               
				return m_QC_reg_GW;                                                                                                                                          
			}
			set                                                                                                                                
			{
				m_QC_reg_GW = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdGeneratorComponentGroundWater( SerializationInfo pInfoP7ColdGeneratorComponentGroundWater, StreamingContext pContextP7ColdGeneratorComponentGroundWater )
			: base( pInfoP7ColdGeneratorComponentGroundWater, pContextP7ColdGeneratorComponentGroundWater )
		{
			// The version gates the monthly values added with 49901. An older file that lacks one
			// of the other keys throws during loading.
			Int32 iVersionPower = pInfoP7ColdGeneratorComponentGroundWater.GetInt32( "m_SerVersionP7ColdGeneratorComponentGroundWater" );

			// These four keys are read whatever version the stream carries.
			m_fm_dot_GW									= pInfoP7ColdGeneratorComponentGroundWater.GetSingle		( "m_fm_dot_GW"										);										
			m_ftheta_W_Rueck							= pInfoP7ColdGeneratorComponentGroundWater.GetSingle		( "m_ftheta_W_Rueck"								);									
			m_enumGroundWaterPumpType                   = pInfoP7ColdGeneratorComponentGroundWater.GetInt16		( "m_enumGroundWaterPumpType"                       );                                          
			m_enumGroundWaterPumpControl                = pInfoP7ColdGeneratorComponentGroundWater.GetInt16		( "m_enumGroundWaterPumpControl"                    );                                          
			// Files before 49901 (stamped 30068 or 30454) carry no monthly values; they stay empty.
			if( iVersionPower >= 49901 )
				m_QC_reg_GW = (P0GeneralModel.P0MonthlyValue) pInfoP7ColdGeneratorComponentGroundWater.GetValue( "m_QC_reg_GW", typeof(P0GeneralModel.P0MonthlyValue) );
			// After this assignment the object writes 49901 on its next save, whichever version
			// the stream carried. A stream loaded at an older number is thus stamped 49901, and
			// gets the monthly values key, when it is saved again.
			m_SerVersionP7ColdGeneratorComponentGroundWater = 49901;
		}

		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add additional member variables
			info.AddValue( "m_SerVersionP7ColdGeneratorComponentGroundWater", m_SerVersionP7ColdGeneratorComponentGroundWater );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_fm_dot_GW", m_fm_dot_GW );
			// This class lists ISerializable itself, so a formatter calling GetObjectData through
			// the interface reaches this method and not the base one, even though it is not an
			// override. The explicit base call above is what saves the inherited fields.
			info.AddValue( "m_ftheta_W_Rueck", m_ftheta_W_Rueck );
			info.AddValue( "m_enumGroundWaterPumpType", m_enumGroundWaterPumpType );
			info.AddValue( "m_enumGroundWaterPumpControl", m_enumGroundWaterPumpControl );
			// Saved as an object reference. If it is null, null is stored, and a later load at
			// 49901 or higher restores null rather than an empty instance.
			info.AddValue( "m_QC_reg_GW", m_QC_reg_GW );
		}
	} // *** Ende: class P7ColdGeneratorComponentGroundWater


	#endregion

	#region final Import and Export classes for CoolingGenerator

    // V 30.07) Because no inheritance from P7Generator is possible, this part of the parameters was shifted to the P7ColdGeneratorComponent class
	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdGeneratorComponentRV : P7ColdGeneratorComponent, ISerializable, ICloneable
	{
		/// <summary>
		/// Clone hook for the RV component. The copy constructor copies every field this class
		/// saves, including the three limit factors and the emission limit type.
		/// </summary>
		public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdGeneratorComponentRV( this );
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// Typed clone through the copy constructor.
		/// </summary>
		public P7ColdGeneratorComponentRV CloneThis()
		{
			return new P7ColdGeneratorComponentRV( this );
		}

		// object definitions: begin             
		protected Int32	m_SerVersionP7ColdGeneratorComponentRV = 40022;

		/// <summary>
		/// These fields are protected, so classes derived from this one can use them directly. They
		/// are still saved and loaded only through this class's GetObjectData and deserialization
		/// constructor.
		/// </summary>
		protected Int16					m_enumChillerRV;
		protected Int16					m_enumSystemTypeRV; 
		protected Int16					m_enumSystemControlRV; 
		protected Int16					m_enumExtendedBuildingInformation;
		protected bool					m_bAmbientIsCooled; 
		/// <summary>
		/// Both monthly values start as empty instances. The deserialization constructor always
		/// overwrites them with what the stream holds, including null.
		/// </summary>
		protected P0GeneralModel.P0MonthlyValue		m_Q_rc_g = new P0GeneralModel.P0MonthlyValue();		
		protected P0GeneralModel.P0MonthlyValue		m_f_g_cu = new P0GeneralModel.P0MonthlyValue();			
		protected float					m_fHeatWaterInletTemperature;				
		/// <summary>
		/// Raw Int16 code, saved and loaded under m_enumRecooling without a version check.
		/// </summary>
		protected Int16                 m_enumRecooling;

		// V 30.06) [updated in 30.07) Berechnung Hilfsenergie]
		protected float m_fp_el_fan;	// [Pa] mittlerer Druck der Fördergeräte für Kühlluft (s. 6.9.8.8.5.3., nach Tabelle 93 E DIN V 18599-2:07-2007-02) 
		// V 30.07) Berechnung Hilfsenergie
		protected float m_fP_pu_sum;	// [W] Nennleistung aller Umwälzpumpen am Verflüssierer (Kompressionskälteanlage) oder an der äußeren Wärmsenke (Absorptionskälteanlage), s. 6.9.8.8.5.3.
		protected float m_fP_el_c;		// [W] elektrische Leistungsaufnahme einschließlich Ventilatoren und Hilfsantrieben, s. 6.9.8.8.5.3.
		protected float m_fP_el_c_P0;	// [W] elektrische Leistungsaufnahme bei Zufuhr der internen Wärme, s. 6.9.8.8.5.3.
		protected float m_fP_el_c_therm;// [W] elektrische Leistungsaufnahme für das thermische Gegenkühlsystem und die Rückkühlung, s. 6.9.8.8.5.3.

		/// <summary>
		/// The limit factors default to 1.0. That default survives loading a stream stamped below
		/// 40022, because their keys are read only at or above that version.
		/// </summary>
		protected float m_ff_c_limit_g = 1.0f;
		protected float m_ff_c_limit_ced = 1.0f;
		//-------
		protected float m_ff_c_limit = 1.0f;

		// V 30.06)
		protected Int16					m_enumCoolingEmissionLimitType;  /*1= standard; 2=HT-Cooling*/

		// object definitions: end               


		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdGeneratorComponentRV( P7ColdGeneratorComponentRV pExistingObject )
			: base( pExistingObject )
		{
			// As in the ground probe class, the monthly values m_Q_rc_g and m_f_g_cu are deep
			// copied. A null in the source leaves the clone with a new empty instance.
			if( pExistingObject == null ) return;

			// V 30.06)
			m_enumCoolingEmissionLimitType              = pExistingObject.m_enumCoolingEmissionLimitType;

			// Every field saved by GetObjectData is also copied here. A field added to this class
			// needs the same treatment in three places: this constructor, GetObjectData and the
			// deserialization constructor.
			m_ff_c_limit                                = pExistingObject.m_ff_c_limit                                ;
			m_ff_c_limit_ced                            = pExistingObject.m_ff_c_limit_ced                            ;
			m_ff_c_limit_g                              = pExistingObject.m_ff_c_limit_g                              ;

			// Enumeration codes are kept as raw Int16 values and copied unchanged.
			m_enumChillerRV								= pExistingObject.m_enumChillerRV					;					
			m_enumSystemTypeRV							= pExistingObject.m_enumSystemTypeRV				;				
			m_enumSystemControlRV						= pExistingObject.m_enumSystemControlRV				;				
			m_enumExtendedBuildingInformation			= pExistingObject.m_enumExtendedBuildingInformation	;	
			m_bAmbientIsCooled							= pExistingObject.m_bAmbientIsCooled				;				
			m_fHeatWaterInletTemperature				= pExistingObject.m_fHeatWaterInletTemperature		;			
			m_enumRecooling                             = pExistingObject.m_enumRecooling                           ;
			m_fp_el_fan                                 = pExistingObject.m_fp_el_fan                               ;
			m_fP_pu_sum                                 = pExistingObject.m_fP_pu_sum                               ;               
			m_fP_el_c                                   = pExistingObject.m_fP_el_c                                 ;                 
			m_fP_el_c_P0                                = pExistingObject.m_fP_el_c_P0                              ;              
			m_fP_el_c_therm                             = pExistingObject.m_fP_el_c_therm                           ;              
			// Each monthly value gets a new instance constructed from the source's, not the same
			// reference, so the clone and the source do not share one P0MonthlyValue object.
			if( pExistingObject.m_Q_rc_g != null ) m_Q_rc_g = new P0GeneralModel.P0MonthlyValue( pExistingObject.m_Q_rc_g );
			if( pExistingObject.m_f_g_cu != null ) m_f_g_cu = new P0GeneralModel.P0MonthlyValue( pExistingObject.m_f_g_cu );
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdGeneratorComponentRV()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdGeneratorComponentRV()
		{
		}


		/// <summary>
		/// Creation path: the base constructor with ID, name and building runs first, then the
		/// building-based SetDefaults, then the parameterless override. Because of this order,
		/// anything the parameterless version sets overrides a value the building-based one set for
		/// the same member.
		/// </summary>
		internal P7ColdGeneratorComponentRV( string pID, string pName,
								  DIN18599Building pParentP7DIN18599Building )
			: base( pID, pName, pParentP7DIN18599Building )
		{
			SetDefaults( pParentP7DIN18599Building );
			SetDefaults();
			return;
		}

		/// <summary>
		/// Override that adds no RV-specific defaults of its own. It runs only the base
		/// parameterless version.
		/// </summary>
		protected override void SetDefaults()
		{
			base.SetDefaults();
		}


		/// <summary>
		/// Raw Int16 code stored without a range check; saved under m_enumChillerRV.
		/// </summary>
		public Int16 enumChillerRV																								
		{																															
			get																																								
			{																															
				return m_enumChillerRV;																									
			}
			set																									
			{
				m_enumChillerRV = value;
			}
		}
		public Int16 enumSystemTypeRV																								
		{																															
			get																																									
			{																															
				return m_enumSystemTypeRV;																								
			}
			set																									
			{
				m_enumSystemTypeRV = value;
			}
		}
		/// <summary>
		/// Stored as given and read on load without a version gate.
		/// </summary>
		public Int16 enumSystemControlRV																								
		{																															
			get																																									
			{																															
				return m_enumSystemControlRV;																								
			}
			set																									
			{
				m_enumSystemControlRV = value;
			}
		}
		public Int16 enumExtendedBuildingInformation																						
		{																															
			get																																									
			{																															
				return m_enumExtendedBuildingInformation;																				
			}
			set																									
			{
				m_enumExtendedBuildingInformation = value;
			}
		}
		/// <summary>
		/// Saved and read as a Boolean under m_bAmbientIsCooled. There is no version gate, so every
		/// loadable stream must contain this key.
		/// </summary>
		public bool bAmbientIsCooled																								
		{																															
			get																																									
			{																															
				return m_bAmbientIsCooled;																								
			}
			set																									
			{
				m_bAmbientIsCooled = value;
			}
		}

		/// <summary>
		/// Float stored as given. It is read unconditionally on load, so streams without this key
		/// fail to load.
		/// </summary>
		public float fHeatWaterInletTemperature																							
		{																															
			get																																									
			{																															
				return m_fHeatWaterInletTemperature;																					
			}
			set																									
			{
				m_fHeatWaterInletTemperature = value;
			}
		}

		public Int16 enumRecooling                                                                                                                                      
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                                
			{                                                                                                                                                               
				return m_enumRecooling;                                                                                                                                      
			}
			set                                                                                                                                 
			{
				m_enumRecooling = value;
			}
		}
		/// <summary>
		/// The setter accepts any Int16 value. Objects loaded from a stream stamped below 40022
		/// hold 0 here, the Int16 default, because the key is skipped.
		/// </summary>
		public Int16 enumCoolingEmissionLimitType                                                                                                                                      
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                                
			{                                                                                                                                                               
				return m_enumCoolingEmissionLimitType;                                                                                                                                      
			}
			set                                                                                                                                 
			{
				m_enumCoolingEmissionLimitType = value;
			}
		}
		/// <summary>
		/// Stored as given. It is part of the unconditionally loaded keys despite being one of the
		/// later-added power inputs.
		/// </summary>
		public float fp_el_fan																											
		{																															
			get																																								
			{																															
				return m_fp_el_fan;																										
			}
			set																									
			{
				m_fp_el_fan = value;
			}
		}
		public float fP_pu_sum                                                                                                                                          
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                             
			{                                                                                                                                                               
				return m_fP_pu_sum;                                                                                                                                          
			}
			set                                                                                                                                     
			{
				m_fP_pu_sum = value;
			}
		}
		public float fP_el_c                                                                                                                                            
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                               
			{                                                                                                                                                               
				return m_fP_el_c;                                                                                                                                            
			}
			set                                                                                                                                   
			{
				m_fP_el_c = value;
			}
		}
		public float fP_el_c_P0                                                                                                                                         
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                
			{                                                                                                                                                               
				return m_fP_el_c_P0;                                                                                                                                         
			}
			set                                                                                                                                 
			{
				m_fP_el_c_P0 = value;
			}
		}
		public float fP_el_c_therm                                                                                                                                      
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                            
			{                                                                                                                                                               
				return m_fP_el_c_therm;                                                                                                                                      
			}
			set                                                                                                                             
			{
				m_fP_el_c_therm = value;
			}
		}
		/// <summary>
		/// Defaults to 1.0 through the field initializer. The setter does not check the range.
		/// </summary>
		public float ff_c_limit_g																										
		{																															
			get																																								
			{																															
				return m_ff_c_limit_g;																									
			}
			set																									
			{
				m_ff_c_limit_g = value;
			}
		}
		/// <summary>
		/// Defaults to 1.0; saved and restored under m_ff_c_limit_ced only at or above version
		/// 40022.
		/// </summary>
		public float ff_c_limit_ced																										
		{																															
			get																																								
			{																															
				return m_ff_c_limit_ced;																								
			}
			set																									
			{
				m_ff_c_limit_ced = value;
			}
		}
		/// <summary>
		/// Defaults to 1.0. A stream stamped below 40022 leaves it at that value after loading.
		/// </summary>
		public float ff_c_limit																											
		{																															
			get																																								
			{																															
				return m_ff_c_limit;																									
			}
			set																									
			{
				m_ff_c_limit = value;
			}
		}
		/// <summary>
		/// Returns the live instance; edits made through it change this component's saved data. The
		/// setter stores the given reference, null included.
		/// </summary>
		public P0GeneralModel.P0MonthlyValue Q_rc_g                                                                                                                     
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                             
			{                                                                                                                                                               
				return m_Q_rc_g;                                                                                                                                             
			}
			set                                                                                                                                    
			{
				m_Q_rc_g = value;
			}
		}
		public P0GeneralModel.P0MonthlyValue f_g_cu                                                                                                                     
		{                                                                                                                                                               
			get                                                                                                                                                                                                                                                                                            
			{                                                                                                                                                               
				return m_f_g_cu;                                                                                                                                             
			}
			set                                                                                                                                 
			{
				m_f_g_cu = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdGeneratorComponentRV( SerializationInfo pInfoP7ColdGeneratorComponentRV, StreamingContext pContextP7ColdGeneratorComponentRV )
			: base( pInfoP7ColdGeneratorComponentRV, pContextP7ColdGeneratorComponentRV )
		{
			// Read first. Only the emission limit type and the three limit factors depend on this
			// number.
			Int32 iVersionPower = pInfoP7ColdGeneratorComponentRV.GetInt32( "m_SerVersionP7ColdGeneratorComponentRV" );

			// Every key from here to m_fP_el_c_therm is required. A stream missing any of them
			// throws during loading whatever version it carries, so the version gate below does
			// not make these optional.
			m_enumChillerRV								= pInfoP7ColdGeneratorComponentRV.GetInt16		( "m_enumChillerRV"									);													
			m_enumSystemTypeRV							= pInfoP7ColdGeneratorComponentRV.GetInt16		( "m_enumSystemTypeRV"								);												
			m_enumSystemControlRV						= pInfoP7ColdGeneratorComponentRV.GetInt16		( "m_enumSystemControlRV"							);												
			m_enumExtendedBuildingInformation			= pInfoP7ColdGeneratorComponentRV.GetInt16		( "m_enumExtendedBuildingInformation"				);								
			m_bAmbientIsCooled							= pInfoP7ColdGeneratorComponentRV.GetBoolean		( "m_bAmbientIsCooled"								);												
			// A null stored for either monthly value is restored as null and replaces the empty
			// instance from the field initializer.
			m_Q_rc_g									= (P0GeneralModel.P0MonthlyValue)pInfoP7ColdGeneratorComponentRV.GetValue( "m_Q_rc_g", typeof(P0GeneralModel.P0MonthlyValue)  );
			m_f_g_cu									= (P0GeneralModel.P0MonthlyValue)pInfoP7ColdGeneratorComponentRV.GetValue( "m_f_g_cu", typeof(P0GeneralModel.P0MonthlyValue)  );
			m_fHeatWaterInletTemperature				= pInfoP7ColdGeneratorComponentRV.GetSingle		( "m_fHeatWaterInletTemperature"					);							
			m_enumRecooling                             = pInfoP7ColdGeneratorComponentRV.GetInt16		( "m_enumRecooling"                                 );                                          
			m_fp_el_fan                                 = pInfoP7ColdGeneratorComponentRV.GetSingle		( "m_fp_el_fan"                                     );                                          
			m_fP_pu_sum                                 = pInfoP7ColdGeneratorComponentRV.GetSingle		( "m_fP_pu_sum"                                     );                                          
			m_fP_el_c                                   = pInfoP7ColdGeneratorComponentRV.GetSingle		( "m_fP_el_c"                                       );                                            
			m_fP_el_c_P0                                = pInfoP7ColdGeneratorComponentRV.GetSingle		( "m_fP_el_c_P0"                                    );                                          
			m_fP_el_c_therm                             = pInfoP7ColdGeneratorComponentRV.GetSingle		( "m_fP_el_c_therm"                                 );  

			// Example: a stream stamped 40021 skips this block, leaving the type at 0 and all
			// three factors at 1.0. A stream stamped 40022 loads all four values. The field
			// initializer has already set the version field to 40022, so the next save writes that
			// number.
			if( iVersionPower >= 40022 )
			{
				m_enumCoolingEmissionLimitType = pInfoP7ColdGeneratorComponentRV.GetInt16("m_enumCoolingEmissionLimitType"); ;
				m_ff_c_limit = pInfoP7ColdGeneratorComponentRV.GetSingle("m_ff_c_limit");

				m_ff_c_limit_ced = pInfoP7ColdGeneratorComponentRV.GetSingle("m_ff_c_limit_ced");
				m_ff_c_limit_g = pInfoP7ColdGeneratorComponentRV.GetSingle("m_ff_c_limit_g");
			}
		}

		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add additional member variables
			info.AddValue( "m_SerVersionP7ColdGeneratorComponentRV", m_SerVersionP7ColdGeneratorComponentRV );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_enumChillerRV", m_enumChillerRV );
			// Keys must match those read in the deserialization constructor. SerializationInfo
			// looks entries up by name, so the order of AddValue calls does not affect loading.
			info.AddValue( "m_enumSystemTypeRV", m_enumSystemTypeRV );
			info.AddValue( "m_enumSystemControlRV", m_enumSystemControlRV );
			info.AddValue( "m_enumExtendedBuildingInformation", m_enumExtendedBuildingInformation );
			info.AddValue( "m_bAmbientIsCooled", m_bAmbientIsCooled );
			info.AddValue( "m_Q_rc_g", m_Q_rc_g );
			info.AddValue( "m_f_g_cu", m_f_g_cu );
			info.AddValue( "m_fHeatWaterInletTemperature", m_fHeatWaterInletTemperature );
			info.AddValue( "m_enumRecooling", m_enumRecooling );

			// V 30.06)
			info.AddValue("m_fp_el_fan", m_fp_el_fan);
			// These power values are always written, matching their unconditional reads at load.
			info.AddValue("m_fP_pu_sum", m_fP_pu_sum);
			info.AddValue("m_fP_el_c", m_fP_el_c);
			info.AddValue("m_fP_el_c_P0", m_fP_el_c_P0);
			info.AddValue("m_fP_el_c_therm", m_fP_el_c_therm);

			// The version-gated keys are written on every save, so any stream produced here passes
			// the 40022 gate in the deserialization constructor.
			info.AddValue( "m_enumCoolingEmissionLimitType", m_enumCoolingEmissionLimitType);
			info.AddValue( "m_ff_c_limit", m_ff_c_limit );

			info.AddValue( "m_ff_c_limit_ced", m_ff_c_limit_ced );
			info.AddValue( "m_ff_c_limit_g", m_ff_c_limit_g );
		}


	} // *** Ende: class P7ColdGeneratorComponentRV

	#endregion
	#region Original Import and Export classes for ColdProduction

	// 2) Cold Water          (dialogue: circuit window: header)
	//    Important functions: namespace Create_Circuit in CoolingServe.cs
	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdWaterCircuit : P7Circuit, ISerializable, ICloneable
	{
		/// <summary>
		/// Clone hook for the cold water circuit. The copy constructor does not copy
		/// m_ResultsEnergy, so the clone starts with a fresh results object from the field
		/// initializer.
		/// </summary>
		public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdWaterCircuit(this);
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// Typed clone through the copy constructor; only the two scalar fields of this class and
		/// the base part are carried over.
		/// </summary>
		public P7ColdWaterCircuit CloneThis()
		{
			return new P7ColdWaterCircuit(this);
		}

		/// <summary>
		/// Marked NonSerialized and not written by GetObjectData, so results are never saved. Every
		/// constructor, the deserialization one included, starts with a new instance from the
		/// initializer.
		/// </summary>
		[NonSerialized]
		private P7ResultsEnergyCold m_ResultsEnergy = new P7ResultsEnergyCold();

		// object definitions: begin             
		private Int32 m_SerVersionP7ColdWaterCircuit = 10702;

		/// <summary>
		/// Saved and loaded without a version gate. The version key is written to the stream but
		/// not consulted when loading.
		/// </summary>
		private float     m_fPLV_AV_c;
		private float     m_ff_R_AV_c;

		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdWaterCircuit( P7ColdWaterCircuit pExistingObject )
			: base( pExistingObject )
		{
			// With a null source, the two fields of this class keep their zero initial values.
			if( pExistingObject == null ) return;

			m_fPLV_AV_c         = pExistingObject.m_fPLV_AV_c;
			m_ff_R_AV_c         = pExistingObject.m_ff_R_AV_c;
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdWaterCircuit()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdWaterCircuit()
		{
		}


		/// <summary>
		/// Constructor for Object, SR-Klasse
		/// </summary>
		internal P7ColdWaterCircuit( string pID, string pName,
								  DIN18599Building pParentP7DIN18599Building )
		{
			// This constructor chains implicitly to the parameterless base constructor. It sets ID
			// and name through the inherited members and then applies the building-based defaults.
			strObjectID = pID;
			strObjectName = pName;
			SetDefaults( pParentP7DIN18599Building );

			// Assigned after SetDefaults, so the circuit ends construction typed ColdWater.
			// NewEmission and NewDistribution copy this value to the children they create.
			enCircuitType = P0Enums.CircuitType.ColdWater;
		}

		/// <summary>
		/// Clears this circuit's own fields and its results, then resets each distribution. The
		/// loop casts every m_AddOns entry to P7ColdWaterDistribution, so the collection must hold
		/// only that type, which is what NewDistribution here adds.
		/// </summary>
		public void Reset()
		{
			base.Reset();

			m_fPLV_AV_c			= 0;
			m_ff_R_AV_c			= 0;

			// Results are cleared in place rather than replaced, so references handed out earlier
			// by ResultsEnergy still point at the current, now reset, object.
			m_ResultsEnergy.Reset();
			foreach( P7ColdWaterDistribution pSub in m_AddOns )
				pSub.Reset();

			return;
		}

		/// <summary>
		/// Builds a generic emission component with this circuit's library type. It links the
		/// component to this circuit by parent ID and gives it the same building before trying to
		/// add it to m_P2Emissions.
		/// </summary>
		public P7EmissionComponent NewEmission( string pID, string pName )
		{
			P7EmissionComponent pSubNew = new P7EmissionComponent(pID, pName, base.enumLibraryType );
			pSubNew.strParentID = base.strObjectID;
			pSubNew.Building = Building;

			// The collection's Add reports whether it accepted the item. On rejection the caller
			// gets null and the new object is dropped. Only an accepted emission has its circuit
			// type set to this circuit's type.
			if( !m_P2Emissions.Add(pSubNew) )	
				return null;
			else
				pSubNew.enCircuitType = base.enCircuitType;

			return pSubNew;
		}

		/// <summary>
		/// Creates a cold water distribution for the same building and adds it to m_AddOns. Unlike
		/// NewEmission, it sets no parent ID on the new object here.
		/// </summary>
		public P7ColdWaterDistribution NewDistribution( string pID, string pName )
		{
			P7ColdWaterDistribution pSubNew = new P7ColdWaterDistribution(pID, pName, Building );
			// Returns null when m_AddOns rejects the new distribution. On success the distribution
			// takes over this circuit's circuit type.
			if ( !m_AddOns.Add(pSubNew) )	
				return null;
			else
				pSubNew.enCircuitType = base.enCircuitType;

			return pSubNew;
		}

		/// <summary>
		/// Linear search over m_AddOns comparing IDs with string.Equals, which is case-sensitive
		/// and ordinal. If IDs repeat, the first match in collection order wins, and null comes
		/// back when nothing matches.
		/// </summary>
		public P7ColdWaterDistribution GetDistribution( string pID )
		{
			foreach( P7ColdWaterDistribution pSub in m_AddOns )
				if( pSub.strObjectID.Equals(pID) )
					return pSub;
			return null;
		}

		/// <summary>
		/// The setter replaces the results object, and Reset then acts on the replacement. Because
		/// the field is not serialized, a replacement set here is lost once the circuit is saved
		/// and loaded again.
		/// </summary>
		public P7ResultsEnergyCold ResultsEnergy
		{
			get
			{
				return m_ResultsEnergy;
			}
			set
			{
				m_ResultsEnergy = value;
			}
		}

		/// <summary>
		/// Zeroed by Reset and saved under m_fPLV_AV_c.
		/// </summary>
		public float    fPLV_AV_c
		{
			get
			{
				return m_fPLV_AV_c;
			}
			set
			{
				m_fPLV_AV_c = value;
			}
		}
		public float    ff_R_AV_c
		{
			get
			{
				return m_ff_R_AV_c;
			}
			set
			{
				m_ff_R_AV_c = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdWaterCircuit( SerializationInfo pInfoP7ColdWaterCircuit, StreamingContext pContextP7ColdWaterCircuit )
			: base( pInfoP7ColdWaterCircuit, pContextP7ColdWaterCircuit)
		{
			// Only these two keys are read here. The version key written by GetObjectData is not
			// read, so neither key is optional.
			m_fPLV_AV_c = pInfoP7ColdWaterCircuit.GetSingle( "m_fPLV_AV_c" );
			m_ff_R_AV_c = pInfoP7ColdWaterCircuit.GetSingle( "m_ff_R_AV_c" );

			// Makes the next save write 10702, whatever the stream held.
			m_SerVersionP7ColdWaterCircuit = 10702;
		}


		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add Version Nr for Serialization
			info.AddValue( "m_SerVersionP7ColdWaterCircuit", m_SerVersionP7ColdWaterCircuit );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_fPLV_AV_c", m_fPLV_AV_c );
			// Written under the same names the deserialization constructor reads.
			info.AddValue( "m_ff_R_AV_c", m_ff_R_AV_c );
		}
	} // *** Ende: class P7ColdWaterCircuit



	// 7) Cold Water Distributor    (dialogue: distributor window: header)
	//    Important functions: namespace Create_Distribution in CoolingServe.cs
	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdWaterDistribution : P7DistributionWithPump, ISerializable, ICloneable
	{
	/// <summary>
	/// Clone hook for the cold water distribution, built through the copy constructor.
	/// </summary>
	public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdWaterDistribution(this);
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		public P7ColdWaterDistribution CloneThis()
		{
			return new P7ColdWaterDistribution(this);
		}

		// object definitions: begin             
		private Int32 m_SerVersionP7ColdWaterDistribution = 10702;

		/// <summary>
		/// The flag is an input that Reset leaves alone, while m_feta_c_d is zeroed by Reset. Both
		/// are saved without a version gate.
		/// </summary>
		private bool         m_bDistributionInMashine;
		private float     m_feta_c_d;

		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdWaterDistribution( P7ColdWaterDistribution pExistingObject )
			: base( pExistingObject )
		{
			// With a null source, the flag stays false and m_feta_c_d stays 0.
			if( pExistingObject == null ) return;

			m_bDistributionInMashine				= pExistingObject.m_bDistributionInMashine;										
			m_feta_c_d								= pExistingObject.m_feta_c_d;											
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdWaterDistribution()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdWaterDistribution()
		{
		}


		/// <summary>
		/// Sets ID and name through the inherited members, applies the building-based defaults,
		/// then this class's own SetDefaults. Because of this order the class-specific defaults are
		/// applied last.
		/// </summary>
		internal P7ColdWaterDistribution( string pID, string pName,
								   DIN18599Building pParentP7DIN18599Building )
		{
			strObjectID = pID;
			strObjectName = pName;
			SetDefaults( pParentP7DIN18599Building );															

			SetDefaults();
			return;
		}

		/// <summary>
		/// Parameterless private overload, separate from the building-based SetDefaults. Only the
		/// internal constructor calls it, and it sets the flag to false, the same value the field
		/// holds after the public constructors.
		/// </summary>
		private void SetDefaults()
		{
			m_bDistributionInMashine				= false;

		}

		/// <summary>
		/// After the base reset, zeroes only m_feta_c_d. m_bDistributionInMashine keeps whatever
		/// value it had.
		/// </summary>
		public void Reset()
		{
			base.Reset();

			m_feta_c_d              = 0;
		}

		/// <summary>
		/// Boolean input saved and loaded under m_bDistributionInMashine; not touched by Reset.
		/// </summary>
		public bool bDistributionInMashine																								
		{																															
			get																																								
			{																															
				return m_bDistributionInMashine;																						
			}
			set																									
			{
				m_bDistributionInMashine = value;
			}
		}
		public float feta_c_d																											
		{																															
			get																																								
			{																															
				return m_feta_c_d;																										
			}
			set																									
			{
				m_feta_c_d = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdWaterDistribution( SerializationInfo pInfoP7ColdWaterDistribution, StreamingContext pContextP7ColdWaterDistribution )
			: base( pInfoP7ColdWaterDistribution, pContextP7ColdWaterDistribution )
		{
			// Both keys are required, since this class has no version check on load.
			m_bDistributionInMashine				= pInfoP7ColdWaterDistribution.GetBoolean	( "m_bDistributionInMashine"						);							
			m_feta_c_d								= pInfoP7ColdWaterDistribution.GetSingle	( "m_feta_c_d"										);										

			// Makes the next save write 10702, whatever the stream carried.
			m_SerVersionP7ColdWaterDistribution = 10702;
		}


		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add Version Nr for Serialization
			info.AddValue( "m_SerVersionP7ColdWaterDistribution", m_SerVersionP7ColdWaterDistribution );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_bDistributionInMashine", m_bDistributionInMashine );
			// Key names here must match the ones read in the deserialization constructor and must
			// not collide with base-class keys.
			info.AddValue( "m_feta_c_d", m_feta_c_d );
		}
	} // *** Ende: class P7ColdWaterDistribution



	// 9) Cold Water Emission       (dialogue: emission window: header)
	//    Important functions: namespace Create_Emission in CoolingServe.cs
	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdWaterEmission : P7Emission, ISerializable, ICloneable
	{
		/// <summary>
		/// Clone hook for the cold water emission, built through the copy constructor.
		/// </summary>
		public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdWaterEmission(this);
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		public P7ColdWaterEmission CloneThis()
		{
			return new P7ColdWaterEmission(this);
		}

		// object definitions: begin             
		private Int32 m_SerVersionP7ColdWaterEmission = 10702;

		/// <summary>
		/// Raw short code. SetDefaults sets it to 0, the value it already holds after the public
		/// constructors.
		/// </summary>
		private short    m_enumEmissionType;						

		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdWaterEmission( P7ColdWaterEmission pExistingObject )
			: base( pExistingObject )
		{
			// With a null source the emission type stays 0.
			if( pExistingObject == null ) return;

			m_enumEmissionType				= pExistingObject.m_enumEmissionType;				
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdWaterEmission()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdWaterEmission()
		{
		}


		/// <summary>
		/// Unlike the circuits and distributions here, this constructor takes no building and runs
		/// no building-based defaults. It fixes the circuit type to ColdWater and then applies its
		/// own defaults.
		/// </summary>
		internal P7ColdWaterEmission( string pID, string pName )
		{
			strObjectID = pID;
			strObjectName = pName;
			enCircuitType = P0Enums.CircuitType.ColdWater;

			SetDefaults();
			return;
		}

		/// <summary>
		/// Private parameterless defaults, called only from the internal constructor.
		/// </summary>
		private void SetDefaults()
		{
			m_enumEmissionType			= 0;
		}

		public short    enumEmissionType
		{
			get
			{
				return m_enumEmissionType;
			}
			set
			{
				m_enumEmissionType = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdWaterEmission( SerializationInfo pInfoP7ColdWaterEmission, StreamingContext pContextP7ColdWaterEmission )
			: base( pInfoP7ColdWaterEmission, pContextP7ColdWaterEmission)
		{
			// Read without a version check, so a stream lacking this key makes GetInt16 throw.
			m_enumEmissionType				= pInfoP7ColdWaterEmission.GetInt16( "m_enumEmissionType"                           );						

			// Makes the next save write 10702.
			m_SerVersionP7ColdWaterEmission = 10702;
		}


		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add Version Nr for Serialization
			info.AddValue( "m_SerVersionP7ColdWaterEmission", m_SerVersionP7ColdWaterEmission );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_enumEmissionType", m_enumEmissionType );
		}
	} // *** Ende: class P7ColdWaterEmission




	// 15) Cold water Air Conditioning Circuit      (dialogue: circuit window: header)
	//     Important functions: namespace Create_Circuit in CoolingServe.cs
	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdWaterForACCircuit : P7Circuit, ISerializable, ICloneable
	{
		/// <summary>
		/// Clone hook for the AC circuit. As with the cold water circuit, results are not copied
		/// and the clone gets a fresh results object.
		/// </summary>
		public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdWaterForACCircuit(this);
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// Typed clone through the copy constructor.
		/// </summary>
		public P7ColdWaterForACCircuit CloneThis()
		{
			return new P7ColdWaterForACCircuit(this);
		}

		/// <summary>
		/// Not serialized and not written by GetObjectData. Each constructor, including
		/// deserialization, starts with a new results instance.
		/// </summary>
		[NonSerialized]
		private P7ResultsEnergyCold m_ResultsEnergy = new P7ResultsEnergyCold();

		// object definitions: begin             
		private Int32 m_SerVersionP7ColdWaterForACCircuit = 10702;

		/// <summary>
		/// Zeroed by Reset and saved without a version gate under their own names.
		/// </summary>
		private float     m_fPLV_AV_c_ac;
		private float     m_ff_R_AV_c_ac;

		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdWaterForACCircuit( P7ColdWaterForACCircuit pExistingObject )
			: base( pExistingObject )
		{
			// With a null source both fields keep their zero initial values.
			if( pExistingObject == null ) return;

			m_fPLV_AV_c_ac			= pExistingObject.m_fPLV_AV_c_ac;				
			m_ff_R_AV_c_ac			= pExistingObject.m_ff_R_AV_c_ac;				
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdWaterForACCircuit()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdWaterForACCircuit()
		{
		}


		/// <summary>
		/// Constructor for Object, SR-Klasse
		/// </summary>
		internal P7ColdWaterForACCircuit( string pID, string pName,
								  DIN18599Building pParentP7DIN18599Building )
		{
			// Same construction order as the cold water circuit: ID and name are set through
			// inherited members, then building-based defaults run.
			strObjectID = pID;
			strObjectName = pName;
			SetDefaults( pParentP7DIN18599Building );

			// Set last, so the circuit ends construction typed ColdWaterForAC. Children created
			// through NewEmission and NewDistribution take over this type.
			enCircuitType = P0Enums.CircuitType.ColdWaterForAC;
		}

		/// <summary>
		/// The loop requires every m_AddOns entry to be a P7ColdWaterForACDistribution, the type
		/// NewDistribution in this class adds. Results are cleared in place, so earlier references
		/// to them stay valid.
		/// </summary>
		public void Reset()
		{
			base.Reset();

			m_fPLV_AV_c_ac			= 0;									
			m_ff_R_AV_c_ac			= 0;

			m_ResultsEnergy.Reset();
			foreach( P7ColdWaterForACDistribution pSub in m_AddOns )
				pSub.Reset();

			return;
		}

		/// <summary>
		/// As in the cold water circuit, this returns null when the emission collection rejects the
		/// new item. On success the emission inherits the circuit's type.
		/// </summary>
		public P7EmissionComponent NewEmission( string pID, string pName )
		{
			// The emission's library type, parent ID and building all come from this circuit
			// before the add is attempted.
			P7EmissionComponent pSubNew = new P7EmissionComponent(pID, pName, base.enumLibraryType );
			pSubNew.strParentID = base.strObjectID;
			pSubNew.Building = Building;

			if( !m_P2Emissions.Add(pSubNew) )
				return null;
			else
				pSubNew.enCircuitType = base.enCircuitType;

			return pSubNew;
		}

		/// <summary>
		/// This returns null when m_AddOns rejects the distribution.
		/// </summary>
		public P7ColdWaterForACDistribution NewDistribution( string pID, string pName )
		{
			// Creates the AC distribution for this circuit's building. No parent ID is assigned to
			// it here.
			P7ColdWaterForACDistribution pSubNew = new P7ColdWaterForACDistribution(pID, pName, Building );
			if ( !m_AddOns.Add(pSubNew) )
				return null;
			else
				pSubNew.enCircuitType = base.enCircuitType;

			return pSubNew;
		}

		/// <summary>
		/// Linear, case-sensitive ordinal search by ID. The first match wins, and null is returned
		/// when none matches.
		/// </summary>
		public P7ColdWaterForACDistribution GetDistribution( string pID )
		{
			foreach( P7ColdWaterForACDistribution pSub in m_AddOns )
				if( pSub.strObjectID.Equals(pID) )
					return pSub;
			return null;
		}

		/// <summary>
		/// Replacing the results object here is not persisted, because the field is never
		/// serialized.
		/// </summary>
		public P7ResultsEnergyCold ResultsEnergy
		{
			get
			{
				return m_ResultsEnergy;
			}
			set
			{
				m_ResultsEnergy = value;
			}
		}

		public float    fPLV_AV_c_ac
		{
			get
			{
				return m_fPLV_AV_c_ac;
			}
			set
			{
				m_fPLV_AV_c_ac = value;
			}
		}
		public float    ff_R_AV_c_ac
		{
			get
			{
				return m_ff_R_AV_c_ac;
			}
			set
			{
				m_ff_R_AV_c_ac = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdWaterForACCircuit( SerializationInfo pInfoP7ColdWaterForACCircuit, StreamingContext pContextP7ColdWaterForACCircuit )
			: base( pInfoP7ColdWaterForACCircuit, pContextP7ColdWaterForACCircuit)
		{
			// Both keys are read without a version check, so a missing key makes GetSingle throw.
			m_fPLV_AV_c_ac			= pInfoP7ColdWaterForACCircuit.GetSingle( "m_fPLV_AV_c_ac"                           );						
			m_ff_R_AV_c_ac			= pInfoP7ColdWaterForACCircuit.GetSingle( "m_ff_R_AV_c_ac"							);										

			// Makes the next save write 10702.
			m_SerVersionP7ColdWaterForACCircuit = 10702;
		}


		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add Version Nr for Serialization
			info.AddValue( "m_SerVersionP7ColdWaterForACCircuit", m_SerVersionP7ColdWaterForACCircuit );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_fPLV_AV_c_ac", m_fPLV_AV_c_ac );
			// Written under the same names the deserialization constructor reads.
			info.AddValue( "m_ff_R_AV_c_ac", m_ff_R_AV_c_ac );
		}
	} // *** Ende: class P7ColdWaterForACCircuit



	// 20) Cold water Air Conditioning Distributor     (dialogue: distributor window: header)
	//     Important functions: namespace Create_Distribution in CoolingServe.cs
	[SerializableAttribute()]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P7ColdWaterForACDistribution : P7DistributionWithPump, ISerializable, ICloneable
	{
    /// <summary>
    /// Clone hook for the AC distribution, built through the copy constructor.
    /// </summary>
    public override P0GeneralModel.P0BaseClass CloneLeaf()
		{
			return new P7ColdWaterForACDistribution(this);
		}

		/// <summary>
		/// ICloneable entry point; forwards to CloneThis.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		public P7ColdWaterForACDistribution CloneThis()
		{
			return new P7ColdWaterForACDistribution(this);
		}

		// object definitions: begin             
		private Int32 m_SerVersionP7ColdWaterForACDistribution = 10702;

		/// <summary>
		/// Pipe placement is an input code that Reset leaves alone, while m_feta_c_ac_d is zeroed
		/// by Reset.
		/// </summary>
		private short    m_enumPipePlacement;
		private float     m_feta_c_ac_d;

		/// <summary>
		/// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
		/// </summary>
		public P7ColdWaterForACDistribution( P7ColdWaterForACDistribution pExistingObject )
			: base( pExistingObject )
		{
			// With a null source both fields keep their initial values, 0 for each.
			if( pExistingObject == null ) return;

			m_enumPipePlacement							= pExistingObject.m_enumPipePlacement						;			
			m_feta_c_ac_d								= pExistingObject.m_feta_c_ac_d								;			
		}


		/// <summary>
		/// Creates a New Object.
		/// </summary>
		public P7ColdWaterForACDistribution()
		{
		}


		/// <summary>
		/// Deconstructor for Object
		/// </summary>
		~P7ColdWaterForACDistribution()
		{
		}


		internal P7ColdWaterForACDistribution( string pID, string pName,
											   DIN18599Building pParentP7DIN18599Building )

		{
			strObjectID = pID;
			strObjectName = pName;
			// Building-based defaults run first, then this class's own SetDefaults, so the pipe
			// placement code is set after them.
			SetDefaults( pParentP7DIN18599Building );															

			SetDefaults();
			return;
		}

		/// <summary>
		/// Pipe placement becomes code 1 only through the internal constructor. Objects made with
		/// the public parameterless constructor start at 0 instead.
		/// </summary>
		private void SetDefaults()
		{
			m_enumPipePlacement							= 1;			
		}

		/// <summary>
		/// After the base reset, zeroes only m_feta_c_ac_d. The pipe placement code keeps its
		/// value.
		/// </summary>
		public void Reset()
		{
			base.Reset();

			m_feta_c_ac_d						= 0;								
		}

		public short enumPipePlacement
		{
			get
			{
				return m_enumPipePlacement;
			}
			set
			{
				m_enumPipePlacement = value;
			}
		}
		public float feta_c_ac_d
		{
			get
			{
				return m_feta_c_ac_d;
			}
			set
			{
				m_feta_c_ac_d = value;
			}
		}

		// construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
		protected P7ColdWaterForACDistribution( SerializationInfo pInfoP7ColdWaterForACDistribution, StreamingContext pContextP7ColdWaterForACDistribution )
			: base( pInfoP7ColdWaterForACDistribution, pContextP7ColdWaterForACDistribution )
		{
			// Both keys are required; this class does not check a version on load.
			m_enumPipePlacement							= pInfoP7ColdWaterForACDistribution.GetInt16			( "m_enumPipePlacement"								);										
			m_feta_c_ac_d								= pInfoP7ColdWaterForACDistribution.GetSingle		( "m_feta_c_ac_d"									);											

			// Makes the next save write 10702, whatever the stream carried.
			m_SerVersionP7ColdWaterForACDistribution = 10702;
		}


		// implementation of the ISerializable interface
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// add Version Nr for Serialization
			info.AddValue( "m_SerVersionP7ColdWaterForACDistribution", m_SerVersionP7ColdWaterForACDistribution );

			// Let the base class add its member variables
			base.GetObjectData( info, context );

			// add additional member variables
			info.AddValue( "m_enumPipePlacement", m_enumPipePlacement );
			// Key names here must match the deserialization constructor and stay distinct from
			// base-class keys.
			info.AddValue( "m_feta_c_ac_d", m_feta_c_ac_d );
		}
	} // *** Ende: class P7ColdWaterForACDistribution

	#endregion
}
