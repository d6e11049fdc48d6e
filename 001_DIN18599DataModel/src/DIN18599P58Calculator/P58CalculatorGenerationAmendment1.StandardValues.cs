/*
 * Supplies the standard default values for the generator part of the calculation and several
 * derived generator quantities. The Standard_ methods share one pattern: with their standard flag
 * set, they build a value from inputs such as nominal power, boiler, collector or heat pump type
 * and generator age; with the flag cleared, they return the value the caller passed in. Heat pump
 * DHW correction scales each of 12 bin entries by a Carnot-type COP from getCOP. The sorption heat
 * pump efficiency uses piecewise interpolation over fixed part-load points, and the bin helpers
 * find divisors for shared class limits. Events and method parameters come from
 * theAdditionalInterfaces, and results are written straight into the data-model objects passed in.
 */
namespace DIN18599P58Calculator
{
    using DIN18599DataModel.DIN18599Utilities;
    using System;
    using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;
    /// <summary>
    /// Summary description for P58CalculatorGenerationAmendment1.
    /// </summary>
    internal partial class P58CalculatorGenerationAmendment1 : P58CalculatorGeneration
    {
        protected internal P58CalculatorGenerationAmendment1(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Standard Werte fuer P_Aux_pl
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pP_aux_pl"></param>
        /// <param name="pType"></param>
        /// <param name="pTypeAdditional"></param>
        /// <param name="pGeneratorAge"></param>
        /// <param name="pQdot_N"></param>
        /// <param name="pCondensingBurnerType"></param>
        /// <param name="pBiomassBurnerType"></param>
        /// <returns></returns>
        protected internal override float Standard_P_aux_pl(bool pStandard, float pP_aux_pl, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N, short pCondensingBurnerType, short pBiomassBurnerType, bool pBiomassBoilerAutomaticNoBufferStorage)
        {
            float fLReturn = 0.0f;//Umrechnung in kW
            // fA, fB and fC start at the same constants as the default case, so any type, burner
            // or additional-type combination the switches below do not match still uses (0 +
            // 15·Qdot_N^0.48)/1000.
            float fA = 0.0f;
            float fB = 15.0f;
            float fC = 0.48f;
            
            if (pStandard)
            {
                // The short pType is cast to the boiler enum; values with no matching case take
                // the default branch.
                DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType thgBoilerType = (DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType) pType;
                switch(thgBoilerType)
                {
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.StandardBoiler:
                        #region  Kessel
                        // Only pTypeAdditional 0, 1 and 2 select a burner-dependent set; any other
                        // value leaves the initial constants in place.
                        switch(pTypeAdditional)
                        {
                            case 0:
                            case 1:
                            case 2:
                                // Burner type 0 gets a linear law (fC = 1) split at 250: below it
                                // the intercept is 20 and the slope 0.1, from 250 on 40 and 0.2.
                                // For example, Qdot_N 100 gives (20 + 0.1·100)/1000 = 0.03, and
                                // 300 gives (40 + 60)/1000 = 0.1. Blower uses the power law, and
                                // other burner types keep the initial constants.
                                switch((DIN18599DataModel.DIN18599Enumerations.P58Enums.HceBurnerType) pCondensingBurnerType)
                                {
                                    case 0:
                                        if(pQdot_N < 250)
                                        {
                                            fA = 	20.0f;
                                            fB = 0.1f;
                                            fC = 1.0f;
                                        }
                                        else
                                        {
                                            fA = 40.0f;
                                            fB = 0.2f;
                                            fC = 1.0f;
                                        }
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HceBurnerType.Blower:
                                        fA = 0.0f;
                                        fB = 15.0f;
                                        fC = 0.48f;
                                        break;
                                }
                                break;
                        }
                        #endregion
                        break;
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler:
                        #region Holzkessel
                        // Both pellet variants and the pellet condensing boiler share A 0 and B
                        // 1.8; wood chips use A 20 and B 2.0. For example, pellets at 20 give
                        // 1.8·20/1000 = 0.036. A blower type with no case keeps the initial
                        // constants.
                        switch((DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType) pBiomassBurnerType)
                        {
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.Pellet:
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.PelletFanFiring:
                                fA = 	0.0f;
                                fB = 1.8f;
                                fC = 1.0f;
                                break;
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.WoodChips:
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.WoodChipsFanFiring:
                                fA = 	20.0f;
                                fB = 2.0f;
                                fC = 1.0f;
                                break;
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.PelletCondensingBoiler: 
                                fA = 	0.0f;
                                fB = 1.8f;
                                fC = 1.0f;
                                break;
                        }
                        #endregion
                        break;
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.VariableBoiler:
                        #region  Variabler Kessel
                        fA = 	0.0f;
                        fB = 15.0f;
                        fC = 0.48f;
                        #endregion
                        break;
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.SolidFuelBoiler:
                        #region  Festbrennstoff
                        // With fB 0 the power term drops out, so the result is the constant
                        // 15/1000 = 0.015 for every Qdot_N.
                        fA = 15.0f;
                        fB = 0.0f;
                        fC = 0.0f;
                        #endregion
                        break;
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingBoiler:
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        #region  Brennwertkessel
                        fA = 	0.0f;
                        fB = 15.0f;
                        fC = 0.48f;
                        #endregion
                        break;
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureBoiler:
                        #region  Niedertemperaturkessel
                        // pTypeAdditional 0 repeats the split at 250 used for the standard boiler
                        // with burner type 0; both bellow types use the power law, and other
                        // values keep the initial constants.
                        switch((DIN18599DataModel.DIN18599Enumerations.P58Enums.HgStandardLowTemperatureBoilerType) pTypeAdditional)
                        {
                            case 0: 
                                if(pQdot_N < 250)
                                {
                                    fA = 	20.0f;
                                    fB = 0.1f;
                                    fC = 1.0f;
                                }
                                else
                                {
                                    fA = 40.0f;
                                    fB = 0.2f;
                                    fC = 1.0f;
                                }
                                break;
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgStandardLowTemperatureBoilerType.BellowBoiler:
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgStandardLowTemperatureBoilerType.BellowBoilerNewBurner:
                                fA = 	0.0f;
                                fB = 15.0f;
                                fC = 0.48f;
                                break;
                        }
                        #endregion
                        break;
                    case  DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        fA = 	0.0f;
                        fB = 15.0f;
                        fC = 0.48f;
                        break;
                    default:
                        fA = 0.0f;
                        fB = 15.0f;
                        fC = 0.48f;
                        break;
                }
                                                                
                // Math.Pow works in double and is cast back to float. For example, the default
                // constants with Qdot_N 100 give 100^0.48 ≈ 9.12, then 15·9.12 ≈ 136.8, and
                // dividing by 1000 gives ≈ 0.137.
                fLReturn = (fA + fB* (float) Math.Pow(pQdot_N, fC))/1000.0f;
                return fLReturn;
            }
            else
            {
                return pP_aux_pl;
            }
        }

        /// <summary>
        /// Standardwerte für P_Aux_SB
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pP_aux_SB"></param>
        /// <param name="pElectricBoilerControl"></param>
        /// <param name="pGeneratorAge"></param>
        /// <param name="pQdot_N"></param>
        /// <param name="pType"></param>
        /// <param name="pBiomassBurnerType"></param>
        /// <returns></returns>
        protected internal override float Standard_P_aux_SB(bool pStandard, float pP_aux_SB, bool pElectricBoilerControl, short pGeneratorAge, float pQdot_N, short pType, short pBiomassBurnerType)
        {
            float fLReturn = 0.0f;//Umrechnung in kW

            if (pStandard)
            {
                // Without electric boiler control the standard value is 0 for every type.
                if(pElectricBoilerControl)
                {
                    // Biomass boilers with a known blower type return at once with a linear law in
                    // Qdot_N. For example, pellets at 20 give (0.2·20 + 5)/1000 = 0.009, and wood
                    // chips at 20 give (0.1·20 + 15)/1000 = 0.017. Other blower types fall through
                    // to the age rule below.
                    if(pType == (short) DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler)
                    {

                        switch((DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType) pBiomassBurnerType)
                        {
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.Pellet:
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.PelletFanFiring:
                                return (0.2f * pQdot_N + 5.0f)/1000.0f;
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.WoodChips:
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.WoodChipsFanFiring:
                                return (0.1f * pQdot_N + 15.0f)/1000.0f;
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassBlowerType.PelletCondensingBoiler:
                                return (0.2f * pQdot_N + 5.0f)/1000.0f;
                        }
                    }

                    // The year 1994 itself counts as new and gets 0.015; older generators get 0.02
                    // only as StandardBoiler and 0.015 for every other type.
                    if(pGeneratorAge >= 1994)
                    {
                        fLReturn = 0.015f;
                    }
                    else
                    {
                        switch((DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType) pType)
                        {
                            case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.StandardBoiler:
                                fLReturn = 0.02f;
                                break;
                            default:
                                fLReturn = 0.015f;
                                break;
                        }
                    }
                }
                else
                {
                    fLReturn = 0.0f;
                }
                return fLReturn;
            }
            else
            {
                return pP_aux_SB;
            }
        }

        protected void calculateOptimalCollectorTilt(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent pHeatGenSolarComponent, bool pFreeCooling, bool pVentilation, float ptheta_e_Max, float pMaximumInternalTemperature)
        {
            // The component's Generator must be a P58HeatGeneratorSolar, or the cast throws
            // InvalidCastException.
            DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar theSolarGenerator = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar)pHeatGenSolarComponent.Generator;
            // Each collector value is overwritten with the result of its Standard_ method, called
            // with the standard flag and the current value, so the stored value is fed back in as
            // input on the next call.
            theSolarGenerator.feta_0 = Standard_eta_0(theSolarGenerator.beta_0_Standard, theSolarGenerator.feta_0, theSolarGenerator.enumCollectorType, theSolarGenerator.sGeneratorAge);
            theSolarGenerator.fk_1 = Standard_k_1(theSolarGenerator.bk_1_Standard, theSolarGenerator.fk_1, theSolarGenerator.enumCollectorType, theSolarGenerator.sGeneratorAge); 
            theSolarGenerator.fk_2 = Standard_k_2(theSolarGenerator.bk_2_Standard, theSolarGenerator.fk_2, theSolarGenerator.enumCollectorType, theSolarGenerator.sGeneratorAge); 
            theSolarGenerator.fIAM_50 = Standard_IAM_50(theSolarGenerator.bIAM_50_Standard, theSolarGenerator.fIAM_50, theSolarGenerator.enumCollectorType); 
            theSolarGenerator.fc = Standard_c(theSolarGenerator.bc_Standard, theSolarGenerator.fc, theSolarGenerator.enumCollectorType);
            pHeatGenSolarComponent.fSlope = Standard_Slope(pHeatGenSolarComponent.bSlope_Standard, pHeatGenSolarComponent.fSlope);
            pHeatGenSolarComponent.fOrientation = Standard_Orientation(pHeatGenSolarComponent.bOrientation_Standard, pHeatGenSolarComponent.fOrientation);
            // Collector area comes from Standard_A_c; its last two arguments are passed into parameters
            // named pQdot_e_max and pQdot_K_max there.
            pHeatGenSolarComponent.fA_c = Standard_A_c(pHeatGenSolarComponent.bA_c_Standard, pHeatGenSolarComponent.fA_c, theSolarGenerator.enumCollectorType, pHeatGenSolarComponent.Geometry, pVentilation, pFreeCooling, ptheta_e_Max, pMaximumInternalTemperature);
            // An area of at most 0.001 is reported as P58_Calculator_Error_0009 with the last flag
            // true; when theEvents is null nothing is reported and the method simply ends.
            if (pHeatGenSolarComponent.fA_c <= 0.001 && this.theAdditionalInterfaces.theEvents != null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pHeatGenSolarComponent.strObjectID, pHeatGenSolarComponent.strName, (short)TriggerErrorIDs.P58_Calculator_Error_0009, "P58_Calculator_Error_0009", "Solaranlage: Kollektorfläche A_c nicht angegeben, notwendig für Berechnung.", true);
            }
        }

		/// <summary>
		/// Works on the heat pump's DHW bin results: the first DHW per-bin data record supplies the
		/// reference sink and source temperatures, the test-point COP and the relative capacity.
		/// The ratio of each entry's Carnot COP to the reference Carnot COP then scales that COP
		/// and that capacity.
		/// </summary>
		protected internal override void CalculateCorrectionWithFixedExergeticEfficiency(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pHeatPump, float pQdot_w_max)
		{
            DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump theHeatPump = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump)pHeatPump.Generator;
            float fLtheta_water_mean_strorage = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage();
            float fLtheta_k = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_k();

            // The upper heat pump temperature limit caps the effective sink temperature in the
            // loop together with the mean storage temperature.
            float fLtheta_upper = ((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump)pHeatPump.Generator).ftheta_upper_hp;

			DIN18599DataModel.P58HeatingDHWSystems.P58ResultsHeatPumpPerBinDHW theResPerDHWBin = pHeatPump.binDHW;
			DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpDataPerBin fheatPumpDataPerBin = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpDataPerBin)theHeatPump.DataPerBinDHW[0];

			//Berechnung COP_0
			pHeatPump.fCOP_C_standard_g_i = getCOP(fheatPumpDataPerBin.ftheta_sink_i, fheatPumpDataPerBin.ftheta_source_i);//Ausgabe ohne 273,15

			// The loop fills entries 0 to 11 of every binDHW result array, so each of them must
			// hold at least 12 elements.
			for(short i = 0; i < 12; i++)
			{				
                // The sink is the lower of the upper limit and the storage temperature while that
                // is at least 10 K above the source; otherwise source + 10 is used, which keeps
                // the lift in getCOP at 10 K or more. For example, limits 55 and 50 with source 5
                // give a lift of 45 and a COP of 323.15/45 ≈ 7.18. A source of 45 gives sink 55
                // and 328.15/10 ≈ 32.8.
                if(System.Math.Min(fLtheta_upper, fLtheta_water_mean_strorage) - theResPerDHWBin.ftheta_source_i[i] >= 10.0f)
				{
                    theResPerDHWBin.fCOP_C_eff_g_i[i] = getCOP(System.Math.Min(fLtheta_upper, fLtheta_water_mean_strorage), theResPerDHWBin.ftheta_source_i[i]);
				}
				else
				{					
                    theResPerDHWBin.fCOP_C_eff_g_i[i] = getCOP(theResPerDHWBin.ftheta_source_i[i] + 10.0f, theResPerDHWBin.ftheta_source_i[i]);
                }

                // f_T is the effective Carnot COP divided by the reference Carnot COP; multiplying
                // the test-point COP by it gives the corrected single-operation COP.
                theResPerDHWBin.ff_T_g_i[i] = theResPerDHWBin.fCOP_C_eff_g_i[i] / pHeatPump.fCOP_C_standard_g_i;
                theResPerDHWBin.fCOP_sin_i[i] = fheatPumpDataPerBin.fCOP_w_t_i * theResPerDHWBin.ff_T_g_i[i];

				if (theHeatPump.bDataPerBin_Standard || theHeatPump.bOutputCapacityIsRelative)
				{
					// Relative capacity, as the standard data give it, is multiplied by the maximum
					// DHW load; absolute capacity is used as given.
					theResPerDHWBin.P_gen_sng[i] = fheatPumpDataPerBin.fPhi_g_rel_i * theResPerDHWBin.ff_T_g_i[i] * pQdot_w_max;
				}
				else
				{
					theResPerDHWBin.P_gen_sng[i] = fheatPumpDataPerBin.fPhi_g_rel_i * theResPerDHWBin.ff_T_g_i[i];
				}

				// Combined values are plain copies of the single-operation values, so both heat
				// outputs below come out equal, each being power times COP.
				theResPerDHWBin.P_gen_combi[i] = theResPerDHWBin.P_gen_sng[i];
				theResPerDHWBin.fCOP_combi_i[i] = theResPerDHWBin.fCOP_sin_i[i];

				theResPerDHWBin.Phi_gen_combi_corr[i] = theResPerDHWBin.P_gen_combi[i] * theResPerDHWBin.fCOP_combi_i[i];
				theResPerDHWBin.Phi_gen_sng_corr[i] =  theResPerDHWBin.P_gen_sng[i] * theResPerDHWBin.fCOP_sin_i[i];
			}
		}
		/// <summary>
		/// Auslegung des elektr. Zusatzheizers
		/// </summary>
		/// <param name="pQdot_N_h_max"></param>
		/// <param name="pQdot_N_W_max"></param>
		/// <param name="pQdot_N_h"></param>
		/// <param name="pQdot_N_w"></param>
		/// <returns></returns>
		protected float calculateElectricBackupHeater(float pQdot_N_h_max, float pQdot_N_W_max, 
			float pQdot_N_h, float pQdot_N_w, float pEta_WP)
		{
			float fLReturn = 0.0f;

			return fLReturn;
		}

		/// <summary>
		/// Standard-Efficiency
		/// </summary>
		/// <param name="pSource">Wärmequelle</param>
		/// <param name="pSink">Wärmesenke</param>
		/// <returns>Standard-Efficiency</returns>
		protected float getCOP(float pSink, float pSource)
		{
			// Sink and source are in °C; only the sink is shifted to kelvin for the numerator,
			// while their difference needs no shift. For example, sink 50 and source 10 give
			// 323.15/40 ≈ 8.08. A sink not above the source returns 0 instead of dividing by zero
			// or by a negative lift.
			if(pSink > pSource)
			{
				return (pSink + 273.15f)/ (pSink - pSource );
			}
			else
			{
				return 0.0f;
			}
		}



        /// <summary>
        /// Returns a standard collector area. With ventilation it is based on the product of the
        /// last two parameters, otherwise on the net floor area A_NGF of the geometry. Collector
        /// types 0 and 1 have formulas, and any other type yields 0.
        /// </summary>
        public float Standard_A_c(bool bStandard, float pA_c, short pEnumCollectorType, DIN18599DataModel.P0GeneralModel.P0Geometry geo, bool pVentilation, bool pFreeCooling, float pQdot_e_max, float pQdot_K_max) 
        {
            float fret = 0f;
            if (bStandard)
            {
                // The ventilation branch needs free cooling. Without it, event 31
                // (P58_Calculator_Error_0031) is raised when events exist, and the area stays 0.
                if (pVentilation)
                {
                    if (pFreeCooling)
                    {
                        switch (pEnumCollectorType)
                        {
                            // flache, nicht selektive Kollektoren 
                            case 0:
                                // For example, a product of the two inputs equal to 1500 gives
                                // 1500/15 = 100, then 100^0.8 ≈ 39.8, so the area is 0.095·39.8 ≈
                                // 3.78 for non-selective and 0.07·39.8 ≈ 2.79 for selective
                                // collectors.
                                fret = 0.095f * (float)Math.Pow((double)(pQdot_K_max * pQdot_e_max / 15f), 0.8f);
                                break;
                            // flache, selektive Kollektoren
                            case 1:
                                fret = 0.07f * (float)Math.Pow((double)(pQdot_K_max * pQdot_e_max / 15f), 0.8f);
                                break;
                            default:
                                fret = 0f;
                                break;
                        }
                    }
                    else
                    {
                        if (this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerError(null, null, null, 31, "P58_Calculator_Error_0031", true);
                        }
                    }
                }
                else
                {
                    // A floor area below 0.0001 raises warning P0_DataModel_Warning_0013 with the
                    // flag false, but the calculation continues with that area.
                    if (geo.fA_NGF < 0.0001f)
                    {
                        if (this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerError("", "", "", 0, "P0_DataModel_Warning_0013", "A_NGF des Versorgungsbereichs", false);
                        }
                    }
                    // The coefficients with free cooling are half of those without, 0.095/0.07
                    // against 0.19/0.14. For example, A_NGF 100 gives 100^0.8 ≈ 39.81, so
                    // 0.19·39.81 ≈ 7.56 for a non-selective collector without free cooling.
                    if (pFreeCooling)
                    {
                        switch (pEnumCollectorType)
                        {
                                // flache, nicht selektive Kollektoren 
                            case 0:
                                fret = 0.095f * (float)Math.Pow((double)(geo.fA_NGF), 0.8f);
                                break;
                                // flache, selektive Kollektoren
                            case 1:
                                fret = 0.07f * (float)Math.Pow((double)(geo.fA_NGF), 0.8f);
                                break;
                            default:
                                fret = 0f;
                                break;
                        }
                    }
                    else
                    {
                        switch (pEnumCollectorType)
                        {
                                // flache, nicht selektive Kollektoren 
                            case 0:
                                fret = 0.19f * (float)Math.Pow((double)(geo.fA_NGF), 0.8f);
                                break;
                                // flache, selektive Kollektoren
                            case 1:
                                fret = 0.14f * (float)Math.Pow((double)(geo.fA_NGF), 0.8f);
                                break;
                            default:
                                fret = 0f;
                                break;
                        }
                    }
                }
            }
            else
            {
                fret = pA_c;
            }

            return fret;
        }




        protected internal override DIN18599DataModel.P0GeneralModel.P0MonthlyValue Standard_eta_WUET(bool pStandard, DIN18599DataModel.P0GeneralModel.P0MonthlyValue pInput, bool pGroundAirHeatExchange)
        {
            // A fresh monthly object is built only on the standard path, filled with the same
            // value in every month.
            DIN18599DataModel.P0GeneralModel.P0MonthlyValue retVal = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();
            if (pStandard)
            {
                if (pGroundAirHeatExchange)
                {
                    retVal.SetConstantValues(0.59f);
                }
                else
                {
                    retVal.SetConstantValues(0.53f);
                }
                return retVal;
            }
            else
            {
                // With pStandard false the caller's own P0MonthlyValue instance is returned, not a
                // copy, so later changes to it affect the input.
                return pInput;
            }
        }


        public float Standard_deltatheta_M(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump pheatPump)
        {
            if(pheatPump.bdeltatheta_M_Standard)
            {
                // A standard value exists only when the per-bin data are standard too; generators
                // from 2010 on, 2010 included, get 5 and older ones 10.
                if(pheatPump.bDataPerBin_Standard)
                {
                    if(pheatPump.sGeneratorAge >= 2010)
                    {
                        return 5.0f;
                    }
                    else
                    {
                        return 10.0f;
                    }
                }
                else
                {
                    // Standard temperature difference without standard per-bin data is reported as
                    // P58_Calculator_Error_0032, and 0 is returned.
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerError("", pheatPump.strObjectID, pheatPump.strName, 31, "P58_Calculator_Error_0032", true);
                    }
                    return 0.0f;
                }
            }
            else
            {
                return pheatPump.fdeltatheta_M;
            }
        }


        /// <summary>
        /// Standard nominal power: heating uses pQdot_h_max, and DHW uses 24 for a combined boiler
        /// or 0.42·(pQ_w_b_d/0.036)^0.7 otherwise, each times the safety factor. Combined operation
        /// merges both by pMultiProcessPrinciple.
        /// </summary>
        protected internal override float Standard_Qdot_N(bool pStandard, float pQdot_N, DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW pType, float pQdot_h_max, short pGeneratorAge, float pQ_w_b_d, bool pCombinedHeatingDHW, short pMultiProcessPrinciple, bool pCombinedBoiler)
        {
            float fLReturn = 0.0f;
            float fDHWReturn = 0.0f;
            float fSicherheitsFaktor = 0.0f;
            if (pStandard)
            {
                // Generators from 2012 on, 2012 included, get a safety factor of 1.1 and older
                // ones 1.5.
                if(pGeneratorAge >= 2012)
                {
                    fSicherheitsFaktor = 1.1f;
                }
                else
                {
                    fSicherheitsFaktor = 1.5f;
                }

                // For heating only, the result returns here. In combined operation execution
                // continues, and the DHW block overwrites fDHWReturn, so the heating load is read
                // later from pQdot_h_max directly.
                if(pType == DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.Heating || pCombinedHeatingDHW)
                {
                    fDHWReturn = pQdot_h_max;
                    if(!pCombinedHeatingDHW)
                        return fDHWReturn * fSicherheitsFaktor;
                }

                // For example, pQ_w_b_d 3.6 gives 3.6/0.036 = 100, then 100^0.7 ≈ 25.1 and
                // 0.42·25.1 ≈ 10.55, which is ≈ 15.8 after the factor 1.5. A type that is neither
                // heating nor DHW, without combined operation, returns 0.
                if(pType == DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.DHW || pCombinedHeatingDHW)
                {
                    if(pCombinedBoiler)
                        fDHWReturn = 24.0f;
                    else
                        fDHWReturn = 0.42f * (float)Math.Pow((pQ_w_b_d/0.036f), 0.7);

                    if(!pCombinedHeatingDHW)
                        return fDHWReturn * fSicherheitsFaktor;
                }
                else
                {
                    return 0.0f;
                }

                // Principle 0 takes the larger load and 1 adds them, and any other value leaves 0.
                // For example, heating 20 and DHW 10.55 with factor 1.1 give 22 for principle 0
                // and ≈ 33.6 for principle 1.
                switch(pMultiProcessPrinciple)
                {
                    case 0:
                        fLReturn = fSicherheitsFaktor * (float)Math.Max(pQdot_h_max, fDHWReturn);
                        break;
                    case 1://Addition
                        fLReturn = fSicherheitsFaktor * (pQdot_h_max + fDHWReturn);
                        break;
                }

                return fLReturn;
            }
            else
            {
                return pQdot_N;
            }

        }

        protected internal override float Standard_beta_k_pl(bool pStandard, float pbeta_k_pl, bool pBiomassBoilerAutomatic)
        {
            if (pStandard)
            {
                // The standard value is 0.3 whatever pBiomassBoilerAutomatic holds.
                return 0.3f;
            }
            else
            {
                return pbeta_k_pl;
            }
        }

        /// <summary>
        /// Builds a monthly efficiency for the sorption heat pump by interpolating a part-load
        /// curve at each month's load ratio fbeta_h. Type 0 adds a first point below the fixed
        /// ratios; the other types have six fixed points and a second curve for a temperature-based
        /// reduction.
        /// </summary>
        private DIN18599DataModel.P0GeneralModel.P0MonthlyValue calculateStandardNormalModeEfficiencyFactors(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent heatGenSorptionHeatPumpComponent, DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump heatGenSorptionHeatPump, DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData oP)
        {
            s21DPoint[] apoints = new s21DPoint[6];
            DIN18599DataModel.P0GeneralModel.P0MonthlyValue retVal = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();

            if (heatGenSorptionHeatPump.enumHeatPumpType == 0)
            {
                float[] partLoadRatio = new float[]{0.3f, 0.39f, 0.48f, 0.63f, 1f};
                float etaop = heatGenSorptionHeatPumpComponent.fEta_h_op_a;
                float[] fs;
                // The flatter factor table applies with standard per-bin data or when fP_n_WP is
                // at most 0.3 of fQdot_N; otherwise the steeper table from 1.08 down to 0.81 is
                // used.
                if (heatGenSorptionHeatPump.bDataPerBin_Standard == true || heatGenSorptionHeatPump.fP_n_WP / heatGenSorptionHeatPumpComponent.fQdot_N <= 0.3f)
                {
                    fs = new float[]{1.01f,0.98f,0.95f,0.91f,0.88f};
                }
                else
                {
                    fs = new float[]{1.08f,1.02f, 0.95f, 0.85f,0.81f};
                }

                apoints[0] = new s21DPoint();
                // For example, fQdot_N 10 and fP_int_lower 2 put the first point at 0.2 with
                // height 1.15·eta·(1 − (2 − 1.3)/10) = 1.15·0.93·eta ≈ 1.07·eta. The fixed ratios
                // start at 0.3, so the x values ascend only while that first ratio is below 0.3.
                apoints[0].fx = heatGenSorptionHeatPump.fP_int_lower / heatGenSorptionHeatPumpComponent.fQdot_N;
                apoints[0].fy = 1.15f * etaop * (1-(heatGenSorptionHeatPump.fP_int_lower - 0.13f * heatGenSorptionHeatPumpComponent.fQdot_N)/heatGenSorptionHeatPumpComponent.fQdot_N);

                for(short i=0;i<5;i++)
                {
                    apoints[i+1] = new s21DPoint();
                    apoints[i+1].fx = partLoadRatio[i];
                    if(i==4)
                    {
                        // Only the full-load point at ratio 1 is floored, to at least 0.98.
                        apoints[i+1].fy = (float)Math.Max(fs[i]*etaop, 0.98f);
                    }
                    else
                    {
                        apoints[i+1].fy = fs[i]*etaop;
                    }
                }

                for(short i = 0; i < 12; i++)
                {
                    // Load ratios at or below the first point use its height directly instead of
                    // interpolating.
                    if(heatGenSorptionHeatPumpComponent.fbeta_h[i] <= heatGenSorptionHeatPump.fP_int_lower / heatGenSorptionHeatPumpComponent.fQdot_N)
                    {
                        retVal[i] = apoints[0].fy;
                    }
                    else
                    {
                        retVal[i] = Interpolation.InterpolateNonAequidistantArray(apoints, heatGenSorptionHeatPumpComponent.fbeta_h[i]);
                    }
                }
            }
            else
            {
                // Types other than 0 start at ratio 0.13. The second curve apoints2 maps the load
                // ratio to a switching temperature, with separate tables for type 1 and for every
                // other type.
                float[] partLoadRatio = new float[]{0.13f, 0.3f, 0.39f, 0.48f, 0.63f, 1f};
                float etaop = heatGenSorptionHeatPumpComponent.fEta_h_op_a;
                s21DPoint[] apoints2 = new s21DPoint[6];

                float[] fs;
                float[] TAbsSchalt;
                if(heatGenSorptionHeatPump.enumHeatPumpType == 1)
                {
                    fs = new float[]{0.95f, 0.98f, 1f, 1.02f, 1.04f, 1f};
                    TAbsSchalt = new float[]{16.2f,10.9f,8.4f,5.7f,1.2f, 0f};
                }
                else
                {
                    fs = new float[]{0.85f, 0.95f, 1.01f, 1.04f, 1.09f, 1.05f};
                    TAbsSchalt = new float[]{9f,8f,7f,6f,5f,4f};
                }
                for(short i=0;i<6;i++)
                {
                    apoints[i] = new s21DPoint();
                    apoints[i].fx = partLoadRatio[i];
                    apoints[i].fy = fs[i] * etaop;

                    apoints2[i] =  new s21DPoint();
                    apoints2[i].fx = partLoadRatio[i];
                    apoints2[i].fy = TAbsSchalt[i];//TAbsSchalt
                }

                for(short i = 0; i < 12; i++)
                {
                    float theta_e = oP.Monthly[i].ftheta_e;
                    if(heatGenSorptionHeatPump.enumHeatPumpType == 2)//gas (rückwärts)
                    {
                        // Type 2 replaces the outdoor temperature by 1.5 + 0.15·theta_e; for
                        // example, −10 becomes 0 and 10 becomes 3.
                        theta_e = 1.5f + 1.5f * oP.Monthly[i].ftheta_e / 10f;
                    }

                    float eta_red = 0.0f;
                    if(heatGenSorptionHeatPump.enumHeatPumpType == 3)//m_parallelschaltung keine eta_M-redu.
                    {
                        eta_red=0.0f;
                    }
                    else
                    {
                        // Each kelvin by which the interpolated switching temperature exceeds
                        // theta_e lowers the efficiency by 1 %. For example, type 1 at ratio 0.3
                        // gives 10.9; with theta_e 0.9 the reduction is 0.1 and the factor 0.9. A
                        // theta_e above the switching temperature makes the reduction negative and
                        // raises the result. Type 3 skips the reduction.
                        eta_red = (Interpolation.InterpolateNonAequidistantArray(apoints2,heatGenSorptionHeatPumpComponent.fbeta_h[i]) - theta_e) * 0.01f;
                    }

                    // Below ratio 0.13 the first point's height is used, still reduced by the same
                    // factor.
                    if(heatGenSorptionHeatPumpComponent.fbeta_h[i] <= partLoadRatio[0])
                    {
                        retVal[i] = apoints[0].fy * (1-eta_red);
                    }
                    else
                    {
                        retVal[i] = Interpolation.InterpolateNonAequidistantArray(apoints, heatGenSorptionHeatPumpComponent.fbeta_h[i]) * (1-eta_red);
                    }
                }

            }

            return retVal;
        }


        #region Pumpenvolumenstroeme
        protected internal override float Standard_Vdot_prim(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pPump, DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump lType, DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData pOP)
        {
            if (lType.bVdot_prim_Standard)
            {
                // Type 2 divides the nominal power by 3.33 and every other type by 3.49; for
                // example, 10 gives ≈ 3.00 and ≈ 2.87.
                if (lType.enumHeatPumpType == 2)
                {
                    return pPump.fQdot_N/3.33f;
                }
                else
                {
                    return pPump.fQdot_N/3.49f;
                }
            }
            else
            {
                return lType.fVdot_prim;
            }
        }
        protected internal override float Standard_Vdot_sek(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pPump, DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump lType, DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData pOP)
        {
            if (lType.bVdot_sek_Standard)
            {
                // The heating circuit temperature spread comes from the operating data. For
                // example, power 10 and spread 10 give 10/11.5 ≈ 0.87; a spread of 0 yields an
                // infinite float rather than an exception.
                float fLDelta_Theta_HK = pOP.fdeltatheta_HK;
                return pPump.fQdot_N/(1.15f * fLDelta_Theta_HK);
            }
            else
            {
                return lType.fVdot_sek;
            }
        }
        #endregion

        #region Geometrie
        protected internal override float Standard_Orientation(bool pStandard, float pOrientation)
        {
            if (pStandard)
            {
                // The standard orientation is the fixed angle −45 regardless of any other input.
                return -45.0f;
            }
            else
            {
                return pOrientation;
            }
        }
        #endregion

        /// <summary>
        /// Divisor m of the lower class limit of a bin in the bin method: a limit temperature that
        /// is also the upper limit of another bin counts half in each of them (m = 2); an outer
        /// limit counts fully (m = 1). Example 2025 bins: the lower limit 4 of [4, 15] is the upper
        /// limit of [-2, 4], so m = 2; the lower limit -2 of [-2, 4] gives m = 1.
        /// </summary>
        protected internal float Get_m(P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pHeatPump, short pBin)
        {
            // Linear search over the first sn_bin bins with exact float equality, returning at the
            // first other bin whose upper limit matches this bin's lower limit; a bin never
            // matches itself.
            for (short i = 0; i < pHeatPump.sn_bin; i++)
            {
                if (i != pBin && pHeatPump.bin[i].ftheta_oG == pHeatPump.bin[pBin].ftheta_uG)
                    return 2.0f;
            }
            return 1.0f;
        }

        /// <summary>
        /// Divisor n of the upper class limit of a bin, the counterpart of Get_m: 2 when the limit
        /// is also the lower limit of another bin, else 1.
        /// </summary>
        protected internal float Get_n(P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pHeatPump, short pBin)
        {
            for (short i = 0; i < pHeatPump.sn_bin; i++)
            {
                // Same search as Get_m with the limits swapped: another bin's lower limit must
                // equal this bin's upper limit exactly.
                if (i != pBin && pHeatPump.bin[i].ftheta_uG == pHeatPump.bin[pBin].ftheta_oG)
                    return 2.0f;
            }
            return 1.0f;
        }
    }
}
