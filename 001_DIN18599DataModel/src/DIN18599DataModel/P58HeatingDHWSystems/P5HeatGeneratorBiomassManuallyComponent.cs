/*
 * Holds the inputs and monthly result values of a manually loaded biomass heat generator component
 * on top of P58HeatGeneratorComponent, and carries them through copying and binary serialization.
 * The plain fields are filled by setters or from a stream. The four monthly series and the
 * geometry are separate P0MonthlyValue and P0Geometry objects, and the copy constructor gives the
 * copy new instances of these. Reset clears the derived values before a new calculation and AddUp
 * folds the monthly series, each calling the base version first. The serialization constructor
 * accepts streams written before monthly objects or geometry were stored, and GetObjectData always
 * writes the newest layout, so an old file moves to the current layout on its next save.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Summary description for P5HeatGeneratorBiomassManuallyComponent.
    /// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P5HeatGeneratorBiomassManuallyComponent : P58HeatGeneratorComponent, ISerializable, ICloneable
	{
        #region "Fields"

        /// <summary>
        /// The internal constructor sets this to false after SetDefaults, so a generator built
        /// there always starts without the blender setting.
        /// </summary>
        private bool m_bConstantTemperatureBoilerWithBlender;
        /// <summary>
        /// The flag/value pairs below start as true and 0 in a new object. The copy constructor,
        /// the serialization constructor and GetObjectData each list every pair by hand, so a new
        /// pair has to be added to all three or it is lost on cloning or saving.
        /// </summary>
        private bool m_bQ_N_GZ_Standard = true;
        private float m_fQ_N_GZ;
        private bool m_bQdot_N_min_Standard = true;
        private float m_fQdot_N_min;
        private bool m_bQdot_N_max_Standard = true;
        private float m_fQdot_N_max;
        private bool m_bV_HK_Standard = true;
        private float m_fV_HK;
        private bool m_bQ_aux_GZ_Standard = true;
        private float m_fQ_aux_GZ;
        private bool m_bf_el_Betrieb_Standard = true;
        private float m_ff_el_Betrieb;
        private bool m_bGeometry_Standard = true;
        private float m_fA_Auf;
        private bool m_bAdoptGeometry = true;
        /// <summary>
        /// This is not an input pair: Reset sets it back to 0 before each calculation, while the
        /// copy and serialization paths still carry its current value.
        /// </summary>
        private float m_fV_S_HK;
        /// <summary>
        /// It is created here so that an object from the default constructor, or one loaded from a
        /// stream older than version 30029, still has a geometry instance.
        /// </summary>
        private P0Geometry m_Geometry = new P0Geometry();
        /// <summary>
        /// Reset clears these four monthly series and AddUp combines them with AddUpAverage. Both
        /// methods dereference the series, so a null assigned through a setter makes those calls
        /// throw NullReferenceException.
        /// </summary>
        private P0MonthlyValue m_ff_Q_GZ = new P0MonthlyValue();
        private P0MonthlyValue m_fx_Z = new P0MonthlyValue();
        private P0MonthlyValue m_ff_Qdot = new P0MonthlyValue();
        private P0MonthlyValue m_ff_ce = new P0MonthlyValue();

        #endregion

        #region "Konstruktoren"

        /// <summary>
        /// Copy Constructor - will be called during cloning.
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P5HeatGeneratorBiomassManuallyComponent(P5HeatGeneratorBiomassManuallyComponent pExistingObject)
            : base((P58HeatGeneratorComponent) pExistingObject)
		{
            // loading like Copy Constructor
            if (pExistingObject == (P0BaseClass) null)
            {
                // On a null source every field of this class keeps its initializer value: flags
                // true, floats 0, and fresh monthly and geometry objects.
                return;
            }
            m_bConstantTemperatureBoilerWithBlender = pExistingObject.m_bConstantTemperatureBoilerWithBlender;
            m_bQ_N_GZ_Standard = pExistingObject.m_bQ_N_GZ_Standard;
            m_fQ_N_GZ = pExistingObject.m_fQ_N_GZ;
            m_bQdot_N_min_Standard = pExistingObject.m_bQdot_N_min_Standard;
            m_fQdot_N_min = pExistingObject.m_fQdot_N_min;
            m_bQdot_N_max_Standard = pExistingObject.m_bQdot_N_max_Standard;
            m_fQdot_N_max = pExistingObject.m_fQdot_N_max;
            m_bV_HK_Standard = pExistingObject.m_bV_HK_Standard;
            m_fV_HK = pExistingObject.m_fV_HK;
            m_bQ_aux_GZ_Standard = pExistingObject.m_bQ_aux_GZ_Standard;
            m_fQ_aux_GZ = pExistingObject.m_fQ_aux_GZ;
            m_bf_el_Betrieb_Standard = pExistingObject.m_bf_el_Betrieb_Standard;
            m_ff_el_Betrieb = pExistingObject.m_ff_el_Betrieb;
            m_bGeometry_Standard = pExistingObject.m_bGeometry_Standard;
            m_fA_Auf = pExistingObject.m_fA_Auf;
            m_bAdoptGeometry = pExistingObject.m_bAdoptGeometry;
            m_fV_S_HK = pExistingObject.m_fV_S_HK;

            // Each series is rebuilt through the P0MonthlyValue copy constructor, so the clone
            // never shares the source's instance. A null series in the source leaves the clone
            // with its own fresh series instead of null.
            if (pExistingObject.m_ff_Q_GZ != null)
            {
                m_ff_Q_GZ = new P0MonthlyValue(pExistingObject.m_ff_Q_GZ);
            }

            if (pExistingObject.m_fx_Z != null)
            {
                m_fx_Z = new P0MonthlyValue(pExistingObject.m_fx_Z);
            }

            if (pExistingObject.m_ff_Qdot != null)
            {
                m_ff_Qdot = new P0MonthlyValue(pExistingObject.m_ff_Qdot);
            }

            if (pExistingObject.m_ff_ce != null)
            {
                m_ff_ce = new P0MonthlyValue(pExistingObject.m_ff_ce);
            }

            // Geometry follows the same rule: the clone gets a new P0Geometry built from the
            // source, and a null source geometry leaves the initializer's fresh instance in place.
            if (pExistingObject.m_Geometry != null)
            {
                m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
            }
		}

        /// <summary>
        /// default constructor
        /// </summary>
        public P5HeatGeneratorBiomassManuallyComponent()
        {
        }

        /// <summary>
        /// Destructor
        /// </summary>
        ~P5HeatGeneratorBiomassManuallyComponent()
		{
		}

		internal P5HeatGeneratorBiomassManuallyComponent(string pCode18599, string pShortID, DIN18599Building pBuilding)
		{
			m_strObjectID = pCode18599;
			m_strName = pShortID;
			// Generation type 2 is only set here; the default, copy and serialization constructors
			// of this class do not assign it themselves.
			enumGenerationType = 2;

			// The building is set first, so SetDefaults and the ambient temperature below see it.
			SetBuilding(pBuilding);

			SetDefaults();
            // This is assigned after SetDefaults, so false overrides whatever SetDefaults leaves
            // in this field.
            m_bConstantTemperatureBoilerWithBlender = false;
			m_AmbientTemperature = new P0AmbientTemperature(m_Building, strObjectID, false);
		}

		#endregion

		/// <summary>
		/// Resets all values before new calculation
		/// </summary>
		public new void Reset()
		{
			// Reset is declared with new, so a call through a P58HeatGeneratorComponent reference
			// runs only the base Reset and skips these fields. After the base, only derived values
			// are cleared: m_fV_S_HK and the four monthly series; the flag/value inputs stay as
			// entered.
			base.Reset();
			m_fV_S_HK = 0;
			m_ff_Q_GZ.Reset();
			m_fx_Z.Reset();
			m_ff_Qdot.Reset();
			m_ff_ce.Reset();
		}

		public new void AddUp()
		{
			// The same hiding rule as in Reset applies here. The base totals are built first, then
			// each monthly series is folded with AddUpAverage.
			base.AddUp();
			m_ff_Q_GZ.AddUpAverage();
			m_fx_Z.AddUpAverage();
			m_ff_Qdot.AddUpAverage();
			m_ff_ce.AddUpAverage();
		}

        #region "Properties"

        /// <summary>
        /// This is an implicite parameter for average temperature of the boiler, 
        /// which is written for convenience into this XML-section
        /// </summary>
        public bool bConstantTemperatureBoilerWithBlender
        {
            get { return m_bConstantTemperatureBoilerWithBlender; }
            set { m_bConstantTemperatureBoilerWithBlender = value; }
        }

        public bool bQ_N_GZ_Standard
        {
            get { return m_bQ_N_GZ_Standard; }
            set { m_bQ_N_GZ_Standard = value; }
        }

        public float fQ_N_GZ
        {
            get { return m_fQ_N_GZ; }
            set { m_fQ_N_GZ = value; }
        }

        public bool bQdot_N_min_Standard
        {
            get { return m_bQdot_N_min_Standard; }
            set { m_bQdot_N_min_Standard = value; }
        }

        public float fQdot_N_min
        {
            get { return m_fQdot_N_min; }
            set { m_fQdot_N_min = value; }
        }

        public bool bQdot_N_max_Standard
        {
            get { return m_bQdot_N_max_Standard; }
            set { m_bQdot_N_max_Standard = value; }
        }

        public float fQdot_N_max
        {
            get { return m_fQdot_N_max; }
            set { m_fQdot_N_max = value; }
        }

        public bool bV_HK_Standard
        {
            get { return m_bV_HK_Standard; }
            set { m_bV_HK_Standard = value; }
        }

        public float fV_HK
        {
            get { return m_fV_HK; }
            set { m_fV_HK = value; }
        }

        public bool bQ_aux_GZ_Standard
        {
            get { return m_bQ_aux_GZ_Standard; }
            set { m_bQ_aux_GZ_Standard = value; }
        }

        public float fQ_aux_GZ
        {
            get { return m_fQ_aux_GZ; }
            set { m_fQ_aux_GZ = value; }
        }

        public bool bf_el_Betrieb_Standard
        {
            get { return m_bf_el_Betrieb_Standard; }
            set { m_bf_el_Betrieb_Standard = value; }
        }

        public float ff_el_Betrieb
        {
            get { return m_ff_el_Betrieb; }
            set { m_ff_el_Betrieb = value; }
        }

        public bool bGeometry_Standard
        {
            get { return m_bGeometry_Standard; }
            set { m_bGeometry_Standard = value; }
        }

        public float fA_Auf
        {
            get { return m_fA_Auf; }
            set { m_fA_Auf = value; }
        }

        public bool bAdoptGeometry
        {
            get { return m_bAdoptGeometry; }
            set { m_bAdoptGeometry = value; }
        }

        public P0Geometry Geometry
        {
            get { return m_Geometry; }
            set { m_Geometry = value; }
        }

        public float fV_S_HK
        {
            get { return m_fV_S_HK; }
            set { m_fV_S_HK = value; }
        }

        // implicite values
        public P0MonthlyValue ff_Q_GZ
        {
            get { return m_ff_Q_GZ; }
            set { m_ff_Q_GZ = value; }
        }

        public P0MonthlyValue fx_Z
        {
            get { return m_fx_Z; }
            set { m_fx_Z = value; }
        }

        public P0MonthlyValue ff_Qdot
        {
            get { return m_ff_Qdot; }
            set { m_ff_Qdot = value; }
        }

        public P0MonthlyValue ff_ce
        {
            get { return m_ff_ce; }
            set { m_ff_ce = value; }
        }

        #endregion

        #region "Serialization"
        private int m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass = 30029;

		protected P5HeatGeneratorBiomassManuallyComponent(SerializationInfo si, StreamingContext context)
			: base(si, context)
		{
			// The version starts at 0, so a stream without a version entry is treated as the
			// oldest layout and takes the float-array branch below.
			m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass = 0;
			// The entries are scanned instead of calling GetInt32 directly, because GetInt32
			// throws SerializationException when the name is absent. The key searched for differs
			// from the field name and must stay equal to the one GetObjectData writes.
			SerializationInfoEnumerator enumerator = si.GetEnumerator();
			while (enumerator.MoveNext())
			{
				if (enumerator.Current.Name.Equals("m_SerVersionP5HeatGeneratorBiomassManuallyComponent"))
				{
					m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass = si.GetInt32("m_SerVersionP5HeatGeneratorBiomassManuallyComponent");
					break;
				}
			}
            // These scalar entries are read with no version check, so every stream this
            // constructor accepts must contain all of them or the Get call throws.
            m_bConstantTemperatureBoilerWithBlender = si.GetBoolean("m_bConstantTemperatureBoilerWithBlender");

            m_bQ_N_GZ_Standard = si.GetBoolean("m_bQ_N_GZ_Standard");
            m_fQ_N_GZ = si.GetSingle("m_fQ_N_GZ");
            m_bQdot_N_min_Standard = si.GetBoolean("m_bQdot_N_min_Standard");
            m_fQdot_N_min = si.GetSingle("m_fQdot_N_min");
            m_bQdot_N_max_Standard = si.GetBoolean("m_bQdot_N_max_Standard");
            m_fQdot_N_max = si.GetSingle("m_fQdot_N_max");
            m_bV_HK_Standard = si.GetBoolean("m_bV_HK_Standard");
            m_fV_HK = si.GetSingle("m_fV_HK");
            m_bQ_aux_GZ_Standard = si.GetBoolean("m_bQ_aux_GZ_Standard");
            m_fQ_aux_GZ = si.GetSingle("m_fQ_aux_GZ");
            m_bf_el_Betrieb_Standard = si.GetBoolean("m_bf_el_Betrieb_Standard");
            m_ff_el_Betrieb = si.GetSingle("m_ff_el_Betrieb");
            m_bGeometry_Standard = si.GetBoolean("m_bGeometry_Standard");
            m_fA_Auf = si.GetSingle("m_fA_Auf");
            m_bAdoptGeometry = si.GetBoolean("m_bAdoptGeometry");
            m_fV_S_HK = si.GetSingle("m_fV_S_HK");

            // Versions below 10901, including a missing version read as 0, stored each monthly
            // series as a plain float array. For example, version 10800 takes this branch and
            // version 10901 takes the other.
            if (m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass < 10901)
            {
                float[] faTmpFF_Q_GZ = (float[])si.GetValue("m_ff_Q_GZ", typeof(float[]));
                float[] faTmpFX_Z = (float[])si.GetValue("m_fx_Z", typeof(float[]));
                float[] faTmpFF_Qdot = (float[])si.GetValue("m_ff_Qdot", typeof(float[]));
                float[] faTmpFF_ce = (float[])si.GetValue("m_ff_ce", typeof(float[]));

                // Months 0 to 11 are copied into the P0MonthlyValue objects created by the field
                // initializers. Each stored array needs at least twelve elements, or indexing
                // throws IndexOutOfRangeException.
                for (short sMonth = 0; sMonth <= 11; sMonth++)
                {
                    m_ff_Q_GZ[sMonth] = faTmpFF_Q_GZ[sMonth];
                    m_fx_Z[sMonth] = faTmpFX_Z[sMonth];
                    m_ff_Qdot[sMonth] = faTmpFF_Qdot[sMonth];
                    m_ff_ce[sMonth] = faTmpFF_ce[sMonth];
                }
            }
            else
            {
                // Newer streams hold the P0MonthlyValue objects themselves, and these replace the
                // initializer instances.
                m_ff_Q_GZ = (P0MonthlyValue)si.GetValue("m_ff_Q_GZ", typeof(P0MonthlyValue));
                m_fx_Z = (P0MonthlyValue)si.GetValue("m_fx_Z", typeof(P0MonthlyValue));
                m_ff_Qdot = (P0MonthlyValue)si.GetValue("m_ff_Qdot", typeof(P0MonthlyValue));
                m_ff_ce = (P0MonthlyValue)si.GetValue("m_ff_ce", typeof(P0MonthlyValue));
            }


            // Geometry is only read from version 30029 on; older streams keep the fresh P0Geometry
            // from the field initializer. For example, a version 10901 stream gets its monthly
            // objects but a default geometry.
            if (m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass >= 30029)
            {
                m_Geometry = (P0Geometry)si.GetValue("m_Geometry", typeof(P0Geometry));
            }

            //important, so that it is recognizable that the serizalization was reloaded sucessfully
            m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass = 30029;
		}
		/// <summary>
		/// This method is declared with new, but the class lists ISerializable again, so a
		/// formatter calling through the interface reaches it. The version goes out before the base
		/// data, under the name the constructor scans for. Because loading raises the field to
		/// 30029, a re-saved old stream is written in the current layout with monthly objects and
		/// geometry.
		/// </summary>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP5HeatGeneratorBiomassManuallyComponent", m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass);
			base.GetObjectData(info, context);

			// P5HeatGeneratorBiomassComponent
            info.AddValue("m_bConstantTemperatureBoilerWithBlender", m_bConstantTemperatureBoilerWithBlender);

            info.AddValue("m_bQ_N_GZ_Standard", m_bQ_N_GZ_Standard);
            info.AddValue("m_fQ_N_GZ", m_fQ_N_GZ);
            info.AddValue("m_bQdot_N_min_Standard", m_bQdot_N_min_Standard);
            info.AddValue("m_fQdot_N_min", m_fQdot_N_min);
            info.AddValue("m_bQdot_N_max_Standard", m_bQdot_N_max_Standard);
            info.AddValue("m_fQdot_N_max", m_fQdot_N_max);
            info.AddValue("m_bV_HK_Standard", m_bV_HK_Standard);
            info.AddValue("m_fV_HK", m_fV_HK);
            info.AddValue("m_bQ_aux_GZ_Standard", m_bQ_aux_GZ_Standard);
            info.AddValue("m_fQ_aux_GZ", m_fQ_aux_GZ);
            info.AddValue("m_bf_el_Betrieb_Standard", m_bf_el_Betrieb_Standard);
            info.AddValue("m_ff_el_Betrieb", m_ff_el_Betrieb);
            info.AddValue("m_bGeometry_Standard", m_bGeometry_Standard);
            info.AddValue("m_fA_Auf", m_fA_Auf);
            info.AddValue("m_bAdoptGeometry", m_bAdoptGeometry);
            info.AddValue("m_fV_S_HK", m_fV_S_HK);

            // The series are stored as P0MonthlyValue objects, the form the constructor expects
            // for versions from 10901 on.
            info.AddValue("m_ff_Q_GZ", m_ff_Q_GZ);
            info.AddValue("m_fx_Z", m_fx_Z);
            info.AddValue("m_ff_Qdot", m_ff_Qdot);
            info.AddValue("m_ff_ce", m_ff_ce);

            // added in Version 30029, clone problem of geometry
            info.AddValue("m_Geometry", m_Geometry);
		}

		#endregion

        #region ICloneable Members

        /// <summary>
        /// All three clone entry points build a new object through the copy constructor, so any
        /// field added to this class must be copied there to survive cloning.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatGeneratorBiomassManuallyComponent(this);
        }

        /// <summary>
        /// Clone method is Interface member of ICloneable and therefore implemented her explicitly
        /// </summary>
        /// <returns></returns>
        public new object Clone()
        {
            // Returns the same new object CloneThis builds, typed as object for ICloneable.
            return this.CloneThis();
        }

        /// <summary>
        /// Clone method is additionaly to Clone() because ICloneable.Clone() must not have a return value of same type
        /// </summary>
        /// <returns></returns>
        public P5HeatGeneratorBiomassManuallyComponent CloneThis()
        {
            return new P5HeatGeneratorBiomassManuallyComponent(this);
        }

        #endregion
    }
}
