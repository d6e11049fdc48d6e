using System;
using System.Timers;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P4Lighting.Results;
using DIN18599DataModel.DIN18599MethodParameters;

namespace BeldeRen.DIN13370Calculator
{
    /// <summary>
    /// base calculator for ground heat transfer (DIN EN ISO 13370)
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class Calculator13370LowerCompletion
    {
        /// <summary>
        /// links to all the required interfaces
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces = new AdditionalInterfaces();

        /// <summary>
        /// use this constructor as default
        /// </summary>
        public Calculator13370LowerCompletion()
        {
        }

        /// <summary>
        /// use this constructor; it allows for excanging all relevant additional interfaces
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        public Calculator13370LowerCompletion(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// climate and secured default values for the calculation (DIN EN ISO 13370)
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void Calclulate_ClimateData13370_Building(DIN18599Building pBuilding)
        {
            // Uses the climate zone already assigned to the building; the standard reference
            // climate is used only when none is set.
            DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone climate = pBuilding.ResultsParameterBuilding.ClimaticZone;
            if (climate == null)
            {
                climate = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
            }
            // When even the standard reference climate is unavailable, nothing is computed, so
            // every 13370 result keeps the values it held before the call.
            if (climate == null)
            {
                return;
            }

            // The annual mean and the amplitude below are accumulated with += directly into the
            // results object, so they must start at zero; calling this twice on the same results
            // would double the sum.
            DIN13370ResultsBuilding results13370 = pBuilding.ResultsParameterBuilding.ResultsDIN13370;

            // The start values of 100 and -100 assume that every monthly outside temperature lies
            // strictly between them; otherwise the coldest-month index would never be set.
            float mintemp = 100.0f, 
                maxtemp = -100.0f, 
                temperature = 0.0f;
            for (short i = 0; i < 12; i++)
            {
                temperature = climate.OutsideTemperatures[i];
                results13370.ftheta_e_m += temperature;
                // The strict comparison keeps the first month when two months share the lowest
                // temperature, so the earliest of them becomes IndexOfColdestMonth.
                if (mintemp > temperature)
                {
                    mintemp = temperature;
                    results13370.IndexOfColdestMonth = i;
                }
                if (maxtemp < temperature)
                {
                    maxtemp = temperature;
                }
            }
            results13370.ftheta_e_m /= 12.0f;
            // The amplitude is half the annual swing, for example with -1 °C in the coldest month
            // and 19 °C in the warmest, fdeltatheta_e = 10.
            results13370.fdeltatheta_e = (maxtemp - mintemp) * 0.5f;

            // calculating the monthly average EQUIVALENT temperatures;to determine
            // the heat loss for a certain month in Watts discount all monthly average 
            // temperatures by theta_e_monat for that month
            float pi = 3.1415927f,
                cosine = 0.0f;
            for (short i = 0; i < 12; i++)
            {
                // At i == IndexOfColdestMonth the cosine is 1, so that month gets mean minus
                // amplitude. Six months later the cosine is -1 and the month gets mean plus
                // amplitude. For example, with a mean of 9 and an amplitude of 10, the results are
                // -1 and 19.
                cosine = (float)Math.Cos(2.0f * pi * (i - results13370.IndexOfColdestMonth) / 12.0f);
                results13370.theta_e_m[i] = results13370.ftheta_e_m - results13370.fdeltatheta_e * cosine;
            }

            // The monthly equivalent temperatures are always filled before this point, even when
            // no ground data exist; only the ground properties are skipped.
            if (pBuilding.DIN13370Ground == null)
            {
                return;
            }

            // not in input or overriden
            results13370.flambda = Table_GroundProperies_lambda(pBuilding.DIN13370Ground.enumGroundType, pBuilding.DIN13370Ground.flambda);
            results13370.frhoc = Table_GroundProperies_rhoc(pBuilding.DIN13370Ground.enumGroundType, pBuilding.DIN13370Ground.frhoc);
            results13370.ff_w = Table_WindShieldingFactor(pBuilding.DIN13370Ground.enumLocation, pBuilding.DIN13370Ground.ff_w);
            // delta takes no user input, so Freedom falls to the default of 3.2.
            results13370.fdelta = Table_GroundProperies_delta(pBuilding.DIN13370Ground.enumGroundType);
        }

        /// <summary>
        /// climate and secured default values for the calculation (DIN EN ISO 13370) for each conditioned zone
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void Calclulate_ClimateData13370_Zones(DIN18599Building pBuilding)
        {
            DIN13370ResultsZone res13370 = null;
            // Relies on Calclulate_ClimateData13370_Building having run first, because the coldest
            // month of the outside climate is read here. That local is not used in the loops
            // below, though; each mode finds its own coldest month.
            int indexColdestMonth = pBuilding.ResultsParameterBuilding.ResultsDIN13370.IndexOfColdestMonth;
            float pi = 3.1415927f,
                cosine = 0.0f;

            #region HeatFlowsPerZone
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                res13370 = zone.ResultsParameterZone.ResultsDIN13370;
                // mintemp is declared once per zone and reset at the start of each of the four
                // passes below, so every pass finds its own coldest month.
                float mintemp = 100.0f,
                  maxtemp = -100.0f,
                  temperature = 0.0f;

                // Like the building method, these sums are added with += into the zone results, so
                // they must be zero on entry.
                if (zone.ResultsParameterZone.IsHeated)
                {
                    // operation times heating
                    for (short i = 0; i < 12; i++)
                    {
                        temperature = zone.P2Results.Q_h_b_a[i].Q_b_nutz.ftheta_i;
                        res13370.ftheta_i_m_op_h += temperature;
                        if (mintemp > temperature)
                        {
                            mintemp = temperature;
                            res13370.IndexOfColdestMonth_op_h = i;
                        }
                        if (maxtemp < temperature)
                        {
                            maxtemp = temperature;
                        }
                    }
                    res13370.ftheta_i_m_op_h /= 12.0f;
                    // The internal amplitude is fixed at 1.5 K and does not depend on the spread
                    // of the monthly set-points found above.
                    res13370.fdeltatheta_i_op_h = 1.5f;
                    for (short i = 0; i < 12; i++)
                    {
                        cosine = (float)Math.Cos(2.0f * pi * (i - res13370.IndexOfColdestMonth_op_h) / 12.0f);
                        // Example: with a mean of 20 °C, the coldest month gets 18.5 °C and the
                        // month six months later gets 21.5 °C.
                        res13370.theta_int_m_op_h[i] = res13370.ftheta_i_m_op_h - res13370.fdeltatheta_i_op_h * cosine;
                    }

                    // weekend times heating
                    mintemp = 100.0f;
                    for (short i = 0; i < 12; i++)
                    {
                        temperature = zone.P2Results.Q_h_b_a[i].Q_b_we.ftheta_i;
                        res13370.ftheta_i_m_we_h += temperature;
                        if (mintemp > temperature)
                        {
                            mintemp = temperature;
                            res13370.IndexOfColdestMonth_we_h = i;
                        }
                        if (maxtemp < temperature)
                        {
                            maxtemp = temperature;
                        }
                    }
                    res13370.ftheta_i_m_we_h /= 12.0f;
                    res13370.fdeltatheta_i_we_h = 1.5f;
                    for (short i = 0; i < 12; i++)
                    {
                        cosine = (float)Math.Cos(2.0f * pi * (i - res13370.IndexOfColdestMonth_we_h) / 12.0f);
                        res13370.theta_int_m_we_h[i] = res13370.ftheta_i_m_we_h - res13370.fdeltatheta_i_we_h * cosine;
                    }
                }

                // A zone can be both heated and cooled; in that case both blocks run, each pass
                // with its own min/max state.
                if (zone.ResultsParameterZone.IsCooled)
                {
                    // operation times cooling
                    mintemp = 100.0f;
                    for (short i = 0; i < 12; i++)
                    {
                        temperature = zone.P2Results.Q_c_b_a[i].Q_b_nutz.ftheta_i;
                        res13370.ftheta_i_m_op_c += temperature;
                        if (mintemp > temperature)
                        {
                            mintemp = temperature;
                            res13370.IndexOfColdestMonth_op_c = i;
                        }
                        if (maxtemp < temperature)
                        {
                            maxtemp = temperature;
                        }
                    }
                    res13370.ftheta_i_m_op_c /= 12.0f;
                    res13370.fdeltatheta_i_op_c = 1.5f;
                    for (short i = 0; i < 12; i++)
                    {
                        cosine = (float)Math.Cos(2.0f * pi * (i - res13370.IndexOfColdestMonth_op_c) / 12.0f);
                        res13370.theta_int_m_op_c[i] = res13370.ftheta_i_m_op_c - res13370.fdeltatheta_i_op_c * cosine;
                    }

                    // weekend times cooling
                    mintemp = 100.0f;
                    for (short i = 0; i < 12; i++)
                    {
                        temperature = zone.P2Results.Q_c_b_a[i].Q_b_we.ftheta_i;
                        res13370.ftheta_i_m_we_c += temperature;
                        if (mintemp > temperature)
                        {
                            mintemp = temperature;
                            res13370.IndexOfColdestMonth_we_c = i;
                        }
                        if (maxtemp < temperature)
                        {
                            maxtemp = temperature;
                        }
                    }
                    res13370.ftheta_i_m_we_c /= 12.0f;
                    res13370.fdeltatheta_i_we_c = 1.5f;
                    for (short i = 0; i < 12; i++)
                    {
                        cosine = (float)Math.Cos(2.0f * pi * (i - res13370.IndexOfColdestMonth_we_c) / 12.0f);
                        res13370.theta_int_m_we_c[i] = res13370.ftheta_i_m_we_c - res13370.fdeltatheta_i_we_c * cosine;
                    }
                }
            }
            #endregion
        }

        /// <summary>
        /// calculates a single construction element for ISO 13370 calculation
        /// </summary>
        /// <param name="pBuilding">the building</param>
        /// <param name="pCE">the construction element</param>
        protected internal virtual void Calclulate_SingleConstructionElement(DIN18599Building pBuilding, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // not needed any more (Subclass CEOpaqueToGround is to be used)
        }

        /// <summary>
        /// calculates a single construction element ("Bodenplatte") for DIN 13370 calculation
        /// </summary>
        /// <param name="pBuilding">the building</param>
        /// <param name="pCE">the construction element</param>
        protected internal virtual void Calculate_SingleConstructionElement_FloorToGround(DIN18599Building pBuilding, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // only descendants provide meaningful calculation
        }

        /// <summary>
        /// calculates a single construction element ("Bodenplatte") for DIN 13370 calculation
        /// </summary>
        /// <param name="pBuilding">the building</param>
        /// <param name="pCE">the construction element</param>
        protected internal virtual void Calculate_SingleConstructionElement_ElevatedFloor(DIN18599Building pBuilding, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // only descendants provide meaningful calculation
        }

        /// <summary>
        /// calculates a single construction element ("Bodenplatte") for DIN 13370 calculation
        /// </summary>
        /// <param name="pBuilding">the building</param>
        /// <param name="pCE">the construction element</param>
        protected internal virtual void Calculate_SingleConstructionElement_BasementWall(DIN18599Building pBuilding, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // only descendants provide meaningful calculation
        }
        
        /// <summary>
        /// calculation over construction elements in terms of heat flows in watts for each month based upon DIN EN ISO 13370
        /// </summary>
        /// <param name="pBuilding">the building</param>
        protected internal virtual void Calclulate_AllConstructionElements_HeatFlow(DIN18599Building pBuilding)
        {
            // not required since we have old method with H_TB
        }

        /// <summary>
        /// calculation of a single construction element in terms of heat flows in watts each month based upon DIN EN ISO 13370
        /// </summary>
        /// <param name="pBuilding">the building</param>
        /// <param name="pZone">the zone that should be calculated</param>
        /// <param name="pCE">the construction element</param>
        protected internal virtual void Calclulate_SingleConstructionElement_HeatFlow(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // nothing to do; only descendants can implement this method
        }

        /// <summary>
        /// calculation of a single construction element ("Bodenplatte") in terms of heat flows in watts for each month based upon DIN EN ISO 13370
        /// </summary>
        /// <param name="pBuilding">the building</param>
        /// <param name="pZone">the zone that should be calculated</param>
        /// <param name="pCE">the construction element</param>
        protected internal virtual void Calculate_SingleConstructionElement_FloorToGround_HeatFlow(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // nothing to do; only descendants can implement this method
        }

        /// <summary>
        /// calculation of a single construction element ("Bodenplatte") in terms of heat flows in watts for each month based upon DIN EN ISO 13370
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        /// <param name="pCE"></param>
        protected internal virtual void Calculate_SingleConstructionElement_ElevatedFloor_HeatFlow(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // nothing to do; only descendants can implement this method
        }

        /// <summary>
        /// calculation of a single construction element ("Bodenplatte") in terms of heat flows in watts for each month based upon DIN EN ISO 13370
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        /// <param name="pCE"></param>
        protected internal virtual void Calculate_SingleConstructionElement_BasementWall_HeatFlow(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0ConstructionElement pCEInZoneForSimplifiedDistribution)
        {
            // nothing to do; only descendants can implement this method
        }

        /// <summary>
        /// characteristic dimension of the floor: Ag / (0.5 * P); 0 if the perimeter is too small
        /// </summary>
        /// <param name="pAG">geometrical area Ag</param>
        /// <param name="pP">geometrical perimeter P</param>
        /// <returns>geometrical soil characteristic</returns>
        protected internal float Calculate_B(float pAG, float pP)
        {
            // The test is on the half perimeter, so a perimeter of 0.02 or less returns 0 instead
            // of dividing by a near-zero value. Example: Ag = 100 and P = 40 give 100 / 20 = 5.
            if ((0.5f * pP) > 0.01f)
            {
                return pAG / (0.5f * pP);
            }
            return 0.0f;
        }

        /// <summary>
        /// ground measures
        /// </summary>
        /// <param name="pGroundType"></param>
        /// <returns></returns>
        protected internal virtual float Table_GroundProperies_lambda(short pGroundType, float pInput)
        {
            // The units of these values follow from rhoc, which is a volumetric heat capacity in
            // J/(m³K), and lambda, which is in W/(mK). Any ground type not listed here falls to
            // the clay value of 2.0.
            switch (pGroundType)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.ClaySilt:
                    return 1.50f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.SandGravel:
                    return 2.00f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.HomogeneousRock:
                    return 3.50f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.UserDefined:
                    return pInput;
            }
            // bad hard coded standard value
            return 2.0f;
        }
        /// <summary>
        /// ground measures
        /// </summary>
        /// <param name="pGroundType"></param>
        /// <returns></returns>
        protected internal virtual float Table_GroundProperies_delta(short pGroundType)
        {
            switch (pGroundType)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.ClaySilt:
                    return 2.2f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.SandGravel:
                    return 3.2f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.HomogeneousRock:
                    return 4.2f;
                default:
                    break;
            }
            // bad hard coded standard value
            return 3.2f;
        }

        /// <summary>
        /// ground measures
        /// </summary>
        /// <param name="pGroundType"></param>
        /// <returns></returns>
        protected internal virtual float Table_GroundProperies_rhoc(short pGroundType, float pInput)
        {
            switch (pGroundType)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.ClaySilt:
                    return 3.0E6f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.SandGravel:
                    return 2.0E6f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.HomogeneousRock:
                    return 2.0E6f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.UserDefined:
                    return pInput;
            }
            // bad hard coded standard value
            return 2.0E6f;
        }

        /// <summary>
        /// wind shielding factor
        /// </summary>
        /// <param name="pLocationType"></param>
        /// <returns></returns>
        private float Table_WindShieldingFactor(short pLocationType, float pInput)
        {
            // Location types not listed here get 0.05, the same value as Flat.
            switch (pLocationType)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundLocation.Sheltered:
                    return 0.02f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundLocation.Average:
                    return 0.05f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundLocation.Exposed:
                    return 0.1f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundLocation.UserDefined:
                    return pInput;
            }
            // bad hard coded standard value
            return 0.05f;
        }

        /// <summary>
        /// table C.7, Page 61
        /// </summary>
        /// <param name="pGroundType"></param>
        /// <returns></returns>
        protected internal virtual float Table_PeriodicPenetrationDepth_delta(short pGroundType)
        {
            // Unlike Table_GroundProperies_delta, the Freedom type here maps explicitly to 3.2
            // rather than to a user value.
            switch (pGroundType)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.ClaySilt:
                    return 2.2f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.SandGravel:
                    return 3.2f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.HomogeneousRock:
                    return 4.2f;
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.GroundType.UserDefined:
                    return 3.2f;
            }
            // bad hard coded standard value
            return 3.2f;
        }
    }
}
