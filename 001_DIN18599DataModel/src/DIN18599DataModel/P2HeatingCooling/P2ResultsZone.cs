using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// Per-zone result holder for heating and cooling demand. Which members are null encodes the
	/// zone type, so callers must null-check rather than assume every object exists.
	/// </summary>
	[Serializable ]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P2ResultsZone : ISerializable, ICloneable
	{
		#region ClassRegion1
	
        public object Clone()
        {
            return this.CloneThis();
		}		
		
		public P2ResultsZone CloneThis()
		{
            return new P2ResultsZone( this );
		}

        /// <summary>
        /// Not copied by the copy constructor and not serialized, so clones and loaded projects
        /// start with null here.
        /// </summary>
        private P2NetEnergyPerMonth[] m_Q_b_mthForHeatingDemandClassBeforeFirstIteration = null;

        public P2NetEnergyPerMonth[] Q_b_mthForHeatingDemandClassBeforeFirstIteration
        {
            get { return this.m_Q_b_mthForHeatingDemandClassBeforeFirstIteration; }
            set { this.m_Q_b_mthForHeatingDemandClassBeforeFirstIteration = value; }
        }

		#endregion

		#region SerializationSupport
		int m_SerVersionP2ResultsZone = 20000;
		#endregion

		#region Members
		/// <summary>calculated net energy for heating</summary>
        [NonSerialized]
        private P2NetEnergyAnnual m_Q_h_b_a = new P2NetEnergyAnnual((short)NetEnergyType.Heating);
		/// <summary>calculated net energy for cooling</summary>
        [NonSerialized]
        private P2NetEnergyAnnual m_Q_c_b_a = new P2NetEnergyAnnual((short)NetEnergyType.Cooling);

        /// <summary>initial result of gross input value 1</summary>
        [NonSerialized]
        private P2NetEnergyMaximumHeatingPower m_Qdot_h_max = new P2NetEnergyMaximumHeatingPower();
        /// <summary>initial result of gross input value 1</summary>
        [NonSerialized]
        private P2NetEnergyMaximumCoolingPower m_Qdot_c_max = new P2NetEnergyMaximumCoolingPower();

        /// <summary>coefficient of the corresponding zone needed in the standard's strongehotetmux-routine</summary>
        private float m_fC_wirk;
		/// <summary>mandatory auxiliary value</summary>
        [NonSerialized]
        private P2HeatTransferCoefficientVentilationMechanical[] m_H_V_mech_nutz = new P2HeatTransferCoefficientVentilationMechanical[12];
        /// <summary>mandatory auxiliary value</summary>
        [NonSerialized]
        private P2HeatTransferCoefficientVentilationMechanical[] m_H_V_mech_we = new P2HeatTransferCoefficientVentilationMechanical[12];

        /// <summary>Object holding the non-timecorrected results for the unconditionned zone temperatures in the case of heating (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        [NonSerialized]
        P2ResultsUnconditionedZoneCaseHeating m_Theta_u_h = null;

        /// <summary>Object holding the non-timecorrected results for the unconditionned zone temperatures in the case of cooling (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        [NonSerialized]
		P2ResultsUnconditionedZoneCaseCooling m_Theta_u_c = null;

        /// <summary>budget diagram for heating, corr. to not-timecorrected iteration step</summary>
        private P2HeatTransferCoefficientTransmission m_H_T_h = new P2HeatTransferCoefficientTransmission();
        /// <summary>budget diagram for cooling, corr. to not-timecorrected iteration step</summary>
        private P2HeatTransferCoefficientTransmission m_H_T_c = new P2HeatTransferCoefficientTransmission();

		#endregion
		
		#region ClassRegion2
		
        /// <summary>
        /// Deep copy. A null source returns before anything runs, leaving the field initialisers:
        /// both annual energies, both max-power objects and twelve-slot null arrays.
        /// </summary>
        public P2ResultsZone( P2ResultsZone pExistingObject )
		{
            if (pExistingObject == null)
                return;

            // A null member in the source, as left by the flag constructor for unheated or uncooled
            // zones, stays null in the copy.
            this.m_Q_h_b_a = pExistingObject.m_Q_h_b_a == null ? null : new P2NetEnergyAnnual(pExistingObject.m_Q_h_b_a);
            this.m_Q_c_b_a = pExistingObject.m_Q_c_b_a == null ? null : new P2NetEnergyAnnual(pExistingObject.m_Q_c_b_a);
            this.m_Qdot_h_max = pExistingObject.m_Qdot_h_max == null ? null : new P2NetEnergyMaximumHeatingPower(pExistingObject.m_Qdot_h_max);
            this.m_Qdot_c_max = pExistingObject.m_Qdot_c_max == null ? null : new P2NetEnergyMaximumCoolingPower(pExistingObject.m_Qdot_c_max);
            
			this.m_fC_wirk = pExistingObject.m_fC_wirk;

            // Null is kept as null so a copy of a zone without mechanical ventilation stays
            // without it.
            if (pExistingObject.m_H_V_mech_nutz == null)
            {
                this.m_H_V_mech_nutz = null;
            }
            else
            {
                this.m_H_V_mech_nutz = new P2HeatTransferCoefficientVentilationMechanical[pExistingObject.m_H_V_mech_nutz.Length];

                for (int j = 0; j < pExistingObject.m_H_V_mech_nutz.Length; j++)
                {
                    this.m_H_V_mech_nutz[j] = new P2HeatTransferCoefficientVentilationMechanical(pExistingObject.m_H_V_mech_nutz[j]);
                }
            }

            if (pExistingObject.m_H_V_mech_we == null)
            {
                this.m_H_V_mech_we = null;
            }
            else
            {
                this.m_H_V_mech_we = new P2HeatTransferCoefficientVentilationMechanical[pExistingObject.m_H_V_mech_we.Length];

                for (int j = 0; j < pExistingObject.m_H_V_mech_we.Length; j++)
                {
                    this.m_H_V_mech_we[j] = new P2HeatTransferCoefficientVentilationMechanical(pExistingObject.m_H_V_mech_we[j]);
                }
            }

            // Creates each unconditioned-zone object only when the source has one; a null source
            // stays null.
            this.m_Theta_u_h = pExistingObject.m_Theta_u_h == null ? null : new P2ResultsUnconditionedZoneCaseHeating(pExistingObject.m_Theta_u_h);
            this.m_Theta_u_c = pExistingObject.m_Theta_u_c == null ? null : new P2ResultsUnconditionedZoneCaseCooling(pExistingObject.m_Theta_u_c);
        }
		
		/// <summary>
		/// Leaves the field initialisers in place, so both annual energies and max-power objects
		/// exist and the unconditioned-zone results are null.
		/// </summary>
		public P2ResultsZone()
		{}

		/// <summary>
		/// Builds only the members the zone type needs. A heated zone gets heating demand and power
		/// and no unconditioned-zone temperature; an unheated zone gets the reverse.
		/// </summary>
		public P2ResultsZone( bool pIsHeated, bool pIsCooled, bool pConsiderForThetaUC, bool pIsBuildingCooledOverall, bool pHasMechVent )
		{
			this.m_fC_wirk = 0.0f;

			#region internal gains/losses

			// Gross values
			if (pIsHeated)
			{
				this.m_Q_h_b_a = new P2NetEnergyAnnual( (short)NetEnergyType.Heating );
                this.m_Qdot_h_max = new P2NetEnergyMaximumHeatingPower();
                this.m_Theta_u_h = null;
			}
			else
			{
				this.m_Q_h_b_a = null;
                this.m_Qdot_h_max = null;
                this.m_Theta_u_h = new P2ResultsUnconditionedZoneCaseHeating();
			}

            // Cooling members exist only if the whole building is cooled; otherwise all three
            // cooling members are null whatever pIsCooled says.
            if (pIsBuildingCooledOverall)
            {
                if (pIsCooled)
                {
                    this.m_Q_c_b_a = new P2NetEnergyAnnual((short)NetEnergyType.Cooling);
                    this.m_Qdot_c_max = new P2NetEnergyMaximumCoolingPower();
                    this.m_Theta_u_c = null;
                }
                else
                {
                    this.m_Q_c_b_a = null;
                    this.m_Qdot_c_max = null;
                    // An uncooled zone gets a cooling unconditioned-zone temperature only when it
                    // takes part in the theta_uc calculation.
                    if (pConsiderForThetaUC)
                    {
                        this.m_Theta_u_c = new P2ResultsUnconditionedZoneCaseCooling();
                    }
                    else
                    {
                        this.m_Theta_u_c = null;
                    }
                }
            }
            else // if ( pIsBuildingCooledOverall )
            {
                this.m_Q_c_b_a = null;
                this.m_Qdot_c_max = null;
                this.m_Theta_u_c = null;
            }
			#endregion
			#region auxiliary objects

			// One coefficient object per month is created only with mechanical ventilation;
			// otherwise both arrays are null and callers must check before indexing.
			if (pHasMechVent)
			{
				this.m_H_V_mech_nutz = new P2HeatTransferCoefficientVentilationMechanical[12];
				this.m_H_V_mech_we = new P2HeatTransferCoefficientVentilationMechanical[12];
				for ( short i=0; i<12; i++ )
				{
					this.m_H_V_mech_nutz[i] = new P2HeatTransferCoefficientVentilationMechanical();
					this.m_H_V_mech_we[i] = new P2HeatTransferCoefficientVentilationMechanical();
				}
			}
			else
			{
				this.m_H_V_mech_nutz = null;
				this.m_H_V_mech_we = null;
			}

			// not used, just to avoid NullPointerExceptions
			this.m_H_T_c = new P2HeatTransferCoefficientTransmission();
			// Both transmission objects are always created, whatever the flags.
			this.m_H_T_h = new P2HeatTransferCoefficientTransmission();

			#endregion
		}

        ~P2ResultsZone()
		{

		}
		#endregion
		
		#region Properties
		
		/// <summary>calculated net energy for heating</summary>
        public P2NetEnergyAnnual Q_h_b_a
        {
            get { return m_Q_h_b_a; }
            set { m_Q_h_b_a = value; }
        }

		/// <summary>calculated net energy for cooling</summary>
        public P2NetEnergyAnnual Q_c_b_a
        {
            get { return m_Q_c_b_a; }
            set { m_Q_c_b_a = value; }
		}

		/// <summary>initial result of gross input value 1</summary>
        public P2NetEnergyMaximumHeatingPower Qdot_h_max
        {
            get { return this.m_Qdot_h_max; }
            set { this.m_Qdot_h_max = value; }
        }
		
        /// <summary>initial result of gross input value 1</summary>
        public P2NetEnergyMaximumCoolingPower Qdot_c_max
        {
            get { return this.m_Qdot_c_max; }
            set { this.m_Qdot_c_max = value; }
		}

		/// <summary>coefficient of the corresponding zone needed in the standard's strongehotetmux-routine</summary>
        public float fC_wirk
        {
            get { return m_fC_wirk; }
            set { m_fC_wirk = value; }
        }
		/// <summary>mandatory auxiliary value</summary>
        public P2HeatTransferCoefficientVentilationMechanical[] H_V_mech_nutz
        {
            get { return m_H_V_mech_nutz; }
            set { m_H_V_mech_nutz = value; }
        }

		/// <summary>mandatory auxiliary value</summary>
        public P2HeatTransferCoefficientVentilationMechanical[] H_V_mech_we
        {
            get { return m_H_V_mech_we; }
            set { m_H_V_mech_we = value; }
        }

        /// <summary>Object holding the non-timecorrected results for the unconditionned zone temperatures in the case of heating (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        public P2ResultsUnconditionedZoneCaseHeating Theta_u_h
        {
            get { return m_Theta_u_h; }
            set { m_Theta_u_h = value; }
        }
		/// <summary>Object holding the non-timecorrected results for the unconditionned zone temperatures in the case of cooling (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        public P2ResultsUnconditionedZoneCaseCooling Theta_u_c
        {
            get { return m_Theta_u_c; }
            set { m_Theta_u_c = value; }
        }

        /// <summary>budget diagram for heating, corr. to not-timecorrected iteration step</summary>
        public P2HeatTransferCoefficientTransmission H_T_h
        {
            get { return m_H_T_h; }
            set { m_H_T_h = value; }
        }
		/// <summary>budget diagram for cooling, corr. to not-timecorrected iteration step</summary>
        public P2HeatTransferCoefficientTransmission H_T_c
        {
            get { return m_H_T_c; }
            set { m_H_T_c = value; }
        }

		#endregion
		
		#region De/Serialization
		/// <summary>
		/// The version key is searched for first because older streams lack it; the loop leaves the
		/// version at 0 if it is absent.
		/// </summary>
		protected P2ResultsZone( SerializationInfo info, StreamingContext context )
		{
            m_SerVersionP2ResultsZone = 0;

            System.Runtime.Serialization.SerializationInfoEnumerator enu = info.GetEnumerator();
            while (enu.MoveNext())
            {
                if (enu.Current.Name.Equals("m_SerVersionP2ResultsZone"))
                {
                    m_SerVersionP2ResultsZone = info.GetInt32("m_SerVersionP2ResultsZone");
                    break;
                }
            }

            // These keys are read in every version, so a stream lacking any of them throws.
            m_Q_h_b_a = (P2NetEnergyAnnual)info.GetValue("m_Q_h_b_a", typeof(P2NetEnergyAnnual));
			m_Q_c_b_a = (P2NetEnergyAnnual)info.GetValue("m_Q_c_b_a", typeof(P2NetEnergyAnnual));
            m_Qdot_h_max = (P2NetEnergyMaximumHeatingPower)info.GetValue("m_Qdot_h_max", typeof(P2NetEnergyMaximumHeatingPower));
            m_Qdot_c_max = (P2NetEnergyMaximumCoolingPower)info.GetValue("m_Qdot_c_max", typeof(P2NetEnergyMaximumCoolingPower));

			m_fC_wirk = info.GetSingle("m_fC_wirk");

            m_H_V_mech_nutz = (P2HeatTransferCoefficientVentilationMechanical[])info.GetValue("m_H_V_mech_nutz", typeof(P2HeatTransferCoefficientVentilationMechanical[]));
            m_H_V_mech_we = (P2HeatTransferCoefficientVentilationMechanical[])info.GetValue("m_H_V_mech_we", typeof(P2HeatTransferCoefficientVentilationMechanical[]));
            // The unconditioned-zone results were added at version 20000; older streams leave both
            // null.
            if (m_SerVersionP2ResultsZone >= 20000)
            {
                m_Theta_u_h = (P2ResultsUnconditionedZoneCaseHeating)info.GetValue("m_Theta_u_h", typeof(P2ResultsUnconditionedZoneCaseHeating));
                m_Theta_u_c = (P2ResultsUnconditionedZoneCaseCooling)info.GetValue("m_Theta_u_c", typeof(P2ResultsUnconditionedZoneCaseCooling));
            }

            // After loading, the object always reports the current version so a later save writes
            // the newer layout.
            m_SerVersionP2ResultsZone = 20000;
		}

		/// <summary>
		/// Writes the unconditioned-zone results even when null, so a saved zone of any type
		/// reloads with the same nulls. H_T_h and H_T_c are not written.
		/// </summary>
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
            info.AddValue("m_SerVersionP2ResultsZone", m_SerVersionP2ResultsZone);

            info.AddValue("m_Q_h_b_a", this.m_Q_h_b_a);
			info.AddValue("m_Q_c_b_a", this.m_Q_c_b_a);
            info.AddValue("m_Qdot_h_max", this.m_Qdot_h_max);
            info.AddValue("m_Qdot_c_max", this.m_Qdot_c_max);

			info.AddValue("m_fC_wirk", this.m_fC_wirk);
            info.AddValue("m_H_V_mech_nutz", this.m_H_V_mech_nutz);
            info.AddValue("m_H_V_mech_we", this.m_H_V_mech_we);

            info.AddValue("m_Theta_u_h", this.m_Theta_u_h);
            info.AddValue("m_Theta_u_c", this.m_Theta_u_c);
		}	
		#endregion
	}
}
