/*
 * Computes the heat-emission results for one emission component: an emission efficiency,
 * correction factors, monthly emission losses and monthly auxiliary energy. CalculateEmission
 * branches on the circuit type. Water heating circuits set fn, the hydraulic, intermittency and
 * radiant factors, pick an efficiency per emitter type from theP58MethodParameters, then derive
 * fQ_x and fQ_x_aux from the component's monthly operating data. Heat-air circuits of residential
 * ventilation use theP6MethodParameters and a monthly efficiency instead. For radiant hall
 * heating, m_f_Radiant can compute the radiant factor from room height, specific load and an R_F
 * value obtained through m_R_F.
 */
using System;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P3Enums;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Utilities;
using Enumerations = DIN18599DataModel.DIN18599Enumerations;
namespace QuavoNix.P58Calculator2011 {
    /// <summary>
    /// Year-specific emission calculator. The constructor only passes pAdditionalInterfaces on to
    /// the base, and every table lookup below is read through the inherited
    /// theAdditionalInterfaces.
    /// </summary>
    internal class P58CalculatorEmission2011 : DIN18599P58Calculator.P58CalculatorEmission {
        protected internal P58CalculatorEmission2011(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces) {
        }
        /// <summary>
        /// CalculateEmission function of P5.8 calculator
        /// </summary>
        /// <param name="pEmission">Emission system component</param>
        /// <param name="pBuilding">Complete building for IDLink</param>

        protected internal override void CalculateEmission(P58EmissionComponent pEmission, DIN18599Building pBuilding) {
            // The hard cast throws for a component that is not a P5HeatEmissionComponent, in
            // either branch. p5Emission and the typed locals below all refer to the same
            // pEmission.Emission object, so a factor written through one (for example ff_Radiant
            // or ff_hydr) is seen through the others.
            P5HeatEmissionComponent p5EmissionComponent = (P5HeatEmissionComponent)pEmission;
            P5EmissionData p5Emission = pEmission.Emission as P5EmissionData;   // null for the heat air emissions of RV circuits (own branch below)
            P5HeatEmissionAuxiliary p5Auxiliary;
            P5HeatEmissionWaterRadiator p5Radiator;
            P5HeatEmissionWaterPanel p5Panel;
            P5HeatEmissionElectric p5Electric;
            P5HeatEmissionHall p5Hall;
            P5HeatEmissionHallWarmAirHeating p5WarmAir;
            P5HeatEmissionHallRadiantHeating p5Radiant;
            P5HeatEmissionHallFloorHeating p5Floor;
            P5HeatEmissionAir p5Air;
            P6HeatAirEmission p6HeatAir;
            // Stays null when the parent ID is empty, the circuit is not found or it has no
            // distributions. Every later use tests it with is, so null simply selects the
            // defaults: ff_hydr 1.0 and the non-single-pipe radiator efficiency.
            P58Distribution p58Distribution = null;
            //Distribution object needed for functions

            if (pEmission.strParentID != "") {
                P58Circuit p58Circuit = pBuilding.GetCircuit(pEmission.strParentID) as P58Circuit;
                if (p58Circuit != null && p58Circuit.Distributions.Count > 0) {
                    // Only the circuit's first distribution is consulted for hydraulic balance and
                    // network type.
                    p58Distribution = p58Circuit.Distributions[0] as P58Distribution;
                }
            }

            // This branch uses p5Emission without a null check, so it relies on Emission being
            // P5EmissionData.
            if (pEmission.enCircuitType == CircuitType.HeatWater) {

                // fn is stored in the component's operating data. Panel heating gets 1.1 and every
                // other emitter type gets 1.3.
                if (pEmission.Emission.enumEmissionType == (short)P58Enums.HceEmissionType.PanelHeating) p5EmissionComponent.OperatingData.fn = 1.1f;
                else p5EmissionComponent.OperatingData.fn = 1.3f;

                if (p58Distribution is P5HeatDistribution) p5Emission.ff_hydr = theAdditionalInterfaces.theP58MethodParameters.Get_ff_hydr((p58Distribution as P5HeatDistribution).enumHydraulicBalance);
                else p5Emission.ff_hydr = 1.0f;

                // This is the default radiant factor. Only the hall heating cases below override
                // it, through p5Hall, which is the same object.
                p5Emission.ff_Radiant = 1.0f;

                // For intermittent operation, an emitter type outside the listed cases leaves
                // ff_int at whatever value it already held.
                if (p5Emission.bIntermittent) {
                    switch (pEmission.Emission.enumEmissionType) {
                        case (short)P58Enums.HceEmissionType.Radiator:
                        case (short)P58Enums.HceEmissionType.ElectricHeating:
                            p5Emission.ff_int = 0.97f;
                            break;
                        case (short)P58Enums.HceEmissionType.PanelHeating:
                            p5Emission.ff_int = 0.98f;
                            break;
                        case (short)P58Enums.HceEmissionType.HallHeating:
                            p5Emission.ff_int = 1.00f;
                            break;
                        case (short)P58Enums.HceEmissionType.AirHeating:
                            p5Emission.ff_int = 1.00f;
                            break;
                        case (short)P58Enums.HceEmissionType.TABS:
                            p5Emission.ff_int = 0.98f;
                            break;
                        default:
                            break;
                    }
                }
                else p5Emission.ff_int = 1.0f;

                switch (pEmission.Emission.enumEmissionType) {
                    case (short)P58Enums.HceEmissionType.Radiator:
                        p5Radiator = (P5HeatEmissionWaterRadiator)pEmission.Emission;
                        // Takes the mean of the flow and return temperatures minus 20. With 70 and
                        // 55 this gives 62.5 - 20 = 42.5, which is the argument to the eta_L1
                        // lookups.
                        p5EmissionComponent.fTemperatureRise = (p5EmissionComponent.OperatingData.Configuration.ftheta_VA + p5EmissionComponent.OperatingData.Configuration.ftheta_RA) / 2 - 20.0f;

                        // Single-pipe networks whose pipes are not renewed use a separate eta_L1
                        // table. Both paths average eta_L1 with the position-dependent eta_L2.
                        if ((p58Distribution is P5HeatDistribution) && (short)((P5HeatDistribution)p58Distribution).enNetworkType == (short)P58Enums.HdNetworkType.SinglePipeNetwork && p5Radiator.bSinglePipeIsNotRenewed) {
                            p5Radiator.feta_L = (theAdditionalInterfaces.theP58MethodParameters.Get_eta_L1_Radiator_SinglePipeSystems(p5EmissionComponent.fTemperatureRise) + theAdditionalInterfaces.theP58MethodParameters.Get_eta_L2_Radiator(p5Radiator.enumPositionCircuit)) / 2;
                        }

                        else p5Radiator.feta_L = (theAdditionalInterfaces.theP58MethodParameters.Get_eta_L1_Radiator(p5EmissionComponent.fTemperatureRise) + theAdditionalInterfaces.theP58MethodParameters.Get_eta_L2_Radiator(p5Radiator.enumPositionCircuit)) / 2;

                        p5Radiator.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_Radiator(p5Radiator.enumControlType);
                        p5Radiator.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_B_Radiator();
                        // Combines the three partial efficiencies as 1/(4 - sum). With eta_L,
                        // eta_C and eta_B all 0.95, the sum is 2.85 and eta_h_ce = 1/1.15 ≈ 0.870.
                        // A sum of exactly 3 gives 1.
                        p5Radiator.feta_h_ce = 1 / (4 - (p5Radiator.feta_L + p5Radiator.feta_C + p5Radiator.feta_B));
                        break;
                    case (short)P58Enums.HceEmissionType.PanelHeating:
                        p5Panel = (P5HeatEmissionWaterPanel)pEmission.Emission;
                        p5Panel.feta_L = theAdditionalInterfaces.theP58MethodParameters.Get_eta_L_PanelHeating(p5Panel.enumConstructionSystem);
                        p5Panel.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_PanelHeating(p5Panel.enumMediumType, p5Panel.enumControlType);
                        // Panel eta_B is the mean of a construction-system value and an
                        // insulation-level value.
                        p5Panel.feta_B = (theAdditionalInterfaces.theP58MethodParameters.Get_eta_B1_PanelHeating(p5Panel.enumConstructionSystem) + theAdditionalInterfaces.theP58MethodParameters.Get_eta_B2_PanelHeating(p5Panel.enumInsulationLevel)) / 2;
                        p5Panel.feta_h_ce = 1 / (4 - (p5Panel.feta_L + p5Panel.feta_C + p5Panel.feta_B));
                        break;
                    case (short)P58Enums.HceEmissionType.ElectricHeating:
                        p5Electric = (P5HeatEmissionElectric)pEmission.Emission;
                        // Electric heating takes its overall efficiency from a single lookup. It
                        // then forces ff_hydr to 1.0, replacing the distribution-based value set
                        // earlier on the same object.
                        p5Electric.feta_h_ce = theAdditionalInterfaces.theP58MethodParameters.Get_eta_h_ce_ElectricHeating(p5Electric.enumPositionCircuit, p5Electric.enumElectricType, p5Electric.enumControlType);
                        p5Electric.ff_hydr = 1.0f;
                        break;
                    case (short)P58Enums.HceEmissionType.AirHeating:
                        p5Air = (P5HeatEmissionAir)pEmission.Emission;
                        p5Air.feta_h_ce = theAdditionalInterfaces.theP58MethodParameters.Get_eta_h_ce_Air(p5Air.enumHeaterType, p5Air.enumControlVariable, p5Air.enumPerformance);
                        break;
                    case (short)P58Enums.HceEmissionType.HallHeating:
                        p5Hall = (P5HeatEmissionHall)pEmission.Emission;

                        // The inner switch has no default, so an unlisted hall type keeps its
                        // previous fTheta_L, feta_C and feta_B. These values still feed the feta_L
                        // and feta_h_ce formulas after the switch.
                        switch (p5Hall.enumHallEmissionType) {
                            case (short)P58Enums.HceHallEmissionType.WarmAirHeating:
                                p5WarmAir = (P5HeatEmissionHallWarmAirHeating)pEmission.Emission;
                                p5WarmAir.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_HallHeating(p5WarmAir.enumControlType);
                                p5WarmAir.feta_B = 1.0f;//set to 1.0 according to defined default value
                                p5WarmAir.fTheta_L = theAdditionalInterfaces.theP58MethodParameters.Get_Theta_L_HallHeating_WarmAir(p5WarmAir.enumHeatAirEmissionType, p5WarmAir.enumBlowOffTemperature, p5WarmAir.enumPositionAirOutlet);
                                p5Hall.ff_Radiant = 1.0f;
                                break;
                            case (short)P58Enums.HceHallEmissionType.FloorHeating:
                                p5Floor = (P5HeatEmissionHallFloorHeating)pEmission.Emission;
                                p5Floor.fTheta_L = 0.1f;
                                p5Floor.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_HallHeating(p5Floor.enumControlType);
                                p5Floor.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_b_HallHeating_Floor(p5Floor.enumFloorHeatingInsulationLevel, p5Floor.enumFloorHeatingCoverType);
                                p5Hall.ff_Radiant = 1.0f;
                                break;
                            case (short)P58Enums.HceHallEmissionType.RadiantHeating:
                                p5Radiant = (P5HeatEmissionHallRadiantHeating)pEmission.Emission;
                                p5Radiant.fTheta_L = theAdditionalInterfaces.theP58MethodParameters.Get_Theta_L_HallHeating_Radiation(p5Radiant.enumRadiantType, p5Radiant.enumCeilingRadiationEmissionType);
                                p5Radiant.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_HallHeating(p5Radiant.enumControlType);
                                p5Radiant.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_b_HallHeating_Radiation(p5Radiant.enumRadiantType, p5Radiant.enumCeilingRadiationEmissionType);
                                p5Hall.ff_Radiant = theAdditionalInterfaces.theP58MethodParameters.Get_f_Radiant(p5Radiant.enumRadiantType);

                                if (p5Hall.ff_Radiant < -0.99f) {//must be calculated from the radiant system data
                                    // Besides returning the factor, m_f_Radiant writes fR_F back
                                    // onto the emission object.
                                    p5Hall.ff_Radiant = m_f_Radiant(p5EmissionComponent, pBuilding);
                                }
                                break;
                        }
                        // Heights below 4 are raised to 4 here but, unlike in m_f_Radiant, they
                        // are not capped above.
                        float fRoomHeightTemp = Math.Max(p5Hall.fRoomHeight, 4.0f);
                        // Example with fTheta_L 0.1 and height 4: 0.5*4 - 1.1 = 0.9, and
                        // 0.1*0.9/16 = 0.005625, so feta_L ≈ 0.9944. A taller room or a larger
                        // fTheta_L lowers it linearly.
                        p5Hall.feta_L = 1 - p5Hall.fTheta_L * (0.5f * fRoomHeightTemp - 1.1f) / 16.0f;
                        p5Hall.feta_h_ce = 1 / (4 - (p5Hall.feta_L + p5Hall.feta_C + p5Hall.feta_B));
                        break;
                    case (short)P58Enums.HceEmissionType.TABS:
                        P5HeatEmissionTABS p5Tabs = (P5HeatEmissionTABS)pEmission.Emission;
                        p5Tabs.feta_h_ce = theAdditionalInterfaces.theP58MethodParameters.Get_eta_h_ce_TABS(p5Tabs.enumControlType);
                        break;
                }

                // The monthly loss is (f_Radiant*f_int*f_hydr/eta_h_ce - 1) times the monthly heat
                // demand fQ_h_b. With all factors 1, eta 0.87 and fQ_h_b 1000, the loss is about
                // 149. If eta_h_ce is not positive, the loop is skipped and fQ_x and fQ_I_x keep
                // their earlier values.
                if (p5Emission.feta_h_ce > 0.0f) {
                    for (short im = 0; im < 12; im++) {
                        pEmission.ResultsEnergy.fQ_x[im] = (p5Emission.ff_Radiant * p5Emission.ff_int * p5Emission.ff_hydr / p5Emission.feta_h_ce - 1) * p5EmissionComponent.OperatingData.Monthly[im].fQ_h_b;
                        pEmission.ResultsEnergy.fQ_I_x[im] = 0.0f;
                    }
                }

                int[] DaysPerMonth = new int[12];
                DaysPerMonth = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth();

                switch (pEmission.Emission.enumEmissionType) {
                    case (short)P58Enums.HceEmissionType.AirHeating:
                    case (short)P58Enums.HceEmissionType.ElectricHeating:
                    case (short)P58Enums.HceEmissionType.PanelHeating:
                    case (short)P58Enums.HceEmissionType.Radiator:
                        // These four types share the auxiliary fields of P5HeatEmissionAuxiliary.
                        // Hall and TABS types are handled separately, and any other type gets no
                        // auxiliary energy from this method.
                        p5Auxiliary = (P5HeatEmissionAuxiliary)pEmission.Emission;
                        // Each Standard_ helper receives the standard flag, the current value and
                        // a type or load input. Its result is written back over the stored power
                        // before the monthly loop uses it.
                        p5Auxiliary.fP_C = Standard_P_C(p5Auxiliary.bP_C_Standard, p5Auxiliary.fP_C, p5Auxiliary.enumActuatorType);
                        p5Auxiliary.fP_V = Standard_P_V(p5Auxiliary.bP_V_Standard, p5Auxiliary.fP_V, p5Auxiliary.enumFanSystemType);
                        p5Auxiliary.fP_P = Standard_P_P(p5Auxiliary.bP_P_Standard, p5Auxiliary.fP_P, p5Auxiliary.fQdot_LH);
                        for (short im = 0; im < 12; im++) {
                            // Control energy counts every hour of every day: electrothermic
                            // actuators are counted per unit, others per control. Example: 1 W
                            // with 10 controls over 31 days gives 1*10*31*24/1000 = 7.44.
                            if (p5Auxiliary.enumActuatorType == (short)P58Enums.HceActuator.Electrothermic) p5Auxiliary.fQ_C[im] = p5Auxiliary.fP_C * p5Auxiliary.sNumUnits * DaysPerMonth[im] * 24f / 1000f;
                            else p5Auxiliary.fQ_C[im] = p5Auxiliary.fP_C * p5Auxiliary.sNumControls * DaysPerMonth[im] * 24f / 1000f;
                            // Fans and pumps count only the monthly heating hours ft_h_rL, again
                            // divided by 1000.
                            p5Auxiliary.fQ_VP[im] = (p5Auxiliary.fP_V * p5Auxiliary.sNumFans + p5Auxiliary.fP_P * p5Auxiliary.sNumPumps) * p5EmissionComponent.OperatingData.Monthly[im].ft_h_rL / 1000;

                            pEmission.ResultsEnergy.fQ_x_aux[im] = p5Auxiliary.fQ_C[im] + p5Auxiliary.fQ_VP[im];
                        }
                        break;
                    case (short)P58Enums.HceEmissionType.HallHeating:
                        p5Hall = (P5HeatEmissionHall)pEmission.Emission;
                        // Hall auxiliary energy is a fraction of the monthly heat demand. The
                        // fraction comes from the decentral or the central table depending on
                        // bHeatingDirect.
                        if (p5Hall.enumHallEmissionTypeDetailed != (short)P58Enums.HceDecentralHallHeatingSystems.NoAuxEnergy) {
                            if (p5Hall.bHeatingDirect) { //Decentral heating
                                p5Hall.ff_h_ce_aux = theAdditionalInterfaces.theP58MethodParameters.Get_f_h_ce_aux_Decentral(p5Hall.ff_h_ce_aux_design, p5Hall.enumHallEmissionTypeDetailed);
                                for (short im = 0; im < 12; im++) pEmission.ResultsEnergy.fQ_x_aux[im] = p5EmissionComponent.OperatingData.Monthly[im].fQ_h_b * p5Hall.ff_h_ce_aux;
                            }
                            else { // Central heating
                                p5Hall.ff_h_ce_aux = theAdditionalInterfaces.theP58MethodParameters.Get_f_h_ce_aux_Central(p5Hall.ff_h_ce_aux_design, p5Hall.enumHallEmissionTypeDetailed);
                                for (short im = 0; im < 12; im++) pEmission.ResultsEnergy.fQ_x_aux[im] = p5EmissionComponent.OperatingData.Monthly[im].fQ_h_b * p5Hall.ff_h_ce_aux;
                            }
                        }
                        else {//IRHW is not regarded as auxiliary energy use but as gain term
                            p5Hall.ff_h_ce_aux = 0.0f;
                            pEmission.ResultsEnergy.fQ_x_aux.SetConstantValues(0.0f);
                        }

                        // The hall auxiliary energy is also booked as an internal gain: it is
                        // copied to fQ_I_x and added to the zone's fQ_I_h. Because the zone total
                        // is increased with +=, each call adds again. If the zone is not found,
                        // fQ_I_x is left unchanged.
                        P0Zone pZone = pBuilding.GetZone(pEmission.strIDLink);
                        if (pZone != null) {
                            for (short im = 0; im < 12; im++) {
                                pEmission.ResultsEnergy.fQ_I_x[im] = pEmission.ResultsEnergy.fQ_x_aux[im];
                                pZone.P5ResultsHeating.Monthly[im].fQ_I_h += pEmission.ResultsEnergy.fQ_I_x[im];
                            }
                        }
                        break;
                    case (short)P58Enums.HceEmissionType.TABS:
                        // TABS sets its auxiliary power series to zero and calls AddUp on it.
                        // fQ_x_aux is not written for TABS in this method.
                        p5EmissionComponent.fP_h_ce_aux.SetConstantValues(0.0f);
                        p5EmissionComponent.fP_h_ce_aux.AddUp();
                        break;
                }
            }
            else if (pEmission.enCircuitType == CircuitType.HeatAirRV) {
                // Heat-air RV emissions fix the radiant and hydraulic factors at 1.0, so only
                // ff_int and the monthly efficiency vary. Fewer than 24 daily operating hours
                // counts as intermittent and gives ff_int 0.97.
                p6HeatAir = (P6HeatAirEmission)pEmission.Emission;
                if (p5EmissionComponent.OperatingData.ft_x_op_d < 24.0f) p6HeatAir.ff_int = 0.97f;
                else p6HeatAir.ff_int = 1.0f;
                p6HeatAir.ff_Radiant = 1.0f;
                p6HeatAir.ff_hydr = 1.0f;
                p6HeatAir.fP_C_rv = theAdditionalInterfaces.theP6MethodParameters.Get_P_C_rv();
                for (short im = 0; im < 12; im++) {
                    // The efficiency is looked up per month because its inputs include the monthly
                    // supply-air temperature and the monthly indoor temperature.
                    p6HeatAir.feta_rv_ce[im] = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rv_ce(p6HeatAir.enumControlType, p6HeatAir.enumAirVent, p5EmissionComponent.OperatingData.bHeatRecovery, p5EmissionComponent.OperatingData.RVConfiguration.bReheating, p5EmissionComponent.OperatingData.RVConfiguration.ftheta_L_m_Zuluft[im], p5EmissionComponent.OperatingData.Monthly[im].ftheta_i);

                    if (p5EmissionComponent.OperatingData.RVConfiguration.bReheating) {
                        // A loss arises only with reheating. It is computed like the water case
                        // but from fQ_rv_b, and clamped at zero so that an efficiency above 1
                        // cannot yield a negative loss.
                        pEmission.ResultsEnergy.fQ_x[im] = (float)Math.Max(0.0f, (p6HeatAir.ff_Radiant * p6HeatAir.ff_int * p6HeatAir.ff_hydr / p6HeatAir.feta_rv_ce[im] - 1) * p5EmissionComponent.OperatingData.Monthly[im].fQ_rv_b);
                    }
                    else pEmission.ResultsEnergy.fQ_x[im] = 0.0f;

                    pEmission.ResultsEnergy.fQ_I_x[im] = 0.0f;

                    if (p6HeatAir.bCalculateAuxiliaryEnergy) {
                        // Auxiliary energy is the control count times the control power times the
                        // monthly and daily mechanical ventilation times, divided by 1000. It is
                        // zero when bCalculateAuxiliaryEnergy is off.
                        pEmission.ResultsEnergy.fQ_x_aux[im] = p6HeatAir.sNumControls * p6HeatAir.fP_C_rv * p5EmissionComponent.OperatingData.Monthly[im].ft_rv_mech_mth * p5EmissionComponent.OperatingData.ft_rv_mech_day / 1000;
                    }
                    else pEmission.ResultsEnergy.fQ_x_aux[im] = 0.0f;
                }
            }
        }

        /// <summary>
        /// Calculation of f_Radiant for radiant systems
        /// </summary>
        /// <param name="p5EmissionComponent">Hall radiant heating emission component</param>
        /// <param name="pBuilding">Complete building</param>
        /// <returns>Radiant factor f_Radiant</returns>
        private float m_f_Radiant(P5HeatEmissionComponent p5EmissionComponent, DIN18599Building pBuilding) {
            P5HeatEmissionHallRadiantHeating p5Emission = (P5HeatEmissionHallRadiantHeating)p5EmissionComponent.Emission;

            float fh = p5Emission.fRoomHeight;
            // Room height is limited to the range 4 to 25 before entering the formula.
            fh = Math.Max(fh, 4);
            fh = Math.Min(fh, 25);

            // The chosen R_F is stored on the emission object, replacing any user value when the
            // standard flag is set.
            p5Emission.fR_F = m_R_F(p5Emission.bR_F_Standard, p5Emission.fR_F, p5Emission.enumRadiantType);

            // The specific load fgamma is fQdot_x_max*1000 divided by fA_NGF, limited to the range
            // 30 to 250.
            float fgamma = p5EmissionComponent.OperatingData.fQdot_x_max * 1000 / p5EmissionComponent.OperatingData.fA_NGF;
            fgamma = Math.Max(fgamma, 30.0f);
            fgamma = Math.Min(fgamma, 250.0f);
            // Example: fR_F 0.3, fgamma 70 and height 10 give 0.36/0.5 + 0.37*1*1 + 0.1 = 0.72 +
            // 0.37 + 0.1 = 1.19.
            return  0.36f / (p5Emission.fR_F + 0.2f) + 0.37f * (float)Math.Pow((70.0f / fgamma), 0.12f) * (float) Math.Pow(( 10 / fh), 0.15f) + 0.1f;
        }
        /// <summary>
        /// Calculation of R_F
        /// </summary>
        /// <param name="bR_F_Standard">Use standard value</param>
        /// <param name="fR_F">User defined value</param>
        /// <param name="enumRadiantType">Radiant system type</param>
        /// <returns>R_F</returns>
        private float m_R_F(bool bR_F_Standard, float fR_F, short enumRadiantType) {
            // With the standard flag set, the table value for the radiant type is returned.
            // Otherwise the given fR_F passes through unchanged.
            if (bR_F_Standard == true) return theAdditionalInterfaces.theP58MethodParameters.Get_R_F(enumRadiantType);  
            else return fR_F;
        }
    }
}
