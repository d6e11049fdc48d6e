/*
 * Computes the ventilation part of each zone's monthly balance: residential mechanical supply and
 * exhaust rates, the airtightness value fn_50, infiltration with its mechanical correction factor,
 * window air change, and the air change of zones that are not both heated and cooled. Results go
 * into the zone's P2Results: the heating case Q_h_b_a when the zone is heated and the cooling case
 * Q_c_b_a when it is cooled, each month with a Q_b_nutz and a Q_b_we entry. The methods share
 * state through the zone. DetermineN50 sets fn_50. The infiltration step derives ff_ADT from fn_50
 * and reads the monthly fn_mech_ZUL and fn_mech_ABL written by the residential flow methods.
 * Determine_f_V_mech and the window methods then read those infiltration results, so the values
 * each step reads have to be filled first.
 */
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P6ResidentialVentilation;
using System;

namespace SyraTia.P2Calculator2018
{
  /// <summary>
  /// Overrides single steps of the base ventilation calculator. Each fValue and fH_V_mech it writes
  /// is an air change rate times the zone volume fV times 0.34.
  /// </summary>
  internal class P2CalculatorVentilation2018 : DIN18599P2Calculator.P2CalculatorVentilation
  {
    internal P2CalculatorVentilation2018(BeldeRen.AdditionalInterfaces additionalInterfaces, BeldeRen.CalculatorsInterfaces calculatorsInterfaces)
      : base(additionalInterfaces, calculatorsInterfaces)
    {
    }

    /// <summary>
    /// Sets the exhaust rate fn_mech_ABL in all 12 months of H_V_mech_nutz. Only that field is
    /// written here; fn_mech_ZUL in the same entries comes from the supply method.
    /// </summary>
    protected internal override void CalculateExhaustAirVolumeFlow_Residential(DIN18599Building pBuild, P0Zone pZone)
    {
      float fV_dotABL = 0.0f;
      float fn_ABL = 0.0f;
      if (fV_dotABL > 9.9999997473787516E-05)
        fn_ABL = fV_dotABL / pZone.ResultsParameterZone.fV;
      float fn_ABL_design = 0.0f;
      // Domain rates are summed. With no domains the sum stays 0 and the zone ends up with no
      // exhaust.
      foreach (P6RVDomain pRvDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
        fn_ABL_design += pRvDomain.ResultsParameterRVDomain.fn_mech_ABL;
      if (fn_ABL < fn_ABL_design)
        fn_ABL = fn_ABL_design;
      // Totals below 0.01 count as no exhaust, so a tiny rounding residue never reaches the
      // f_V_mech formula as an imbalance.
      if (fn_ABL < 0.0099999997764825821)
        fn_ABL = 0.0f;
      for (short month = 0; month < 12; ++month)
      {
        P2HeatTransferCoefficientVentilationMechanical pErgMechanischNutz = pZone.P2Results.H_V_mech_nutz[(int) month];
        pErgMechanischNutz.fn_mech_ABL = fn_ABL;
      }
    }

    /// <summary>
    /// Sums fn_mech_ZUL over the residential domains and writes one value for every month. Example:
    /// rate 0.5 and fV 300 give fVdot_mech_b 150 and fH_V_mech 0.5 * 300 * 0.34 = 51.
    /// </summary>
    protected internal override void CalculateSupplyAirVolumeFlow_Residential(DIN18599Building pBuild, P0Zone pZone)
    {
      float fn_ZUL = 0.0f;
      foreach (P6RVDomain pRvDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
        fn_ZUL += pRvDomain.ResultsParameterRVDomain.fn_mech_ZUL;
      // Totals below 0.01 are set to 0, so the flow and the coefficient also become 0.
      if (fn_ZUL < 0.0099999997764825821)
        fn_ZUL = 0.0f;
      float fV_dot_ZUL = fn_ZUL * pZone.ResultsParameterZone.fV;
      float fH_V_mech = fn_ZUL * pZone.ResultsParameterZone.fV * 0.34f;
      for (short month = 0; month < 12; ++month)
      {
        P2HeatTransferCoefficientVentilationMechanical pErgMechanischNutz = pZone.P2Results.H_V_mech_nutz[(int) month];
        pErgMechanischNutz.fn_mech = fn_ZUL;
        pErgMechanischNutz.fn_mech_ZUL = fn_ZUL;
        pErgMechanischNutz.fValue = fH_V_mech;
        pErgMechanischNutz.fVdot_mech_b = fV_dot_ZUL;
        if (pZone.ResultsParameterZone.IsHeated)
        {
          pZone.P2Results.Q_h_b_a.Q_b_mth[(int) month].Q_b_nutz.H_V.fH_V_mech = fH_V_mech;
          // Only the Q_b_nutz entries get the mechanical coefficient; each Q_b_we entry is set to
          // 0.
          pZone.P2Results.Q_h_b_a.Q_b_mth[(int) month].Q_b_we.H_V.fH_V_mech = 0.0f;
        }
        if (pZone.ResultsParameterZone.IsCooled)
        {
          pZone.P2Results.Q_c_b_a.Q_b_mth[(int) month].Q_b_nutz.H_V.fH_V_mech = fH_V_mech;
          pZone.P2Results.Q_c_b_a.Q_b_mth[(int) month].Q_b_we.H_V.fH_V_mech = 0.0f;
        }
      }
    }

    /// <summary>
    /// Fills H_V_inf for every month. This reads fn_50 from DetermineN50 and, for ventilated zones,
    /// the monthly supply and exhaust rates in H_V_mech_nutz and H_V_mech_we.
    /// </summary>
    protected internal override void CalculateSpecificHeatTransferVentilationForInfiltration(DIN18599Building pBuild, P0Zone pZone)
    {
      float fn_inf_0 = 0.0f;
      if (pZone.ZoneVentilation.bHasAirTransferDevice)
      {
        // Example: fn_50 = 3 gives (3 + 1.5) / 3 = 1.5. Small fn_50 values push the factor up, and
        // fn_50 = 0 yields infinity, so the cap at 16 bounds both cases.
        pZone.ResultsParameterZone.ff_ADT = (pZone.ResultsParameterZone.fn_50 + 1.5f) / pZone.ResultsParameterZone.fn_50;
        if (pZone.ResultsParameterZone.ff_ADT > 16.0)
          pZone.ResultsParameterZone.ff_ADT = 16.0f;
      }
      else
        pZone.ResultsParameterZone.ff_ADT = 1f;
      // fn_inf_0 keeps the uncorrected infiltration, and fn_inf starts from the same value. Only
      // the per-month H_V_inf.fn_inf is then scaled by the mechanical factor.
      float fn_inf = fn_inf_0 = pZone.ResultsParameterZone.fn_50 * pZone.ResultsParameterZone.fe_wind * pZone.ResultsParameterZone.ff_ADT;
      // A zone inside the building gets no infiltration at all, in either case or any month.
      if (pZone.ZoneVentilation.enumLocatedInBuilding == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.LocatedInBuilding.Inside)
      {
        this.SetInfiltrationForAllMonths(pZone, 0.0f, 0.0f);
      }
      else
      {
        // Without ventilation there is no mechanical correction, so every month and both entries
        // get ff_V_mech 1 and the uncorrected rate.
        if (!pZone.ResultsParameterZone.IsVentilated)
        {
          this.SetInfiltrationForAllMonths(pZone, fn_inf, fn_inf_0);
        }
        else
        {
          // Share of the day with mechanical operation, ft_v_op_d hours out of 24. It weights how
          // far ff_V_mech pulls the rate below the uncorrected value.
          float ft_v_op = pZone.BoundaryCondition.UserProfile.ft_v_op_d / 24f;
          for (short index = 0; index < 12; ++index)
          {
            P2HeatTransferCoefficientVentilation pErgHV;
            if (pZone.ResultsParameterZone.IsHeated)
            {
              pErgHV = pZone.P2Results.Q_h_b_a.Q_b_mth[(int) index].Q_b_nutz.H_V;
              pErgHV.H_V_inf.ff_V_mech = this.Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_nutz[(int) index].fn_mech_ZUL, pZone.P2Results.H_V_mech_nutz[(int) index].fn_mech_ABL);
              // Example: fn_inf 0.21, ff_V_mech 0.208 and 12 operating hours (ft_v_op 0.5) give
              // 0.21 * (1 + (0.208 - 1) * 0.5) = 0.21 * 0.604, about 0.127.
              pErgHV.H_V_inf.fn_inf = fn_inf * (float) (1.0 + ((double) pErgHV.H_V_inf.ff_V_mech - 1.0) * (double) ft_v_op);
              if (pErgHV.H_V_inf.fn_inf < 0.0)
                pErgHV.H_V_inf.fn_inf = 0.0f;
              pErgHV.H_V_inf.fn_inf_0 = fn_inf_0;
              pErgHV.H_V_inf.fValue = pErgHV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
              pErgHV = pZone.P2Results.Q_h_b_a.Q_b_mth[(int) index].Q_b_we.H_V;
              // When the flag is set, the Q_b_we entry keeps the uncorrected infiltration.
              // Otherwise it gets its own factor from the H_V_mech_we rates.
              if (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
              {
                pErgHV.H_V_inf.ff_V_mech = 1f;
                pErgHV.H_V_inf.fn_inf = fn_inf;
              }
              else
              {
                pErgHV.H_V_inf.ff_V_mech = this.Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_we[(int) index].fn_mech_ZUL, pZone.P2Results.H_V_mech_we[(int) index].fn_mech_ABL);
                pErgHV.H_V_inf.fn_inf = fn_inf * (float) (1.0 + ((double) pErgHV.H_V_inf.ff_V_mech - 1.0) * (double) ft_v_op);
              }
              pErgHV.H_V_inf.fn_inf_0 = fn_inf_0;
              pErgHV.H_V_inf.fValue = pErgHV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
            }
            // The cooling case repeats the same steps, writing into Q_c_b_a instead of Q_h_b_a.
            if (pZone.ResultsParameterZone.IsCooled)
            {
              pErgHV = pZone.P2Results.Q_c_b_a.Q_b_mth[(int) index].Q_b_nutz.H_V;
              pErgHV.H_V_inf.ff_V_mech = this.Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_nutz[(int) index].fn_mech_ZUL, pZone.P2Results.H_V_mech_nutz[(int) index].fn_mech_ABL);
              pErgHV.H_V_inf.fn_inf = fn_inf * (float) (1.0 + ((double) pErgHV.H_V_inf.ff_V_mech - 1.0) * (double) ft_v_op);
              pErgHV.H_V_inf.fn_inf_0 = fn_inf_0;
              pErgHV.H_V_inf.fValue = pErgHV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
              pErgHV = pZone.P2Results.Q_c_b_a.Q_b_mth[(int) index].Q_b_we.H_V;
              if (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
              {
                pErgHV.H_V_inf.ff_V_mech = 1f;
                pErgHV.H_V_inf.fn_inf = fn_inf;
              }
              else
              {
                pErgHV.H_V_inf.ff_V_mech = this.Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_we[(int) index].fn_mech_ZUL, pZone.P2Results.H_V_mech_we[(int) index].fn_mech_ABL);
                pErgHV.H_V_inf.fn_inf = fn_inf * (float) (1.0 + ((double) pErgHV.H_V_inf.ff_V_mech - 1.0) * (double) ft_v_op);
              }
              pErgHV.H_V_inf.fn_inf_0 = fn_inf_0;
              pErgHV.H_V_inf.fValue = pErgHV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
            }
          }
        }
      }
    }

    /// <summary>
    /// Writes one fixed infiltration rate into every month's Q_b_nutz and Q_b_we entries of the
    /// heating and cooling cases, with ff_V_mech fixed at 1. A zone that is neither heated nor
    /// cooled gets nothing written.
    /// </summary>
    protected void SetInfiltrationForAllMonths(P0Zone pZone, float pn_inf, float pn_inf_0)
    {
      float fH_V_inf = pn_inf * pZone.ResultsParameterZone.fV * 0.34f;
      for (short index = 0; index < 12; ++index)
      {
        P2HeatTransferCoefficientVentilationInfiltration transferCoefficientVentilationInfiltration;
        if (pZone.ResultsParameterZone.IsHeated)
        {
          transferCoefficientVentilationInfiltration = pZone.P2Results.Q_h_b_a.Q_b_mth[(int) index].Q_b_nutz.H_V.H_V_inf;
          transferCoefficientVentilationInfiltration.ff_V_mech = 1f;
          transferCoefficientVentilationInfiltration.fn_inf = pn_inf;
          transferCoefficientVentilationInfiltration.fn_inf_0 = pn_inf_0;
          transferCoefficientVentilationInfiltration.fValue = fH_V_inf;
          transferCoefficientVentilationInfiltration = pZone.P2Results.Q_h_b_a.Q_b_mth[(int) index].Q_b_we.H_V.H_V_inf;
          transferCoefficientVentilationInfiltration.ff_V_mech = 1f;
          transferCoefficientVentilationInfiltration.fn_inf = pn_inf;
          transferCoefficientVentilationInfiltration.fn_inf_0 = pn_inf_0;
          transferCoefficientVentilationInfiltration.fValue = fH_V_inf;
        }
        if (pZone.ResultsParameterZone.IsCooled)
        {
          transferCoefficientVentilationInfiltration = pZone.P2Results.Q_c_b_a.Q_b_mth[(int) index].Q_b_nutz.H_V.H_V_inf;
          transferCoefficientVentilationInfiltration.ff_V_mech = 1f;
          transferCoefficientVentilationInfiltration.fn_inf = pn_inf;
          transferCoefficientVentilationInfiltration.fn_inf_0 = pn_inf_0;
          transferCoefficientVentilationInfiltration.fValue = fH_V_inf;
          transferCoefficientVentilationInfiltration = pZone.P2Results.Q_c_b_a.Q_b_mth[(int) index].Q_b_we.H_V.H_V_inf;
          transferCoefficientVentilationInfiltration.ff_V_mech = 1f;
          transferCoefficientVentilationInfiltration.fn_inf = pn_inf;
          transferCoefficientVentilationInfiltration.fn_inf_0 = pn_inf_0;
          transferCoefficientVentilationInfiltration.fValue = fH_V_inf;
        }
      }
    }

    /// <summary>
    /// Sets fn_50 and fq_50 on the zone. Above 1500 in conditioned building volume, fn_50 comes
    /// from a fq_50 value times an area divided by that volume. Otherwise it comes from a design
    /// fn_50 or, unless airtightness is measured, from a method parameter. Example: fq_50 3, area
    /// 2000 and volume 5000 give fn_50 = 3 * 2000 / 5000 = 1.2.
    /// </summary>
    protected internal override void DetermineN50(DIN18599Building pBuilding, P0Zone pZone)
    {
      if (pZone.ZoneVentilation.enumAirTightness == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Measured)
      {
        if (pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV > 1500.0)
        {
          float fA = pBuilding.ResultsParameterBuilding.A.fValue;
          // A design area above 0.01 replaces the building area A.
          if (pZone.ZoneVentilation.fA_f_design > 0.0099999997764825821)
            fA = pZone.ZoneVentilation.fA_f_design;
          float airTightnessForBasedInF50 = this.theAdditionalInterfaces.theP2MethodParameters.Get_fq_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
          if (pZone.ZoneVentilation.fq_50_design > 0.0099999997764825821)
            airTightnessForBasedInF50 = pZone.ZoneVentilation.fq_50_design;
          else
          {
            if (pZone.ZoneVentilation.fn_50_design > 0.0099999997764825821)
            {
              // Under measured airtightness with no design fq_50, a design fn_50 is used directly.
              // fq_50 is then set to -1, and the method returns before the final small-value
              // clamp.
              pZone.ResultsParameterZone.fq_50 = -1f;
              pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
              return;
            }
            // With neither design value given, the error is only reported, and the calculation
            // continues with the fq_50 from the method parameters.
            if (this.theAdditionalInterfaces.theEvents != null)
              this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, DIN18599DataModel.DIN18599Enumerations.P0Enums.ErrorObject.P0ZoneProperties, "P2_Calculator_Error_0009", true);
          }
          pZone.ResultsParameterZone.fq_50 = airTightnessForBasedInF50;
          pZone.ResultsParameterZone.fn_50 = airTightnessForBasedInF50 * fA / pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV;
        }
        else
        {
          // Small measured buildings take only the design fn_50 and also mark fq_50 with -1. A
          // missing value (below 0.01) is reported as an error and still used.
          pZone.ResultsParameterZone.fq_50 = -1f;
          pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
          if (pZone.ResultsParameterZone.fn_50 < 0.0099999997764825821 && this.theAdditionalInterfaces.theEvents != null)
            this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, DIN18599DataModel.DIN18599Enumerations.P0Enums.ErrorObject.P0ZoneProperties, "P2_Calculator_Error_0010", true);
        }
      }
      else if (pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV > 1500.0)
      {
        float fA = pBuilding.ResultsParameterBuilding.A.fValue;
        if (pZone.ZoneVentilation.fA_f_design > 0.0099999997764825821)
          fA = pZone.ZoneVentilation.fA_f_design;
        float airTightnessForBasedInF50 = this.theAdditionalInterfaces.theP2MethodParameters.Get_fq_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
        if (pZone.ZoneVentilation.fq_50_design > 0.0099999997764825821)
          airTightnessForBasedInF50 = pZone.ZoneVentilation.fq_50_design;
        pZone.ResultsParameterZone.fq_50 = airTightnessForBasedInF50;
        pZone.ResultsParameterZone.fn_50 = airTightnessForBasedInF50 * fA / pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV;
      }
      else
      {
        // In the unmeasured small-building case fq_50 is 0, even when a design fn_50 is given.
        pZone.ResultsParameterZone.fq_50 = 0.0f;
        if (pZone.ZoneVentilation.fn_50_design > 0.0099999997764825821)
          pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
        else
          pZone.ResultsParameterZone.fn_50 = this.theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
      }
      // Results below about 0.0001 are flattened to 0.
      if (pZone.ResultsParameterZone.fn_50 >= 9.9999997473787516E-05)
        return;
      pZone.ResultsParameterZone.fn_50 = 0.0f;
    }

    /// <summary>
    /// Returns the factor ff_V_mech in [0, 1] that scales infiltration for a supply/exhaust
    /// imbalance. It returns 1 when Utilities.CompareFloats3 treats the two rates as equal or when
    /// fe_wind is about 0. The formula divides by fe_wind, fn_50 and ff_ADT, so those three zone
    /// values must already be set.
    /// </summary>
    protected internal override float Determine_f_V_mech(P0Zone pZone, float pn_ZUL, float pn_ABL)
    {
      if (Utilities.CompareFloats3(pn_ZUL, pn_ABL))
        return 1f;
      if (pZone.ResultsParameterZone.fe_wind < 9.9999997473787516E-05)
        return 1f;
      // The imbalance is squared, so excess exhaust and excess supply act alike. Example: ff_wind
      // 15, fe_wind 0.07, imbalance 0.4, fn_50 3, ff_ADT 1 give 1 / (1 + 214.3 * 0.0178), about
      // 0.208. fn_50 = 0 makes the term infinite and the result 0.
      float ff_V_mech = (float) (1.0 / (1.0 + (double) pZone.ResultsParameterZone.ff_wind / (double) pZone.ResultsParameterZone.fe_wind * Math.Pow((double) (pn_ABL - pn_ZUL) / ((double) pZone.ResultsParameterZone.fn_50 * (double) pZone.ResultsParameterZone.ff_ADT), 2.0)));
      if (ff_V_mech < 9.9999997473787516E-05)
        return 0.0f;
      return ff_V_mech;
    }

    /// <summary>
    /// Window air change for one month and case. fn_win_withoutSeasonalCorrection is the same rate built from fn_win_min without
    /// the seasonal factor, and it is stored as its own coefficient.
    /// </summary>
    protected internal override void Determine_n_win(DIN18599Building pBuilding, P0Zone pZone, int pMonth, P2HeatTransferCoefficientVentilation pH_V, bool WithVentilation, float pn_nutz, float pt_nutz, float pt_nutz_24, float pt_V_mech, float pn_50, float pe_wind, float pf_V_mech, float pn_ZUL, float pn_ABL)
    {
      float fn_win_withoutSeasonalCorrection = 0.0f;
      pH_V.H_V_win.fn_win_min = this.Determine_n_win_min(pBuilding, pZone);
      // Nonresidential zones get a seasonal factor of 1. Residential zones get 0.04 * outdoor
      // temperature + 0.8; for example 5 gives 1.0, -5 gives 0.6 and 15 gives 1.4.
      if (pZone.ResultsParameterZone.bIsNonResidentialZone)
        pH_V.H_V_win.f_win_seasonal = 1f;
      else
        pH_V.H_V_win.f_win_seasonal = (float) (0.0399999991059303 * (double) pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures[pMonth] + 0.800000011920929);
      // With ventilation, only the fn_win_min part is seasonally corrected. fn_win_mth then equals
      // fn_win.
      if (WithVentilation)
      {
        pH_V.H_V_win.fn_win_min_mth = pH_V.H_V_win.fn_win_min * pH_V.H_V_win.f_win_seasonal;
        pH_V.H_V_win.fdelta_n_win_mech_0 = this.CalculateDeltaNWinMech0(pn_nutz, pH_V);
        pH_V.H_V_win.fdelta_n_win_mech = this.CalculateDeltaNWinMech(pH_V, pn_ZUL, pn_ABL);
        // When mechanical hours are fewer than usage hours, the remaining hours add free window
        // ventilation. Example: fn_win_min_mth 0.1, delta 0.5, 14 usage hours, 10 mechanical hours
        // and mechanical delta 0.2 give 0.1 + 0.5 * 4/24 + 0.2 * 10/24, about 0.267.
        if (pt_V_mech < pt_nutz)
        {
          pH_V.H_V_win.fdelta_n_win = this.Determine_delta_n_win(pn_nutz, pH_V);
          pH_V.H_V_win.fn_win = (float) ((double) pH_V.H_V_win.fn_win_min_mth + (double) pH_V.H_V_win.fdelta_n_win * ((double) pt_nutz - (double) pt_V_mech) / 24.0 + (double) pH_V.H_V_win.fdelta_n_win_mech * (double) pt_V_mech / 24.0);
          fn_win_withoutSeasonalCorrection = (float) ((double) pH_V.H_V_win.fn_win_min + (double) pH_V.H_V_win.fdelta_n_win * ((double) pt_nutz - (double) pt_V_mech) / 24.0 + (double) pH_V.H_V_win.fdelta_n_win_mech * (double) pt_V_mech / 24.0);
        }
        else
        {
          pH_V.H_V_win.fn_win = (float) ((double) pH_V.H_V_win.fn_win_min_mth + (double) pH_V.H_V_win.fdelta_n_win_mech * (double) pt_V_mech / 24.0);
          fn_win_withoutSeasonalCorrection = (float) ((double) pH_V.H_V_win.fn_win_min + (double) pH_V.H_V_win.fdelta_n_win_mech * (double) pt_V_mech / 24.0);
        }
        pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win;
      }
      else
      {
        // Without ventilation, the seasonal factor is applied to the whole fn_win instead, and
        // only for residential zones.
        pH_V.H_V_win.fdelta_n_win = this.Determine_delta_n_win(pn_nutz, pH_V);
        pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * pt_nutz_24;
        fn_win_withoutSeasonalCorrection = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * pt_nutz_24;
        // For nonresidential zones f_win_seasonal is 1, so both branches give the same fn_win_mth.
        if (pZone.ResultsParameterZone.bIsNonResidentialZone)
          pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win;
        else
          pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win * pH_V.H_V_win.f_win_seasonal;
      }
      pH_V.H_V_win.fValue = pH_V.H_V_win.fn_win_mth * pZone.ResultsParameterZone.fV * 0.34f;
      pH_V.H_V_win.fH_v_win_withoutSeasonalCorrection = fn_win_withoutSeasonalCorrection * pZone.ResultsParameterZone.fV * 0.34f;
    }

    /// <summary>
    /// Below an nutz of 1.2 the infiltration is weighted by (pn_nutz - 0.2). At 1.2 that weight is
    /// 1, so the two formulas meet there. Example: pn_nutz 0.7 and fn_inf 0.2 give 0.7 - 0.5 * 0.2
    /// - 0.1 = 0.5; pn_nutz 2 gives 2 - 0.2 - 0.1 = 1.7. Results below 0.001 become 0.
    /// </summary>
    protected internal override float Determine_delta_n_win(float pn_nutz, P2HeatTransferCoefficientVentilation pH_V)
    {
      float fdelta_n_win = 0.0f;
      if (pn_nutz < 1.2000000476837158)
        fdelta_n_win = (float) ((double) pn_nutz - ((double) pn_nutz - 0.200000002980232) * (double) pH_V.H_V_inf.fn_inf - 0.100000001490116);
      else
        fdelta_n_win = (float) ((double) pn_nutz - (double) pH_V.H_V_inf.fn_inf - 0.100000001490116);
      if (fdelta_n_win < 0.0010000000474974513)
        fdelta_n_win = 0.0f;
      return fdelta_n_win;
    }

    /// <summary>
    /// Same formula as Determine_delta_n_win, but with the uncorrected fn_inf_0 scaled by
    /// ff_V_mech. It must run before CalculateDeltaNWinMech, which reads its stored result.
    /// </summary>
    protected float CalculateDeltaNWinMech0(float pn_nutz, P2HeatTransferCoefficientVentilation pH_V)
    {
      float fdelta_n_win_mech_0 = 0.0f;
      if (pn_nutz < 1.2000000476837158)
        fdelta_n_win_mech_0 = (float) ((double) pn_nutz - ((double) pn_nutz - 0.200000002980232) * (double) pH_V.H_V_inf.fn_inf_0 * (double) pH_V.H_V_inf.ff_V_mech - 0.100000001490116);
      else
        fdelta_n_win_mech_0 = (float) ((double) pn_nutz - (double) pH_V.H_V_inf.fn_inf_0 * (double) pH_V.H_V_inf.ff_V_mech - 0.100000001490116);
      if (fdelta_n_win_mech_0 < 0.0010000000474974513)
        fdelta_n_win_mech_0 = 0.0f;
      return fdelta_n_win_mech_0;
    }

    /// <summary>
    /// The branches amount to the largest of 0, fdelta_n_win_mech_0 - pn_ZUL and pn_ABL - pn_ZUL -
    /// fn_inf_0, with results below 0.01 set to 0. Example: 0.5, supply 0.4, exhaust 0.6 and
    /// fn_inf_0 0.2 take the middle branch and give 0.1.
    /// </summary>
    protected float CalculateDeltaNWinMech(P2HeatTransferCoefficientVentilation pH_V, float pn_ZUL, float pn_ABL)
    {
      float fdelta_n_win_mech = 0.0f;
      if (pH_V.H_V_win.fdelta_n_win_mech_0 <= pn_ZUL)
      {
        if ((double) pn_ABL <= (double) pn_ZUL + (double) pH_V.H_V_inf.fn_inf_0)
          fdelta_n_win_mech = 0.0f;
        else
          fdelta_n_win_mech = pn_ABL - pn_ZUL - pH_V.H_V_inf.fn_inf_0;
      }
      else if ((double) pn_ABL <= (double) pH_V.H_V_win.fdelta_n_win_mech_0 + (double) pH_V.H_V_inf.fn_inf_0)
        fdelta_n_win_mech = pH_V.H_V_win.fdelta_n_win_mech_0 - pn_ZUL;
      else
        fdelta_n_win_mech = pn_ABL - pn_ZUL - pH_V.H_V_inf.fn_inf_0;
      if (fdelta_n_win_mech < 0.0099999997764825821)
        fdelta_n_win_mech = 0.0f;
      return fdelta_n_win_mech;
    }

    /// <summary>
    /// Sets the monthly n_ue of a zone that is unheated, uncooled or both; a zone that is both
    /// heated and cooled is left untouched. The rate comes from monthly design values when their
    /// fValue after AddUp exceeds 0.1. Otherwise the zone type decides: a double skin facade
    /// formula, or 0.6 for every other type. Zones inside the building get 0.
    /// </summary>
    protected internal override void CalculateSpecificHeatTransferVentilation_UnheatedAndOrUncooledZone(DIN18599Building pBuild, P0Zone pZone)
    {
      if (pZone.ResultsParameterZone.IsHeated && pZone.ResultsParameterZone.IsCooled)
        return;
      int month = 0;
      P0MonthlyValue fn_ue = new P0MonthlyValue();
      if (pZone.ZoneVentilation.enumLocatedInBuilding != (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.LocatedInBuilding.Inside)
      {
        pZone.ZoneVentilation.n_ue_design.AddUp();
        if (pZone.ZoneVentilation.n_ue_design.fValue > 0.10000000149011612)
        {
          for (month = 0; month < 12; ++month)
            fn_ue[month] = pZone.ZoneVentilation.n_ue_design[month];
        }
        else if (pZone.enumTypeUnconditionedZone == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.UnconditionedZoneType.Double_Skin_Facade)
        {
          float fz_GDF = 1500f;
          // A layer distance of 0.499 or less gives a fixed 10 for every month instead of the
          // formula.
          if (pZone.ZoneVentilation.fDistanceLayersOfDoubleSkinFacades > 0.49899998307228088)
          {
            // A negative fA_GDF is reported, but the loop still runs; its products fall below the
            // threshold and give an n_ue of 0.
            if (pZone.ZoneVentilation.fA_GDF < 0.0 && this.theAdditionalInterfaces.theEvents != null)
              this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, DIN18599DataModel.DIN18599Enumerations.P0Enums.ErrorObject.P2ZoneVentilation, "P2_DataModel_Error_0002", true);
            if (pZone.ZoneVentilation.fz_GDF_design > 9.9999997473787516E-05)
              fz_GDF = pZone.ZoneVentilation.fz_GDF_design;
            for (month = 0; month < 12; ++month)
            {
              float fc_v_GDF = pZone.ZoneVentilation.c_v_GDF[month];
              if (fc_v_GDF < 9.9999997473787516E-05)
                fc_v_GDF = 0.0f;
              // Example: c_v_GDF 0.02 and fA_GDF 0.5 give 0.01, stored in A_GDF_areo, and n_ue =
              // 1500 * 0.01 = 15 with the default fz_GDF.
              float fA_GDF_areo = fc_v_GDF * pZone.ZoneVentilation.fA_GDF;
              if (fA_GDF_areo < 9.9999997473787516E-05)
                fA_GDF_areo = 0.0f;
              pZone.ResultsParameterZone.A_GDF_areo[month] = fA_GDF_areo;
              fn_ue[month] = fz_GDF * fA_GDF_areo;
            }
          }
          else
          {
            for (month = 0; month < 12; ++month)
              fn_ue[month] = 10f;
          }
        }
        else
        {
          for (month = 0; month < 12; ++month)
            fn_ue[month] = 0.6f;
        }
      }
      else
      {
        for (month = 0; month < 12; ++month)
          fn_ue[month] = 0.0f;
      }
      // The heating-case results receive n_ue only for an unheated zone that has Theta_u_h set.
      if (!pZone.ResultsParameterZone.IsHeated && pZone.P2Results.Theta_u_h != null)
      {
        P2ResultsUnconditionedZoneCaseHeating zoneCaseHeating = pZone.P2Results.Theta_u_h;
        for (month = 0; month < 12; ++month)
          zoneCaseHeating.n_ue[month] = fn_ue[month];
      }
      // The cooling-case results also require IsConsideredForCalculationUncooledZones and a
      // Theta_u_c entry.
      if (pZone.ResultsParameterZone.IsCooled || !pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones || pZone.P2Results.Theta_u_c == null)
        return;
      P2ResultsUnconditionedZoneCaseCooling zoneCaseCooling = pZone.P2Results.Theta_u_c;
      for (month = 0; month < 12; ++month)
        zoneCaseCooling.n_ue[month] = fn_ue[month];
    }
  }
}
