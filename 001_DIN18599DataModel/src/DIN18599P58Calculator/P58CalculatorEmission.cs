/*
 * Computes the monthly emission losses, auxiliary energy and internal gains of one heating
 * emission component, following DIN V 18599-5 for water circuits and the residential-ventilation
 * rules for HeatAirRV circuits. CalculateEmission first sets the power exponent and the correction
 * factors. It then reads partial efficiencies from the parameter tables reached through
 * theAdditionalInterfaces, combines them into feta_h_ce and turns that into twelve monthly loss
 * values from each month's fQ_h_b. A second switch on the emission type works out auxiliary energy
 * through the Standard_* helpers, which return either a table value or the entered one. Hall
 * heating also adds its auxiliary energy as internal gains to the linked zone, and results are
 * written into pEmission.ResultsEnergy and into the emission object itself.
 */
using System;
using System.Linq;
using DIN18599DataModel.DIN18599Utilities;
using BeldeRen;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Keeps no calculation state besides the parameter-table access, so one instance can process
    /// any number of emission components in turn; every result is written back into the objects
    /// passed to CalculateEmission.
    /// </summary>
    internal class P58CalculatorEmission
    {
        #region Attribute/Eigenschaften
        /// <summary>
        /// Gives access to the method-parameter tables (theP58MethodParameters and
        /// theP6MethodParameters). Every standard efficiency and standard auxiliary power here is
        /// read through it, so it must be set before CalculateEmission runs.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
        #endregion

        #region Konstruktoren/Destruktor

        /// <summary>
        /// Stores the reference as given; no table is read until a calculation is requested.
        /// </summary>
        protected internal P58CalculatorEmission(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }
        #endregion

        #region Methoden

        /// <summary>
        /// Berechnung eines Heizsystems nach DIN V 18599-5
        /// </summary>
        protected internal virtual void CalculateEmission(DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent pEmission, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            //Normleistung eines MengenMittelnden-Übergabesystems Wasser-/Luftgeführt bestimmen
            // nach DIN V 18599-5:2007-03

            //Verbrauchte Leistung (Gleichzeitigkeit über Rohrnetz- Leistungsverzeichnis ) hier nicht notwendig

            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionComponent theDINemissionComponent = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionComponent)pEmission;
            // The same pEmission.Emission object is later cast to the concrete emitter type; the
            // factors set through this variable (ff_hydr, ff_Radiant, ff_int) are the ones read in
            // the monthly loss formula.
            DIN18599DataModel.P58HeatingDHWSystems.P5EmissionData theDINemissionData = pEmission.Emission as DIN18599DataModel.P58HeatingDHWSystems.P5EmissionData;

            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAuxiliary theDINemissionAuxiliary;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator theDINemissionRadiator;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel theDINemissionPanel;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric theDINemissionElectric;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHall theDINemissionHall;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating theDINemissionHallWarmAirHeating;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating theDINemissionHallRadiantHeating;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating theDINemissionHallFloorHeating;

            DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir theDINemissionAir;
            DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission theDINP6HeatAirEmission;

            short iter;  // month

            // Only HeatWater and HeatAirRV circuits are processed; for any other circuit type the
            // method returns without touching the results.
            if (pEmission.enCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatWater)
            {
                // Definition of the exponent for the power equation
                if (pEmission.Emission.enumEmissionType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.PanelHeating)
                {
                    // Panel heating uses exponent 1.1 and every other water emitter 1.33; the
                    // exponent is only stored here and is not read again in this method.
                    theDINemissionComponent.OperatingData.fn = (float)1.1;
                } // end if
                else
                { // Anpassung EN442
                    theDINemissionComponent.OperatingData.fn = (float)1.33;
                } // end else

                // The hydraulic and radiation factors are reset to 1.0 on each call so that a
                // value from an earlier run cannot carry over; only hall radiant heating sets
                // ff_Radiant differently below.
                theDINemissionData.ff_hydr = 1.0f;
                theDINemissionData.ff_Radiant = 1.0f;
                // With intermittent operation the factor depends on the emitter: 0.97 for
                // radiators and electric heating, 0.98 for panels and 1.0 for air and hall
                // heating. For NotDefined, ff_int keeps whatever value it already had.
                if (theDINemissionData.bIntermittent)
                { // für langsam reagierende Systeme ist eine Regelung nicht wirksam und fint damit 1,0
                    switch (pEmission.Emission.enumEmissionType)
                    {
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.Radiator:
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.ElectricHeating:
                            theDINemissionData.ff_int = 0.97f;
                            break;
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.PanelHeating:
                            theDINemissionData.ff_int = 0.98f;
                            break;
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.AirHeating:
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.HallHeating:
                            theDINemissionData.ff_int = 1.0f;
                            break;
                        default:
                            break;
                    }
                }
                else
                {
                    theDINemissionData.ff_int = 1.0f;
                }

                // Calculation of the efficiency (for the months)
                switch (pEmission.Emission.enumEmissionType)
                {
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.Radiator:
                        // After the cast, the temperature rise is taken as the mean of flow and
                        // return minus a 20 °C room, e.g. flow 70 and return 55 give (70 + 55) / 2
                        // - 20 = 42.5, which keys the first loss-related table value.
                        theDINemissionRadiator = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator)pEmission.Emission;
                        // Temperature rise of the heating fluid in the radiator depends on the system temperature.
                        theDINemissionComponent.fTemperatureRise = (theDINemissionComponent.OperatingData.Configuration.ftheta_VA + theDINemissionComponent.OperatingData.Configuration.ftheta_RA) / 2.0f - 20.0f; 

                        // The room-side part eta_L is the average of a temperature-dependent value
                        // and a value for the emitter position, e.g. (0.88 + 0.93) / 2 = 0.905.
                        theDINemissionRadiator.feta_L = (theAdditionalInterfaces.theP58MethodParameters.Get_eta_L1_Radiator(theDINemissionComponent.fTemperatureRise) + theAdditionalInterfaces.theP58MethodParameters.Get_eta_L2_Radiator(theDINemissionRadiator.enumPositionCircuit)) / 2.0f;
                        theDINemissionRadiator.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_Radiator(theDINemissionRadiator.enumControlType);
                        theDINemissionRadiator.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_B_Radiator();
                        // Partial efficiencies are combined as 1 / (4 - (eta_L + eta_C + eta_B));
                        // all three at 1.0 give 1.0, and e.g. 0.9 + 0.95 + 0.95 = 2.8 gives 1 /
                        // 1.2 ≈ 0.833.
                        theDINemissionRadiator.feta_h_ce = 1.0f / (4.0f - (theDINemissionRadiator.feta_L + theDINemissionRadiator.feta_C + theDINemissionRadiator.feta_B));

                        break;

                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.PanelHeating:
                        theDINemissionPanel = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel)pEmission.Emission;

                        theDINemissionPanel.feta_L = theAdditionalInterfaces.theP58MethodParameters.Get_eta_L_PanelHeating(theDINemissionPanel.enumConstructionSystem);
                        theDINemissionPanel.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_PanelHeating(theDINemissionPanel.enumMediumType, theDINemissionPanel.enumControlType);
                        // Panel eta_B averages a construction-system value and an insulation-level
                        // value; the sum is a float, so dividing by 2 keeps the fraction.
                        theDINemissionPanel.feta_B = (theAdditionalInterfaces.theP58MethodParameters.Get_eta_B1_PanelHeating(theDINemissionPanel.enumConstructionSystem) + theAdditionalInterfaces.theP58MethodParameters.Get_eta_B2_PanelHeating(theDINemissionPanel.enumInsulationLevel)) / 2;
                        theDINemissionPanel.feta_h_ce = 1.0f / (4.0f - (theDINemissionPanel.feta_L + theDINemissionPanel.feta_C + theDINemissionPanel.feta_B));
                        break;

                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.ElectricHeating:
                        theDINemissionElectric = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric)pEmission.Emission;

                        // Electric heating reads its overall emission efficiency from one table
                        // lookup keyed by position, heater type and control, with no partial
                        // efficiencies.
                        theDINemissionElectric.feta_h_ce = theAdditionalInterfaces.theP58MethodParameters.Get_eta_h_ce_ElectricHeating(theDINemissionElectric.enumPositionCircuit, theDINemissionElectric.enumElectricType, theDINemissionElectric.enumControlType);
                        break;

                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.AirHeating: // Sonderfall nach DIN 18599-5 Kap 6.9
                        theDINemissionAir = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir)pEmission.Emission;
                        // Air heating likewise reads feta_h_ce in one step, from heater type,
                        // control variable and performance class.
                        theDINemissionAir.feta_h_ce = theAdditionalInterfaces.theP58MethodParameters.Get_eta_h_ce_Air(theDINemissionAir.enumHeaterType, theDINemissionAir.enumControlVariable, theDINemissionAir.enumPerformance);

                        break;

                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.HallHeating:
                        theDINemissionHall = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHall)pEmission.Emission;
                        
                        // The hall subtype decides which concrete class the emission object is
                        // cast to and which table keys are passed. Radiant and floor heating pass
                        // 0 for the air-distribution and outlet keys that only warm-air heating
                        // uses.
                        switch (theDINemissionHall.enumHallEmissionType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceHallEmissionType.WarmAirHeating:
                                theDINemissionHallWarmAirHeating = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating)pEmission.Emission;
                                theDINemissionHallWarmAirHeating.feta_L = theAdditionalInterfaces.theP58MethodParameters.Get_eta_L_HallHeating(theDINemissionHallWarmAirHeating.enumHallEmissionType, theDINemissionHallWarmAirHeating.enumAirDistributionType, theDINemissionHallWarmAirHeating.enumPositionAirOutlet, theDINemissionHallWarmAirHeating.fRoomHeight);
                                theDINemissionHallWarmAirHeating.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_HallHeating(theDINemissionHallWarmAirHeating.enumControlType);
                                // Warm-air and radiant heating pass 0 as the second eta_B key,
                                // while floor heating passes its floor-heating type.
                                theDINemissionHallWarmAirHeating.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_B_HallHeating(theDINemissionHallWarmAirHeating.enumHallEmissionType,0);
                                break;
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceHallEmissionType.RadiantHeating:
                                theDINemissionHallRadiantHeating = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating)pEmission.Emission;
                                theDINemissionHallRadiantHeating.feta_L = theAdditionalInterfaces.theP58MethodParameters.Get_eta_L_HallHeating(theDINemissionHallRadiantHeating.enumHallEmissionType, 0, 0, theDINemissionHallRadiantHeating.fRoomHeight);
                                theDINemissionHallRadiantHeating.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_HallHeating(theDINemissionHallRadiantHeating.enumControlType);
                                theDINemissionHallRadiantHeating.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_B_HallHeating(theDINemissionHallRadiantHeating.enumHallEmissionType,0);
                                // Light radiant heaters in halls lower than 4.0 m keep ff_Radiant
                                // = 1.0. Every other case, e.g. a light radiant heater at 6 m or
                                // any other radiant type, uses 0.85, which lowers the loss factor.
                                if (theDINemissionHallRadiantHeating.enumRadiantType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceRadiantType.LightRadiation && theDINemissionHallRadiantHeating.fRoomHeight < 4.0)
                                {
                                    theDINemissionData.ff_Radiant = 1.0f;
                                }
                                else
                                {
                                    theDINemissionData.ff_Radiant = 0.85f;
                                }
                                break;
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceHallEmissionType.FloorHeating:
                                theDINemissionHallFloorHeating = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating)pEmission.Emission;
                                theDINemissionHallFloorHeating.feta_L = theAdditionalInterfaces.theP58MethodParameters.Get_eta_L_HallHeating(theDINemissionHallFloorHeating.enumHallEmissionType, 0, 0, theDINemissionHallFloorHeating.fRoomHeight);
                                theDINemissionHallFloorHeating.feta_C = theAdditionalInterfaces.theP58MethodParameters.Get_eta_C_HallHeating(theDINemissionHallFloorHeating.enumControlType);
                                theDINemissionHallFloorHeating.feta_B = theAdditionalInterfaces.theP58MethodParameters.Get_eta_B_HallHeating(theDINemissionHallFloorHeating.enumHallEmissionType, theDINemissionHallFloorHeating.enumFloorHeatingType);
                                theDINemissionHallFloorHeating.ff_Radiant = 0.85f;
                                break;
                        }
                        // All three hall subtypes share this combination formula. If
                        // enumHallEmissionType matches none of them, the formula uses whatever
                        // partial efficiencies the object already holds.
                        theDINemissionHall.feta_h_ce = 1.0f / (4.0f - (theDINemissionHall.feta_L + theDINemissionHall.feta_C + theDINemissionHall.feta_B));
                        break;

                    // Mixed and error types compute no efficiency, so feta_h_ce keeps whatever
                    // value it already had.
                    // case MIXED: noch nicht vorhanden (HceEmissionType has no mixed emission)
                    
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.NotDefined: // Fehler
                        break;
                } // end switch Emission.enumEmissionType

                // Guards the division by feta_h_ce; when it is zero or negative, fQ_x and fQ_I_x
                // are not written and keep their previous contents.
                if (theDINemissionData.feta_h_ce > 0.0)
                {
                    for (iter = 0; iter < 12; iter++)
                    { // fQ_x in kWh/Monat
                        // Monthly loss = (f_Radiant · f_int · f_hydr / eta_h_ce - 1) · fQ_h_b. For
                        // example, factors 1.0, 0.97 and 1.0 with eta 0.833 and a demand of 1000
                        // kWh give (0.97 / 0.833 - 1) · 1000 ≈ 164 kWh. A factor product below
                        // eta_h_ce gives a negative value.
                        pEmission.ResultsEnergy.fQ_x[iter] = (theDINemissionData.ff_Radiant * theDINemissionData.ff_int * theDINemissionData.ff_hydr / theDINemissionData.feta_h_ce - 1.0f)*  theDINemissionComponent.OperatingData.Monthly[iter].fQ_h_b;

                        // Internal gains are cleared here; only the hall branch below fills them
                        // again.
                        pEmission.ResultsEnergy.fQ_I_x[iter] = 0.0f;
                    }
                }
                //Array with days per month (365 Tage, kein Schaltjahr)
                int[] daysMonth = new int[12];
                // Day counts for a 365-day year; they scale the control energy, which is counted
                // for every hour of each day.
                daysMonth = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth();

                switch (pEmission.Emission.enumEmissionType)
                {
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.Radiator:
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.PanelHeating:
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.ElectricHeating:
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.AirHeating:
                        // These four types share the auxiliary layout with control, fan and pump
                        // powers. Each power is replaced by a standard value only when its
                        // bP_*_Standard flag is set, and the result is stored back on the object
                        // before the monthly loop uses it.
                        theDINemissionAuxiliary = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAuxiliary)pEmission.Emission;

                        // Standardperformance 
                        theDINemissionAuxiliary.fP_C = Standard_P_C(theDINemissionAuxiliary.bP_C_Standard, theDINemissionAuxiliary.fP_C, theDINemissionAuxiliary.enumActuatorType);
                        theDINemissionAuxiliary.fP_V = Standard_P_V(theDINemissionAuxiliary.bP_V_Standard, theDINemissionAuxiliary.fP_V, theDINemissionAuxiliary.enumFanSystemType);
                        theDINemissionAuxiliary.fP_P = Standard_P_P(theDINemissionAuxiliary.bP_P_Standard, theDINemissionAuxiliary.fP_P, theDINemissionAuxiliary.fQdot_LH);

                        for (iter = 0; iter < 12; iter++)
                        {
                            // Control energy is counted around the clock: power · number of
                            // controllers · days · 24 / 1000, e.g. 0.5 · 2 · 31 · 24 / 1000 =
                            // 0.744 for January.
                            theDINemissionAuxiliary.fQ_C[iter] = theDINemissionAuxiliary.fP_C * theDINemissionAuxiliary.sNumControls * daysMonth[iter] * (float)24.0 / (float)1000.0;
                            // Fans and pumps only count for the monthly hours ft_h_rL, e.g. (20 ·
                            // 1 + 50 · 1) · 300 / 1000 = 21.
                            theDINemissionAuxiliary.fQ_VP[iter] = (theDINemissionAuxiliary.fP_V * theDINemissionAuxiliary.sNumFans + theDINemissionAuxiliary.fP_P * theDINemissionAuxiliary.sNumPumps) * theDINemissionComponent.OperatingData.Monthly[iter].ft_h_rL / (float)1000.0;
                            // The monthly auxiliary result is the sum of the control part and the
                            // fan/pump part; both parts also stay stored per month on the emission
                            // object.
                            pEmission.ResultsEnergy.fQ_x_aux[iter] = theDINemissionAuxiliary.fQ_C[iter] + theDINemissionAuxiliary.fQ_VP[iter];
                        }
                        break;

                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.HallHeating:
                        theDINemissionHall = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHall)pEmission.Emission;

                        // Directly fired halls compute burner auxiliary power for warm-air or
                        // radiant units, while indirectly supplied halls only handle warm-air
                        // heating. Any other subtype leaves fQ_x_aux unchanged.
                        if (theDINemissionHall.bHeatingDirect)  // direkt beheizt
                        {
                            switch (theDINemissionHall.enumHallEmissionType)
                            {
                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceHallEmissionType.WarmAirHeating:
                                    theDINemissionHallWarmAirHeating = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating)pEmission.Emission;

                                    for (iter = 0; iter < 12; iter++)
                                    {
                                        // With standard values, the auxiliary power is the month's
                                        // fQ_h_b times a table factor, so it changes from month to
                                        // month; otherwise the entered fP_h_aux is used for every
                                        // month.
                                        theDINemissionComponent.fP_h_aux[iter] = Standard_P_h_aux_HallAir(theDINemissionHallWarmAirHeating.bP_h_aux_Standard, theDINemissionHallWarmAirHeating.fP_h_aux, theDINemissionHallWarmAirHeating.enumBurnerType, theDINemissionComponent.OperatingData.Monthly[iter].fQ_h_b);
                                        pEmission.ResultsEnergy.fQ_x_aux[iter] = theDINemissionComponent.fP_h_aux[iter] * theDINemissionComponent.OperatingData.Monthly[iter].ft_h_rL / 1000.0f;
                                    }
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceHallEmissionType.RadiantHeating:
                                    theDINemissionHallRadiantHeating = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating)pEmission.Emission;

                                    // Radiant auxiliary power is computed once for the whole year
                                    // and already includes the number of units, e.g. 3 units at
                                    // 150 give 450.
                                    theDINemissionHallRadiantHeating.fP_h_aux = Standard_P_h_aux_HallRadiant(theDINemissionHallRadiantHeating.bP_h_aux_Standard, theDINemissionHallRadiantHeating.fP_h_aux, theDINemissionHallRadiantHeating.enumRadiantType, theDINemissionHallRadiantHeating.sNumUnits, theDINemissionHallRadiantHeating.bPowerLess50kW);
                                    for (iter = 0; iter < 12; iter++)
                                    {
                                        pEmission.ResultsEnergy.fQ_x_aux[iter] = theDINemissionHallRadiantHeating.fP_h_aux * theDINemissionComponent.OperatingData.Monthly[iter].ft_h_rL / 1000.0f;
                                    }
                                    break;
                                default:
                                    break;
                            }
                        }
                        else
                        {
                            switch (theDINemissionHall.enumHallEmissionType)
                            {
                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceHallEmissionType.WarmAirHeating:
                                    theDINemissionHallWarmAirHeating = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating)pEmission.Emission;

                                    for (iter = 0; iter < 12; iter++)
                                    {
                                        // Both fP_h_aux and fP_h_ce_aux come from the same helper
                                        // with the same air type and room height; only
                                        // fP_h_ce_aux, multiplied by the monthly hours, enters
                                        // fQ_x_aux.
                                        theDINemissionComponent.fP_h_aux[iter] = Standard_P_h_ce_aux_HallAir(theDINemissionHallWarmAirHeating.bP_h_aux_Standard, theDINemissionHallWarmAirHeating.fP_h_aux, theDINemissionHallWarmAirHeating.enumIndirectAirType, theDINemissionHallWarmAirHeating.fRoomHeight, theDINemissionComponent.OperatingData.Monthly[iter].fQ_h_b);
                                        theDINemissionComponent.fP_h_ce_aux[iter] = Standard_P_h_ce_aux_HallAir(theDINemissionHallWarmAirHeating.bP_h_aux_Standard, theDINemissionHallWarmAirHeating.fP_h_ce_aux, theDINemissionHallWarmAirHeating.enumIndirectAirType, theDINemissionHallWarmAirHeating.fRoomHeight, theDINemissionComponent.OperatingData.Monthly[iter].fQ_h_b);
                                        pEmission.ResultsEnergy.fQ_x_aux[iter] = theDINemissionComponent.fP_h_ce_aux[iter] * theDINemissionComponent.OperatingData.Monthly[iter].ft_h_rL / 1000.0f;
                                    }
                                    break;
                                default:
                                    break;
                            }
                        }

                        // Addieren der Belastungen auf Zone, falls diese vorhanden ist
                        DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(pEmission.strIDLink);
                        // The zone is looked up by the emission's link ID. If none is found, the
                        // hall's auxiliary energy is not counted as a gain and fQ_I_x keeps its
                        // earlier values.
                        if (theZone != null)
                        {
                            for (iter = 0; iter < 12; iter++)
                            {
                                pEmission.ResultsEnergy.fQ_I_x[iter] = pEmission.ResultsEnergy.fQ_x_aux[iter];
                                // The hall's whole auxiliary energy is taken as an internal heat
                                // gain. Because it is added with +=, each call adds to whatever
                                // the zone's fQ_I_h already holds.
                                theZone.P5ResultsHeating.Monthly[iter].fQ_I_h += pEmission.ResultsEnergy.fQ_I_x[iter];
                            }
                        }

                        break;

                    // case MIXED: noch nicht vorhanden (HceEmissionType has no mixed emission)

                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HceEmissionType.NotDefined:
                        break;
                } // end switch Emission.enumEmissionType
            }

            else if (pEmission.enCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.HeatAirRV)
            {
                // Residential ventilation circuits use their own emission class and the P6
                // parameter tables instead of the P58 ones.
                theDINP6HeatAirEmission = (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission)pEmission.Emission;

                // Intermittierungsfaktor
                if (theDINemissionComponent.OperatingData.ft_x_op_d < 24)
                { // für langsam reagierende Systeme ist eine Regelung nicht wirksam und fint damit 1,0
                    // Daily operation shorter than 24 hours counts as intermittent and gets 0.97;
                    // continuous operation gets 1.0.
                    theDINP6HeatAirEmission.ff_int = 0.97f;
                }
                else
                {
                    theDINP6HeatAirEmission.ff_int = 1.0f;
                }
                // The radiation and hydraulic factors are fixed at 1.0 on this path, so only
                // ff_int and the monthly efficiency shape the loss.
                theDINP6HeatAirEmission.ff_Radiant = 1.0f;
                theDINP6HeatAirEmission.ff_hydr = 1.0f;

                // The control power per controller is a single standard value, read once before
                // the monthly loop.
                theDINP6HeatAirEmission.fP_C_rv = theAdditionalInterfaces.theP6MethodParameters.Get_P_C_rv();

                for (iter = 0; iter < 12; iter++)
                {
                    // The efficiency is looked up per month because it depends on that month's
                    // supply-air temperature and room temperature, as well as on heat recovery and
                    // reheating.
                    theDINP6HeatAirEmission.feta_rv_ce[iter] = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rv_ce(theDINP6HeatAirEmission.enumControlType, theDINP6HeatAirEmission.enumAirVent, theDINemissionComponent.OperatingData.bHeatRecovery,
                                                                                theDINemissionComponent.OperatingData.RVConfiguration.bReheating, theDINemissionComponent.OperatingData.RVConfiguration.ftheta_L_m_Zuluft[iter], theDINemissionComponent.OperatingData.Monthly[iter].ftheta_i);

                    // fQ_x in kWh/Monat
                    if (theDINemissionComponent.OperatingData.RVConfiguration.bReheating)
                    {
                        // Losses arise only with reheating, and Math.Max clamps negative results
                        // to zero. For example, an efficiency of 0.9 with 500 kWh gives (1 / 0.9 -
                        // 1) · 500 ≈ 56 kWh, while any efficiency above 1 gives 0.
                        pEmission.ResultsEnergy.fQ_x[iter] = (float)Math.Max(0, (theDINP6HeatAirEmission.ff_Radiant * theDINP6HeatAirEmission.ff_int * theDINP6HeatAirEmission.ff_hydr / theDINP6HeatAirEmission.feta_rv_ce[iter] - 1.0f) * theDINemissionComponent.OperatingData.Monthly[iter].fQ_rv_b);
                    }
                    else
                    {
                        pEmission.ResultsEnergy.fQ_x[iter] = 0.0f;
                    }

                    // The ventilation emission never contributes internal gains.
                    pEmission.ResultsEnergy.fQ_I_x[iter] = 0.0f;

                    if (theDINP6HeatAirEmission.bCalculateAuxiliaryEnergy)
                    {
                        // Control energy = controllers · P_C_rv · ft_rv_mech_mth · ft_rv_mech_day
                        // / 1000, e.g. 2 · 1.0 · 31 · 24 / 1000 = 1.488. With the flag off, the
                        // month is set to 0.
                        pEmission.ResultsEnergy.fQ_x_aux[iter] = theDINP6HeatAirEmission.sNumControls * theDINP6HeatAirEmission.fP_C_rv * theDINemissionComponent.OperatingData.Monthly[iter].ft_rv_mech_mth * theDINemissionComponent.OperatingData.ft_rv_mech_day / 1000;
                    }
                    else
                    {
                        pEmission.ResultsEnergy.fQ_x_aux[iter] = 0.0f;
                    }
                }
            }
        }

        /// <summary>
        /// Standardcharakteristik/-wert 
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pP_C"></param>
        /// <param name="pActuator"></param>
        /// <returns></returns>
        protected internal float Standard_P_C(bool pStandard, float pP_C, short pActuator)
        {
            // Returns the table power for the actuator type when the standard flag is set;
            // otherwise the entered value comes back unchanged.
            if (pStandard)
            {
                return theAdditionalInterfaces.theP58MethodParameters.Get_P_C(pActuator);
            }
            return pP_C;
        }

        /// <summary>
        /// Standardcharakteristik/-wert 
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pP_V"></param>
        /// <param name="pFanSystem"></param>
        /// <returns></returns>
        protected internal float Standard_P_V(bool pStandard, float pP_V, short pFanSystem)
        {
            // Follows the same pattern for fan power, keyed by the fan system type.
            if (pStandard)
            {
                return theAdditionalInterfaces.theP58MethodParameters.Get_P_V(pFanSystem);
            }
            return pP_V;
        }

        /// <summary>
        /// Standard pump power is 50 · Qdot^0.08, e.g. Qdot = 1000 gives 50 · 1.738 ≈ 86.9. A Qdot
        /// of zero or below returns 0 whatever the flag, so an entered pump power only counts when
        /// Qdot is positive.
        /// </summary>
        protected internal float Standard_P_P(bool pStandard, float pP_P, float pQdot_LH)
        {
            if (pStandard && pQdot_LH > 0)
            {
                return 50.0f * (float)Math.Pow(pQdot_LH, 0.08);
            }
            if (pQdot_LH <= 0)
            {
                return (float)(0.0f);
            }
            return pP_P;
        }

        /// <summary>
        /// Unlike the other helpers, this one returns the total for all units. The per-unit power
        /// comes from the table (keyed by radiant type and the below-50 kW flag) or is taken as
        /// entered, then multiplied by pNumUnit; zero units give 0.
        /// </summary>
        protected internal float Standard_P_h_aux_HallRadiant(bool pStandard, float pP_h_aux, short pRadiantType, int pNumUnit, bool pPowerLess50kW)
        {
            if (pStandard)
            {
                return theAdditionalInterfaces.theP58MethodParameters.Get_P_h_aux_HallRadiant(pRadiantType, pPowerLess50kW) * pNumUnit;
            }
            return pP_h_aux * pNumUnit;
        }

        /// <summary>
        /// The table value is a factor on pQ_h, so the standard result grows with the heat demand
        /// passed in; the entered pP_h_aux is returned as it is.
        /// </summary>
        protected internal float Standard_P_h_aux_HallAir(bool pStandard, float pP_h_aux, short pBurnerType, float pQ_h)
        {
            if (pStandard)
            {
                return pQ_h * theAdditionalInterfaces.theP58MethodParameters.Get_P_h_aux_HallAir(pBurnerType);
            }
            return pP_h_aux;
        }

        /// <summary>
        /// Has the same shape as the warm-air helper, but the factor depends on the indirect air
        /// type and the room height.
        /// </summary>
        protected internal float Standard_P_h_ce_aux_HallAir(bool pStandard, float pP_h_ce_aux, short pIndirectAirType, float pRoomHeight, float pQ_h)
        {
            if (pStandard)
            {
                return pQ_h * theAdditionalInterfaces.theP58MethodParameters.Get_P_h_ce_aux_HallAir(pIndirectAirType, pRoomHeight);
            }
            return pP_h_ce_aux;
        }
        #endregion
    }
}
