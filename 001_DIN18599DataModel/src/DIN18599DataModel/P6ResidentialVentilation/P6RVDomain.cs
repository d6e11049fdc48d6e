using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml.Serialization;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Class which holds the parameters belonging to a given sector (domain) of the residential ventilation.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P6RVDomain : P0BaseClass, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P6RVDomain(this);
        }

        /// <summary>
        /// Calculated results are neither copied on clone nor serialized; each clone and each
        /// loaded object starts with a fresh, empty instance.
        /// </summary>
        public P6RVDomainResultsParameter ResultsParameterRVDomain { get; set; } = new P6RVDomainResultsParameter();
        /// <summary>
        /// Written to the stream, but the deserializing constructor reads every field regardless of
        /// its value.
        /// </summary>
        private int m_SerVersion = 40161;
        /// <summary>
        /// -1 marks the floor area and the design air change rates as not given.
        /// </summary>
        private float m_fA = -1;
        private float m_fn_mech_ZUL_design = -1.0f;
        private float m_fn_mech_ABL_design = -1.0f;
        private DIN18599Enumerations.P6Enums.RVSystem m_enRVSystem;

        public P6RVDomain()
            : base()
        {
            
        }

        public P6RVDomain(string pID, string pName)
            : base(pID, pName)
        {

        }

        public object Clone()
        {
            return CloneThis();
        }
        public P6RVDomain CloneThis()
        {
            return new P6RVDomain(this);
        }
        /// <summary>
        /// Unlike the other classes, a null template throws here, since its members are read
        /// without a check.
        /// </summary>
        internal P6RVDomain(P6RVDomain pExistingObject)
            : base(pExistingObject)
        {
            enRVSystem = pExistingObject.enRVSystem;
            fA = pExistingObject.fA;
            fn_mech_ZUL_design = pExistingObject.fn_mech_ZUL_design;
            fn_mech_ABL_design = pExistingObject.fn_mech_ABL_design;
        }




        /// <summary>
        /// constructor from SerializationInfo
        /// </summary>
        protected P6RVDomain(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // The version is required to exist, but it does not gate which fields are read.
            var version = info.GetInt32("m_SerVersionP6RVDomain");
            // Read with GetValue and the enum type, matching the boxed enum that GetObjectData
            // stores.
            enRVSystem = (DIN18599Enumerations.P6Enums.RVSystem)info.GetValue("m_enRVSystem", typeof(DIN18599Enumerations.P6Enums.RVSystem));
            fA = info.GetSingle("m_fA");
            fn_mech_ZUL_design = info.GetSingle("m_fn_mech_ZUL_design");
            fn_mech_ABL_design = info.GetSingle("m_fn_mech_ABL_design");
        }

        /// <summary>
        /// members
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6RVDomain", m_SerVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_enRVSystem", m_enRVSystem);
            info.AddValue("m_fA", m_fA);
            info.AddValue("m_fn_mech_ZUL_design", m_fn_mech_ZUL_design);
            info.AddValue("m_fn_mech_ABL_design", m_fn_mech_ABL_design);
        }

        /// <summary>
        /// Gibt den Typ des RLT-Systems wieder oder legt diesen fest. I.e. Einzelanlage, Zentralanlage (vorhanden/nicht vorhanden), etc.
        /// </summary>
        /// <remarks>DIN 18599-5 Tabelle 19</remarks>
        public RVSystem enRVSystem
        {
            get { return m_enRVSystem; }
            set { m_enRVSystem = value; }
        }

        /// <summary>
        /// Informiert über die Geschossfläche.
        /// </summary>
        public float fA
        {
            get { return m_fA; }

            set { m_fA = value; }
        }

        /// <summary>
        /// Auslegungsluftwechsel Zuluft
        /// </summary>
        public float fn_mech_ZUL_design
        {
            get { return m_fn_mech_ZUL_design; }

            set { m_fn_mech_ZUL_design = value; }
        }

        /// <summary>
        /// Auslegungsluftwechsel Abluft
        /// </summary>
        public float fn_mech_ABL_design
        {
            get { return m_fn_mech_ABL_design; }

            set { m_fn_mech_ABL_design = value; }
        }
    }

    /// <summary>
    /// Results of the calculation for a ventilation domain.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P6RVDomainResultsParameter
	{

		/// <summary>
		/// Stores information how the given system is linked to RV unit
		/// </summary>
		[XmlIgnore]
		public P6RVSystemUnit LinkedRVUnit { get; set; }

		/// <summary> informiert über die Geschossfläche </summary>
		public float fA { get; set; } = 0;

		/// <summary>
		/// Anteil der Fläche des Nutzungsbereiches/Zonen oder Luftstroms an dem RLT-System. 
		/// </summary>
		/// <remarks>Equation 47</remarks>
		public float ff_rv_part { get; set; }

		/// <summary> Auslegungsluftwechsel im Lüftungsfall </summary>
		public float fn_mech_ZUL { get; set; }

		/// <summary>
		/// Anteil der Fläche des Nutzungsbereich(e)s/Zone(n)/Luftstrom/Luftströme an den dazu unmittelbar gehörenden raumlufttechnischen Einrichtungen bzgl. des zurückgerechneten Luftwechsels (Zuluft)
		/// </summary>
		/// <remarks>Equation 32</remarks>
		public float ff_rv_part_n_mech_ZUL { get; set; }

		/// <summary> Auslegungsluftwechsel im Lüftungsfall </summary>
		public float fn_mech_ABL { get; set; }

		/// <summary>
		/// Anteil der Fläche des Nutzungsbereich(e)s/Zone(n)/Luftstrom/Luftströme an den dazu unmittelbar gehörenden raumlufttechnischen Einrichtungen bzgl. des zurückgerechneten Luftwechsels (Abluft)
		/// </summary>
		/// <remarks>Equation 34</remarks>
		public float ff_rv_part_n_mech_ABL { get; set; }

		/// <summary>
		/// informiert darüber, ob RLT nur in der Heizperiode in Betrieb ist ,falls false ganzjähriger Betrieb
		/// </summary>
		public bool bOperatedOnlyInHeatingPeriod { get; set; } = true;
	}

}
