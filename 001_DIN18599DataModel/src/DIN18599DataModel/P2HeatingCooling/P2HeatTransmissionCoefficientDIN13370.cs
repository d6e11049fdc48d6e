/*
 * A plain property container for a heat transmission coefficient calculation: many float, bool and
 * enum values plus four P0MonthlyValue series, with no calculation logic of its own. Other code
 * sets and reads the properties. Clone and CloneThis both go through the copy constructor, which
 * copies member by member and gives the clone new monthly series instances. Binary serialization
 * is custom: GetObjectData writes a version tag and a small subset of members, and the
 * deserialization constructor uses that tag to choose between old and current key names.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P2HeatingCooling
{
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class P2HeatTransmissionCoefficientDIN13370  : ISerializable, System.ICloneable {
		#region constructors
        /// <summary>
        /// Written into every serialized stream as the version tag. The deserialization constructor
        /// compares the tag with 40099: below it reads m_-prefixed keys, above it reads the current
        /// plain keys. This field must therefore stay above 40099 for data written by GetObjectData
        /// to be read back; the current value 40100 passes.
        /// </summary>
        private int m_SerVersionP2HeatTransmissionCoefficientDIN13370 = 40100;

        /// <summary>
        /// All defaults come from the field initializers below. Rf, FactorA, beta and fL_s start
        /// non-zero, and the four monthly series start as new default P0MonthlyValue objects, so
        /// none of them is null on a freshly built instance.
        /// </summary>
        public P2HeatTransmissionCoefficientDIN13370() {
		}

		public Object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// clone creation
		/// </summary>
		public P2HeatTransmissionCoefficientDIN13370 CloneThis() {
			// Delegates to the copy constructor, so Clone and CloneThis produce identical copies
			// and differ only in return type.
			return new P2HeatTransmissionCoefficientDIN13370(this);
		}

        public P2HeatTransmissionCoefficientDIN13370(P2HeatTransmissionCoefficientDIN13370 pExistingObject) {
            // A null source leaves the new object at its field-initializer defaults instead of
            // throwing. CloneThis always passes this, so only direct callers can reach this
            // branch.
            if (pExistingObject == null) {
                return;
            }

            this.bHasHighLosses = pExistingObject.bHasHighLosses;
            this.fB = pExistingObject.fB;
            this.Rf = pExistingObject.Rf;
            this.df = pExistingObject.df;
            this.dg = pExistingObject.dg;
            this.U0 = pExistingObject.U0;
            this.fL_s = pExistingObject.fL_s;

            this.U = pExistingObject.U;
            this.R_horizontal = pExistingObject.R_horizontal;
            this.d_horizontal = pExistingObject.d_horizontal;
            this.deltaPsi_horizontal = pExistingObject.deltaPsi_horizontal;
            this.R_vertical = pExistingObject.R_vertical;
            this.d_vertical = pExistingObject.d_vertical;
            this.deltaPsi_vertical = pExistingObject.deltaPsi_vertical;
            this.deltaPsi = pExistingObject.deltaPsi;

            this.Dn = pExistingObject.Dn;
            this.d = pExistingObject.d;

            this.ResultingInsulationOrientation = pExistingObject.ResultingInsulationOrientation;
            this.FactorZ = pExistingObject.FactorZ;
            this.FactorA = pExistingObject.FactorA;
            this.bConsiderZ = pExistingObject.bConsiderZ;

            this.alpha = pExistingObject.alpha;
            this.beta = pExistingObject.beta;

            this.IgnorePerimeter = pExistingObject.IgnorePerimeter;

            // Each monthly series is handed to a new P0MonthlyValue built by that type's copy
            // constructor, so the clone holds its own instances rather than references shared with
            // the source. The scalar members above are value types and are assigned directly.
            this.Phi_m_heating = new P0MonthlyValue(pExistingObject.Phi_m_heating);
            this.Phi_m_heating_we = new P0MonthlyValue(pExistingObject.Phi_m_heating_we);
            this.Phi_m_cooling = new P0MonthlyValue(pExistingObject.Phi_m_cooling);
            this.Phi_m_cooling_we = new P0MonthlyValue(pExistingObject.Phi_m_cooling_we);
            this.fPhi_G_jul = pExistingObject.fPhi_G_jul;
            this.fPhi_G_sept = pExistingObject.fPhi_G_sept;

            this.H_pi = pExistingObject.H_pi;
            this.H_pe = pExistingObject.H_pe;

            this.U_f_sus = pExistingObject.U_f_sus;
            this.U_x = pExistingObject.U_x;
            this.U_f = pExistingObject.U_f;
        }
		/// <summary>
		/// Deserialization
		/// </summary>
        protected P2HeatTransmissionCoefficientDIN13370(SerializationInfo info, StreamingContext context) {
            // An empty SerializationInfo skips every read, leaving all members at their
            // initializer values.
            if (info.MemberCount > 0) {
                Int32 typeVersion = info.GetInt32("m_SerVersionP2HeatTransmissionCoefficientDIN13370");
				
                // Streams tagged below 40099 use m_-prefixed keys and carry no _we series. Each
                // _we series is seeded as a new P0MonthlyValue built from its base series; for
                // example, Phi_m_heating_we starts from the just-read Phi_m_heating.
                if (typeVersion < 40099) {
					bHasHighLosses = info.GetBoolean("m_bHasHighLosses");
					fL_s = info.GetSingle("m_fL_s");
					Phi_m_heating = (P0MonthlyValue)info.GetValue("m_Phi_m_heating", typeof(P0MonthlyValue));
					Phi_m_heating_we = new P0MonthlyValue(Phi_m_heating);
					Phi_m_cooling = (P0MonthlyValue)info.GetValue("m_Phi_m_cooling", typeof(P0MonthlyValue));
					Phi_m_cooling_we = new P0MonthlyValue(Phi_m_cooling);
					fPhi_G_jul = info.GetSingle("m_fPhi_G_jul");
					fPhi_G_sept = info.GetSingle("m_fPhi_G_sept");
				}
				// Streams written by this class carry tag 40100 and use the plain key names that
				// GetObjectData adds. A tag of exactly 40099 matches neither branch, so every
				// member keeps its initializer value, including fL_s at -1.0.
				if (typeVersion > 40099) {
					bHasHighLosses = info.GetBoolean("bHasHighLosses");
					fL_s = info.GetSingle("fL_s");
					Phi_m_heating = (P0MonthlyValue)info.GetValue("Phi_m_heating", typeof(P0MonthlyValue));
					Phi_m_heating_we = (P0MonthlyValue)info.GetValue("Phi_m_heating_we", typeof(P0MonthlyValue));
					Phi_m_cooling = (P0MonthlyValue)info.GetValue("Phi_m_cooling", typeof(P0MonthlyValue));
					Phi_m_cooling_we = (P0MonthlyValue)info.GetValue("Phi_m_cooling_we", typeof(P0MonthlyValue));
					fPhi_G_jul = info.GetSingle("fPhi_G_jul");
					fPhi_G_sept = info.GetSingle("fPhi_G_sept");
				}
            }
        }
        
		/// <summary>
		/// Method is called when serializing this container.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The version tag goes first so the deserialization constructor can branch on it
			// before reading anything else. Only bHasHighLosses, fL_s, the four monthly series and
			// the two single values are written. Every other property, such as U, Rf or FactorA,
			// comes back at its initializer default after a binary round trip, whereas Clone
			// carries all of them over.
			info.AddValue("m_SerVersionP2HeatTransmissionCoefficientDIN13370",
						  m_SerVersionP2HeatTransmissionCoefficientDIN13370);
			info.AddValue("bHasHighLosses", this.bHasHighLosses);
			info.AddValue("fL_s", this.fL_s);
			// The cast to Object selects the AddValue(string, object) overload, so each monthly
			// series is stored as an object graph and read back with GetValue and a cast.
			info.AddValue("Phi_m_heating", (Object)this.Phi_m_heating);
			info.AddValue("Phi_m_heating_we", (Object)this.Phi_m_heating_we);
			info.AddValue("Phi_m_cooling", (Object)this.Phi_m_cooling);
			info.AddValue("Phi_m_cooling_we", (Object)this.Phi_m_cooling_we);
			info.AddValue("fPhi_G_jul", this.fPhi_G_jul);
			info.AddValue("fPhi_G_sept", this.fPhi_G_sept);
		}
		#endregion constructors

        #region member variables
        private bool m_bHasHighLosses;
        private float m_fB;
        /// <summary>
        /// Starts at 0.017 rather than zero. Binary serialization never writes Rf, so a
        /// deserialized object always has this value until it is set.
        /// </summary>
        private float m_Rf = 0.017f;
        private float m_df;
        private float m_dg;
        private float m_U0;
        private float m_U;
        private float m_R_horizontal;
        private float m_d_horizontal;
        private float m_deltaPsi_horizontal;
        private float m_R_vertical;
        private float m_d_vertical;
        private float m_deltaPsi_vertical;
        private float m_deltaPsi;
        private float m_Dn;
        private float m_d;
        private DIN18599Enumerations.P2Enums.GroundEdgeInsulationOrientation m_ResultingInsulationOrientation;
        private float m_FactorZ;
        private float m_FactorA = 1.0f;
        private bool m_bConsiderZ;
        private float m_alpha;
        private float m_beta = 1.0f;
        private bool m_IgnorePerimeter;
        /// <summary>
        /// Starts at -1.0 rather than zero. Both version branches of the deserialization
        /// constructor overwrite it, so the default survives only for objects built in code, or
        /// when no version branch applies.
        /// </summary>
        private float m_fL_s = -1.0f;

        private P0MonthlyValue m_Phi_m_heating = new P0MonthlyValue();
        private P0MonthlyValue m_Phi_m_heating_we = new P0MonthlyValue();

        private P0MonthlyValue m_Phi_m_cooling = new P0MonthlyValue();
        private P0MonthlyValue m_Phi_m_cooling_we = new P0MonthlyValue();
        private float m_fPhi_G_jul;
        private float m_fPhi_G_sept;
        private float m_H_pi;
        private float m_H_pe;
        private float m_U_x;
        private float m_U_f;
        private float m_U_g;
        private float m_U_f_sus;
        #endregion member variables

        public bool bHasHighLosses {
            get { return m_bHasHighLosses; }
            set { m_bHasHighLosses = value; }
        }
        public float fB {
            get { return m_fB; }
            set { m_fB = value; }
        }
        public float Rf {
            get { return this.m_Rf; }
            set { this.m_Rf = value; }
        }
        public float df {
            get { return m_df; }
            set { m_df = value; }
        }
        public float dg {
            get { return m_dg; }
            set { m_dg = value; }
        }
        public float U0 {
            get { return m_U0; }
            set { m_U0 = value; }
        }
        public float U {
            get { return m_U; }
            set { m_U = value; }
        }
        public float R_horizontal {
            get { return m_R_horizontal; }
            set { m_R_horizontal = value; }
        }
        public float d_horizontal {
            get { return m_d_horizontal; }
            set { m_d_horizontal = value; }
        }
        public float deltaPsi_horizontal {
            get { return m_deltaPsi_horizontal; }
            set { m_deltaPsi_horizontal = value; }
        }
        public float R_vertical {
            get { return m_R_vertical; }
            set { m_R_vertical = value; }
        }
        public float d_vertical {
            get { return m_d_vertical; }
            set { m_d_vertical = value; }
        }
        public float deltaPsi_vertical {
            get { return m_deltaPsi_vertical; }
            set { m_deltaPsi_vertical = value; }
        }
        public float deltaPsi {
            get { return this.m_deltaPsi; }
            set { this.m_deltaPsi = value; }
        }
        public float Dn {
            get { return m_Dn; }
            set { m_Dn = value; }
        }
        public float d {
            get { return m_d; }
            set { m_d = value; }
        }
        public DIN18599Enumerations.P2Enums.GroundEdgeInsulationOrientation ResultingInsulationOrientation {
            get { return m_ResultingInsulationOrientation; }
            set { m_ResultingInsulationOrientation = value; }
        }
        public float FactorZ {
            get { return m_FactorZ; }
            set { m_FactorZ = value; }
        }
        public float FactorA {
            get { return m_FactorA; }
            set { m_FactorA = value; }
        }
        public bool bConsiderZ {
            get { return m_bConsiderZ; }
            set { m_bConsiderZ = value; }
        }
        public float alpha {
            get { return m_alpha; }
            set { m_alpha = value; }
        }
        public float beta {
            get { return m_beta; }
            set { m_beta = value; }
        }
        public bool IgnorePerimeter {
            get { return m_IgnorePerimeter; }
            set { m_IgnorePerimeter = value; }
        }
        public float fL_s {
            get { return m_fL_s; }
            set { m_fL_s = value; }
        }
        public P0MonthlyValue Phi_m_heating {
            get { return m_Phi_m_heating; }
            set { m_Phi_m_heating = value; }
        }
        public P0MonthlyValue Phi_m_heating_we {
            get { return m_Phi_m_heating_we; }
            set { m_Phi_m_heating_we = value; }
        }
        public P0MonthlyValue Phi_m_cooling {
            get { return m_Phi_m_cooling; }
            set { m_Phi_m_cooling = value; }
        }
        public P0MonthlyValue Phi_m_cooling_we {
            get { return m_Phi_m_cooling_we; }
            set { m_Phi_m_cooling_we = value; }
        }
        public float fPhi_G_jul {
            get { return m_fPhi_G_jul; }
            set { m_fPhi_G_jul = value; }
        }
        public float fPhi_G_sept {
            get { return m_fPhi_G_sept; }
            set { m_fPhi_G_sept = value; }
        }
        public float H_pi {
            get { return m_H_pi; }
            set { m_H_pi = value; }
        }
        public float H_pe {
            get { return m_H_pe; }
            set { m_H_pe = value; }
        }
        public float U_x {
            get { return m_U_x; }
            set { m_U_x = value; }
        }
        public float U_f {
            get { return m_U_f; }
            set { m_U_f = value; }
        }
        public float U_g {
            get { return m_U_g; }
            set { m_U_g = value; }
        }
        public float U_f_sus {
            get { return m_U_f_sus; }
            set { m_U_f_sus = value; }
        }
    }
}
