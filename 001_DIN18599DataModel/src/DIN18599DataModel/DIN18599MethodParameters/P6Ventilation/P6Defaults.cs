using System;

namespace DIN18599DataModel.DIN18599MethodParameters.P6Ventilation
{
    /// <summary>
    /// Fallback scalar values for the ventilation method. They are instance fields, so each
    /// P6MethodParameters instance has its own editable copy.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P6Defaults
    {
        /// <summary>
        /// Preset values are used until a caller overwrites them through the setters below.
        /// </summary>
        private float _m_ftheta_ex = 21.0f;
        private float _m_fn_mech = 0.4f;
        private float _m_fn_mech_demand_depending = 0.35f;

        public P6Defaults()
        { }

        public float ftheta_ex
        {
            get { return this._m_ftheta_ex; }
            set { this._m_ftheta_ex = value; }
        }
        public float fn_mech
        {
            get { return this._m_fn_mech; }
            set { this._m_fn_mech = value; }
        }
        public float fn_mech_demand_depending
        {
            get { return this._m_fn_mech_demand_depending; }
            set { this._m_fn_mech_demand_depending = value; }
        }
    }

    /// <summary>
    /// Maps enumerated system options onto indexes into the tables held by DataTablesAndStructures.
    /// Every table accessor dereferences _pData, so SetDataTablesAndStructuresObject must be called
    /// before any getter or lookup, or a NullReferenceException follows.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P6MethodParameters : IP6MethodParameters
    {
        /// <summary>
        /// Shared reference, not a copy. Array setters on this class write straight into the shared
        /// data object, so every other user of it sees the change.
        /// </summary>
        private DataTablesAndStructures _pData;

        P6Defaults _m_Defaults = new P6Defaults();

        public P6MethodParameters()
        { }

        //( 1 ) DATA ACCESS -------------------------------------------------------------------------------------
        /// <summary>
        ///	Take over of reference to data base object
        /// </summary>
        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            // Stores the reference only. Passing null is accepted and surfaces later on the first
            // table access.
            _pData = pData;
        }

        /// <summary>
        ///	Heat flow of evaporation ventilation unit | W/ºC
        /// </summary>
        /// <returns>[0] e_OhneW ... WRG ohne Wärme und Feuchterückgewinnung | f_v_WUET_Frost[0][0]
        ///          [1] e_OhneW ... WRG ohne Wärme und Feuchterückgewinnung | f_v_WUET_Frost[0][1]
        ///          [2] e_OhneR ... WRG ohne Rotor                          | f_v_WUET_Frost[1][2]
        ///          [3] e_OhneP ... WRG ohne Platte                         | f_v_WUET_Frost[1][3]
        ///          [4] e_Sprueh ... WRG mit Sprühbefeuchtung               | f_v_WUET_Frost[2][4]
        ///          [5] e_Dampf ... WRG mit Dampfbefeuchtung                | f_v_WUET_Frost[2][5]
        /// </returns>
        public float[] P6Table04_f_v_WUET_Frost
        {
            // Returns the live array. Element writes by the caller change the table for every
            // later lookup.
            get { return _pData.m_Part6_f_v_WUET_Frost; }
            set { _pData.m_Part6_f_v_WUET_Frost = value; }
        }

        /// <summary>
        ///	Heat flow of ventilation unit (due to heat loss) | W/ºC
        /// </summary>
        /// <returns> [0] HT ... mit Warmluftheizung oder WRG ohne Rotor | k. A.!
        ///           [1] NT ... mit Heizregister oder WRG                | k. A.!
        ///           [2] HT ... mit Warmluftheizung oder WRG ohne Rotor | f_v_WUET_Waerme[2]
        ///           [3] NT ... mit Heizregister oder WRG                | f_v_WUET_Waerme[3]
        ///           [4] HT ... mit Warmluftheizung oder WRG ohne Rotor | f_v_WUET_Waerme[4]
        /// </returns>
        public float[] P6Table04_f_v_WUET_Waerme
        {
            get { return _pData.m_Part6_f_v_WUET_Waerme; }
            set { _pData.m_Part6_f_v_WUET_Waerme = value; }
        }

        /// <summary>
        ///	Conductance of ventilation unit when fans and dampers closed | W/ºC
        /// </summary>
        /// <returns>[0] Anlagen der Luftqualitaetsklassn S1-S3 Index 0, raumlufttechnische Anlagen Index 1
        ///          [1] E_OhneW ... WRG ohne Wärme und Feuchterückgewinnung | f_v_WUET_Dicht[0]
        ///          [2] E_NurAB ... WRG mit Abluftdampfsterilisation | k. A.!
        ///          [3] E_Standa ... WRG mit Abluftdampfsterilisation und isolierter Klappe oder mit WRG-Sonderbauweise | 0
        /// </returns>
        public float[] P6Table04_f_v_WUET_Dicht
        {
            get { return _pData.m_Part6_f_v_WUET_Dicht; }
            set { _pData.m_Part6_f_v_WUET_Dicht = value; }
        }
        
        /// <summary>
        ///	Factor involving building envelope conductivity & temp. difference (with respect to frost protection) | 
        /// </summary>
        [System.Runtime.InteropServices.ComVisible(false)]
        public float[][] P6Table14_F_Gt_Vorw
        {
            get { return _pData.m_Part6_F_Gt_Vorw; }
            set { _pData.m_Part6_F_Gt_Vorw = value; }
        }

        /// <summary>
        ///	Maximum operating time of heat pump
        /// </summary>
        [System.Runtime.InteropServices.ComVisible(false)]
        public float[][] P6Table19_t_on_h_max_i
        {
            get { return _pData.m_Part6_t_on_h_max_i; }
            set { _pData.m_Part6_t_on_h_max_i = value; }
        }

        /// <summary>
        ///	Source temperatures of heat pump source variable i | ºC
        /// </summary>
        public float[] P6Table19_theta_source_i
        {
            get { return _pData.m_Part6_theta_source_i; }
            set { _pData.m_Part6_theta_source_i = value; }
        }

        public P6Defaults Defaults
        {
            get { return this._m_Defaults; }
            set { this._m_Defaults = value; }
        }

        //( 2 ) ACCESS TO METHOD PARAMETERS -------------------------------------------------------------------------------------
        //////////////////////////////////////////////////////////////////////////////////////////////////////////////
        //////////////////////////////////
        ////////////////////////////////// Methodenparameter
        //////////////////////////////////
        //////////////////////////////////////////////////////////////////////////////////////////////////////////////


        //////////////////////////////////
        ////////////////////////////////// Heat flow of evaporation ventilation unit
        //////////////////////////////////
        /// <summary>
        ///	Frost protection factor of the ventilation unit
        /// </summary>
        /// <param name="pDefrostingOperation">Defrosting of air ventilation facility: 1 = electrical; 2 = heating registry; 3 = hot air heating; 4 = non</param>
        /// <param name="pSwitchOffSupplyFan">Ventilation Heat Recovery Unit Hot Air Side: 1 = without; 2 = with switching of fan when defrosting; 3 = without switching of fan when defrosting</param>
        public float Get_f_v_WUET_Frost(Int16 pDefrostingOperation, Int16 pSwitchOffSupplyFan)
        {
            // Index 0 is the fallback for unmatched defrosting or fan codes, so an unknown code
            // silently gets the first table value instead of an error.
            Int16 _sInd1 = 0; //index within the array

            // Only electrical defrosting (1) looks at the fan switching code. Codes 2 and 3 map to
            // fixed slots 4 and 5, and 0 or unknown codes use slot 0.
            switch (pDefrostingOperation)
            {
                //electrical
                case 1:
                    switch (pSwitchOffSupplyFan)
                    {
                        //none
                        case 0:
                            _sInd1 = 0;
                            break;
                        //heating
                        case 1:
                            // Fan code 1 skips the table entirely and yields a zero surcharge.
                            return 0.0f; //no increase!
                        //with supply fan off
                        case 2:
                            // Codes 0 and 2 deliberately share slot 0.
                            _sInd1 = 0;
                            break;
                        //without supply fan off
                        case 3:
                            _sInd1 = 1;
                            break;
                        //special
                        case 4:
                            _sInd1 = 2;
                            break;
                        //no information
                        case 5:
                            _sInd1 = 3;
                            break;
                        default:
                            break;
                    }
                    break;
                //heating registry
                case 2:
                    _sInd1 = 4;
                    break;
                //hot air heating
                case 3:
                    _sInd1 = 5;
                    break;
                //none
                case 0:
                default:
                    break;
            }
            // Needs at least 6 entries so that slot 5 is valid.
            return _pData.m_Part6_f_v_WUET_Frost[_sInd1];
        }
        /// <summary>
        ///	Heat flow of ventilation unit (due to heat loss)
        /// </summary>
        /// <param name="pHeatLossVentilationUnit">Heat Recovery Unit with/without Heat Recovery: 0 = Ventilation Technical System; 1 = none; 2 = with Heat Recovery without Rotor; 3 = with Heat Recovery without Plate; 4 = none (Special Type)</param>
        public float Get_f_v_WUET_Waerme(Int16 pHeatLossVentilationUnit)
        {
            Int16 _sInd1 = 0; //index within the array

            // Code 1 short-circuits to zero. Codes 0 and 4 both read slot 2, and unknown codes
            // read slot 0.
            switch (pHeatLossVentilationUnit)
            {
                //ventilation technical system
                case 1:
                    return 0.0f; //no increase because industrial system!
                //none
                case 0:
                    _sInd1 = 2;
                    break;
                //with heat recovery without rotor
                case 2:
                    _sInd1 = 0;
                    break;
                //with heat recovery without plate
                case 3:
                    _sInd1 = 1;
                    break;
                //none (special type)
                case 4:
                    _sInd1 = 2;
                    break;
                default:
                    break;
            }
            // Needs at least 3 entries.
            return _pData.m_Part6_f_v_WUET_Waerme[_sInd1];
        }
        /// <summary>
        ///	Conductance of ventilation unit when fans and dampers closed
        /// </summary>
        /// <param name="pAirTightnessVentilationUnit">Heat Recovery Unit with/without Heat Recovery: 0 = Ventilation Technical System; 1 = room air technical System; 2 = Heat Recovery (Exhaust Air Temperature Control); 3 = Heat Recovery (higher air tightness class)</param>
        public float Get_f_v_WUET_Dicht(Int16 pAirTightnessVentilationUnit)
        {
            Int16 _sInd1 = 0; //index within the array

            // Codes 0 and 3 share slot 1, code 2 and unknown codes read slot 0, and code 1 returns
            // zero without a lookup.
            switch (pAirTightnessVentilationUnit)
            {
                //room air technical system
                case 1:
                    return 0.0f; //no increase because industrial system!
                //ventilation technical system
                case 0:
                    _sInd1 = 1;
                    break;
                //Heat Recovery (Exhaust Air Temperature Control)
                case 2:
                    _sInd1 = 0;
                    break;
                //Heat Recovery (higher air tightness class)
                case 3:
                    _sInd1 = 1;
                    break;
                default:
                    break;
            }
            return _pData.m_Part6_f_v_WUET_Dicht[_sInd1];
        }

        //////////////////////////////////
        ////////////////////////////////// Temperature increase in the ventilation unit (due to energy efficiencies of supply and exhaust fans)
        //////////////////////////////////
        /// <summary>
        ///	Berechnung der Temperaturerhöhung in der raumlufttechnischen Anlage
        /// </summary>
        /// <param name="pControl">Regelung: 0 = passiv; 1 = aktiv - 12h; 2 = adaptiv; 3 = aktiv - 24h; 4 = Ventilatordrehzal-/Volumenstromregelung; 5 = Konstantvolumenstrom</param>
        /// <param name="pAirVent">Art der Anlage: 0 = reine Abluftanlage E; 1 = Zu- und Abluftanlage</param>
        /// <param name="ptheta_L_m">Außenlufttemperatur | ºC</param>
        /// <param name="ptheta_i">Innenlufttemperatur | ºC</param>		
        public float GetDeltaTheta_RV(Int16 pControl, Int16 pAirVent, float ptheta_L_m, float ptheta_i)
        {
            // Table layout is 9 entries: 0 to 3 are control variants for exhaust-only systems, 4
            // to 7 the same for supply-and-exhaust, and 8 is one shared value for outdoor air not
            // warmer than indoor.
            Int16 _sInd = 0; //index within the array

            //above internal temperature
            if (ptheta_L_m > ptheta_i)
            {
                //passive
                if (pControl == 0)
                {
                    _sInd = 0;
                }
                //active 12h
                else if (pControl == 1)
                {
                    _sInd = 1;
                }
                //adaptive
                else if (pControl == 2)
                {
                    // Adaptive uses slot 3 and active 24h uses slot 2, so the slot order does not
                    // follow the control code order.
                    _sInd = 3;
                }
                //active 24h + throughput/rotation regulation + constant volume flow
                else
                {
                    _sInd = 2;
                }


                //supply air system
                if (pAirVent == 1)
                {
                    // Only pAirVent == 1 shifts to the supply-and-exhaust half. Any other value
                    // stays on the exhaust-only half.
                    _sInd += 4;
                }
            }
            //below internal temperature
            else
            {
                _sInd = 8;
            }


            return _pData.m_Part6_DeltaThetaRV[_sInd];
        }

        //////////////////////////////////
        ////////////////////////////////// Application factor for standard heat recovery systems 
        //////////////////////////////////

        /// <summary>
        ///	Application factor for heat recovery of monthly climate balance
        /// </summary>
        /// <param name="pControl">Regelung: 0 = passiv; 1 = aktiv - 12h; 2 = adaptiv; 3 = aktiv - 24h; 4 = Ventilatordrehzal-/Volumenstromregelung; 5 = Konstantvolumenstrom</param>
        /// <param name="pAirVent">Art der Anlage: 0 = reine Abluftanlage E; 1 = Zu- und Abluftanlage</param>
        /// <param name="ptheta_L_m">Außenlufttemperatur | ºC</param>
        /// <param name="ptheta_i">Innenlufttemperatur | ºC</param>
        public float Get_eta_rv_ce(Int16 pControl, Int16 pAirVent, bool pHeatRecovery, bool pReheating, float ptheta_L_m, float ptheta_i)
        {
            // Above-internal table is [system type][control slot 0..7]. Below-internal table is
            // indexed by reheating only.
            Int16 _sInd1 = 0; //index within the array
            Int16 _sInd2 = 0; //index within the array
            Int16 _sInd3 = 0; //index within the array
            float _fFactor = 1.0f;

            //above internal temperature
            //-------------------------
            if (ptheta_L_m > ptheta_i)
            {
                //passive
                if (pControl == 0)
                {
                    _sInd1 = 0;
                }
                //active 12h
                else if (pControl == 1)
                {
                    _sInd1 = 1;
                }
                //with heat recovery
                else if (pControl == 2 && pHeatRecovery == true)
                {
                    _sInd1 = 2;
                }
                //without heat recovery
                else if (pControl == 2 && pHeatRecovery == false)
                {
                    _sInd1 = 3;
                }
                //with heat recovery
                else if (pControl == 3 && pHeatRecovery == true)
                {
                    _sInd1 = 4;
                }
                //without heat recovery
                else if (pControl == 3 && pHeatRecovery == false)
                {
                    _sInd1 = 5;
                }
                //throughput/rotation regulation
                else if (pControl == 4)
                {
                    _sInd1 = 6;
                }
                //constant volume flow
                else if (pControl == 5)
                {
                    // Control codes outside 0..5 leave slot 0, the passive value.
                    _sInd1 = 7;
                }

                
                //Exhaust air system
                if (pAirVent == 0)
                {
                    _sInd3 = 0;
                }
                //Supply air system
                else if (pAirVent == 1)
                {
                    _sInd3 = 1;
                }
                //Supply air system as default (if nothing was defined)
                else
                {
                    // Unknown pAirVent values fall back to the supply-and-exhaust row, unlike
                    // GetDeltaTheta_RV, which falls back to exhaust-only.
                    _sInd3 = 1;
                }

                _fFactor = _pData.m_Part6_eta_rv_ce_aboveInternalTemperature[_sInd3][_sInd1];
            }


            //below internal temperature
            //-------------------------
            else
            {
                //with reheating
                if (pReheating == true)
                {
                    _sInd2 = 1;
                }
                //without reheating
                else if (pReheating == false)
                {
                    _sInd2 = 0;
                }
                
                _fFactor = _pData.m_Part6_eta_rv_ce_belowInternalTemperature[_sInd2];
            }

            return _fFactor;
        }


        //////////////////////////////////
        ////////////////////////////////// Specific waste heat of heat recovery systems
        //////////////////////////////////        
        public float Get_P_C_rv()
        {
            // Fixed value, independent of any input or table.
            return (0.1f /*[W/m²]*/);
        }

        //////////////////////////////////
        ////////////////////////////////// Heat transfer coefficient of tube
        //////////////////////////////////
        /// <summary>
        ///	Berechnung des Wärmedurchgangskoeffizienten U der Rohre
        /// </summary>
        /// <param name="pPipeType">Rohrtyp: 0 = Einzelverlegung; 1 = Gebündelt; 2 = Luftkanal</param>
        /// <param name="pPipeInsulation">Rohrisolierung: 0 = mit Dämmung; 1 = ohne Dämmung</param>
        /// <param name="pPipeInsideEnvelope">Rohrinsideenvelope | bool</param>
        public float Get_U_Pipe_rv (Int16 pPipeType, Int16 pPipeInsulation, bool pPipeInsideEnvelope)
        {
            Int16 _sInd1 = 0; //index within the array
            Int16 _sInd2 = 0; //index within the array

            //with insulation
            if (pPipeInsulation == 0)
            {
                // Insulated pipes use row 1 and uninsulated use row 0, the reverse of the input
                // code order.
                _sInd1 = 1;
            }
            //without insulation
            else
            {
                _sInd1 = 0;
            }


            //Type of pipe: single installed or bended
            if (pPipeType == 0 || pPipeType == 1)
            {
                //pipe inside envelope = true
                if (pPipeInsideEnvelope == true)
                {
                    _sInd2 = 1;
                }
                //envelope = false
                else
                {
                    _sInd2 = 0;
                }
            }
            //type of pipe: air pipe
            else if (pPipeType == 2)
            {
                _sInd2 = 2;
            }

            // Needs a 2-row table with 3 columns per row.
            return _pData.m_Part6_U_pipe_rv[_sInd1][_sInd2];            
        }

        //////////////////////////////////
        ////////////////////////////////// Application factor for heat recovery / central electric heating
        //////////////////////////////////
        public float Get_f_ce_WP(bool pHeatedSpace, Int16 pHeatPump)
        {
            Int16 _sInd1 = 0; //index within the array
            Int16 _sInd2 = 0; //index within the array


            //heated space
            if (pHeatedSpace == true)
            {
                // Row 1 is heated space and row 0 is unheated space. Get_f_ce_NH uses the same
                // table with the same row rule.
                _sInd1 = 1;
            }
            //non-heated space
            else
            {
                _sInd1 = 0;
            }

            //eahp
            if (pHeatPump == 0)
            {
                _sInd2 = 0;
            }
            //gsahp
            else if (pHeatPump == 1)
            {
                _sInd2 = 1;
            }
            //wahp
            else if (pHeatPump == 2)
            {
                // Codes 2 and 3 share column 2. Other codes keep column 0.
                _sInd2 = 2;
            }
            //others
            else if (pHeatPump == 3)
            {
                _sInd2 = 2;
            }

            // Columns 0 to 2 of this table are heat pump factors. Columns 3 and 4 are read by
            // Get_f_ce_NH, so each row needs 5 entries.
            return _pData.m_Part6_f_ce[_sInd1][_sInd2];
        }

        
        public float Get_f_ce_NH(bool pHeatedSpace, bool pReheatingElectric)
        {
            Int16 _sInd1 = 0; //index within the array
            Int16 _sInd2 = 0; //index within the array

            //heated space
            if (pHeatedSpace == true)
            {
                _sInd1 = 1;
            }
            //non-heated space
            else
            {
                _sInd1 = 0;
            }

            if (pReheatingElectric)
            {
                // Electric reheating uses column 3 and other reheating uses column 4.
                _sInd2 = 3;                
            }
            else
            {
                _sInd2 = 4;
            }

            return _pData.m_Part6_f_ce[_sInd1][_sInd2];
        }

        /// <summary>
        /// Picks one row of 12 monthly factors from the activation temperature band and returns a
        /// fresh copy, so callers may change it freely.
        /// </summary>
        public float[] Get_F_Gt_Vorw(float pActivationTemperature)
        {
            Int16 _sInd1 = 0; //index within the array
            float[] _fFactors = new float[12];

            //Datensatz raussuchen, welcher auf die Aktivierungstemperatur am besten passt
            if (pActivationTemperature < -12.0f)
            {
                _sInd1 = 0;
            }
            else if (pActivationTemperature < -9.0f)
            {
                _sInd1 = 1;
            }
            else if (pActivationTemperature < -6.0f)
            {
                _sInd1 = 2;
            }
            else
            {
                _sInd1 = 3;
            }

            //Datensatz mit den für die Aktivierungstemperatur geeigneten Werten für alle Monate
            //rausholen, und an den internen Methodenalgo zurückgeben
            for (Int16 i = 0; i < 12; i++)
            {
                // Each of the 4 rows needs at least 12 entries, one per month index 0 to 11.
                _fFactors[i] = _pData.m_Part6_F_Gt_Vorw[_sInd1][i];
            }

            return _fFactors;
        }

        //////////////////////////////////
        ////////////////////////////////// Specific electric power of systems RV
        //////////////////////////////////
        public float Get_p_el_Vent_rv(DIN18599Enumerations.P6Enums.RVSystem  pSystemType, bool bDecentral, bool pHeatPump, bool pHeatRecovery, Int16 pFanType, Int16 pSystemAge)
        {
            // Row index comes from system type and options, column index from fan type. Rows 0 to
            // 9 are used, so the table needs 10 rows.
            Int16 _sInd1 = 0; //index within the array
            Int16 _sInd2 = 0; //index within the array

            //Exhaust Air System
            if ((Int16)pSystemType == 0)
            {
                //not decentral
                if (bDecentral == false)
                {
                    //no heat pump
                    if (pHeatPump == false)
                    {
                        _sInd1 = 0;
                    }
                    //heat pump
                    else if (pHeatPump == true)
                    {
                        _sInd1 = 1;
                    }
                }
                //decentral                
                else if (bDecentral == true)
                {
                    _sInd1 = 2;
                }
            }
            //Supply and Exhaust air System
            else if (pSystemType == DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem)
            {
                //not decentral
                if (bDecentral == false)
                {
                    //no heat recovery
                    if (pHeatRecovery == false)
                    {
                        _sInd1 = 0;
                    }

                    //heat recovery
                    if (pHeatRecovery == true)
                    {
                        _sInd1 = 3;
                    }

                    //with heat pump
                    if (pHeatPump == true)
                    {
                        _sInd1 = 4;
                    }                    

                }
                //decentral                
                else if (bDecentral == true)
                {
                    _sInd1 = 5;
                }
            }
            
            
            //AirHeatingSystem
            else if (pSystemType == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem)
            {
                //with heat recovery
                if (pHeatRecovery == true)
                {
                    _sInd1 = 6;
                }

                //with heat pump
                if (pHeatPump == true)
                {
                    _sInd1 = 7;
                }
            }


            //SupplySystem
            else if (pSystemType == DIN18599Enumerations.P6Enums.RVSystem.SupplySystem)
            {
                //not decentral
                if (bDecentral == false)
                {
                    _sInd1 = 8;
                }
                //decentral
                else
                {
                    _sInd1 = 9;
                }
            }
            //default
            else
            {
                // Unrecognised system types use row 7, the air heating with heat pump row.
                _sInd1 = 7;
            }


            //--------------------
            //fan type: axial
            if (pFanType == 0)
            {
                _sInd2 = 0;
            }
            //fan type: radial
            else if (pFanType == 1)
            {
                _sInd2 = 1;
            }
            //default
            else
            {
                _sInd2 = 0;
            }
            //-------------------


            //system age
            if (pSystemAge > 1999)
            {
                return _pData.m_Part6_p_el_Vent[_sInd1][_sInd2];
            }
            else
            {
                return _pData.m_Part6_p_el_Vent[_sInd1][_sInd2] + 0.1f;
            }
        }

        //////////////////////////////////////////
        ////////////////////////////////////////// NEU round_20XX
        //////////////////////////////////////////
        public float Get_p_el_Vent_rv_2025(DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem pSystemType, bool bDecentral, bool pHeatPump, bool pHeatRecovery, Int16 pFanType, Int16 pSystemAge)
        {
            Int16 _sInd1 = 0; //index within the array
            Int16 _sInd2 = 0; //index within the array

            //Exhaust Air System
            if ((Int16)pSystemType == 0)
            {
                //not decentral
                if (bDecentral == false)
                {
                    //no heat pump
                    if (pHeatPump == false)
                    {
                        _sInd1 = 0;
                    }
                    //heat pump
                    else if (pHeatPump == true)
                    {
                        _sInd1 = 1;
                    }
                }
                //decentral                
                else if (bDecentral == true)
                {
                    _sInd1 = 2;
                }
            }
            //Supply and Exhaust air System
            else if (pSystemType == DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem)
            {
                //not decentral
                if (bDecentral == false)
                {
                    //no heat recovery
                    if (pHeatRecovery == false)
                    {
                        _sInd1 = 0;
                    }

                    //heat recovery
                    if (pHeatRecovery == true)
                    {
                        _sInd1 = 3;
                    }

                    //with heat pump
                    if (pHeatPump == true)
                    {
                        _sInd1 = 4;
                    }                    

                }
                //decentral                
                else if (bDecentral == true)
                {
                    _sInd1 = 5;
                }
            }
            
            
            //AirHeatingSystem
            else if (pSystemType == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem)
            {
                //with heat recovery
                if (pHeatRecovery == true)
                {
                    _sInd1 = 6;
                }

                //with heat pump
                if (pHeatPump == true)
                {
                    _sInd1 = 7;
                }
            }


            //SupplySystem
            else if (pSystemType == DIN18599Enumerations.P6Enums.RVSystem.SupplySystem)
            {
                //not decentral
                if (bDecentral == false)
                {
                    _sInd1 = 8;
                }
                //decentral
                else
                {
                    _sInd1 = 9;
                }
            }
            //default
            else
            {
                _sInd1 = 7;
            }


            //system age
            if (pSystemAge >= 2016)
            {
                _sInd2 = 2;
            }
            //--------------------
            //fan type: axial
            else if (pFanType == 0)
            {
                _sInd2 = 0;
            }
            //fan type: radial
            else if (pFanType == 1)
            {
                _sInd2 = 1;
            }
            //default
            else
            {
                _sInd2 = 0;
            }
            //-------------------

            //system age
            if (pSystemAge > 1999)
            {
                return _pData.m_Part6_p_el_Vent[_sInd1][_sInd2];
            }
            else
            {
                return _pData.m_Part6_p_el_Vent[_sInd1][_sInd2] + 0.1f;
            }
        }

        //////////////////////////////////
        ////////////////////////////////// Acceptance factor for influencing the temp. diff. between exhaust ventilation and ambiant exhaust temperature
        //////////////////////////////////
        public float Get_f_T(float pExhaustAirTemperature, bool b14511 = false)
        {
            Int16 _sInd1 = 0; //index within the array        

            // Bands: below 20.5 gives slot 0, 20.5 up to below 21.5 gives slot 1, and the rest
            // gives slot 2. For example, 21.0 gives slot 1.
            if (pExhaustAirTemperature < 20.5)
            {
                _sInd1 = 0;
            }
            else if (pExhaustAirTemperature < 21.5)
            {
                _sInd1 = 1;
            }
            else
            {
                _sInd1 = 2;
            }

            // With b14511 set, the tabulated factor is raised by a flat 0.02. For example, 0.95
            // becomes 0.97.
            if (b14511)
            {
                return _pData.m_Part6_f_T[_sInd1] + 0.02f;
            }
            else
            {
                return _pData.m_Part6_f_T[_sInd1];
            }
            
        }

        //////////////////////////////////
        ////////////////////////////////// Acceptance factor for influencing the temp. diff. radiator heating circuit
        //////////////////////////////////
        public float Get_f_theta(float pCircuitFlowTemperature)
        {
            Int16 _sInd1 = 0; //index within the array        

            // Bands are centred on 35, 45 and 55 degrees: below 37.5, up to below 47.5, and from
            // 47.5 upward.
            if (pCircuitFlowTemperature < 37.5)
            {
                _sInd1 = 0;
            }
            else if (pCircuitFlowTemperature < 47.5)
            {
                _sInd1 = 1;
            }
            else
            {
                _sInd1 = 2;
            }

            return _pData.m_Part6_f_theta[_sInd1];
        }
        
        //////////////////////////////////
        ////////////////////////////////// Acceptance factor for influencing the temp. diff. building
        //////////////////////////////////
        public float Get_f_V(float pRatioVolumeFlow)
        {
            Int16 _sInd1 = 0; //index within the array

                // Seven 10-wide bands centred on 30 to 90. For example, 50 is in 45 to below 55
                // and gives slot 2. Anything 85 or above gives slot 6.
                if (pRatioVolumeFlow < 35.0f)
                {
                    _sInd1 = 0;
                }
                else if (pRatioVolumeFlow < 45.0f)
                {
                    _sInd1 = 1;
                }
                else if (pRatioVolumeFlow < 55.0f)
                {
                    _sInd1 = 2;
                }
                else if (pRatioVolumeFlow < 65.0f)
                {
                    _sInd1 = 3;
                }
                else if (pRatioVolumeFlow < 75.0f)
                {
                    _sInd1 = 4;
                }
                else if (pRatioVolumeFlow < 85.0f)
                {
                    _sInd1 = 5;
                }
                else
                {
                    _sInd1 = 6;
                }

            return _pData.m_Part6_f_V[_sInd1];
        }
        
        //////////////////////////////////
        ////////////////////////////////// Heat pump operational hours
        //////////////////////////////////
        /// <summary>
        /// Get the max. operational hours of a heat pump.
        /// </summary>
        /// <param name="pBin">Temperature level</param>
        /// <param name="pMonth">Months of the year</param>
        public float Get_t_on_h_max_i(Int32 pBin, Int32 pMonth)
        {
                // temperature level, operating month
                return _pData.m_Part6_t_on_h_max_i[pBin][pMonth];
        }

        //////////////////////////////////
        ////////////////////////////////// Diffenrent temperature heat pumps
        //////////////////////////////////
        public float Get_theta_source_i(Int32 pBin)
        {
            // Indexes the table directly, so pBin has to be within its bounds. The two-argument
            // overload below does not read this table.
            return _pData.m_Part6_theta_source_i[pBin];
        }
        /// <summary>
        /// Get the supply and extract air temperature from the temperature level of the heat pump.
        /// </summary>
        /// <param name="pBin">Temperature level</param>
        public float Get_theta_source_i(Int32 pBin, bool b14511)
        {
            // Returns fixed temperatures without reading the table. Bins other than 1 and 2,
            // including negative ones, get the bin 0 value.
            switch (pBin)
            {
                case 1:
                    if (!b14511)
                        return 4.0f;
                    else
                        return 2.0f;
                case 2:
                    if (!b14511)
                        return 7.0f;
                    else
                        return 10.0f;
                case 0:
                default:
                    if (!b14511)
                        return -3.0f;
                    else
                        return -7.0f;
            }
        }

        //////////////////////////////////
        ////////////////////////////////// Electric power heat pump  (Daten aus P10 51.380 Seite 472)
        //////////////////////////////////
        /// <summary>
        /// Get the electric power of the heat pump by kind of heat pump and source variable.
        /// </summary>
        /// <param name="pHeatExchanger">Heat exchanger existing: true or false</param>
        /// <param name="pBin">Temperature level</param>
        public float Get_p_el_h_WP(bool pHeatExchanger, Int32 pBin)
        {
            // Row 1 is with heat exchanger. pBin is used unchecked as the column index.
            Int16 _sInd1; //index within the array

            //with heat exchanger
            if (pHeatExchanger == true)
            {
                _sInd1 = 1;
            }
            //without heatexchanger
            else
            {
                _sInd1 = 0;
            }

            return _pData.m_Part6_p_el_h_WP[_sInd1][pBin];
        }

        //////////////////////////////////
        ////////////////////////////////// Performance coefficient of a reversible heat pump
        //////////////////////////////////
        /// <summary>
        /// Get the performance coefficient of a reversible heat pump.
        /// </summary>
        /// <param name="pHeatExchanger">Heat exchanger existing: true or false</param>
        /// <param name="pBin">Temperature level</param>
        public float Get_epsilon_el_h_WP(bool pHeatExchanger, Int32 pBin)
        {
            Int16 _sInd1; //index within the array

            //with heat exchanger
            if (pHeatExchanger == true)
            {
                _sInd1 = 1;
            }
            //without heat exchanger
            else
            {
                _sInd1 = 0;
            }

            return _pData.m_Part6_epsilon_el_h_WP[_sInd1][pBin];
        }

        //////////////////////////////////
        ////////////////////////////////// Evaporator inlet temperature of heat pump air outlet
        //////////////////////////////////
        /// <summary>
        /// Get the evaporator inlet temperature of heat pump air outlet.
        /// </summary>
        /// <param name="pBin">Temperature level</param>
        public float Get_theta_source_h_WP(Int32 pBin)
        {
            return _pData.m_Part6_theta_source_h_WP[pBin];
        }

        //////////////////////////////////
        ////////////////////////////////// Cooling Efficiency Factor (Emisssion)
        //////////////////////////////////
        /// <summary>
        ///		Cooling Efficiency Factor (Emission)
        /// </summary>
        /// <param name="pType">CoolingEmissionType (water, air, refrigerant)</param>
        /// <param name="pfFlowTemp">inner flow temperature of circuit</param>
        /// <param name="pbGetSens">true... sensible, false... latent</param>
        public float Get_eta_rc_ce(Int16 pType, float pfFlowTemp, bool pbGetSens)
        {
            // The last table index is 1 for sensible and 0 for latent.
            int _iType = (pbGetSens) ? (1) : (0);
            // Positive types use the first temperature point only, with no interpolation. Only
            // type 0 is interpolated over flow temperature, and negative types fail on the array
            // index.
            if (pType > 0)
                return _pData.m_Part6_eta_rc_ce[pType][0][_iType];
            //-----
            //interpolate
            DIN18599DataModel.DIN18599Utilities.s20DPoint[] v20DP = new DIN18599DataModel.DIN18599Utilities.s20DPoint[5];
            // Type 0 needs 5 flow temperature points in m_Part6_eta_rc_ce_theta_cw, lined up with
            // the 5 entries of m_Part6_eta_rc_ce[0].
            for (int i = 0; i < 5; i++)
            {
                v20DP[i] = new DIN18599DataModel.DIN18599Utilities.s20DPoint();
                v20DP[i].fx = _pData.m_Part6_eta_rc_ce_theta_cw[i];
                v20DP[i].fy = _pData.m_Part6_eta_rc_ce[pType][i][_iType];
            }
            // The interpolation input has 5 (x, y) points with x as the cold water temperature.
            // What happens outside that range is up to the interpolation routine.
            return DIN18599DataModel.DIN18599Utilities.Interpolation.InterpolateNonAequidistantArray(v20DP, pfFlowTemp);
        }
        //----------
        /// <summary>
        ///		Cooling Efficiency Factor 
        ///     Ältere Emmitter die nicht in Tabelle 42 stehen fußen auf Tabelle 13
        /// </summary>
        /// <param name="pType">CoolingEmissionType (water, air, refrigerant)</param>
        public float Get_eta_rc_d(Int16 pType, float fTemp)
        {
            // Only water-cooled emitters depend on temperature: above 15 degrees gives 1.0, and 15
            // or below gives 0.9. All other types, including unknown codes, give 1.0.
            switch ((DIN18599DataModel.DIN18599Enumerations.P6Enums.CoolingEmissionType)pType)
            {
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.CoolingEmissionType.WaterCooled:
                    if (fTemp > 15.0f)
                        return 1.0f;
                    else
                        return 0.9f;
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.CoolingEmissionType.AirCooled_passive: //Direkte Kühldecke
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.CoolingEmissionType.AirCooled_active: //Ventilator-Luftkühler
                    return 1.0f;
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.CoolingEmissionType.Refrigerant_DirectEvaporation:
                    return 1.0f;
                default:
                    return 1.0f;
            }
        }

        //////////////////////////////////
        ////////////////////////////////// Condition for supported Standard Resections
        //////////////////////////////////
        //siehe Din 18599 4.BERICHTIGUNGSBLATT 2012 Kap. 4.9.3.2
        /// <summary>
        ///		Condition for supported Standard Resections
        /// </summary>
        /// <param name="pHeatWaterInletTemperature">inlet water coil</param>
        /// <param name="pRecooling">yes/no</param>
        /// <param name="pWaterOutletTemperature">outlet water coil</param>
        public float Get_zeta(float pHeatWaterInletTemperature, Int16 pRecooling, float pWaterOutletTemperature, Int16 pRefrigerantMedium)
        {
            // Builds a jagged 2D grid for interpolation over hot-end and cold-end temperatures,
            // skipping cells marked invalid (-99 or less). Returns -99 when no hot-end row has a
            // valid cell.
            int _i, _i1e, _i2;
            int _iHeatCount = 0, _iCoolCount = 0;
            int[] viCountCold = new int[5];
            // The first pass fills a fixed grid with 5 hot rows and 3 cold slots. This only counts
            // valid cells per row. The ThetaHeat and ThetaCold arrays must keep within those
            // sizes.
            DIN18599DataModel.DIN18599Utilities.s22DPoint[] vEvPoints = new DIN18599DataModel.DIN18599Utilities.s22DPoint[5];
            // Stops at Length - 1, so the last entry of m_Part6_zeta_ThetaHeat never becomes a
            // grid row.
            for (_i = 0; _i < _pData.m_Part6_zeta_ThetaHeat.Length - 1; _i++)//hot end
            {
                vEvPoints[_i] = new DIN18599DataModel.DIN18599Utilities.s22DPoint();
                vEvPoints[_i].fx = _pData.m_Part6_zeta_ThetaHeat[_i];
                vEvPoints[_i].fy = new DIN18599DataModel.DIN18599Utilities.s21DPoint[3];
                _iCoolCount = 0;
                for (_i2 = 0; _i2 < _pData.m_Part6_zeta_ThetaCold.Length; _i2++)//cold end
                    if (_pData.m_Part6_zeta[_i][_i2][pRecooling][pRefrigerantMedium] > -99.0f)
                    {
                        vEvPoints[_i].fy[_i2] = new DIN18599DataModel.DIN18599Utilities.s21DPoint();
                        vEvPoints[_i].fy[_i2].fx = _pData.m_Part6_zeta_ThetaCold[_i2];
                        vEvPoints[_i].fy[_i2].fy = _pData.m_Part6_zeta[_i][_i2][pRecooling][pRefrigerantMedium];
                        _iCoolCount++;
                    }
                if (_iCoolCount > 0)
                    _iHeatCount++;
                viCountCold[_i] = _iCoolCount;
            }
            // Sentinel result: callers must check for -99 before using the value as a factor.
            if (_iHeatCount == 0)
                return -99.0f;
            // Second pass: rows with no valid cells are dropped. Cold points keep their ascending
            // table order, but gaps are closed up.
            DIN18599DataModel.DIN18599Utilities.s22DPoint[] vAEvPoints = new DIN18599DataModel.DIN18599Utilities.s22DPoint[_iHeatCount];
            _iHeatCount = 0;
            for (_i = 0; _i < _pData.m_Part6_zeta_ThetaHeat.Length - 1; _i++)
            {
                if (viCountCold[_i] > 0)
                {
                    vAEvPoints[_iHeatCount] = new DIN18599DataModel.DIN18599Utilities.s22DPoint();
                    vAEvPoints[_iHeatCount].fx = _pData.m_Part6_zeta_ThetaHeat[_i];
                    vAEvPoints[_iHeatCount].fy = new DIN18599DataModel.DIN18599Utilities.s21DPoint[viCountCold[_i]];
                    _i1e = 0;
                    for (_i2 = 0; _i2 < _pData.m_Part6_zeta_ThetaCold.Length; _i2++)//cold end
                        if (_pData.m_Part6_zeta[_i][_i2][pRecooling][pRefrigerantMedium] > -99.0f)
                        {
                            vAEvPoints[_iHeatCount].fy[_i1e] = new DIN18599DataModel.DIN18599Utilities.s21DPoint();
                            vAEvPoints[_iHeatCount].fy[_i1e].fx = _pData.m_Part6_zeta_ThetaCold[_i2];
                            vAEvPoints[_iHeatCount].fy[_i1e].fy = _pData.m_Part6_zeta[_i][_i2][pRecooling][pRefrigerantMedium];
                            _i1e++;
                        }
                    _iHeatCount++;
                }
            }
            // Argument order is cold-end (water outlet) first, hot-end (heat water inlet) second,
            // and the grid's outer axis is hot-end.
            return DIN18599DataModel.DIN18599Utilities.Interpolation.Get_2DInterpolation(pWaterOutletTemperature, pHeatWaterInletTemperature, vAEvPoints);
        }

        //////////////////////////////////
        ////////////////////////////////// NEW - round_29 - Electric power of central thermal cooling refrigerating machine
        //////////////////////////////////
        public float Get_P_el_c_therm(Int16 pType)
        {
            // Fixed values per absorption pair. Silica gel or zeolite and unknown codes give 0.
            switch ((DIN18599DataModel.DIN18599Enumerations.P6Enums.SystemTypeRVAbsorption)pType)
            {
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.SystemTypeRVAbsorption.H2O_LiBr:
                    return 0.015f;
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.SystemTypeRVAbsorption.NH3_H2O:
                    return 0.04f;
                case DIN18599DataModel.DIN18599Enumerations.P6Enums.SystemTypeRVAbsorption.H2O_Silikagel_Zeolith:
                default:
                    return 0.00f;
            }
        }

        //////////////////////////////////
        ////////////////////////////////// EER (Energy Efficiency Ratio)
        //////////////////////////////////
        /// <summary>
        ///		EER (Energy Efficiency Ratio) cooling plant
        /// </summary>
        /// <param name="pSystemType">cooling equipment system type</param>
        /// <param name="pTempSelection">cooling temperature selection relative load</param>
        public float Get_EER_RV(Int16 pSystemType, Int16 pTempSelection)
        {
            // Direct table lookup with no range checks. Out-of-range codes throw
            // IndexOutOfRangeException.
            return _pData.m_Part6_EER[pSystemType][pTempSelection];
        }

        //////////////////////////////////
        ////////////////////////////////// Part load adjustion factor chiller
        //////////////////////////////////
        /// <summary>
        ///		Part load adjustion factor chiller
        /// </summary>
        public float Get_PLVAV_RV(Int16 pSystemType, Int16 pControlType, Int16 pBuildingType)
        {
            return _pData.m_Part6_PLVAV[pSystemType][pControlType][pBuildingType];
        }

        //////////////////////////////////
        ////////////////////////////////// Limit factor g
        //////////////////////////////////
        /// <summary>
        ///		Limit factor g
        /// </summary>
        public float Get_ff_c_limit_g(Int16 pSystem, Int16 pBuildingType)
        {
            return _pData.m_Part6_f_c_limit_g[pSystem][pBuildingType];
        }

        //////////////////////////////////
        ////////////////////////////////// Limit factor ced
        //////////////////////////////////
        /// <summary>
        ///		Limit factor ced
        /// </summary>
        public float Get_ff_c_limit_ced(Int16 pEmiType, Int16 pBuildingType)
        {
            return _pData.m_Part6_f_c_limit_ced[pEmiType][pBuildingType];
        }
        //////////////////////////////////
        ////////////////////////////////// Heat pump operational hours
        //////////////////////////////////
        /// <summary>
        /// Get the operational hours of a heat pump.
        /// </summary>
        /// <param name="iBin">Temperature level</param>
        /// <param name="sMonth">Months of the year</param>
        public Int32 Get_H_DH_HP(Int32 iBin, Int32 sMonth, Int32 iWhich)
        {
            // Only this lookup handles a missing table: a null table gives 0 hours instead of an
            // exception. Indexes are still unchecked.
            if(_pData.m_Part6_WP_H_DH != null)
                return _pData.m_Part6_WP_H_DH[iBin][sMonth][iWhich];
            else
                return 0;
            
        }
        //////////////////////////////////
        ////////////////////////////////// deltaTheta_v_reg for round_29
        //////////////////////////////////
        public float GetDeltaThetaV_reg(int pMonth)
        {
            // Month index is zero-based. Only 0, 1 and 8 to 11 have a value. All other months,
            // including out-of-range ones, return 0.
            switch (pMonth)
            {
                case 0:
                    return 2.9f;
                case 1:
                    return 1.3f;
                case 8:
                    return 0.7f;
                case 9:
                    return 2.8f;
                case 10:
                    return 4.3f;
                case 11:
                    return 4.4f;
                default:
                    return 0.0f;
            }
        }
    }
}
