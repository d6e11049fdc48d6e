using System;
using System.Runtime.Serialization;
using System.Security;
using System.Runtime.InteropServices;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

using DIN18599DataModel.P0GeneralModel;


namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Import/Export-Class for Part 5 (heat generation)
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P5Results : 
		P0ResultsBaseClass, 
		ICloneable,
		ISerializable

	{
		#region constructors and destructor

		/// <summary>
		/// copy constructor, needed by Clone function to make a deep copy
		/// </summary>
		/// <param name="pExistingObject">object that shall be copied</param>
		public P5Results(P5Results pExistingObject):base(pExistingObject)
		{
			m_fQ_h = (P58ResultsEnergy) DeepCopy(pExistingObject.m_fQ_h);
			m_fQ_h_ac = (P58ResultsEnergy) DeepCopy(pExistingObject.m_fQ_h_ac);
			m_fQ_h_r = (P58ResultsEnergy) DeepCopy(pExistingObject.m_fQ_h_r);
			m_fQ_rv = (P58ResultsEnergy) DeepCopy(pExistingObject.m_fQ_rv);
			m_fQ_w = (P58ResultsEnergy) DeepCopy(pExistingObject.m_fQ_w);
			m_fQ_h_aux = (P58ResultsAuxiliary) DeepCopy(pExistingObject.m_fQ_h_aux);
			m_fQ_h_ac_aux = (P58ResultsAuxiliary) DeepCopy(pExistingObject.m_fQ_h_ac_aux);
			m_fQ_h_r_aux = (P58ResultsAuxiliary) DeepCopy(pExistingObject.m_fQ_h_r_aux);
			m_fQ_rv_aux = (P58ResultsAuxiliary) DeepCopy(pExistingObject.m_fQ_rv_aux);
			m_fQ_w_aux = (P58ResultsAuxiliary) DeepCopy(pExistingObject.m_fQ_w_aux);
			m_fQ_I_h = pExistingObject.m_fQ_I_h;
			m_fQ_I_w = pExistingObject.m_fQ_I_w;
		}

		private static object DeepCopy(object pSource)
		{
			if (pSource == null)
				return null;
			using (MemoryStream _stream = new MemoryStream())
			{
				BinaryFormatter _formatter = new BinaryFormatter();
				_formatter.Serialize(_stream, pSource);
				_stream.Position = 0;
				return _formatter.Deserialize(_stream);
			}
		}

		#region default constructor and destructor
		/// <summary>
		/// All energy and auxiliary members are created by their field initializers, so none is
		/// null after construction.
		/// </summary>
		public P5Results()
		{}

		~P5Results()
		{}

		#endregion
		#endregion

		// -----------------------------------------------------------------

		#region CloneThis() for ICloneable

		#region Interface ICloneable

		/// <summary>
		/// Del: Erstellt eine tiefe Kopie einer Instanz dieser Klasse
		/// </summary>
		/// <returns>Eine Kopie der Instanz</returns>
		/// 
		public Object Clone() 
		{
			return CloneThis();
		}
		  
		public P5Results CloneThis()
		{
			// The copy constructor passes the object to P0ResultsBaseClass and makes deep copies
			// of the ten P58Results* members; m_fQ_I_h and m_fQ_I_w are copied as well.
			return new P5Results(this);
		}
		#endregion
		#endregion
		
		#region Fields

		// Serialization info
		private int m_SerVersion = 49901;

		/// <summary>
		/// specific energy demand for heating 
		/// </summary>
		[NonSerialized()] P58ResultsEnergy m_fQ_h = new P58ResultsEnergy();

		/// <summary>
		/// specific energy demand for heating of AC unit supply air
		/// </summary>
		[NonSerialized()] P58ResultsEnergy m_fQ_h_ac = new P58ResultsEnergy();
		
		/// <summary>
		/// specific energy demand for heating of recooling
		/// </summary>
		[NonSerialized()] P58ResultsEnergy m_fQ_h_r = new P58ResultsEnergy();

		/// <summary>
		/// Not covered by the version-0 load path. It keeps its initializer value unless the file
		/// version is at least 20010.
		/// </summary>
		[NonSerialized()] P58ResultsEnergy m_fQ_rv = new P58ResultsEnergy();

		/// <summary>
		/// Written always, but read only from files of version 49901 or later. Older files leave
		/// the empty initializer object in place.
		/// </summary>
		[NonSerialized()] P58ResultsEnergy m_fQ_w = new P58ResultsEnergy();

		/// <summary>
		/// The NonSerialized markers have no effect on saving, because ISerializable handles it and
		/// GetObjectData adds these members explicitly by name.
		/// </summary>
		[NonSerialized()] P58ResultsAuxiliary m_fQ_h_aux	= new P58ResultsAuxiliary();       

		/// <summary>
		/// auxiliary energy for heating of air conditioning components
		/// </summary>
		[NonSerialized()] P58ResultsAuxiliary m_fQ_h_ac_aux	= new P58ResultsAuxiliary();       

		[NonSerialized()] P58ResultsAuxiliary m_fQ_h_r_aux	= new P58ResultsAuxiliary();       

		[NonSerialized()] P58ResultsAuxiliary m_fQ_rv_aux	= new P58ResultsAuxiliary();       

		[NonSerialized()] P58ResultsAuxiliary m_fQ_w_aux	= new P58ResultsAuxiliary();       

		/// <summary>
		/// internal heat gains by auxiliary energy for heating
		/// </summary>
		float m_fQ_I_h	= 0.0F;
		float m_fQ_I_w	= 0.0F;      
		#endregion

		#region methods

		/// <summary>
		/// Each component is summed first, and only then is fValue taken from the summed outg
		/// values. Changing the order would read stale outg values.
		/// </summary>
		public override void AddUp()
		{
			m_fQ_h.AddUp();
			m_fQ_h_ac.AddUp();
			m_fQ_h_r.AddUp();
			m_fQ_rv.AddUp();
			m_fQ_w.AddUp();
			m_fQ_h_aux.AddUp();
			m_fQ_h_ac_aux.AddUp();
			m_fQ_h_r_aux.AddUp();
			m_fQ_rv_aux.AddUp();
			m_fQ_w_aux.AddUp();

			// The total outg is clamped at zero. For example, outg values of 500, 0, 0, -700 and 0
			// give fValue 0, not -200.
			fValue = (float) Math.Max(0.0, m_fQ_h.outg + m_fQ_h_ac.outg + m_fQ_h_r.outg + m_fQ_rv.outg + m_fQ_w.outg);
		}

		public override void Reset()
		{
			m_fQ_h.Reset();
			m_fQ_h_ac.Reset();
			m_fQ_h_r.Reset();
			m_fQ_rv.Reset();
			m_fQ_w.Reset();
			m_fQ_h_aux.Reset();
			m_fQ_h_ac_aux.Reset();
			m_fQ_h_r_aux.Reset();
			m_fQ_rv_aux.Reset();
			m_fQ_w_aux.Reset();
			m_fQ_I_h = 0.0f;
			m_fQ_I_w = 0.0f;
			// fValue is reset together with the components so a later accumulation starts from
			// zero.
			fValue = 0.0f;
		}
		#endregion

		#region properties

		/// <summary>
		/// specific energy demand for heating 
		/// </summary>
		public P58ResultsEnergy fQ_h
		{
			set {m_fQ_h = value;}
			get {return m_fQ_h;}
		}

		/// <summary>
		/// specific energy demand for heating of AC unit supply air
		/// </summary>
		public P58ResultsEnergy fQ_h_ac
		{
			set {m_fQ_h_ac = value;}
			get {return m_fQ_h_ac;}
		}

		/// <summary>
		/// specific energy demand for heating of recooling
		/// </summary>
		public P58ResultsEnergy fQ_h_r
		{
			set {m_fQ_h_r = value;}
			get {return m_fQ_h_r;}
		}

		public P58ResultsEnergy fQ_rv
		{
			set {m_fQ_rv = value;}
			get {return m_fQ_rv;}
		}

		public P58ResultsEnergy fQ_w
		{
			set {m_fQ_w = value;}
			get {return m_fQ_w;}
		}

		public P58ResultsAuxiliary fQ_h_aux
		{
			set {m_fQ_h_aux = value;}
			get {return m_fQ_h_aux;}
		}

		public P58ResultsAuxiliary fQ_h_ac_aux
		{
			set {m_fQ_h_ac_aux = value;}
			get {return m_fQ_h_ac_aux;}
		}

		public P58ResultsAuxiliary fQ_h_r_aux
		{
			set {m_fQ_h_r_aux = value;}
			get {return m_fQ_h_r_aux;}
		}

		public P58ResultsAuxiliary fQ_rv_aux
		{
			set {m_fQ_rv_aux = value;}
			get {return m_fQ_rv_aux;}
		}

		public P58ResultsAuxiliary fQ_w_aux
		{
			set {m_fQ_w_aux = value;}
			get {return m_fQ_w_aux;}
		}
		public float fQ_I_h
		{
			set {m_fQ_I_h = value;}
			get {return m_fQ_I_h;}
		}

		/// <summary>
		/// Heat released into the zone by the DHW system.
		/// </summary>
		public float fQ_I_w
		{
			set {m_fQ_I_w = value;}
			get {return m_fQ_I_w;}
		}
		#endregion
  
		// -----------------------------------------------------------------
		#region Saving of data - Serialize

		/// <summary>
		/// saving after serialization (siehe ISerializable)
		/// </summary>
		/// <param name="pInfo"></param>
		/// <param name="pContext"></param>
		protected P5Results( SerializationInfo pInfo, StreamingContext pContext) : base(pInfo, pContext)
		{
			// Stays 0 when the key "m_SerVersionP5Results" is absent. GetInt32 would throw, so the
			// names are checked first.
			int _serVersion = 0;

			// evtl. vorhandene Serialversion filtern
			SerializationInfoEnumerator enu = pInfo.GetEnumerator();    
			while(enu.MoveNext())
			{
				if(enu.Current.Name.Equals("m_SerVersionP5Results"))		
				{
					// Version
					_serVersion = pInfo.GetInt32("m_SerVersionP5Results");      
					break;
				}
			}

			// These members are read for every version and must exist in every file. GetValue
			// throws on a missing name.
			m_fQ_h = (P58ResultsEnergy) pInfo.GetValue("m_fQ_h", typeof(P58ResultsEnergy));
			m_fQ_h_ac = (P58ResultsEnergy) pInfo.GetValue("m_fQ_h_ac", typeof(P58ResultsEnergy));
			m_fQ_h_r = (P58ResultsEnergy) pInfo.GetValue("m_fQ_h_r", typeof(P58ResultsEnergy));
			m_fQ_h_aux = (P58ResultsAuxiliary) pInfo.GetValue("m_fQ_h_aux", typeof(P58ResultsAuxiliary));
			m_fQ_h_ac_aux = (P58ResultsAuxiliary) pInfo.GetValue("m_fQ_h_ac_aux", typeof(P58ResultsAuxiliary));
			m_fQ_h_r_aux = (P58ResultsAuxiliary) pInfo.GetValue("m_fQ_h_r_aux", typeof(P58ResultsAuxiliary));
			m_fQ_I_h = pInfo.GetSingle("m_fQ_I_h"); 

			// ab Version 2.0
			if(_serVersion >= 20010)
			{
				m_fQ_rv = (P58ResultsEnergy) pInfo.GetValue("m_fQ_rv", typeof(P58ResultsEnergy));
				m_fQ_rv_aux = (P58ResultsAuxiliary) pInfo.GetValue("m_fQ_rv_aux", typeof(P58ResultsAuxiliary));
			}
			// This threshold equals the m_SerVersion of 49901 written by this class, so m_fQ_w is
			// restored for files saved by this version.
			if(_serVersion >= 49901)
			{
				m_fQ_w = (P58ResultsEnergy) pInfo.GetValue("m_fQ_w", typeof(P58ResultsEnergy));
			}
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Serialisierungsversion
			info.AddValue("m_SerVersionP5Results",m_SerVersion);

			base.GetObjectData(info, context);
			// Dateiablage der Tabellen

			info.AddValue("m_fQ_h", m_fQ_h);
			info.AddValue("m_fQ_h_ac", m_fQ_h_ac);
			info.AddValue("m_fQ_h_r", m_fQ_h_r);
			info.AddValue("m_fQ_w", m_fQ_w);
			info.AddValue("m_fQ_h_aux", m_fQ_h_aux);
			info.AddValue("m_fQ_h_ac_aux", m_fQ_h_ac_aux);
			info.AddValue("m_fQ_h_r_aux", m_fQ_h_r_aux);
			info.AddValue("m_fQ_I_h",m_fQ_I_h); 

			// ab Version 2.0
			info.AddValue("m_fQ_rv", m_fQ_rv);
			info.AddValue("m_fQ_rv_aux", m_fQ_rv_aux);
		}

		#endregion

	}
}
