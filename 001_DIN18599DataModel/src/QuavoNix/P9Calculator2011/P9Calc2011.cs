/*
 * Computes monthly electricity yields of photovoltaic and wind generators and the heat, power and
 * fuel split of combined heat and power generators, then totals them per building.
 * CalculateRenewableUnit resets the building's renewable results. It runs CalculatePV or
 * CalculateWind for each generator and adds each generator's ResultsEnergy months into the PV or
 * wind totals. It then adds the monthly CHP electricity of flagged generators in heating and DHW
 * units. It only reads Q_f_prod_CHP, which CalculateCombinedHeatPowerGeneration writes, so that
 * method must already have run for those generators for the sums to be current.
 */
using System;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P9Renewable;
using DIN18599P9Calculator;
using BeldeRen;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using DIN18599Utilities = DIN18599DataModel.DIN18599Utilities;

namespace QuavoNix.P9Calculator2011
{
  /// <summary>
  /// Overrides the P9Calculator steps. Its methods read events and method-parameter tables through
  /// theAdditionalInterfaces, which the constructor hands to the base class.
  /// </summary>
  public class P9Calc2011 : P9Calculator
  {
    protected internal P9Calc2011(AdditionalInterfaces pAdditionalInterfaces)
      : base(pAdditionalInterfaces)
    {
    }

    protected internal override void CalculateRenewableUnit(DIN18599Building pBuilding)
    {
      // The loops below only add with +=, so without this reset a second call would add the new
      // values on top of the old totals.
      pBuilding.UnitRenewable.ResultsEnergy.Reset();
      foreach (P9RenewableGenerator generator in pBuilding.UnitRenewable.Generators)
      {
        // Generators that are neither PV nor wind are skipped and add nothing.
        if (generator is P9RenewableGeneratorPV)
        {
          this.CalculatePV(generator as P9RenewableGeneratorPV, pBuilding.ResultsParameterBuilding.ClimaticZone);
          // Each month's value is added separately; ResultsEnergy was filled from the generator's
          // own monthly production by the call just above.
          for (int index = 0; index < 12; ++index)
            pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV[index] += generator.ResultsEnergy.fValues[index];
        }
        else if (generator is P9RenewableGeneratorWind)
        {
          this.CalculateWind(generator as P9RenewableGeneratorWind, pBuilding.ResultsParameterBuilding.ClimaticZone);
          for (int index = 0; index < 12; ++index)
            pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_WEA[index] += generator.ResultsEnergy.fValues[index];
        }
      }
      foreach (P5HeatGenerationUnit P5HeatGenerationUnit in pBuilding.UnitHeating.Values)
      {
        foreach (P58HeatGeneratorComponent generator in P5HeatGenerationUnit.Generators)
        {
          if (generator is P9CombinedHeatPowerGeneration)
          {
            P9CombinedHeatPowerGeneration heatPowerGeneration = generator as P9CombinedHeatPowerGeneration;
            // Unflagged generators are skipped here; CalculateCombinedHeatPowerGeneration also
            // writes zeros into Q_f_prod_CHP for them.
            if (heatPowerGeneration.bAccountElectricalEnergyCHPInP1)
            {
              for (int index = 0; index < 12; ++index)
                pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[index] += heatPowerGeneration.Q_f_prod_CHP[index];
            }
          }
        }
      }
      // CHP generators held by DHW units are added in the same way as those in heating units.
      foreach (P8DHWGenerationUnit P8DhwGenerationUnit in pBuilding.UnitDHW.Values)
      {
        foreach (P58HeatGeneratorComponent generator in P8DhwGenerationUnit.Generators)
        {
          if (generator is P9CombinedHeatPowerGeneration)
          {
            P9CombinedHeatPowerGeneration heatPowerGeneration = generator as P9CombinedHeatPowerGeneration;
            if (heatPowerGeneration.bAccountElectricalEnergyCHPInP1)
            {
              for (int index = 0; index < 12; ++index)
                pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[index] += heatPowerGeneration.Q_f_prod_CHP[index];
            }
          }
        }
      }
      // Called once, after every monthly sum is complete.
      pBuilding.UnitRenewable.AddUp();
    }

    /// <summary>
    /// Splits a CHP generator's yearly heat output into a CHP part and a peak-load part, and
    /// derives its electricity, fuel and monthly values. pType selects whether pOP is read as
    /// heating or DHW operating data.
    /// </summary>
    protected internal override void CalculateCombinedHeatPowerGeneration(
      P9CombinedHeatPowerGeneration pGenerator,
      P58OperatingData pOP,
      DIN18599Building pBuilding,
      DIN18599Enumerations.P58Enums.HeatingDHW pType,
      P58GenerationUnit pUnit)
    {
      // pQ_soll holds the monthly heating demand and pQ_soll_DHW the monthly DHW demand. Each
      // stays zero when its branch does not run.
      P0MonthlyValue pQ_soll = new P0MonthlyValue();
      P0MonthlyValue pQ_soll_DHW = new P0MonthlyValue();
      float fRunTime = 0.0f;
      float[] fFactorMonth = new float[12];
      // ff_HS_HI is taken from the generator's energy source, with the building's heating source
      // ID passed as the second argument. Later efficiencies are multiplied or divided by it.
      P1EnergySource energySourceOrDefault = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
      pGenerator.ff_HsHi = energySourceOrDefault.ff_HS_HI;
      if (pType == DIN18599Enumerations.P58Enums.HeatingDHW.Heating)
      {
        // The cast throws if pOP is not heating operating data. AddUpMonth runs before Monthly is
        // read.
        P5OperatingData p5OperatingData = (P5OperatingData) pOP;
        p5OperatingData.AddUpMonth();
        p5OperatingData.Configuration.bCHP = true;
        for (short index = 0; index < 12; ++index)
          pQ_soll[index] = p5OperatingData.Monthly[index].fQ_x_outg;
        fRunTime = p5OperatingData.ft_h_rL;
        // A linked DHW unit makes this generator serve both demands, so both demands and run times
        // are combined.
        if (pGenerator.LinkedDHWUnit != null)
        {
          pGenerator.bCombinedHeatingDHW = true;
          P8OperatingData operatingData = pGenerator.LinkedDHWUnit.OperatingData;
          operatingData.AddUpMonth();
          operatingData.bCHP = true;
          for (short index = 0; index < 12; ++index)
            pQ_soll_DHW[index] = operatingData.Monthly[index].fQ_w_outg;
          // The runtime term is (ft_nutz_d − fd_h_rB) × ft_nutz_d. For example, 10 and 2 add 80.
          fRunTime += (operatingData.ft_nutz_d - operatingData.fd_h_rB) * operatingData.ft_nutz_d;
        }
      }
      else if (pType == DIN18599Enumerations.P58Enums.HeatingDHW.DHW)
      {
        // In the DHW-only branch fRunTime starts at zero, so only the DHW term counts. Any other
        // pType leaves both demands at zero.
        P8OperatingData p8OperatingData = (P8OperatingData) pOP;
        p8OperatingData.AddUpMonth();
        p8OperatingData.bCHP = true;
        for (short index = 0; index < 12; ++index)
          pQ_soll_DHW[index] = p8OperatingData.Monthly[index].fQ_w_outg;
        fRunTime += (p8OperatingData.ft_nutz_d - p8OperatingData.fd_h_rB) * p8OperatingData.ft_nutz_d;
      }
      // AddUp runs first so that fValue holds the yearly sums used below.
      pQ_soll.AddUp();
      pQ_soll_DHW.AddUp();
      float fQ_soll_a = pQ_soll.fValue + pQ_soll_DHW.fValue;
      // fFactorMonth gives each month's share of the total demand. For example, January 200 out of
      // 1200 gives 0.1667. When the total demand is zero the shares stay zero, so no month gets
      // CHP electricity.
      if (fQ_soll_a > 0.0f)
      {
        for (short index = 0; index < 12; ++index)
          fFactorMonth[index] = (pQ_soll[index] + pQ_soll_DHW[index]) / fQ_soll_a;
      }
      // A design value below 0.0001 counts as not given. The network efficiency is then derived
      // from the network loss. For example, 9000 demand and 1000 loss give 0.9.
      if (pGenerator.feta_HN_design < 0.0001f)
        pGenerator.feta_HN = fQ_soll_a / (fQ_soll_a + pGenerator.fQ_Netz_a);
      else
        pGenerator.feta_HN = pGenerator.feta_HN_design;
      // For example, 9000 / 0.9 gives a generator output of 10000.
      float fQ_outg_a = fQ_soll_a / pGenerator.feta_HN;
      if (pGenerator.enumCHPType == (short)DIN18599Enumerations.P58Enums.HgCHPType.OtherCHP)
      {
        pGenerator.fbeta = this.Standard_beta_CombinedHeatPowerGeneration(pGenerator.bbeta_Standard, pGenerator.fbeta);
        pGenerator.fC = this.Standard_C_CombinedHeatPowerGeneration(pGenerator.bC_Standard, pGenerator.fC);
        // In this mode beta is recomputed from the firing capacity. For example, eta 0.9, Q_h_f
        // 10, runtime 2000, C 0.5 and output 20000 give 18000 / 30000 = 0.6. The result is capped
        // at 1.
        if (pGenerator.bCalculateLoadingLevelCHP && (1.0f - pGenerator.fC) * fQ_outg_a > 0.0f)
        {
          pGenerator.fbeta = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * fRunTime / ((1.0f + pGenerator.fC) * fQ_outg_a);
          if (pGenerator.fbeta > 1.0f)
            pGenerator.fbeta = 1f;
        }
      }
      else
      {
        // For every type other than OtherCHP, out-of-range inputs are only reported, and only when
        // events exist. The calculation continues either way.
        if (pGenerator.fV_PS < 0.3f && this.theAdditionalInterfaces.theEvents != null)
          this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0035", "VPS", true);
        if (pGenerator.fP_th_CHP > 20.0f && this.theAdditionalInterfaces.theEvents != null)
          this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0035", "Pth,CHP", true);
        if (pGenerator.enumCHPType == (short)DIN18599Enumerations.P58Enums.HgCHPType.MicroCHP)
        {
          // MicroCHP range checks cover yearly output (4000–50000), DHW demand (1000–10000,
          // checked only when it is positive), V_PS (0.3–3) and P_th (2–20).
          if (fQ_outg_a > 50000.0f || fQ_outg_a < 4000.0f)
          {
            if (this.theAdditionalInterfaces.theEvents != null)
              this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "Qoutg,a", true);
          }
          if (pQ_soll_DHW.fValue > 0.0f && (pQ_soll_DHW.fValue > 10000.0f || pQ_soll_DHW.fValue < 1000.0f) && this.theAdditionalInterfaces.theEvents != null)
            this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "Qw,outg,a", true);
          if ((pGenerator.fV_PS > 3.0f || pGenerator.fV_PS < 0.3f) && this.theAdditionalInterfaces.theEvents != null)
            this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "VPS", true);
          if ((pGenerator.fP_th_CHP > 20.0f || pGenerator.fP_th_CHP < 2.0f) && this.theAdditionalInterfaces.theEvents != null)
            this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "Pth,CHP", true);
          // Beta = 1 − (1 − e^demandExp + (1 − e^storageExp)·F)/e^powerExp, with energies scaled
          // by 10000 and DHW demand by 1.25. With no DHW demand, storageExp goes to −∞ and F and
          // powerExp become 0, so beta reduces to e^demandExp.
          float fExponentDemand = 0.14f * fQ_outg_a / 10000f - 0.45f * fQ_outg_a / 10000f * fQ_outg_a / 10000f / pGenerator.fP_th_CHP;
          float fExponentStorage = -0.15f / (pGenerator.fV_PS * fQ_outg_a / 10000f * pQ_soll_DHW.fValue / 10000f);
          float fFactorDHW = (float) Math.Pow((double) (pQ_soll_DHW.fValue / 10000f / 1.25f), (double) (7.39f / pGenerator.fP_th_CHP));
          float fExponentPower = 0.22f * pGenerator.fP_th_CHP * (float) Math.Pow((double) (pQ_soll_DHW.fValue / 1.25f / 10000f), (double) (0.02f * fQ_outg_a / 10000f));
          pGenerator.fbeta = 1f - (1f - (float) Math.Exp((double) fExponentDemand) + (1f - (float) Math.Exp((double) fExponentStorage)) * fFactorDHW) / (float) Math.Exp((double) fExponentPower);
        }
        else
        {
          // The table is keyed by enumCHPType. The thermal efficiency read from it is divided by
          // ff_HsHi.
          pGenerator.fbeta = this.theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP(pGenerator.enumCHPType, DIN18599Enumerations.P58Enums.MicroCHPIndex.beta);
          pGenerator.fC = this.theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP(pGenerator.enumCHPType, DIN18599Enumerations.P58Enums.MicroCHPIndex.C);
          pGenerator.feta_CHP = this.theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP(pGenerator.enumCHPType, DIN18599Enumerations.P58Enums.MicroCHPIndex.eta_therm) / pGenerator.ff_HsHi;
        }
      }
      if (pGenerator.fbeta > 1.0f && this.theAdditionalInterfaces.theEvents != null)
        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_WarningEvent_SingleError, "P58_Calculator_Warning_0007", "BHKW: der Nutzungsgrad ist zu hoch angegeben, d.h. es ergibt sich ein Belastungsgrad KWK-Anlage > 1.");
      // For example, output 10000 and beta 0.6 give 4000 peak-load heat and 6000 CHP heat. With C
      // 0.5, E_CHP is 3000.
      pGenerator.fQ_h_outg_HP_a = (1f - pGenerator.fbeta) * fQ_outg_a;
      pGenerator.fQ_h_outg_CHP_a = pGenerator.fbeta * fQ_outg_a;
      pGenerator.fE_CHP_a = pGenerator.fC * pGenerator.fQ_h_outg_CHP_a;
      // In capacity mode without loading-level calculation, eta_CHP is derived instead of taken as
      // given. For example, (3000 + 6000) / 2000 / 5 = 0.9.
      if (pGenerator.bCapacityInsteadOfUtilisationLevel && pGenerator.fQ_h_f_CHP_a > 0.0f && fRunTime > 0.0f && !pGenerator.bCalculateLoadingLevelCHP)
      {
        pGenerator.feta_CHP = (pGenerator.fE_CHP_a + pGenerator.fQ_h_outg_CHP_a) / fRunTime / pGenerator.fQ_h_f_CHP_a;
        if (pGenerator.feta_CHP > 1.0f && this.theAdditionalInterfaces.theEvents != null)
          this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0021", "BHKW: die Feuerungsleistung ist zu niedrig angegeben, d.h. es ergibt sich ein Nutzungsgrad KWK-Anlage > 1.", true);
      }
      // fLoadingLevel stays zero outside capacity mode, so the warning further down can only fire
      // in that mode.
      float fLoadingLevel = 0.0f;
      if ((1.0f - pGenerator.fC) * fQ_outg_a > 0.0f && pGenerator.bCapacityInsteadOfUtilisationLevel)
        fLoadingLevel = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * fRunTime / ((1.0f + pGenerator.fC) * fQ_outg_a);
      // The next three checks pick the input that each mode relies on: eta_CHP when it is given or
      // used for the loading level, and the firing capacity Q_h_f_CHP otherwise.
      if ((!pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP) && pGenerator.feta_CHP > 1.0f && this.theAdditionalInterfaces.theEvents != null)
        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0004", "BHKW: die Feuerungsleistung ist zu niedrig angegeben bzw. passt nicht zum angegebenen Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta).", true);
      if ((!pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP) && pGenerator.feta_CHP <= 0.0f && this.theAdditionalInterfaces.theEvents != null)
        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0005", "BHKW: der Nutzungsgrad (eta_CHP) ist nicht angegeben.", true);
      if ((pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP) && pGenerator.fQ_h_f_CHP_a <= 0.0f && this.theAdditionalInterfaces.theEvents != null)
        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0006", "BHKW: die Feuerungsleistung (Q_h_f_CHP) ist nicht angegeben.", true);
      if (fLoadingLevel > 1.0f && this.theAdditionalInterfaces.theEvents != null)
        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, DIN18599Enumerations.ErrWarnMessageType.P58_WarningEvent_SingleError, "P58_Calculator_Warning_0005", "BHKW: der Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta) ist größer 100%.");
      // The feed-in factor comes from the building's CHP feed-in energy source. The non-renewable
      // factor is used unless the building uses total primary energy factors.
      energySourceOrDefault = pBuilding.GetEnergySourceOrDefault(pBuilding.BuildingParameters.strEnergySourceIDForFeedInCHP, pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP);
      float fFeedInFactor = energySourceOrDefault.ff_p_notRenewable;
      if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.Total)
        fFeedInFactor = energySourceOrDefault.ff_p_total;
      // The variable is reused here for the generator's own fuel source, chosen the same way.
      energySourceOrDefault = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
      float fFuelFactor = energySourceOrDefault.ff_p_notRenewable;
      if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.Total)
        fFuelFactor = energySourceOrDefault.ff_p_total;
      float fEtaHs = pGenerator.feta_CHP * pGenerator.ff_HsHi;
      // When electricity is counted as production, fuel = (1 + C)·beta/etaHs·output. For example,
      // C 0.5, beta 0.6, etaHs 0.9 and output 10000 give 10000. If etaHs is not positive, fQ_h_f_a
      // keeps its previous value.
      if (pGenerator.bAccountElectricalEnergyCHPInP1)
      {
        pGenerator.fQ_f_Bonus_a = 0.0f;
        if (fEtaHs > 0.0f)
          pGenerator.fQ_h_f_a = (0.0f + (1.0f + pGenerator.fC) * pGenerator.fbeta / fEtaHs) * fQ_outg_a;
      }
      else
      {
        pGenerator.fQ_f_Bonus_a = 0.0f;
        if (fEtaHs > 0.0f)
        {
          // Here fQ_h_f_a is set to the CHP heat output. The electricity credit goes into ff_p
          // instead: fuel·(1 + C)/etaHs − feed-in·C, floored at 0. For example, 1.1·1.5/0.9 −
          // 2.8·0.5 ≈ 0.433.
          pGenerator.fQ_h_f_a = pGenerator.fQ_h_outg_CHP_a;
          pGenerator.ff_p = fFuelFactor * (1.0f + pGenerator.fC) / fEtaHs - fFeedInFactor * pGenerator.fC;
          pGenerator.ff_p = Math.Max(pGenerator.ff_p, 0.0f);
        }
      }
      // With zero output the monthly arrays keep their earlier values. Since fQ_outg_a = fQ_soll_a
      // / feta_HN, each monthly value works out to the yearly value × month demand / total demand.
      if (fQ_outg_a > 0.0f)
      {
        for (short index = 0; index < 12; ++index)
        {
          pGenerator.fQ_f_Bonus[index] = 0.0f;
          pGenerator.fQ_h_f[index] = pGenerator.fQ_h_f_a * pQ_soll[index] / fQ_outg_a / pGenerator.feta_HN;
          pGenerator.fQ_w_f[index] = pGenerator.fQ_h_f_a * pQ_soll_DHW[index] / fQ_outg_a / pGenerator.feta_HN;
          // This is what CalculateRenewableUnit sums. It is zero unless electricity is counted as
          // production.
          pGenerator.Q_f_prod_CHP[index] = !pGenerator.bAccountElectricalEnergyCHPInP1 ? 0.0f : pGenerator.fE_CHP_a * fFactorMonth[index];
          pGenerator.fQ_h_outg_CHP[index] = pGenerator.fQ_h_outg_CHP_a * pQ_soll[index] / fQ_outg_a / pGenerator.feta_HN;
          pGenerator.fQ_w_outg_CHP[index] = pGenerator.fQ_h_outg_CHP_a * pQ_soll_DHW[index] / fQ_outg_a / pGenerator.feta_HN;
          pGenerator.fQ_h_outg_HP[index] = pGenerator.fQ_h_outg_HP_a * pQ_soll[index] / fQ_outg_a / pGenerator.feta_HN;
          pGenerator.fQ_w_outg_HP[index] = pGenerator.fQ_h_outg_HP_a * pQ_soll_DHW[index] / fQ_outg_a / pGenerator.feta_HN;
          // The raw demands are stored here, without the network efficiency applied.
          pGenerator.fQ_outg_g[index] = pQ_soll[index] + pQ_soll_DHW[index];
          pGenerator.fQ_outg_h_g[index] = pQ_soll[index];
          pGenerator.fQ_outg_w_g[index] = pQ_soll_DHW[index];
        }
      }
      pGenerator.AddUp();
    }

    /// <summary>
    /// Uses the design monthly production when it is given. Otherwise it derives production from
    /// peak power, radiation, performance factor and shading, and copies the result into
    /// ResultsEnergy for CalculateRenewableUnit.
    /// </summary>
    protected internal virtual void CalculatePV(
      P9RenewableGeneratorPV pGen,
      P10ClimaticZone pClimate)
    {
      if (pGen.Q_f_prod_PV_design == null)
      {
        // A design peak power of zero or more counts as given, and the area is derived from it.
        // For example, 5 / 0.15 gives 33.3. Otherwise the design area sets the peak power.
        if (pGen.fP_pk_design > -0.0001f)
        {
          pGen.fP_pk = pGen.fP_pk_design;
          pGen.fK_pk = this.theAdditionalInterfaces.theP58MethodParameters.Get_PV_K_pk(pGen.enumPVType);
          pGen.fA = pGen.fP_pk / pGen.fK_pk;
        }
        else
        {
          pGen.fK_pk = this.theAdditionalInterfaces.theP58MethodParameters.Get_PV_K_pk(pGen.enumPVType);
          pGen.fA = pGen.fA_design;
          pGen.fP_pk = pGen.fK_pk * pGen.fA;
        }
        // The same rule applies here: a negative design value falls back to the table value for
        // the technology and ventilation.
        if (pGen.ff_perf_design > -0.0001f)
          pGen.ff_perf = pGen.ff_perf_design;
        else
          pGen.ff_perf = this.theAdditionalInterfaces.theP58MethodParameters.Get_PV_f_perf(pGen.enumTechnology, pGen.enumVentilation);
        P0MonthlyValue I_rad_tilted_sol_m = new P0MonthlyValue();
        I_rad_tilted_sol_m.ImportFloatArray(pClimate.GetRadiation(pGen.enumOrientation, pGen.fIncline));
        for (int index = 0; index < 12; ++index)
        {
          float fDays = DIN18599Utilities.Utilities.GetDaysPerMonth()[index];
          // For example, a radiation value of 100 in a 31-day month gives 100 × 31 × 24 / 1000 =
          // 74.4.
          pGen.E_sol.fValues[index] = I_rad_tilted_sol_m.fValues[index] * fDays * 24f / 1000f;
        }
        pGen.E_sol.AddUpAverage();
        // For example, 74.4 × 5 × 0.75 × (1 − 0.1) gives 251.1.
        for (int index = 0; index < 12; ++index)
          pGen.Q_f_prod_PV[index] = pGen.E_sol.fValues[index] * pGen.fP_pk * pGen.ff_perf * (1f - pGen.Shading[index]);
      }
      else
        pGen.Q_f_prod_PV.ImportFloatArray(pGen.Q_f_prod_PV_design.fValues);
      // The monthly values are totalled first, then copied into ResultsEnergy and totalled again
      // there.
      pGen.Q_f_prod_PV.AddUp();
      pGen.ResultsEnergy.ImportFloatArray(pGen.Q_f_prod_PV.fValues);
      pGen.ResultsEnergy.AddUp();
    }

    /// <summary>
    /// Uses the design monthly production when it is given. Otherwise it estimates production by
    /// summing wind speed bins weighted by a Weibull distribution around each month's hub-height
    /// mean wind speed.
    /// </summary>
    protected internal virtual void CalculateWind(
      P9RenewableGeneratorWind pGen,
      P10ClimaticZone pClimate)
    {
      if (pGen.Q_f_prod_WEA_design == null)
      {
        // Climate wind speeds use a reference height of 10. Design wind speeds use the generator's
        // own reference height.
        float fReferenceHeight = 10f;
        if (pGen.WindSpeed_design != null)
        {
          pGen.WindSpeed.ImportFloatArray(pGen.WindSpeed_design.fValues);
          fReferenceHeight = pGen.fReferenceHeight;
        }
        else
          pGen.WindSpeed.ImportFloatArray(pClimate.WindSpeed.fValues);
        pGen.WindSpeed.AddUpAverage();
        float fHeightExponent = 0.14f;
        // Applies the power law with exponent 0.14. For example, a hub height of 40 over 10 scales
        // the speeds by 4^0.14 ≈ 1.214.
        P0MonthlyValue windSpeedHub = pGen.WindSpeed * (float) Math.Pow((double) (pGen.fHubHeight / fReferenceHeight), (double) fHeightExponent);
        float fShape = 2f;
        // With shape 2, the Weibull mean is about 0.886 × scale, so a scale of 1.128 × mean
        // matches the monthly mean speed.
        float fScaleFactor = 1.128f;
        // The reset is needed because the loop adds with +=. Clearing the bins leaves only this
        // run's bins in WindSpeedBins.
        pGen.Q_f_prod_WEA.Reset();
        pGen.WindSpeedBins.Clear();
        // There are 13 integer speeds, from 4 to 16. The density at each speed is used as that
        // bin's frequency.
        for (int speed = 4; speed <= 16; ++speed)
        {
          P9WindSpeedBin p9WindSpeedBin = new P9WindSpeedBin((float) speed);
          float fSpeed = (float) speed;
          for (int month = 0; month < 12; ++month)
          {
            float fScale = fScaleFactor * windSpeedHub.fValues[month];
            // This is the Weibull density (k/c)·(v/c)^(k−1)·e^(−(v/c)^k), with k = fShape and c =
            // fScale.
            p9WindSpeedBin.f.fValues[month] = fShape / fScale * (float) Math.Pow((double) (fSpeed / fScale), (double) (fShape - 1f)) * (float) Math.Exp((double) (-1f * (float) Math.Pow((double) (fSpeed / fScale), (double) fShape)));
            float fAirDensity = 1.2041f;
            // Wind power is 0.5·ρ·A·v³, and 0.2 of it is taken as generator output. For example, A
            // = 10 and v = 8 give about 3082 wind power and 616 output.
            p9WindSpeedBin.P_Wind.fValues[month] = 0.5f * fAirDensity * pGen.fA_Rotor * (float) Math.Pow((double) fSpeed, 3.0);
            p9WindSpeedBin.P_WEA.fValues[month] = 0.2f * p9WindSpeedBin.P_Wind.fValues[month];
            p9WindSpeedBin.t.fValues[month] = 24f * DIN18599Utilities.Utilities.GetDaysPerMonth()[month] * p9WindSpeedBin.f.fValues[month];
            // Hours in the bin are month hours × frequency. Energy adds hours × power / 1000.
            pGen.Q_f_prod_WEA.fValues[month] += p9WindSpeedBin.t.fValues[month] * p9WindSpeedBin.P_WEA.fValues[month] / 1000f;
          }
          pGen.WindSpeedBins.Add(p9WindSpeedBin);
        }
      }
      else
        pGen.Q_f_prod_WEA.ImportFloatArray(pGen.Q_f_prod_WEA_design.fValues);
      pGen.Q_f_prod_WEA.AddUp();
      pGen.ResultsEnergy.ImportFloatArray(pGen.Q_f_prod_WEA.fValues);
      pGen.ResultsEnergy.AddUp();
    }
  }
}
