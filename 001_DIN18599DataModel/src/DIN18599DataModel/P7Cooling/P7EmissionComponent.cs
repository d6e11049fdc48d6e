using System;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using DIN18599DataModel.P0GeneralModel;
using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Emission of a circuit of Part 7 into one zone or AC unit (strIDLink) with its share
    /// fContribution. The emission type is kept by the building and linked by strEmissionID
    /// (reference counted like the pump and generator links). Operating data and results are
    /// recalculated for every run.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7EmissionComponent : P0ComponentHVAC, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7EmissionComponent(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P7EmissionComponent CloneThis()
        {
            return new P7EmissionComponent(this);
        }

        private int m_SerVersionP7EmissionComponent = 10702;

        #region input data
        private string m_strEmissionID = "";
        private string m_strIDLink = "";
        private float m_fContribution = 1.0f;
        private Int16 m_enumLibraryType;
        private CircuitType m_enCircuitType = CircuitType.NotDefined;
        private bool m_bHasHeatAir;
        private bool m_bHasColdAir;
        /// <summary>Hilfsenergie Ventilatorteil der Kühlschlange pro Kälte</summary>
        private float m_ff_c_ce_aux;
        private bool m_bf_c_ce_aux_Standard = true;
        #endregion

        #region results (not saved)
        private float m_feta_z_ce;
        private float m_feta_z_ce_sens;
        [NonSerialized]
        private P7OperatingData m_OperatingData = new P7OperatingData();
        [NonSerialized]
        private P7ResultsComponent m_ResultsEnergyCold = new P7ResultsComponent();
        [NonSerialized]
        private P7ResultsComponent m_ResultsEnergyHeat = new P7ResultsComponent();
        [NonSerialized]
        private P0AmbientZone m_Ambient = new P0AmbientZone();
        #endregion

        /// <summary>
        /// Copy-Konstruktor: the link is copied as ID only; the reference count of the emission type
        /// is not raised, the same as for the generator link of a cold generator component.
        /// </summary>
        public P7EmissionComponent(P7EmissionComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_strEmissionID = pExistingObject.m_strEmissionID;
            m_strIDLink = pExistingObject.m_strIDLink;
            m_fContribution = pExistingObject.m_fContribution;
            m_enumLibraryType = pExistingObject.m_enumLibraryType;
            m_enCircuitType = pExistingObject.m_enCircuitType;
            m_bHasHeatAir = pExistingObject.m_bHasHeatAir;
            m_bHasColdAir = pExistingObject.m_bHasColdAir;
            m_ff_c_ce_aux = pExistingObject.m_ff_c_ce_aux;
            m_bf_c_ce_aux_Standard = pExistingObject.m_bf_c_ce_aux_Standard;
        }

        public P7EmissionComponent()
        {
        }

        ~P7EmissionComponent()
        {
        }

        /// <summary>
        /// Created by the circuits (NewEmission); the library type is the one of the circuit.
        /// </summary>
        internal P7EmissionComponent(string pID, string pName, Int16 pLibraryType)
        {
            strObjectID = pID;
            strName = pName;
            m_enumLibraryType = pLibraryType;
        }

        /// <summary>
        /// Clears the operating data, the results and the efficiencies of the last calculation.
        /// </summary>
        public void Reset()
        {
            m_feta_z_ce = 0;
            m_feta_z_ce_sens = 0;
            m_OperatingData.Reset();
            m_ResultsEnergyCold.Reset();
            m_ResultsEnergyHeat.Reset();
            m_Ambient = new P0AmbientZone();
        }

        /// <summary>Forms the annual sums of the cold and heat results.</summary>
        public void AddUp()
        {
            m_ResultsEnergyCold.AddUp();
            m_ResultsEnergyHeat.AddUp();
        }

        #region properties
        /// <summary>
        /// The emission type is looked up from the building on every read. The setter keeps the
        /// reference counts: the old type loses one, the new one gains one.
        /// </summary>
        [XmlIgnore()]
        public P7Emission Emission
        {
            get
            {
                if (Building == null)
                    return null;
                return Building.GetP7Emission(m_strEmissionID);
            }
            set
            {
                if (Building != null && m_strEmissionID != null && m_strEmissionID != "")
                {
                    P7Emission pOld = Building.GetP7Emission(m_strEmissionID);
                    if (pOld != null)
                        pOld.iReferenceCount--;
                }
                if (value == null)
                {
                    m_strEmissionID = "";
                }
                else
                {
                    m_strEmissionID = value.strObjectID;
                    value.iReferenceCount++;
                }
            }
        }

        /// <summary>
        /// ID of the emission type. Same counting as the Emission setter; an ID that does not
        /// resolve is stored without changing any count. Null and "" are both stored as "".
        /// </summary>
        public string strEmissionID
        {
            get { return m_strEmissionID; }
            set
            {
                P7Emission pEmission;
                if (Building != null && m_strEmissionID != null && m_strEmissionID != "")
                {
                    pEmission = Building.GetP7Emission(m_strEmissionID);
                    if (pEmission != null)
                        pEmission.iReferenceCount--;
                }
                if (value == null || value == "")
                {
                    m_strEmissionID = "";
                }
                else
                {
                    m_strEmissionID = value;
                    if (Building != null)
                    {
                        pEmission = Building.GetP7Emission(m_strEmissionID);
                        if (pEmission != null)
                            pEmission.iReferenceCount++;
                    }
                }
            }
        }

        /// <summary>ID of the zone (or AC unit) the emission supplies</summary>
        public string strIDLink { get { return m_strIDLink; } set { m_strIDLink = value; } }
        /// <summary>share of the zone supplied by this emission</summary>
        public float fContribution { get { return m_fContribution; } set { m_fContribution = value; } }
        public Int16 enumLibraryType { get { return m_enumLibraryType; } set { m_enumLibraryType = value; } }
        public CircuitType enCircuitType { get { return m_enCircuitType; } set { m_enCircuitType = value; } }
        /// <summary>Int16 view of enCircuitType for COM</summary>
        public Int16 enumCircuitType { get { return (Int16)m_enCircuitType; } set { m_enCircuitType = (CircuitType)value; } }
        /// <summary>the AC unit supplied has an air heater</summary>
        public bool bHasHeatAir { get { return m_bHasHeatAir; } set { m_bHasHeatAir = value; } }
        /// <summary>the AC unit supplied has an air cooler</summary>
        public bool bHasColdAir { get { return m_bHasColdAir; } set { m_bHasColdAir = value; } }
        public float ff_c_ce_aux { get { return m_ff_c_ce_aux; } set { m_ff_c_ce_aux = value; } }
        public bool bf_c_ce_aux_Standard { get { return m_bf_c_ce_aux_Standard; } set { m_bf_c_ce_aux_Standard = value; } }
        /// <summary>Nutzungsgrad der Übergabe</summary>
        public float feta_z_ce { get { return m_feta_z_ce; } set { m_feta_z_ce = value; } }
        /// <summary>Nutzungsgrad der Übergabe, sensibel</summary>
        public float feta_z_ce_sens { get { return m_feta_z_ce_sens; } set { m_feta_z_ce_sens = value; } }
        public P7OperatingData OperatingData { get { return m_OperatingData; } set { m_OperatingData = value; } }
        public P7ResultsComponent ResultsEnergyCold { get { return m_ResultsEnergyCold; } set { m_ResultsEnergyCold = value; } }
        public P7ResultsComponent ResultsEnergyHeat { get { return m_ResultsEnergyHeat; } set { m_ResultsEnergyHeat = value; } }
        /// <summary>zones that receive the sinks and sources of the emission</summary>
        public P0AmbientZone Ambient { get { return m_Ambient; } set { m_Ambient = value; } }
        #endregion

        #region serialization
        protected P7EmissionComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7EmissionComponent");
            m_strEmissionID = info.GetString("m_strEmissionID");
            m_strIDLink = info.GetString("m_strIDLink");
            m_fContribution = info.GetSingle("m_fContribution");
            m_enumLibraryType = info.GetInt16("m_enumLibraryType");
            m_enCircuitType = (CircuitType)info.GetValue("m_enCircuitType", typeof(CircuitType));
            m_bHasHeatAir = info.GetBoolean("m_bHasHeatAir");
            m_bHasColdAir = info.GetBoolean("m_bHasColdAir");
            m_ff_c_ce_aux = info.GetSingle("m_ff_c_ce_aux");
            m_bf_c_ce_aux_Standard = info.GetBoolean("m_bf_c_ce_aux_Standard");
            m_OperatingData = new P7OperatingData();
            m_ResultsEnergyCold = new P7ResultsComponent();
            m_ResultsEnergyHeat = new P7ResultsComponent();
            m_Ambient = new P0AmbientZone();
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7EmissionComponent", m_SerVersionP7EmissionComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_strEmissionID", m_strEmissionID);
            info.AddValue("m_strIDLink", m_strIDLink);
            info.AddValue("m_fContribution", m_fContribution);
            info.AddValue("m_enumLibraryType", m_enumLibraryType);
            info.AddValue("m_enCircuitType", m_enCircuitType);
            info.AddValue("m_bHasHeatAir", m_bHasHeatAir);
            info.AddValue("m_bHasColdAir", m_bHasColdAir);
            info.AddValue("m_ff_c_ce_aux", m_ff_c_ce_aux);
            info.AddValue("m_bf_c_ce_aux_Standard", m_bf_c_ce_aux_Standard);
        }
        #endregion
    }
}
