/*
 * Holds the inputs, intermediate values and monthly results of a solar-thermal heat generator
 * component derived from P58HeatGeneratorComponent. It keeps its links to a heating buffer storage
 * and a DHW storage in step with reference counts on those storages and on DHW generation units.
 * Links are stored only as ID strings and resolved on demand: the heating storage through the
 * heating unit named by m_strParentUnitID, the DHW storage through the DHW unit named by the
 * inherited m_strLinkedDHWUnitID. Each link setter first removes the counts for the old target and
 * then adds counts for the new one. Persistence goes through ISerializable: GetObjectData writes
 * every field with version 49913, and the serialization constructor reads fields according to the
 * stored version so older streams still load. Reset clears calculated results, and AddUp
 * aggregates the monthly series.
 */
namespace DIN18599DataModel
{
	namespace P58HeatingDHWSystems
	{
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		/// 
		/// Die Solarthermie-Systeme aus der DIN V 18599-5 sind als von P58HeatGeneratorComponent abgeleitete Komponenten vorgesehen. Die Komponenten werden benötigt,\n
		/// um die Einbindung in die Heizung und TWW-Bereitung zu ermöglichen.
		[System.Serializable]
		[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
		[System.Runtime.InteropServices.ComVisible(true)]
		public class P58HeatGeneratorSolarComponent: P58HeatGeneratorComponent, System.Runtime.Serialization.ISerializable, System.ICloneable	// Serialisable (XML) und Clone-fähig
        {
            /// <summary>
            /// Size classes of the solar system for enumSolarSize (P58Enums.HgSolarSize).
            /// </summary>
            public static class SolarSize
            {
                /// <summary>
                /// Cast to short so the values can be compared directly with m_enumSolarSize, which
                /// is stored as short; SetSolarDefaults writes the literal 0 into that field.
                /// </summary>
                public const short Small = (short)DIN18599Enumerations.P58Enums.HgSolarSize.SmallSolarSystems;
                public const short Large = (short)DIN18599Enumerations.P58Enums.HgSolarSize.LargeSolarSystems;
            }

            /// <summary>
            /// Storage of the solar system for enumStorageType (P58Enums.HgSolarStorageType): one
            /// combined storage or two storages.
            /// </summary>
            public static class StorageType
            {
                /// <summary>
                /// Same short-cast pattern as SolarSize, for comparison with m_enumStorageType.
                /// </summary>
                public const short Single = (short)DIN18599Enumerations.P58Enums.HgSolarStorageType.CombinedStorage;
                public const short Twin = (short)DIN18599Enumerations.P58Enums.HgSolarStorageType.DualStorage;
            }

			// Versionsnummer für Serialisierung (muss unique sein in Bezug auf mögliche davon abgeleitete Klassen!)
			private int m_iSerVersion = 49913;

            /// <summary>
            /// CloneLeaf, Clone and CloneThis all build the result with the copy constructor. Clone
            /// returns it as object for ICloneable, while CloneThis returns it typed.
            /// </summary>
            public override P0GeneralModel.P0BaseClass CloneLeaf()
            {
                return new P58HeatGeneratorSolarComponent(this);
            }

            public object Clone()
            {
                return this.CloneThis();
            }

			public P58HeatGeneratorSolarComponent CloneThis()
            {
				return new P58HeatGeneratorSolarComponent(this);
            }

			/// <summary>
			/// Only meaningful inside the heating unit named by m_strParentUnitID, since both the
			/// getter and the setter look the storage up there.
			/// </summary>
			private string m_strLinkedStorageHeatingID;							// Referenz auf verknüpften Pufferspeicher Heizung
			/// <summary>
			/// Holds only the storage ID. LinkedStorageDHW also needs the inherited
			/// m_strLinkedDHWUnitID to name the owning DHW unit, and returns null if either is
			/// empty.
			/// </summary>
			private string m_strLinkedStorageDHWID;							// Referenz auf verknüpften Pufferspeicher TWW
			/// <summary>
			/// Compared against the SolarSize constants; SetSolarDefaults sets it to 0.
			/// </summary>
			private short m_enumSolarSize;							// Solarsysteme: Solarkollektorfläche
			private short m_enumStorageType;							// Solarsysteme: Speichertyp
			/// <summary>
			/// The three *_Standard flags start true. The matching float is the value to use when a
			/// flag is false.
			/// </summary>
			private bool m_bOrientation_Standard = true;						// Wenn T: Orientierung nach DIN
			private float m_fOrientation;							// Orientierung, falls nicht nach DIN
			private bool m_bSlope_Standard = true;						// Wenn T: Neigung nach DIN
			private float m_fSlope;							// Neigung, falls nicht nach DIN
			private bool m_bA_c_Standard = true;						// Wenn T: Kollektorfläche nach DIN
			private float m_fA_c;							// Kollektorfläche, falls nicht nach DIN
			private bool m_bAdoptGeometry = true;						// Wenn T: Geometrie übernehmen
			/// <summary>
			/// Starts non-null. The copy constructor replaces it only when the source geometry is
			/// non-null, and deserialization overwrites it with the stored object.
			/// </summary>
			private P0GeneralModel.P0Geometry m_Geometry = new P0GeneralModel.P0Geometry();							// Geometrie der Kollektorfläche
            private float m_fP_P_sol;							// Endenergieanteil solarthermischer Anlagen nach DIN V 18599-5
            /// <summary>
            /// The monthly series fields start as fresh instances. AddUp and Reset call methods on
            /// them without null checks, and the legacy deserialization branch writes into them by
            /// index.
            /// </summary>
            private P0GeneralModel.P0MonthlyValue m_ft_P_sol = new P0GeneralModel.P0MonthlyValue();			// Endenergieanteil solarthermischer Anlagen nach DIN V 18599-5 (monatlich)
            private bool m_bQ_sys_ExternalData;					   	// Wenn T: Nutzung einer externen Q_sys Vorgabe für solare Kollektorkreise
            private float m_fQ_sys_External;                            // Externe Q_sys Vorgabe für solare Kollektorkreise
            private float m_fQ_K_sol_a;							// Jährlicher Kollektorertrag
			/// <summary>
			/// Streams older than 30030 may set only fValue on this preset instance, so it has to
			/// exist before deserialization reads it.
			/// </summary>
			private P0GeneralModel.P0MonthlyValue m_f_K_w = new P0GeneralModel.P0MonthlyValue();
            private float m_ff_NA;
            /// <summary>
            /// Explicit 0 matches the deserialization fallback, which also yields 0 when the stream
            /// has no m_ff_slr entry.
            /// </summary>
            private float m_ff_slr = 0f;
            private float m_ff_s_loss;
            private float m_fR_s_loss;
            private float m_fUA_s_total;
            private float m_fV_sol_ref;
            private float m_ff_h_T;
            private float m_ftheta_h;
            private float m_fQ_sys;
            private float m_fQ_w_sol_a;
			private float m_ff_s_V_aux;
			private float m_fQ_w_s_a;
			private float m_fQ_w_outg_a;
			private float m_fslr;
			private P0GeneralModel.P0MonthlyValue m_fQ_h_sol = new P0GeneralModel.P0MonthlyValue();
			private P0GeneralModel.P0MonthlyValue m_fQ_w_sol = new P0GeneralModel.P0MonthlyValue();
			private P0GeneralModel.P0MonthlyValue m_fQ_K_sol = new P0GeneralModel.P0MonthlyValue();
			/// <summary>
			/// AddUp aggregates this series with AddUpAverage, unlike the other series, which use
			/// AddUp.
			/// </summary>
			private P0GeneralModel.P0MonthlyValue m_ff_M = new P0GeneralModel.P0MonthlyValue();
			private float m_fV_Re_f;
            private string m_strParentUnitID;								// Übergeordnete Erzeugereinheit
			private P0GeneralModel.P0MonthlyValue m_fQ_w_g_aux = new P0GeneralModel.P0MonthlyValue();
			/// <summary>
			/// The four external-data series have no initializer and stay null unless set through
			/// their properties, copied from a non-null source, or read from a stream of version
			/// 40015 (heating and DHW) or 40030 (auxiliary energy) or later.
			/// </summary>
			private P0GeneralModel.P0MonthlyValue m_ExternalDataFromSimulation_Heating;				// Nutzwärmeabgabe an Heizung pro Monat (extern vorgegeben)
            private P0GeneralModel.P0MonthlyValue m_ExternalDataFromSimulation_DHW;				// Nutzwärmeabgabe an TWW pro Monat (extern vorgegeben)
            private P0GeneralModel.P0MonthlyValue m_ExternalDataFromSimulation_Aux_Heating;				// Hilfsenergie für Heizung pro Monat (extern vorgegeben)
            private P0GeneralModel.P0MonthlyValue m_ExternalDataFromSimulation_Aux_DHW;				// Hilfsenergie für TWW pro Monat (extern vorgegeben)
			/// <summary>
			/// False unless set, or read from a stream of version 49910 or later.
			/// </summary>
			private bool m_bUseClimateForMonthlyContribution = false;
            /// <summary>
            /// Read only from streams newer than 49911; older streams leave this empty instance.
            /// </summary>
            private P0GeneralModel.P0MonthlyValue m_Theta_K_diff = new P0GeneralModel.P0MonthlyValue();
            private float m_fmaxqquer_sol_d;								// Maximaler mittlerer Solarertrag
            private P0GeneralModel.P0MonthlyValue m_qquer_sol_mth = new P0GeneralModel.P0MonthlyValue();						// Mittlerer Solarertrag (je Monat)
            private float m_fA_c_Erforderlich;								// Erforderliche Kollektorfläche
            private float m_fV_S_sol_optimal;								// Optimales Speichervolumen solar
            private float m_fV_S_aux_optimal;								// Optimales Speichervolumen Bereitschaftsteil
            private float m_fDeltaTheta_KorrK;
            private float m_fDeltaTheta_KorrS;
			/// <summary>
			/// Streams before 49912 carry no value, so the -1 set here remains after loading them.
			/// </summary>
			private float m_fContributionTargetDHW = -1f;						// Ziel-Deckung für TWW-Bereitung

			/// <summary>
			/// Copies the base part first, then every field of this class. Reference-type members
			/// are rebuilt with new instances made from the source's members. If a source member is
			/// null, the field keeps its initializer value: an empty series or geometry, or null
			/// for the external data series.
			/// </summary>
			public P58HeatGeneratorSolarComponent(P58HeatGeneratorSolarComponent pExistingObject):base(pExistingObject)
            {
                // With a null source the constructor returns right after the base constructor.
                // Every field of this class then keeps its initializer value, for example -1 for
                // the DHW target and true for the standard flags.
                if(pExistingObject==null) 
                {
                    return;
                }

                // The storage IDs are assigned straight to the fields, bypassing the property
                // setters, so copying adds no reference on the linked storages.
                this.m_strLinkedStorageHeatingID = pExistingObject.m_strLinkedStorageHeatingID;
                this.m_strLinkedStorageDHWID = pExistingObject.m_strLinkedStorageDHWID;
                // m_strLinkedDHWUnitID is copied as plain data. Unlike the link setters, this does not change any
                // reference counts.
                this.m_strLinkedDHWUnitID = pExistingObject.m_strLinkedDHWUnitID;
                this.m_enumSolarSize = pExistingObject.m_enumSolarSize;
				this.m_enumStorageType = pExistingObject.m_enumStorageType;
				this.m_bOrientation_Standard = pExistingObject.m_bOrientation_Standard;
				this.m_fOrientation = pExistingObject.m_fOrientation;
				this.m_bSlope_Standard = pExistingObject.m_bSlope_Standard;
				this.m_fSlope = pExistingObject.m_fSlope;
				this.m_bA_c_Standard = pExistingObject.m_bA_c_Standard;
				this.m_fA_c = pExistingObject.m_fA_c;
				this.m_bAdoptGeometry = pExistingObject.m_bAdoptGeometry;
                // A null source geometry does not null out the copy's geometry; the copy keeps its
                // default-constructed instance.
                if(pExistingObject.m_Geometry!=null) { this.m_Geometry = new P0GeneralModel.P0Geometry(pExistingObject.m_Geometry); }
				this.m_fP_P_sol = pExistingObject.m_fP_P_sol;
                if(pExistingObject.m_ft_P_sol!=null) { this.m_ft_P_sol = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_ft_P_sol); }
				this.m_fQ_K_sol_a = pExistingObject.m_fQ_K_sol_a;
				this.m_ff_slr = pExistingObject.m_ff_slr;
				this.m_ff_s_loss = pExistingObject.m_ff_s_loss;
				this.m_fR_s_loss = pExistingObject.m_fR_s_loss;
				this.m_fUA_s_total = pExistingObject.m_fUA_s_total;
				this.m_fV_sol_ref = pExistingObject.m_fV_sol_ref;
				this.m_ff_h_T = pExistingObject.m_ff_h_T;
				this.m_ftheta_h = pExistingObject.m_ftheta_h;
				this.m_fQ_sys = pExistingObject.m_fQ_sys;
				this.m_fQ_w_sol_a = pExistingObject.m_fQ_w_sol_a;
				this.m_ff_s_V_aux = pExistingObject.m_ff_s_V_aux;
				this.m_fQ_w_s_a = pExistingObject.m_fQ_w_s_a;
				this.m_fQ_w_outg_a = pExistingObject.m_fQ_w_outg_a;
                // As with the geometry, each monthly series is rebuilt from the source only when
                // the source series is non-null; otherwise the copy keeps its own empty instance.
                if(pExistingObject.m_f_K_w!=null) { this.m_f_K_w = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_f_K_w); }
				this.m_fslr = pExistingObject.m_fslr;
                if(pExistingObject.m_fQ_h_sol!=null) { this.m_fQ_h_sol = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_h_sol); }
                if(pExistingObject.m_fQ_w_sol!=null) { this.m_fQ_w_sol = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_w_sol); }
                if(pExistingObject.m_fQ_K_sol!=null) { this.m_fQ_K_sol = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_K_sol); }
                if(pExistingObject.m_ff_M!=null) { this.m_ff_M = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_ff_M); }
				this.m_fV_Re_f = pExistingObject.m_fV_Re_f;
				this.m_strParentUnitID = pExistingObject.m_strParentUnitID;

				this.m_bQ_sys_ExternalData = pExistingObject.m_bQ_sys_ExternalData;
				this.m_fQ_sys_External = pExistingObject.m_fQ_sys_External;
                if (pExistingObject.m_fQ_w_g_aux != null) {
                    this.m_fQ_w_g_aux = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_w_g_aux);
                }
                // The external series have no initializer, so they stay null in the copy whenever
                // they are null in the source.
                if (pExistingObject.m_ExternalDataFromSimulation_Heating != null) { this.m_ExternalDataFromSimulation_Heating = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_ExternalDataFromSimulation_Heating); }
                if (pExistingObject.m_ExternalDataFromSimulation_DHW != null) { this.m_ExternalDataFromSimulation_DHW = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_ExternalDataFromSimulation_DHW); }
                if (pExistingObject.m_ExternalDataFromSimulation_Aux_Heating != null) { this.m_ExternalDataFromSimulation_Aux_Heating = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_ExternalDataFromSimulation_Aux_Heating); }
                if (pExistingObject.m_ExternalDataFromSimulation_Aux_DHW != null) { this.m_ExternalDataFromSimulation_Aux_DHW = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_ExternalDataFromSimulation_Aux_DHW); }
                if (pExistingObject.m_Theta_K_diff != null) { this.m_Theta_K_diff = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_Theta_K_diff); }
				this.m_fmaxqquer_sol_d = pExistingObject.m_fmaxqquer_sol_d;
                if (pExistingObject.m_qquer_sol_mth != null) { this.m_qquer_sol_mth = new P0GeneralModel.P0MonthlyValue(pExistingObject.m_qquer_sol_mth); }
                this.m_fA_c_Erforderlich = pExistingObject.m_fA_c_Erforderlich;
				this.m_fV_S_sol_optimal = pExistingObject.m_fV_S_sol_optimal;
				this.m_fV_S_aux_optimal = pExistingObject.m_fV_S_aux_optimal;
				this.m_fDeltaTheta_KorrK = pExistingObject.m_fDeltaTheta_KorrK;
				this.m_fDeltaTheta_KorrS = pExistingObject.m_fDeltaTheta_KorrS;
				this.m_bUseClimateForMonthlyContribution = pExistingObject.m_bUseClimateForMonthlyContribution;
                // Read through the fContributionTargetDHW property, whose getter returns the
                // source field unchanged.
                this.m_fContributionTargetDHW = pExistingObject.fContributionTargetDHW;
			}

		    /// \brief Konstruktor P58HeatGeneratorSolarComponent
		    public P58HeatGeneratorSolarComponent()
            {
            }

		    /// \brief Destruktor P58HeatGeneratorSolarComponent
		    ~P58HeatGeneratorSolarComponent()
            {
            }
			
		    /// <summary>
		    /// Used to create a component inside a building. The parent unit ID is set first
		    /// because the link properties resolve storages through it. The ambient temperature
		    /// object is created last, after SetBuilding and SetSolarDefaults have run, and
		    /// receives m_Building and this component's ID.
		    /// </summary>
		    internal P58HeatGeneratorSolarComponent(string pObjectID, string pName, P0GeneralModel.DIN18599Building pBuilding, string pParentUnitID)
            {
				this.m_strObjectID = pObjectID;
				this.m_strName = pName;
				this.m_strParentUnitID = pParentUnitID;
                this.SetBuilding(pBuilding);
                this.SetSolarDefaults();
                this.m_AmbientTemperature = new P0GeneralModel.P0AmbientTemperature(m_Building, this.strObjectID, false);
            }

        /// <summary>
        /// Releases both storage links by assigning null to the link properties, so their setters
        /// lower the reference counts and clear the IDs. Each link is released only when its ID is
        /// non-empty and the linked object resolves.
        /// </summary>
        internal override void SetObjectValuesToZero() // Hilfsfunktion: Verknüpfungen lösen
        {
            if (this.m_strLinkedStorageHeatingID != null)
            {
                if (this.m_strLinkedStorageHeatingID != "")
                {
                    // The getter returns null when the parent heating unit cannot be found. That
                    // case skips the setter, whose own lookup chains GetStorage onto
                    // GetUnitHeating without a null check.
                    if(this.LinkedStorageHeating != null)
                    {
                        this.LinkedStorageHeating = null;
                    }
                }
            }            
            if (this.m_strLinkedDHWUnitID != null)
            {
                if (this.m_strLinkedDHWUnitID != "")
                {
                    if(this.LinkedDHWUnit != null)
                    {
                        // The DHW link is released only when m_strLinkedDHWUnitID is non-empty, LinkedDHWUnit
                        // resolves, and the storage ID and storage both resolve.
                        if (this.strLinkedStorageDHWID != null && this.strLinkedStorageDHWID != "") 
                        {
                            // Assigning null goes through the LinkedStorageDHW setter, which
                            // lowers the unit count and, if the storage resolves, the storage
                            // count, then clears both IDs.
                            if(this.LinkedStorageDHW != null)
                            {
                                this.LinkedStorageDHW = null; // This way it's routed through the mandatory methods to decrease ReferenceCount for linked storages.
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// SetDefaults runs first so the three assignments after it take effect last, whatever
        /// SetDefaults itself sets.
        /// </summary>
        private void SetSolarDefaults()
        {
            this.SetDefaults();
            this.m_enumSolarSize = 0;
            this.m_enumStorageType = 0;
            this.m_bUseClimateForMonthlyContribution = false;
        }

        /// <summary>
        /// Calls base.Reset, then sets calculated scalar results to zero and calls Reset on several
        /// result series. Inputs such as orientation, slope, collector area, links and external
        /// series are not changed.
        /// </summary>
        public void Reset()
        {
            base.Reset();
            this.m_fQ_K_sol_a = 0f;
            this.m_ff_NA = 0f;
            this.m_ff_slr = 0f;
            this.m_ff_s_loss = 0f;
            this.m_fR_s_loss = 0f;
            this.m_fUA_s_total = 0f;
            this.m_fV_sol_ref = 0f;
            this.m_ff_h_T = 0f;
            this.m_fQ_sys = 0f;
            this.m_fQ_w_sol_a = 0f;
            this.m_ff_s_V_aux = 0f;
            this.m_fQ_w_s_a = 0f;
            this.m_fQ_w_outg_a = 0f;
            // The monthly series reset here must be non-null. This holds for the initializers, but
            // a property setter or a stream could install null.
            this.m_f_K_w.Reset();
            this.m_fslr = 0f;
            this.m_fV_Re_f = 0f;
            this.m_fQ_h_sol.Reset();
            this.m_fQ_w_sol.Reset();
            this.m_fQ_K_sol.Reset();
            this.m_ff_M.Reset();
            this.m_fQ_w_g_aux.Reset();
        }

        /// <summary>
        /// Aggregates the base part first, then the monthly series of this class. ff_M is averaged
        /// with AddUpAverage, while the other series use AddUp.
        /// </summary>
        public override void AddUp()
        {
            base.AddUp();
            this.m_ft_P_sol.AddUp();
            this.m_fQ_h_sol.AddUp();
            this.m_fQ_w_sol.AddUp();
            this.m_fQ_K_sol.AddUp();
            this.m_ff_M.AddUpAverage();
            this.m_fQ_w_g_aux.AddUp();
        }

        /// <summary>
        /// Setting a new ID lowers the count of the storage named by the old ID, then stores the
        /// new ID and raises that storage's count. For example, switching from "S1" to "S2" gives
        /// S1 one reference less and S2 one more. Re-setting "S1" gives -1 then +1, a net change of
        /// zero. Both lookups use the heating unit of m_strParentUnitID.
        /// </summary>
        public string strLinkedStorageHeatingID 
    	{ 
    		get { return this.m_strLinkedStorageHeatingID; } 
    		set 
            {
                // Reference counting
                if (this.m_strLinkedStorageHeatingID != null && this.m_strLinkedStorageHeatingID != "")
                {
                    P58StorageComponent storage = this.Building.GetUnitHeating(m_strParentUnitID).GetStorage(this.m_strLinkedStorageHeatingID);
                    if (storage != null)
                    {
                        storage.iReferenceCount--;
                    }
                }

                // Null and empty both become "". Later checks therefore see one form for "no
                // link", and LinkedStorageHeating then asks the unit for the storage "".
                if (value == null || value == "")
                {
                    this.m_strLinkedStorageHeatingID = "";
                }
                else
                {
                    this.m_strLinkedStorageHeatingID = value;

                    // Reference counting
                    P58StorageComponent storage = this.Building.GetUnitHeating(m_strParentUnitID).GetStorage(this.m_strLinkedStorageHeatingID);
                    if (storage != null)
                    {
                        storage.iReferenceCount++;
                    }

                }
            }
		}

		  /// \brief Erzeuger-Komponente: Referenzierter Speicher
          [System.Xml.Serialization.XmlIgnore()]
          public P58StorageComponent LinkedStorageHeating
          {
            // Returns null when the parent heating unit is missing. Otherwise it returns whatever
            // GetStorage yields for the stored ID, including for "".
            get
            {
                if(m_Building.GetUnitHeating(m_strParentUnitID) == null) { return null; }
                return m_Building.GetUnitHeating(m_strParentUnitID).GetStorage(this.m_strLinkedStorageHeatingID); 
            }
            // Unlinking works as in strLinkedStorageHeatingID. On linking, the ID is taken from
            // value.strObjectID, and the count is raised on the passed object itself rather than
            // on a storage looked up by ID.
            set 
            {
                // Reference counting
                if (this.m_strLinkedStorageHeatingID != null && this.m_strLinkedStorageHeatingID != "")
                {
                    P58StorageComponent storage = this.Building.GetUnitHeating(m_strParentUnitID).GetStorage(this.m_strLinkedStorageHeatingID);
                    if (storage != null)
                    {
                        storage.iReferenceCount--;
                    }
                }

                if (value == null)
                {
                    this.m_strLinkedStorageHeatingID = "";
                }
                else
                {
                    this.m_strLinkedStorageHeatingID = value.strObjectID;

                    // Reference counting
                    value.iReferenceCount++;
                }
            }
          }

    	public string strLinkedStorageDHWID 
    	{ 
    		get { return this.m_strLinkedStorageDHWID; }

    		// Unlinking removes one reference from the DHW unit held in m_strLinkedDHWUnitID unless it is the parent
    		// unit and, if a storage ID is set, one from that storage. Both happen before any new value is applied.
    		set 
            {
                // Reference counting
                if (this.m_strLinkedDHWUnitID != null && this.m_strLinkedDHWUnitID != "")
                {
                    // The unit count is lowered only when the linked DHW unit is not the parent
                    // unit. This mirrors the increment further down, which also skips the parent
                    // unit.
                    P58GenerationUnit unit = this.Building.GetUnitDHW(this.m_strLinkedDHWUnitID);
                    if (unit != null)
                    {
                        if (m_strParentUnitID != this.m_strLinkedDHWUnitID)
                        {
                            unit.iReferenceCount--;
                        }
                        // The old storage is looked up in the old unit, before
                        // m_strLinkedDHWUnitID can change, so the decrement reaches the storage
                        // that was counted when the link was made.
                        if (this.m_strLinkedStorageDHWID != null && this.m_strLinkedStorageDHWID != "") 
                        {
                            P58StorageComponent storage = unit.GetStorage(this.m_strLinkedStorageDHWID);
                            if (storage != null)
                            {
                                storage.iReferenceCount--;
                            }
                        }
                    }
                }

                // Clearing resets both the storage ID and m_strLinkedDHWUnitID to "", so LinkedStorageDHW afterwards
                // returns null.
                if (value == null || value == "")
                {
                    this.m_strLinkedStorageDHWID = "";
                    this.m_strLinkedDHWUnitID = "";
                }
                else
                {
                    this.m_strLinkedStorageDHWID = value;
                    // Every DHW unit is searched for a storage with this ID, and m_strLinkedDHWUnitID is set to the
                    // owning unit's ID. If several units match, the last one enumerated wins. If
                    // none matches, m_strLinkedDHWUnitID keeps its previous value.
                    foreach (P58GenerationUnit g in m_Building.UnitDHW.Values) 
                    {
                        foreach (P58StorageComponent i in g.Storage) 
                        {
                            if (i.strObjectID == this.m_strLinkedStorageDHWID) 
                            {
                                this.m_strLinkedDHWUnitID = g.strObjectID;
                            }
                        }
                    }

                    // Reference counting
                    P58StorageComponent storage = this.Building.GetUnitDHW(this.m_strLinkedDHWUnitID).GetStorage(this.m_strLinkedStorageDHWID);
                    // The lookup uses whatever unit ID the search left in m_strLinkedDHWUnitID. If
                    // no unit owned the storage, that is the previous unit ID, and the count is
                    // raised only if that unit has a storage with this ID.
                    if (storage != null)
                    {
                        storage.iReferenceCount++;
                    }

                    // Example: a solar component inside the DHW unit that owns the storage adds
                    // only one storage reference. A component in another unit also adds one
                    // reference to the owning DHW unit.
                    if (m_strParentUnitID != this.m_strLinkedDHWUnitID) 
                    {
                        P58GenerationUnit unit = this.Building.GetUnitDHW(this.m_strLinkedDHWUnitID);
                        if (unit != null)
                        {
                            unit.iReferenceCount++;
                        }
                    }
                }

            }
		}

		/// \brief Erzeuger-Komponente: Referenzierter Speicher
        [System.Xml.Serialization.XmlIgnore()]
		public P58StorageComponent LinkedStorageDHW
        {
            // Each missing piece, whether an empty m_strLinkedDHWUnitID, a missing unit or an empty storage ID,
            // yields null instead of an exception.
            get
            {
                if(this.m_strLinkedDHWUnitID == null) { return null; }
                if(this.m_strLinkedDHWUnitID == "") { return null; }
                // A missing DHW unit returns null here, before GetStorage could be called on it.
                if (m_Building.GetUnitDHW(this.m_strLinkedDHWUnitID) == null) { return null; }
                if(this.m_strLinkedStorageDHWID == null) { return null; }
                if(this.m_strLinkedStorageDHWID == "") { return null; }
                return m_Building.GetUnitDHW(this.m_strLinkedDHWUnitID).GetStorage(this.m_strLinkedStorageDHWID); 
            }

            // Same unlink steps as the strLinkedStorageDHWID setter, except that the unit count is
            // lowered also for the parent unit, as it is raised below. The unit is looked up by the
            // ID stored in m_strLinkedDHWUnitID.
            set
            {
                // Reference counting
                if (this.m_strLinkedDHWUnitID != null && this.m_strLinkedDHWUnitID != "")
                {
                    P58GenerationUnit unit = this.Building.GetUnitDHW(this.m_strLinkedDHWUnitID);
                    if (unit != null)
                    {
                        unit.iReferenceCount--;
                        if (this.m_strLinkedStorageDHWID != null && this.m_strLinkedStorageDHWID != "") 
                        {
                            P58StorageComponent storage = unit.GetStorage(this.m_strLinkedStorageDHWID);
                            if (storage != null)
                            {
                                storage.iReferenceCount--;
                            }
                        }
                    }
                }

                // Null clears both IDs after the old counts were removed. SetObjectValuesToZero
                // uses this to release the DHW link.
                if(value == null)
                {
                    this.m_strLinkedStorageDHWID = "";
                    this.m_strLinkedDHWUnitID = "";
                }
                else
                {
                    // Only the storage's ID is kept. The owning unit is then searched for, so the
                    // ID in m_strLinkedDHWUnitID is not taken from the passed object.
                    this.m_strLinkedStorageDHWID = value.strObjectID;
                    // The owning unit is found the same way as in strLinkedStorageDHWID: last
                    // match wins, and m_strLinkedDHWUnitID is unchanged when nothing matches.
                    foreach(P58GenerationUnit g in m_Building.UnitDHW.Values) 
                    {
                        foreach (P58StorageComponent i in g.Storage) 
                        {
                            if (i.strObjectID == this.m_strLinkedStorageDHWID) 
                            {
                                this.m_strLinkedDHWUnitID = g.strObjectID;
                            }
                        }
                    }

                    // Reference counting
                    value.iReferenceCount++;

                    // The unit is looked up by the ID the search left behind. If none is found,
                    // only the storage count was raised.
                    P58GenerationUnit unit = this.Building.GetUnitDHW(this.m_strLinkedDHWUnitID);
                    if (unit != null)
                    {
                        unit.iReferenceCount++;
                    }
                }
            }
		}

		 /// \brief Solarsysteme: Solarkollektorfläche
         public short enumSolarSize 
    	{ 
    		get { return this.m_enumSolarSize; } 
    		set { this.m_enumSolarSize = value; } 
  		}
  		
		/// \brief Solarsysteme: Speichertyp
		public short enumStorageType 
    	{ 
    		get { return this.m_enumStorageType; } 
    		set { this.m_enumStorageType = value; } 
  		}

		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Orientierung nach DIN	
		public bool bOrientation_Standard 
    	{ 
    		get { return this.m_bOrientation_Standard; } 
    		set { this.m_bOrientation_Standard = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Orientierung, falls nicht nach DIN
		public float fOrientation 
    	{ 
    		get { return this.m_fOrientation; } 
    		set { this.m_fOrientation = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Neigung nach DIN
		public bool bSlope_Standard 
    	{ 
    		get { return this.m_bSlope_Standard; } 
    		set { this.m_bSlope_Standard = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Neigung, falls nicht nach DIN
		public float fSlope 
    	{ 
    		get { return this.m_fSlope; } 
    		set { this.m_fSlope = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Kollektorfläche nach DIN
		public bool bA_c_Standard 
    	{ 
    		get { return this.m_bA_c_Standard; } 
    		set { this.m_bA_c_Standard = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Kollektorfläche, falls nicht nach DIN
		public float fA_c 
    	{ 
    		get { return this.m_fA_c; } 
    		set { this.m_fA_c = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018: Geometrie übernehmen
		public bool bAdoptGeometry 
    	{ 
    		get { return this.m_bAdoptGeometry; } 
    		set { this.m_bAdoptGeometry = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public P0GeneralModel.P0Geometry Geometry 
    	{ 
    		// Accepts null; a copy made from such an object then gets a default-constructed
    		// geometry instead.
    		get { return this.m_Geometry; } 
    		set { this.m_Geometry = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fP_P_sol 
    	{ 
    		get { return this.m_fP_P_sol; } 
    		set { this.m_fP_P_sol = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public P0GeneralModel.P0MonthlyValue ft_P_sol 
    	{ 
    		get { return this.m_ft_P_sol; } 
    		// AddUp calls AddUp on this series without a null check, so it has to stay non-null
    		// whenever aggregation runs.
    		set { this.m_ft_P_sol = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		/// 
		/// gibt an, ob Q_sys für solare Kollektorkreise extern vorgegeben wird
		public bool bQ_sys_ExternalData 
    	{ 
    		// Loaded only from streams of version 30019 or later; older streams leave it false,
    		// with fQ_sys_External at 0.
    		get { return this.m_bQ_sys_ExternalData; } 
    		set { this.m_bQ_sys_ExternalData = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		/// 
		/// extern vorgegebenes Q_sys für solare Kollektorkreise
		public float fQ_sys_External 
    	{ 
    		get { return this.m_fQ_sys_External; } 
    		set { this.m_fQ_sys_External = value; } 
 		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fQ_K_sol_a 
    	{ 
    		get { return this.m_fQ_K_sol_a; } 
    		set { this.m_fQ_K_sol_a = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float ff_NA 
    	{ 
    		get { return this.m_ff_NA; } 
    		set { this.m_ff_NA = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float ff_slr 
    	{ 
    		get { return this.m_ff_slr; } 
    		set { this.m_ff_slr = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float ff_s_loss 
    	{ 
    		get { return this.m_ff_s_loss; } 
    		set { this.m_ff_s_loss = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fR_s_loss 
    	{ 
    		get { return this.m_fR_s_loss; } 
    		set { this.m_fR_s_loss = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fUA_s_total 
    	{ 
    		get { return this.m_fUA_s_total; } 
    		set { this.m_fUA_s_total = value; } 
		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fV_sol_ref 
    	{ 
    		get { return this.m_fV_sol_ref; } 
    		set { this.m_fV_sol_ref = value; } 
		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float ff_h_T 
    	{ 
    		get { return this.m_ff_h_T; } 
    		set { this.m_ff_h_T = value; } 
		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float ftheta_h 
    	{ 
    		get { return this.m_ftheta_h; } 
    		set { this.m_ftheta_h = value; } 
		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fQ_sys 
    	{ 
    		get { return this.m_fQ_sys; } 
    		set { this.m_fQ_sys = value; } 
  		}
  		
		/// \brief Solarthermie-Systeme nach DIN V 18599-5:2018
		public float fQ_w_sol_a 
    	{ 
    		get { return this.m_fQ_w_sol_a; } 
    		set { this.m_fQ_w_sol_a = value; } 
  		}
  		
		/// \brief Solarthermie
		public float ff_s_V_aux 
    	{ 
    		get { return this.m_ff_s_V_aux; } 
    		set { this.m_ff_s_V_aux = value; } 
 		}

		/// \brief Solarthermie
		public float fQ_w_s_a 
    	{ 
    		get { return this.m_fQ_w_s_a; } 
    		set { this.m_fQ_w_s_a = value; } 
			}

		/// \brief Solarthermie
		public float fQ_w_outg_a 
    	{ 
    		get { return this.m_fQ_w_outg_a; } 
    		set { this.m_fQ_w_outg_a = value; } 
  		}
  		
		/// \brief Solarthermie
		public P0GeneralModel.P0MonthlyValue f_K_w 
    	{ 
    		get { return this.m_f_K_w; } 
    		set { this.m_f_K_w = value; } 
  		}
  		
		/// \brief Solarthermie
		public float fslr 
    	{ 
    		get { return this.m_fslr; } 
    		set { this.m_fslr = value; } 
  		}
  		
		/// \brief Solarthermie
		public P0GeneralModel.P0MonthlyValue fQ_h_sol 
    	{ 
    		get { return this.m_fQ_h_sol; } 
    		// fQ_h_sol, fQ_w_sol, fQ_K_sol, ff_M and fQ_w_g_aux are used by both Reset and AddUp
    		// without null checks, so a null assigned here makes either call fail.
    		set { this.m_fQ_h_sol = value; } 
		}

		/// \brief Solarthermie
		public P0GeneralModel.P0MonthlyValue fQ_w_sol 
    	{ 
    		get { return this.m_fQ_w_sol; } 
    		set { this.m_fQ_w_sol = value; } 
  		}

		/// \brief Solarthermie
		public P0GeneralModel.P0MonthlyValue fQ_K_sol 
    	{ 
    		get { return this.m_fQ_K_sol; } 
    		set { this.m_fQ_K_sol = value; } 
		}

		/// \brief Solarthermie
		public P0GeneralModel.P0MonthlyValue ff_M 
    	{ 
    		get { return this.m_ff_M; } 
    		set { this.m_ff_M = value; } 
  		}
  		
		/// \brief Solarthermie
		public float fV_Re_f 
    	{ 
    		get { return this.m_fV_Re_f; } 
    		set { this.m_fV_Re_f = value; } 
  		}

		/// \brief Solarthermie
		public P0GeneralModel.P0MonthlyValue fQ_w_g_aux
		{
			get { return this.m_fQ_w_g_aux; }
			set { this.m_fQ_w_g_aux = value; }
		}

		/// \brief Ziel-Deckung für TWW-Bereitung (prozessintern)
		public float fContributionTargetDHW
		{
			// Starts at -1 and keeps that value after loading streams older than 49912.
			get { return this.m_fContributionTargetDHW; }
			set { this.m_fContributionTargetDHW = value; }
		}

		/// \brief Solare Nutzwärmeabgabe an die Heizung, extern vorgegeben (monatlich)
		public P0GeneralModel.P0MonthlyValue ExternalDataFromSimulation_Heating
		{
			// May be null: the field has no initializer and is set only through this property, a
			// non-null copy source or a stream of version 40015 or later.
			get { return this.m_ExternalDataFromSimulation_Heating; }
			set { this.m_ExternalDataFromSimulation_Heating = value; }
		}

		/// \brief Solare Nutzwärmeabgabe an die TWW-Bereitung, extern vorgegeben (monatlich)
		public P0GeneralModel.P0MonthlyValue ExternalDataFromSimulation_DHW
		{
			get { return this.m_ExternalDataFromSimulation_DHW; }
			set { this.m_ExternalDataFromSimulation_DHW = value; }
		}

        /// \brief Hilfsenergie für die Heizung, extern vorgegeben (monatlich)
        public P0GeneralModel.P0MonthlyValue ExternalDataFromSimulation_Aux_Heating
		{
			// The auxiliary-energy series are loaded only from streams of version 40030 or later
			// and may otherwise be null.
			get { return this.m_ExternalDataFromSimulation_Aux_Heating; }
			set { this.m_ExternalDataFromSimulation_Aux_Heating = value; }
		}

        /// \brief Hilfsenergie für die TWW-Bereitung, extern vorgegeben (monatlich)
        public P0GeneralModel.P0MonthlyValue ExternalDataFromSimulation_Aux_DHW
		{
			get { return this.m_ExternalDataFromSimulation_Aux_DHW; }
			set { this.m_ExternalDataFromSimulation_Aux_DHW = value; }
		}

		/// \brief Falls true: Temperatur für den monatlichen Solarbeitrag aus den Klimadaten
		public bool bUseClimateForMonthlyContribution
		{
			// Loaded only from streams of version 49910 or later.
			get { return this.m_bUseClimateForMonthlyContribution; }
			set { this.m_bUseClimateForMonthlyContribution = value; }
		}

		/// \brief Differenztemperatur des Kollektors (monatlich)
		public P0GeneralModel.P0MonthlyValue Theta_K_diff
        {
			// Loaded only from streams of version 49912 or later; otherwise it keeps its empty
			// initial instance.
			get { return this.m_Theta_K_diff; }
			set { this.m_Theta_K_diff = value; }
		}

		/// \brief Maximaler mittlerer Solarertrag je Kollektorfläche
		public float fmaxqquer_sol_d
		{
			// This and the related result values (qquer_sol_mth, fA_c_Erforderlich, the optimal
			// volumes and both temperature corrections) are loaded only from streams of version
			// 40099 or later.
			get { return this.m_fmaxqquer_sol_d; }
			set { this.m_fmaxqquer_sol_d = value; }
		}

		/// \brief Mittlerer Solarertrag je Kollektorfläche (monatlich)
		public P0GeneralModel.P0MonthlyValue qquer_sol_mth
		{
			get { return this.m_qquer_sol_mth; }
			set { this.m_qquer_sol_mth = value; }
		}

		/// \brief Ergebnis-Wert für erforderliche Kollektorfläche
		public float fA_c_Erforderlich
		{
			get { return this.m_fA_c_Erforderlich; }
			set { this.m_fA_c_Erforderlich = value; }
		}

		/// \brief Ergebnis-Wert für optimales solares Speichervolumen
		public float fV_S_sol_optimal
		{
			get { return this.m_fV_S_sol_optimal; }
			set { this.m_fV_S_sol_optimal = value; }
		}

		/// \brief Ergebnis-Wert für optimales Speichervolumen des Bereitschaftsteils
		public float fV_S_aux_optimal
		{
			get { return this.m_fV_S_aux_optimal; }
			set { this.m_fV_S_aux_optimal = value; }
		}

		/// \brief Solarthermie: Temperaturkorrektur
		public float fDeltaTheta_KorrK
		{
			get { return this.m_fDeltaTheta_KorrK; }
			set { this.m_fDeltaTheta_KorrK = value; }
		}

		/// \brief Solarthermie: Temperaturkorrektur
		public float fDeltaTheta_KorrS
		{
			get { return this.m_fDeltaTheta_KorrS; }
			set { this.m_fDeltaTheta_KorrS = value; }
		}

		/// <summary>
		/// Reads the base part first, then this class's fields in the layout given by the stored
		/// version. Fields read without a version check must be present in every stream, because
		/// SerializationInfo getters throw on a missing name.
		/// </summary>
		protected P58HeatGeneratorSolarComponent(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
        {
			// Stays 0 when the stream has no version entry, so such a stream takes every legacy
			// branch below.
			int iVersion = 0;

			// The entries are scanned by name rather than reading the version key directly,
			// because GetInt32 would throw when the key is absent.
			System.Runtime.Serialization.SerializationInfoEnumerator enumerator = info.GetEnumerator();
			while(enumerator.MoveNext()) 
			{
				if(enumerator.Current.Name.Equals("m_SerVersionP58HeatGeneratorSolarComponent")) 
				{
					iVersion = info.GetInt32("m_SerVersionP58HeatGeneratorSolarComponent");
					break;
				}
			}

			this.m_strLinkedStorageHeatingID = info.GetString("m_strLinkedStorageHeatingID");
			this.m_strLinkedStorageDHWID = info.GetString("m_strLinkedStorageDHWID");
			this.m_enumSolarSize = info.GetInt16("m_enumSolarSize");
			this.m_enumStorageType = info.GetInt16("m_enumStorageType");
			this.m_bOrientation_Standard = info.GetBoolean("m_bOrientation_Standard");
			this.m_fOrientation = info.GetSingle("m_fOrientation");
			this.m_bSlope_Standard = info.GetBoolean("m_bSlope_Standard");
			this.m_fSlope = info.GetSingle("m_fSlope");
			this.m_bA_c_Standard = info.GetBoolean("m_bA_c_Standard");
			this.m_fA_c = info.GetSingle("m_fA_c");
			this.m_bAdoptGeometry = info.GetBoolean("m_bAdoptGeometry");
			this.m_Geometry = (P0GeneralModel.P0Geometry)info.GetValue("m_Geometry", typeof(P0GeneralModel.P0Geometry));
			this.m_fP_P_sol = info.GetSingle("m_fP_P_sol");
			this.m_fQ_K_sol_a = info.GetSingle("m_fQ_K_sol_a");
			// The only unconditional field read that tolerates a missing entry: any exception
			// leaves 0.
			try {this.m_ff_slr = info.GetSingle("m_ff_slr");} catch {this.m_ff_slr = 0f;}
			this.m_ff_s_loss = info.GetSingle("m_ff_s_loss");
			this.m_fR_s_loss = info.GetSingle("m_fR_s_loss");
			this.m_fUA_s_total = info.GetSingle("m_fUA_s_total");
			this.m_fV_sol_ref = info.GetSingle("m_fV_sol_ref");
			this.m_ff_h_T = info.GetSingle("m_ff_h_T");
			this.m_ftheta_h = info.GetSingle("m_ftheta_h");
			this.m_fQ_sys = info.GetSingle("m_fQ_sys");
			this.m_fQ_w_sol_a = info.GetSingle("m_fQ_w_sol_a");
			this.m_ff_s_V_aux = info.GetSingle("m_ff_s_V_aux");
			this.m_fQ_w_s_a = info.GetSingle("m_fQ_w_s_a");
			this.m_fQ_w_outg_a = info.GetSingle("m_fQ_w_outg_a");
			this.m_fslr = info.GetSingle("m_fslr");
			this.m_fV_Re_f = info.GetSingle("m_fV_Re_f");
			this.m_strParentUnitID = info.GetString("m_strParentUnitID");

			// Streams before 10901 store five series as float arrays. Their first 12 entries are
			// written by index into the existing instances, so each array must have at least 12
			// elements. From 10901 on, whole P0MonthlyValue objects replace the instances.
			if (iVersion < 10901) 
			{
				float[] afQ_h_sol = (float[])info.GetValue("m_fQ_h_sol", typeof(float[]));
				float[] afQ_w_sol = (float[])info.GetValue("m_fQ_w_sol", typeof(float[]));
				float[] afQ_K_sol = (float[])info.GetValue("m_fQ_K_sol", typeof(float[]));
				float[] aff_M = (float[])info.GetValue("m_ff_M", typeof(float[]));
				float[] aft_P_sol = (float[])info.GetValue("m_ft_P_sol", typeof(float[]));

				for (short i = 0;i < 12;i++) 
				{
					m_fQ_h_sol[i] = afQ_h_sol[i];
					m_fQ_w_sol[i] = afQ_w_sol[i];
					m_fQ_K_sol[i] = afQ_K_sol[i];
					m_ff_M[i] = aff_M[i];
					m_ft_P_sol[i] = aft_P_sol[i];
				}
			} else 
			{
				this.m_fQ_h_sol = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_fQ_h_sol", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_fQ_w_sol = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_fQ_w_sol", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_fQ_K_sol = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_fQ_K_sol", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_ff_M = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_ff_M", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_ft_P_sol = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_ft_P_sol", typeof(P0GeneralModel.P0MonthlyValue));
			}

			// Streams before 30019 lack both entries and leave the flag false and the value 0.
			if (iVersion >= 30019) 
			{
				this.m_bQ_sys_ExternalData = info.GetBoolean("m_bQ_sys_ExternalData");
				this.m_fQ_sys_External = info.GetSingle("m_fQ_sys_External");
			}

			// Before 30030 the stream may hold the scalar m_ff_K_w, which is stored into fValue of
			// the existing series. If reading it throws, the value is read as a P0MonthlyValue
			// under m_f_K_w instead.
			if (iVersion < 30030) // f_K_w als MonthlyValue
			{
				try 
				{
					this.m_f_K_w.fValue = info.GetSingle("m_ff_K_w");
				} catch 
				{
					this.m_f_K_w = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_f_K_w", typeof(P0GeneralModel.P0MonthlyValue));
				}
			} else 
			{
				this.m_f_K_w = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_f_K_w", typeof(P0GeneralModel.P0MonthlyValue));
			}
			// Older streams leave m_fQ_w_g_aux as its empty initial series.
			if (iVersion >= 30058) 
			{
				this.m_fQ_w_g_aux = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_fQ_w_g_aux", typeof(P0GeneralModel.P0MonthlyValue));
			}

			// External heating and DHW series exist only from version 40015; before that they stay
			// null.
			if (iVersion >= 40015) 
			{
				this.m_ExternalDataFromSimulation_Heating = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_ExternalDataFromSimulation_Heating", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_ExternalDataFromSimulation_DHW = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_ExternalDataFromSimulation_DHW", typeof(P0GeneralModel.P0MonthlyValue));
			}

			// The auxiliary-energy series follow from version 40030; before that they stay null.
			if (iVersion >= 40030) 
			{
				this.m_ExternalDataFromSimulation_Aux_Heating = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_ExternalDataFromSimulation_Aux_Heating", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_ExternalDataFromSimulation_Aux_DHW = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_ExternalDataFromSimulation_Aux_DHW", typeof(P0GeneralModel.P0MonthlyValue));
			}

			// Before 40099 these result values stay at their defaults: 0 for the floats and an
			// empty series for qquer_sol_mth.
			if (iVersion >= 40099)
			{
				this.m_fmaxqquer_sol_d = info.GetSingle("m_fmaxqquer_sol_d");
				this.m_qquer_sol_mth = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_qquer_sol_mth", typeof(P0GeneralModel.P0MonthlyValue));
				this.m_fA_c_Erforderlich = info.GetSingle("m_fA_c_Erforderlich");
				this.m_fV_S_sol_optimal = info.GetSingle("m_fV_S_sol_optimal");
				this.m_fV_S_aux_optimal = info.GetSingle("m_fV_S_aux_optimal");
				this.m_fDeltaTheta_KorrK = info.GetSingle("m_fDeltaTheta_KorrK");
				this.m_fDeltaTheta_KorrS = info.GetSingle("m_fDeltaTheta_KorrS");                    
			}
						
			if (iVersion >= 49910)
			{
				this.m_bUseClimateForMonthlyContribution = info.GetBoolean("m_bUseClimateForMonthlyContribution");
			}

			// The strict comparison equals a lower bound of 49912.
			if (iVersion > 49911)
			{
				this.m_Theta_K_diff = (P0GeneralModel.P0MonthlyValue)info.GetValue("m_Theta_K_diff", typeof(P0GeneralModel.P0MonthlyValue));
			}

            // Streams below 49912 keep the -1 target.
            if (iVersion >= 49912)
            {   
				this.m_fContributionTargetDHW = info.GetSingle("m_fContributionTargetDHW");
            }

			// Streams older than 49913 carry the DHW unit link under its own key here, and only
			// those are read into m_strLinkedDHWUnitID. Newer streams do not get it from this constructor.
			if (iVersion < 49913)
			{	
				this.m_strLinkedDHWUnitID = info.GetString("m_strLinkedDHWUnitID");
			}
		}

        /// <summary>
        /// Writes the base part first, then the version under a key specific to this class, then
        /// every field of this class. The key names must match those read in the serialization
        /// constructor. The series are always written as P0MonthlyValue objects, so the data
        /// written here takes the version-49913 branches when read back. Null external series are
        /// written as null entries.
        /// </summary>
        public void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) {
            base.GetObjectData(info, context);
			// The stored version is 49913, so on reading every version condition in the
			// constructor holds except the one for versions below 49913.
			info.AddValue("m_SerVersionP58HeatGeneratorSolarComponent", this.m_iSerVersion);
            info.AddValue("m_strLinkedStorageHeatingID", this.m_strLinkedStorageHeatingID);
            info.AddValue("m_strLinkedStorageDHWID", this.m_strLinkedStorageDHWID);
			info.AddValue("m_enumSolarSize", this.m_enumSolarSize);
			info.AddValue("m_enumStorageType", this.m_enumStorageType);
			info.AddValue("m_bOrientation_Standard", this.m_bOrientation_Standard);
			info.AddValue("m_fOrientation", this.m_fOrientation);
			info.AddValue("m_bSlope_Standard", this.m_bSlope_Standard);
			info.AddValue("m_fSlope", this.m_fSlope);
			info.AddValue("m_bA_c_Standard", this.m_bA_c_Standard);
			info.AddValue("m_fA_c", this.m_fA_c);
			info.AddValue("m_bAdoptGeometry", this.m_bAdoptGeometry);
			info.AddValue("m_Geometry", this.m_Geometry);
			info.AddValue("m_fP_P_sol", this.m_fP_P_sol);
			info.AddValue("m_ft_P_sol", this.m_ft_P_sol);
			info.AddValue("m_fQ_K_sol_a", this.m_fQ_K_sol_a);
			info.AddValue("m_ff_slr", this.m_ff_slr);
			info.AddValue("m_ff_s_loss", this.m_ff_s_loss);
			info.AddValue("m_fR_s_loss", this.m_fR_s_loss);
			info.AddValue("m_fUA_s_total", this.m_fUA_s_total);
			info.AddValue("m_fV_sol_ref", this.m_fV_sol_ref);
			info.AddValue("m_ff_h_T", this.m_ff_h_T);
			info.AddValue("m_ftheta_h", this.m_ftheta_h);
			info.AddValue("m_fQ_sys", this.m_fQ_sys);
			info.AddValue("m_fQ_w_sol_a", this.m_fQ_w_sol_a);
			info.AddValue("m_ff_s_V_aux", this.m_ff_s_V_aux);
			info.AddValue("m_fQ_w_s_a", this.m_fQ_w_s_a);
			info.AddValue("m_fQ_w_outg_a", this.m_fQ_w_outg_a);
			// Written as a whole series, matching the version-30030-and-later branch of the
			// constructor.
			info.AddValue("m_f_K_w", this.m_f_K_w);
			info.AddValue("m_fslr", this.m_fslr);
			info.AddValue("m_fQ_h_sol", this.m_fQ_h_sol);
			info.AddValue("m_fQ_w_sol", this.m_fQ_w_sol);
			info.AddValue("m_fQ_K_sol", this.m_fQ_K_sol);
			info.AddValue("m_ff_M", this.m_ff_M);
			info.AddValue("m_fV_Re_f", this.m_fV_Re_f);
			// The parent unit ID is persisted, so link lookups after loading resolve through the
			// same heating unit.
			info.AddValue("m_strParentUnitID", this.m_strParentUnitID);

			info.AddValue("m_bQ_sys_ExternalData", this.m_bQ_sys_ExternalData);
			info.AddValue("m_fQ_sys_External", this.m_fQ_sys_External);

			info.AddValue("m_fQ_w_g_aux", this.m_fQ_w_g_aux);

			// May write null when the series were never set; the constructor then reads back null.
			info.AddValue("m_ExternalDataFromSimulation_Heating", this.m_ExternalDataFromSimulation_Heating);
			info.AddValue("m_ExternalDataFromSimulation_DHW", this.m_ExternalDataFromSimulation_DHW);
			info.AddValue("m_ExternalDataFromSimulation_Aux_Heating", this.m_ExternalDataFromSimulation_Aux_Heating);
			info.AddValue("m_ExternalDataFromSimulation_Aux_DHW", this.m_ExternalDataFromSimulation_Aux_DHW);

			info.AddValue("m_Theta_K_diff", this.m_Theta_K_diff);

			info.AddValue("m_fmaxqquer_sol_d", this.m_fmaxqquer_sol_d);
			info.AddValue("m_qquer_sol_mth", this.m_qquer_sol_mth);
			info.AddValue("m_fA_c_Erforderlich", this.m_fA_c_Erforderlich);
			info.AddValue("m_fV_S_sol_optimal", this.m_fV_S_sol_optimal);
			info.AddValue("m_fV_S_aux_optimal", this.m_fV_S_aux_optimal);
			info.AddValue("m_fDeltaTheta_KorrK", this.m_fDeltaTheta_KorrK);
			info.AddValue("m_fDeltaTheta_KorrS", this.m_fDeltaTheta_KorrS);

			info.AddValue("m_bUseClimateForMonthlyContribution", this.m_bUseClimateForMonthlyContribution);
			// Persisted also while still -1, so a reloaded object keeps the same target value.
			info.AddValue("m_fContributionTargetDHW", this.m_fContributionTargetDHW);
        }
	}
}
}
