/*
 * Prepares zones and buildings for the monthly calculation with the rules for the 2013 regulation,
 * overriding the 2011 consistency checker. It resets result objects, derives per-zone parameters
 * from user profiles and geometry, and fills the monthly operating-day arrays and the daily and
 * monthly hot-water demand. Operating days must exist before hot-water demand, because each
 * monthly demand is a daily value multiplied by d_nutz. For a reference building, operating days
 * and hot-water demand are split between GetValuesFromUserProfile/GetDHWDemand and
 * DetermineNetEnergyForDHWForRefBuilding by the per-zone skip flag, so each zone gets them once.
 * Warnings and errors go through theAdditionalInterfaces.theEvents only when that sink is not
 * null.
 */
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P10Enums;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using DIN18599DataModel.P10BoundaryConditions; 

using BeldeRen;

using System;

namespace VelvaFen.P1CalculatorEnEV13
{
  /// <summary>
  /// Overrides the 2011 steps where the 2013 rules differ and adds helpers for reference area, air
  /// tightness, wind coefficients and the hall-heating flag; all state lives on the building and
  /// zone objects passed in.
  /// </summary>
  internal class P1CheckConsistencyEnEV13 : QuavoNix.P1Calculator2011.P1CheckConsistency2011
  {
    protected internal P1CheckConsistencyEnEV13(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
      : base(pAdditionalInterfaces, pCalculatorsInterfaces)
    { }

    /// <summary>
    /// Clears the building results, then gives each zone fresh result objects before any other step
    /// writes into them.
    /// </summary>
    protected internal override void ResetResultsBuilding(DIN18599Building pBuilding)
    {
      pBuilding.ResetBuildingResultObjects();
      // The 2013 results reuse the ResultsEnEV09Building type; only ResultsEnEV13 is filled, while
      // the 2007 and 2009 zone slots are cleared below.
      pBuilding.ResultsEnEV13 = new ResultsEnEV09Building();

      foreach (P0Zone iiZone in pBuilding.Zones.Values)
      {
        iiZone.ResultsParameterZone = new P0ZoneResultsParameter();
        iiZone.ResultsEnEV07 = null;
        iiZone.ResultsEnEV09 = null;
        iiZone.ResultsEnEV13 = new ResultsEnEV09Zone();
        // CheckConditioning runs last, after every result object of the zone has been replaced.
        iiZone.CheckConditioning();
      }
    }

    /// <summary>
    /// Runs two passes over all zones: the temperature check for uncooled zones first, then per
    /// zone the ventilation result reset, residential/non-residential classification, reference
    /// area, heating operation modes, air tightness, user-profile values and partial heating, in
    /// that order.
    /// </summary>
    protected internal override void PrepareCalculationZonesAndGetValuesFromUserProfiles(DIN18599Building pBuilding)
    {
      //Temperaturberechnung soll in ungekühlten Zonen durchgeführt werden (s. DIN V 18599-10:2011-12)
      foreach (P0Zone iZone in pBuilding.Zones.Values)
      {
        iZone.CheckIfTemperatureMustBeCalculatedInUncooledZones();
      }

      foreach (P0Zone iZone in pBuilding.Zones.Values)
      {
        // Every residential ventilation domain and the non-residential mechanical ventilation get
        // new result objects, so nothing from an earlier run is carried over.
        foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain iiRVDomain in iZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
        {
          iiRVDomain.ResultsParameterRVDomain = new DIN18599DataModel.P6ResidentialVentilation.P6RVDomainResultsParameter();
        }

        iZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation =
          new DIN18599DataModel.P3AirConditioning.P3ResultsParameterMechanicalVentilationNonResidential();

        // A zone without a user profile raises an error and is then marked neither heated nor
        // cooled, which later lets GetValuesFromUserProfile, DetermineOperatingDays and
        // DeterminePartialHeating bail out for it.
        if (iZone.BoundaryCondition.UserProfile == null)
        {
          if (theAdditionalInterfaces.theEvents != null)
            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, iZone.strObjectID, iZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
        }
        if (iZone.BoundaryCondition.UserProfile == null)
          iZone.ResultsParameterZone.IsNeitherHeatedNorCooled = true;
        else
          iZone.ResultsParameterZone.bIsNonResidentialZone = iZone.BoundaryCondition.UserProfile.bIsNonResidential;

        // Must follow the classification above, because CheckReferenceArea branches on
        // bIsNonResidentialZone to decide which volume is required and how fV is derived.
        CheckReferenceArea(pBuilding, iZone, true);

        // The zone's own operation modes are copied first; the branches below override them for
        // non-residential zones and for the two named residential profiles only, so any other
        // residential profile keeps the zone's input.
        iZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = iZone.enumOperationModeHeatingOperatingTimes;
        iZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = iZone.enumOperationModeHeatingNonOperatingTimes;

        if (iZone.ResultsParameterZone.bIsNonResidentialZone)
        {
          float fRoomHeightUsedInCalculation = iZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
          // A room height of zero means none was entered, and the clear storey height fh_G is
          // used; for example an entry of 0 with fh_G = 5 m gives mode 2, an entry of 3.5 m gives
          // mode 1.
          if (fRoomHeightUsedInCalculation < 0.0001f)
            fRoomHeightUsedInCalculation = iZone.Geometry.fh_G;
          if (fRoomHeightUsedInCalculation > 4.0f)
          {
            iZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = 2;
            iZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = 2;
          }
          else
          {
            iZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = 1;
            iZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = 1;
          }
        }
        else
        {
          // Only these two exact profile IDs change the mode: the first sets 2, the second sets 1.
          if (iZone.BoundaryCondition.strUserProfileID == "w01_ResidentialBuilding_EFH")
          {
            iZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = 2;
            iZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = 2;
          }
          if (iZone.BoundaryCondition.strUserProfileID == "w02_ResidentialBuilding_MFH")
          {
            iZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = 1;
            iZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = 1;
          }

        }
        // The reference building must always have the calculated airtightness due to the new calculation method from 2016
        bool bApplyReferenceBuildingAirTightnessForReferenceBuilding = true;
        // For a zone that is an extension in a building marked as extension, the reference air
        // tightness applies only when the building does not ask to reuse its own air tightness for
        // the reference of the extension.
        if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && iZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5)
          bApplyReferenceBuildingAirTightnessForReferenceBuilding = !pBuilding.InputEnEV.bUseAirTightnesOfBuildingForReferenceBuildingOfExtension;
        // Both operands are plain bools, so the non-short-circuit & gives the same result as &&.
        if (pBuilding.IsReferenceBuilding & bApplyReferenceBuildingAirTightnessForReferenceBuilding)
        {
          iZone.ZoneVentilation.enumAirTightness = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_I;
        }

        // Partial heating runs after the profile values, since it reads fa_TB from the profile and
        // the classification made above.
        GetValuesFromUserProfile(pBuilding, iZone);

        DeterminePartialHeating(pBuilding, iZone);
      }
    }

    /// <summary>
    /// The 2013 calculation always uses the non-renewable primary energy factor, whatever the
    /// building input says.
    /// </summary>
    protected internal override void GetTypeOfPrimaryEnergy(DIN18599Building pBuilding)
    {
      pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor = TypeOfPrimaryEnergyFactor.NonRenewable;
    }

    /// <summary>
    /// Sets the fixed wind coefficients before fn_50, which reads IsVentilated from the zone
    /// results.
    /// </summary>
    protected internal void GetComplementaryParameters(DIN18599Building pBuilding, P0Zone pZone)
    {
      Get_fe_wind_and_ff_wind(pBuilding, pZone);
      Get_fn_50(pBuilding, pZone);
    }

    /// <summary>
    /// A measured air tightness uses the design n50 entered for the zone; any other category is
    /// looked up from the Part 2 method parameters by category and by whether the zone is
    /// ventilated.
    /// </summary>
    protected internal void Get_fn_50(DIN18599Building pBuilding, P0Zone pZone)
    {
      if (pZone.ZoneVentilation.enumAirTightness == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Measured)
      {
        pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
      }
      else
      {
        pZone.ResultsParameterZone.fn_50 = theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
      }
      // Values below 0.0001, including negative ones, are stored as 0.
      if (pZone.ResultsParameterZone.fn_50 < 0.0001f)
        pZone.ResultsParameterZone.fn_50 = 0;

    }

    protected internal void Get_n_Values(DIN18599Building pBuilding, bool bApplyToResUs)
    {
      P0Geometry BuildingGeometry = pBuilding.BuildingGeometry;

      foreach (P0Zone iiZone in pBuilding.Zones.Values)
      {
        if (iiZone.ResultsParameterZone.IsHeated)
        {
          if (bApplyToResUs)
            if (iiZone.BoundaryCondition.UserProfile.bIsNonResidential)
            {
              continue;
            }

          continue;
        }
      }
    }

    /// <summary>
    /// Checks that the geometry needed for reference areas is present, reports every missing item
    /// in one message, and then derives fV, fA_NGF, fA_Wfl and, for residential zones, fA_N. The
    /// values are derived even when the check fails; the return value only reports whether all
    /// inputs were present.
    /// </summary>
    protected internal bool CheckReferenceArea(DIN18599Building pBuilding, P0Zone pZone, bool bGiveWarning)
    {
      bool bWasOK = true;
      // Each missing item appends its name and a comma, so two missing items produce one message
      // such as the prefix followed by "A_NGF, h_G, ".
      string strErrorCause = "Folgende Elemente wurden nicht definiert: ";

      if (pZone.Geometry.fA_NGF < 0.0001f)
      {
        strErrorCause += "A_NGF, ";
        bWasOK = false;
      }

      // Non-residential zones need the design volume; residential zones only fail when both the
      // design volume and the external volume V_e are missing.
      if (pZone.ResultsParameterZone.bIsNonResidentialZone)
      {
        if (pZone.Geometry.fV_design < 0.0001f)
        {
          strErrorCause += "fV_design, ";
          bWasOK = false;
        }
      }
      else
        if ((pZone.Geometry.fV_design < 0.0001f) & (pZone.Geometry.fV_e < 0.0001f))
      {
        strErrorCause += "V oder V_e, ";
        bWasOK = false;
      }

      if (pZone.Geometry.fh_G < 0.0001f)
      {
        strErrorCause += "h_G, ";
        bWasOK = false;
      }

      // At least one storey is required; sn_G below 1 is reported.
      if (pZone.Geometry.sn_G < 1)
      {
        strErrorCause += "n_G, ";
        bWasOK = false;
      }

      // bGiveWarning is passed through to the event sink unchanged, so the caller decides how the
      // missing-data report is classified.
      if ((!bWasOK) && (theAdditionalInterfaces.theEvents != null))
      {
        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.DefaultValueUsed, "P0_DataModel_Warning_0013", strErrorCause, bGiveWarning);
      }

      if (pZone.ResultsParameterZone.bIsNonResidentialZone)
      {
        pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
        pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
        pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
      }
      else
      {
        // Without a design volume, the residential net volume is estimated from the external
        // volume: factor 0.76 for up to three storeys, 0.8 above. For example V_e = 1000 m³ with 2
        // storeys gives fV = 760 m³, with 4 storeys 800 m³.
        if (pZone.Geometry.fV_design < 0.0001f)
        {
          short nn_G = pZone.Geometry.sn_G;
          if (nn_G <= 3)
            pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.76f;
          else
            pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.8f;
        }
        else
          pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;

        pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
        pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
        // A clear height of 0.1 m or less is replaced by 2.8 m. Heights from 2.5 m to 3 m use the
        // fixed factor 0.32, so V_e = 1000 m³ gives A_N = 320 m²; outside that band the factor is
        // 1/h − 0.04, so h = 3.2 m gives (0.3125 − 0.04) × 1000 = 272.5 m². The result is written
        // to both ResultsEnEV13 and the zone results.
        float lh_G = 2.8f;
        if (pZone.Geometry.fh_G > 0.1f)
          lh_G = pZone.Geometry.fh_G;

        // m³ / m =  m² 
        if ((lh_G < 2.5f) || (lh_G > 3))
          pZone.ResultsEnEV13.fA_N = pZone.ResultsParameterZone.fA_N = (1.0f / lh_G - 0.04f) * pZone.Geometry.fV_e;
        else
          pZone.ResultsEnEV13.fA_N = pZone.ResultsParameterZone.fA_N = 0.32f * pZone.Geometry.fV_e;

       // Warns when the net floor area exceeds 1 m² and CompareFloats3 finds it equal to the
       // living area.
       if ((pZone.ResultsParameterZone.fA_NGF > 1f) && Utilities.CompareFloats3(pZone.ResultsParameterZone.fA_NGF, pZone.ResultsParameterZone.fA_Wfl))
        {
          if (theAdditionalInterfaces.theEvents != null)
            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.WarningReferences.DataModel, "P1_Calculator_Warning_0008");
        }
      }

      // Runs after fA_NGF and fA_Wfl are stored for both zone kinds.
      GetReferenceArea(pZone);

      SetValueForSimplifiedLightningCalculationAccordingChapter6Article19(pBuilding, pZone);

      return bWasOK;
    }

    /// <summary>
    /// Works in two passes so that every non-skipped zone has its operating days before any
    /// hot-water demand is computed; demands defined in another zone read that zone's d_nutz.
    /// </summary>
    protected internal override void DetermineNetEnergyForDHWForRefBuilding(DIN18599Building pBuilding)
    {
      foreach (P0Zone iiZone in pBuilding.Zones.Values)
      {
        if (iiZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
          continue;

        DetermineOperatingDays(pBuilding, iiZone);
      }

      foreach (P0Zone iiZone in pBuilding.Zones.Values)
      {
        if (iiZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
          continue;

        DetermineNetEnergyForDHW(pBuilding, iiZone);
      }
    }

    /// <summary>
    /// Classifies the zone from its profile, sets the setpoint temperature, fills operating days
    /// where the reference-building rules allow it, and then derives internal loads, external air
    /// flow and automation values.
    /// </summary>
    protected internal override void GetValuesFromUserProfile(DIN18599Building pBuilding, P0Zone pZone)
    {
      if (pZone.BoundaryCondition.UserProfile == null)
      {
        // When reached from PrepareCalculationZonesAndGetValuesFromUserProfiles, a missing profile
        // has already set IsNeitherHeatedNorCooled, so the error is not raised a second time.
        if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
        {
          pZone.ResultsParameterZone.IsNeitherHeatedNorCooled = true;
        }
        else
        {
          if (theAdditionalInterfaces.theEvents != null)
            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
        }
      }
      else
        pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;

      GetSetpointTemperature(pZone);

      // In a building with an extension, a reference building gets operating days here only for
      // zones flagged to be skipped; the other zones get them in
      // DetermineNetEnergyForDHWForRefBuilding. Without an extension, a reference building gets
      // none here, and a real building always gets them.
      if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
      {
        if (pBuilding.IsReferenceBuilding)
        {
          if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
            DetermineOperatingDays(pBuilding, pZone);
        }
        else
          DetermineOperatingDays(pBuilding, pZone);
      }
      else
      {
        if (!pBuilding.IsReferenceBuilding)
          DetermineOperatingDays(pBuilding, pZone);
      }

      // Runs after DetermineOperatingDays so that the day values it may use are already set.
      DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);

      DetermineAutomationValues(pBuilding, pZone);
    }

    /// <summary>
    /// Mirrors the operating-day split in GetValuesFromUserProfile, so each zone's hot-water demand
    /// is computed exactly once across this method and DetermineNetEnergyForDHWForRefBuilding.
    /// </summary>
    protected internal override void GetDHWDemand(DIN18599Building pBuilding, P0Zone pZone)
    {
      if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
      {
        if (pBuilding.IsReferenceBuilding)
        {
          if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
            DetermineNetEnergyForDHW(pBuilding, pZone);
        }
        else
          DetermineNetEnergyForDHW(pBuilding, pZone);
      }
      else
      {
        if (!pBuilding.IsReferenceBuilding)
          DetermineNetEnergyForDHW(pBuilding, pZone);
      }
    }

    /// <summary>
    /// Splits every month into operating and non-operating days using the yearly operating days of
    /// the zone's profile, or of the building's main-use profile when the zone asks for it, and
    /// copies that profile's daily times.
    /// </summary>
    protected internal override void DetermineOperatingDays(DIN18599Building pBuilding, P0Zone pZone)
    {
      // Returns only when both hold; a zone that is neither heated nor cooled but has a profile
      // still gets its days.
      if ((pZone.ResultsParameterZone.IsNeitherHeatedNorCooled) &&
        (pZone.BoundaryCondition.UserProfile == null))
        return;

      P10BoundaryCondition iBC = pZone.BoundaryCondition;

      #region Check again Operating days, depending if the switch bUseOperatingTimesFromMainUseInBuilding is true or false

      // For example fd_nutz_a = 250 gives a share of 250/365 ≈ 0.685 and about 2.21 non-operating
      // days per week; a 31-day month then gets about 21.23 operating and 9.77 non-operating days.
      float fShareOfOperatingDays;
      if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding && pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
        fShareOfOperatingDays = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a / 365.0f;
      else
        fShareOfOperatingDays = iBC.UserProfile.fd_nutz_a / 365.0f;

      float fNonOperatingDaysPerWeek = (1.0f - fShareOfOperatingDays) * 7.0f;
      // Cleared first and set again only if some month has non-operating days; with fd_nutz_a =
      // 365 every month has none and the flag stays false.
      pZone.bHasNonOperatingTimes = false;
      // The twelve entries of d_nutz, d_we and a_we are indexed 0 to 11 in the order returned by
      // GetDaysPerMonth.
      for (short ii = 0; ii < 12; ii++)
      {
        float fDaysOfMonth = Utilities.GetDaysPerMonth()[ii];
        float fOperatingDays = fShareOfOperatingDays * fDaysOfMonth;
        float fNonOperatingDays = fDaysOfMonth - fOperatingDays;
        pZone.ResultsParameterZone.d_nutz[ii] = fOperatingDays;
        pZone.ResultsParameterZone.d_we[ii] = fNonOperatingDays;
        pZone.ResultsParameterZone.a_we[ii] = fNonOperatingDaysPerWeek;
        if (fNonOperatingDays > 0f)
          pZone.bHasNonOperatingTimes = true;
      }

      #endregion

      // Uses the same profile choice as the share above, so the day split and the copied times
      // always come from one profile.
      if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding && pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
      {
        pZone.ResultsParameterZone.ft_h_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_h_op_d;
        pZone.ResultsParameterZone.ft_day = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_day;
        pZone.ResultsParameterZone.ft_night = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_night;
        pZone.ResultsParameterZone.fd_nutz_a = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a;
        pZone.ResultsParameterZone.fd_op_a = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_op_a;
        pZone.ResultsParameterZone.ft_nutz_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_nutz_d;
        pZone.ResultsParameterZone.ft_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_v_op_d;
        pZone.ResultsParameterZone.fBegin_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fBegin_v_op_d;
        pZone.ResultsParameterZone.fEnd_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fEnd_v_op_d;
      }
      else
      {
        pZone.ResultsParameterZone.ft_h_op_d = iBC.UserProfile.ft_h_op_d;
        pZone.ResultsParameterZone.ft_day = iBC.UserProfile.ft_day;
        pZone.ResultsParameterZone.ft_night = iBC.UserProfile.ft_night;
        pZone.ResultsParameterZone.fd_nutz_a = iBC.UserProfile.fd_nutz_a;
        pZone.ResultsParameterZone.fd_op_a = iBC.UserProfile.fd_op_a;
        pZone.ResultsParameterZone.ft_nutz_d = iBC.UserProfile.ft_nutz_d;
        pZone.ResultsParameterZone.ft_v_op_d = iBC.UserProfile.ft_v_op_d;
        pZone.ResultsParameterZone.fBegin_v_op_d = iBC.UserProfile.fBegin_v_op_d;
        pZone.ResultsParameterZone.fEnd_v_op_d = iBC.UserProfile.fEnd_v_op_d;
      }
    }

    /// <summary>
    /// Sets the setback temperature difference and the adaptation factor from profile arrays;
    /// nothing is written for a zone without a profile or for an unheated non-residential zone.
    /// </summary>
    protected internal override void DetermineAutomationValues(DIN18599Building pBuild, P0Zone pZone)
    {
      if (pZone.BoundaryCondition.UserProfile == null)
        return;

      if (pZone.ResultsParameterZone.bIsNonResidentialZone)
      {
        if (pZone.ResultsParameterZone.IsHeated)
        {
          // Both arrays are indexed by the zone's heating automation class, so the class value
          // must be a valid index into them.
          pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(short)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];
          pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(short)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];
          if (pZone.ResultsParameterZone.bIsNonResidentialZone)
          {
            // At automation class B or better with adaptive setback, the profile factor is
            // replaced: 1.35 when reheating is linked to the return temperature, otherwise 1.2.
            if (pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating >= (short)DIN18599DataModel.DIN18599Enumerations.P0Enums.AutomationClass.ClassB
              && pZone.bHasAdaptiveTemperatureSetback)
            {
              if (pZone.bHasReheatingInformationLinkToReturnTemperature)
              {
                pZone.ResultsParameterZone.ff_adapt = 1.35f;
              }
              else
              {
                pZone.ResultsParameterZone.ff_adapt = 1.2f;
              }
            }
          }
        }
      }
      else
      {
        // Residential zones always read entry 1 of both arrays, independent of the zone's
        // automation class.
        pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[1];
        pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[1];
      }
    }

    /// <summary>
    /// The person gains come straight from the profile; the boundary condition is not consulted.
    /// </summary>
    protected internal override float GetInternalGainsForPersons(P10BoundaryCondition pBC, P10UserProfile pUP)
    {
      return pUP.fq_I_p;
    }

    /// <summary>
    /// Residential profiles that use a total value for internal heat sources report no separate
    /// facility gains. Otherwise the alternative value is returned only when the boundary condition
    /// asks for it and the alternative does not compare equal to −1 by CompareFloats3; else the
    /// regular value.
    /// </summary>
    protected internal override float GetInternalGainsForFacilities(P10BoundaryCondition pBC, P10UserProfile pUP)
    {
      if ((pUP.bIsNonResidential) || (!pUP.bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse))
      {
        if ((pBC.bUseAlternativeValueForInternalGainsDueToFacilities) && (!Utilities.CompareFloats3(pUP.fq_I_fac_Alternative, -1f)))
          return pUP.fq_I_fac_Alternative;
        else
          return pUP.fq_I_fac;
      }
      else
        return 0f;
    }

    /// <summary>
    /// The external air flow given by the user profile
    /// </summary>
    private float GetExternalAirFlow(P10BoundaryCondition pBC, P10UserProfile pUP)
    {
      return pUP.fV_dot_a;
    }

    /// <summary>
    /// A reference building always uses an air change rate of 0.55. For a real building, an
    /// unventilated zone uses the profile's fn_nutz, a ventilated zone with demand-dependent
    /// residential ventilation uses the demand-dependent rate, and any other ventilated zone uses
    /// fn_nutz again.
    /// </summary>
    protected internal override float Get_n_nutzResidential(DIN18599Building pBuilding, P0Zone pZone, P10BoundaryCondition pBC, P10UserProfile pUP)
    {
      if (pBuilding.IsReferenceBuilding)
      {
        return 0.55f;
      }
      else
      {
        if (!pZone.ResultsParameterZone.IsVentilated)
          return pUP.fn_nutz;

        if (pBC.bIsResidentialVentilationSystemIsDemandDepending)
          return pUP.fn_nutz_demand_depending;

        return pUP.fn_nutz;
      }
    }

    /// <summary>
    /// Computes the daily hot-water demand fQ_w_b_d and its monthly values, each month being the
    /// daily value times that month's operating days d_nutz. Three routes exist: the simplified
    /// method for whole non-residential buildings, the list of demand entries for non-residential
    /// profiles, and an area-based yearly value for residential profiles. HasDHWDemand is set from
    /// the summed monthly values.
    /// </summary>
    protected internal override void DetermineNetEnergyForDHW(DIN18599Building pBuild, P0Zone pZone)
    {
      if (pZone.BoundaryCondition.UserProfile == null)
        return;

      float fQ_w_d = 0.0f;
      P0MonthlyValue MonthlyValueQ_w_b = pZone.ResultsParameterZone.fQ_w_b;

      // According general-regulation-EnEV: Chapter 2 - Article 4 - Section 7
      if (pBuild.ResultsEnEV13.bSimplifiedCalculationForNRBuildingsIsApplied)
      {
        // The simplified method replaces the demand entirely, so the daily and monthly values are
        // zeroed first.
        pZone.ResultsParameterZone.fQ_w_b_d = 0.0f;
        short ii;
        for (ii = 0; ii < 12; ii++)
          MonthlyValueQ_w_b[ii] = 0.0f;

        // Office types scale with the number of seats: 40 seats give 60 per day. Schools use 0.25
        // per m² net floor area with showers, 0.085 without; hotels 0.25; gyms 0.03. Any other
        // type keeps 0.
        switch (pBuild.InputEnEV.enumBuildingTypesForSimplifiedCalculation)
        {
          case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuilding:
          case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithBusiness:
          case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant:
            fQ_w_d = 1.5f * pBuild.InputEnEV.iNumberOfSeatsForOfficeBuildingsWithRestaurant;
            break;

          case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.School:
            // For example a school of 1000 m² with showers gets 250 per day, without showers 85.
            if (pBuild.InputEnEV.bSchoolBuildingWithShowers)
              fQ_w_d = 0.25f * pZone.ResultsParameterZone.fA_NGF;
            else
              fQ_w_d = 0.085f * pZone.ResultsParameterZone.fA_NGF;
            break;

          case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Hotel:
            fQ_w_d = 0.25f * pZone.ResultsParameterZone.fA_NGF;
            break;

          case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Gym:
            fQ_w_d = 0.03f * pZone.ResultsParameterZone.fA_NGF;
            break;
        }

        // DIN V 18599-10: If there are dwellings in the non-residential zone, these values have to be checked.
        pZone.ResultsParameterZone.sn_sp = 1;

        // The monthly values are the daily value times d_nutz, so DetermineOperatingDays must have
        // run for this zone first.
        pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_d;
        for (ii = 0; ii < 12; ii++)
          MonthlyValueQ_w_b[ii] += fQ_w_d * pZone.ResultsParameterZone.d_nutz[ii];

        MonthlyValueQ_w_b.AddUp();
        pZone.ResultsParameterZone.HasDHWDemand = MonthlyValueQ_w_b.fValue > 0;

        return;
      }

      // sn_sp starts at 0 and is raised below to the largest value found among the demand entries
      // used.
      pZone.ResultsParameterZone.sn_sp = 0;

      if (pZone.BoundaryCondition.UserProfile.bIsNonResidential)
      {
        pZone.ResultsParameterZone.fQ_w_b_d = 0.0f;

        // A null own-demand list ends the method before HasDHWDemand is set; an empty own list
        // together with an empty list of demands from other zones does the same.
        if (pZone.BoundaryCondition.alDHWDemand == null)
          return;

        if ((pZone.BoundaryCondition.alDHWDemand.Count == 0) && (pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0))
          return;

        foreach (P10DHWDemand DHWDemand in pZone.BoundaryCondition.alDHWDemand)
        {
          // An entry assigned to another zone is skipped here; an empty zone ID means the entry is
          // covered by the zone that defines it.
          if ((DHWDemand.strZoneIDWhereDemandIsCovered != "") && (!(DHWDemand.strZoneIDWhereDemandIsCovered.Equals(pZone.strObjectID))))
            continue;

          // fExternalDHWDemand has priority
          if (DHWDemand.fExternalDHWDemand > 0.00001f)
          {
            // An external demand above 0.00001 is used as the daily value as it stands and the
            // approximate value is not consulted.
            fQ_w_d = DHWDemand.fExternalDHWDemand;
            pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_d;

            for (short ii = 0; ii < 12; ii++)
              MonthlyValueQ_w_b[ii] += fQ_w_d * pZone.ResultsParameterZone.d_nutz[ii];

            continue;
          }

          // If the External Demand is not given, we take the approx value
          if (DHWDemand.ApproxDHWDemand == null)
          {
            if (theAdditionalInterfaces.theEvents != null)
              theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, DHWDemand.strObjectID, DHWDemand.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.AnotherObjectWarning, "MethodParameters_Error_0005",
                DHWDemand.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
            continue;
          }

          // Keeps the largest sn_sp over all entries that have an approximate value.
          if (pZone.ResultsParameterZone.sn_sp < DHWDemand.ApproxDHWDemand.sn_sp)
            pZone.ResultsParameterZone.sn_sp = DHWDemand.ApproxDHWDemand.sn_sp;

          // Area-based values are in Wh/m² and are scaled by 0.001 to kWh. For example 30 Wh/m² on
          // a reference area of 500 m² gives 15 per day; without a reference area the zone's fA_B
          // is used instead.
          if ((DHWDemand.enBasedOn == DHWDemandBasedOn.Area) || (DHWDemand.enBasedOn == DHWDemandBasedOn.Use_Area))
          {//[Wh/m²]
            if (DHWDemand.fReferenceArea > 0.0001f)
              fQ_w_d = (DHWDemand.ApproxDHWDemand.fValueBasedOnArea * DHWDemand.fReferenceArea * 0.001f);
            else
              fQ_w_d = (DHWDemand.ApproxDHWDemand.fValueBasedOnArea * pZone.ResultsParameterZone.fA_B * 0.001f);
          }
          else
          {//[Wh/Pers,Fac,Pc]
            // Without a multiplier an error is raised, and fQ_w_d is 0, so nothing is added below.
            fQ_w_d = 0.0f;
            // Use-based values are multiplied by the entry's multiplier, for example 40 per person
            // times 20 persons gives 800.
            if (DHWDemand.fMultiplier > 0.0001f)
              fQ_w_d = (DHWDemand.ApproxDHWDemand.fValueBasedOnUse * DHWDemand.fMultiplier);
            else
            {
              if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, 
                  "P1_Calculator_Error_0004", DHWDemand.strObjectID, true);
            }
          }
          pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_d;
          for (short ii = 0; ii < 12; ii++)
            MonthlyValueQ_w_b[ii] += fQ_w_d * pZone.ResultsParameterZone.d_nutz[ii];
        } //foreach

        // Demands defined in another zone but covered here are added to this zone's totals, while
        // the months use the defining zone's operating days. Entries whose defining zone is
        // missing are skipped without a message; a demand ID not found in that zone raises an
        // error.
        foreach (P10DHWDemandDefinedInAnotherZone iDHWDemand in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
        {
          if (!pBuild.Zones.ContainsKey(iDHWDemand.strZoneIDWhereDemandIsDefined))
            continue;

          P0Zone Zone = pBuild.GetZone(iDHWDemand.strZoneIDWhereDemandIsDefined);
          P10DHWDemand DHWDemand = Zone.BoundaryCondition.GetDHWDemand(iDHWDemand.strDHWDemandID);

          if (DHWDemand == null)
          {
            if (theAdditionalInterfaces.theEvents != null)
              theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, 
                "P1_Calculator_Error_0005", iDHWDemand.strDHWDemandID, true);
            continue;
          }

          // fExternalDHWDemand has priority
          if (DHWDemand.fExternalDHWDemand > 0.0001f)
          {
            // The threshold here is 0.0001, while the own-demand loop uses 0.00001.
            fQ_w_d = (DHWDemand.fExternalDHWDemand);
            pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_d;

            for (short ii = 0; ii < 12; ii++)
              MonthlyValueQ_w_b[ii] += fQ_w_d * Zone.ResultsParameterZone.d_nutz[ii];

            continue;
          }

          // If the External Demand is not given, we take the approx value
          if (DHWDemand.ApproxDHWDemand == null)
          {
            if (theAdditionalInterfaces.theEvents != null)
              theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, DHWDemand.strObjectID, DHWDemand.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.AnotherObjectWarning, "MethodParameters_Error_0005",
                DHWDemand.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
            continue;
          }

          // Sn_sp
          if (pZone.ResultsParameterZone.sn_sp < DHWDemand.ApproxDHWDemand.sn_sp)
            pZone.ResultsParameterZone.sn_sp = DHWDemand.ApproxDHWDemand.sn_sp;

          // fQ_w_b_d
          switch (DHWDemand.enBasedOn)
          {
            case DHWDemandBasedOn.Area:
            case DHWDemandBasedOn.Use_Area:
              {//[Wh/m²]
                // Without a reference area the area-based value uses the defining zone's fA_NGF,
                // whereas the own-demand loop uses this zone's fA_B.
                if (DHWDemand.fReferenceArea > 0.0001f)
                  fQ_w_d = DHWDemand.ApproxDHWDemand.fValueBasedOnArea * DHWDemand.fReferenceArea * 0.001f;
                else
                  fQ_w_d = DHWDemand.ApproxDHWDemand.fValueBasedOnArea * Zone.ResultsParameterZone.fA_NGF * 0.001f;
              }
              break;

            default:
              {//Wh/Pers,Fac,Pc]
                fQ_w_d = 0.0f;
                if (DHWDemand.fMultiplier > 0.0001f)
                  fQ_w_d = DHWDemand.ApproxDHWDemand.fValueBasedOnUse * DHWDemand.fMultiplier;
                else
                {
                  if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel,
                    "P1_Calculator_Error_0004", DHWDemand.strObjectID, true);
                }
              }
              break;
          }

          pZone.ResultsParameterZone.fQ_w_b_d += fQ_w_d;
          for (short ii = 0; ii < 12; ii++)
            MonthlyValueQ_w_b[ii] += fQ_w_d * Zone.ResultsParameterZone.d_nutz[ii];
        } //foreach
      }
      else
      {
        if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
        {
          // The yearly residential value per m² is spread evenly over 365 days: 12 per m² on 150
          // m² gives about 4.93 per day. Zones neither heated nor cooled get nothing added.
          fQ_w_d = (pZone.BoundaryCondition.UserProfile.fq_w_b * pZone.ResultsParameterZone.fA_B / 365.0f);

          if (fQ_w_d < 0.0001f)
            fQ_w_d = 0.0f;

          pZone.ResultsParameterZone.fQ_w_b_d = fQ_w_d;

          for (short ii = 0; ii < 12; ii++)
            MonthlyValueQ_w_b[ii] += fQ_w_d * pZone.ResultsParameterZone.d_nutz[ii];
        }
      }

      // AddUp sums the twelve monthly values into fValue, and the demand flag is true only for a
      // positive total.
      MonthlyValueQ_w_b.AddUp();
      pZone.ResultsParameterZone.HasDHWDemand = MonthlyValueQ_w_b.fValue > 0;
    }

    /// <summary>
    /// Decides whether partial heating of the single-zone building is used for this zone and stores
    /// the clamped fraction fa_tb. Non-residential zones use it only when their boundary condition
    /// enables it; residential zones always try it.
    /// </summary>
    protected internal override void DeterminePartialHeating(DIN18599Building pBuilding, P0Zone pZone)
    {
      float fa_tb = 0.0f;
      bool bApplyPartialHeating = false;

      if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
        return;

      bool bApplyToResUs = pZone.ResultsParameterZone.bIsNonResidentialZone;

      if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
        return;

      // The count below only considers zones of the same kind, residential or non-residential, as
      // this zone.
      if (pZone.ResultsParameterZone.bIsNonResidentialZone)
        bApplyPartialHeating = pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings;
      else
        bApplyPartialHeating = true;

      if (bApplyPartialHeating)
      {
        int iiHeatedZones = 0;
        foreach (P0Zone npZone in pBuilding.Zones.Values)
        {
          if (npZone.ResultsParameterZone.bIsNonResidentialZone != bApplyToResUs)
            continue;

          if (npZone.ResultsParameterZone.IsHeated)
            iiHeatedZones++;
        }

        if (iiHeatedZones == 1)
          bApplyPartialHeating = true;

        // With more than one heated zone of this kind a warning is raised, while partial heating
        // stays enabled.
        if (iiHeatedZones > 1)
        {
          if (theAdditionalInterfaces.theEvents != null)
            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0028");
        }
      }

      // Stored before the fraction is validated, so a non-residential zone without a design
      // fraction resets it to false below.
      pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = bApplyPartialHeating;
      if (!bApplyPartialHeating)
        return;

      if (pZone.ResultsParameterZone.bIsNonResidentialZone)
      {
        // A non-residential zone takes the design fraction from its boundary condition; a value
        // below 0.0001 raises a warning and disables partial heating.
        fa_tb = pZone.BoundaryCondition.fa_tb_design;
        if (fa_tb < 0.0001f)
        {
          if (theAdditionalInterfaces.theEvents != null)
            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0015",
              "P0Zone.BoundaryCondition.fa_tb");
          pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = false;
          return;
        }
      }
      else
        fa_tb = pZone.BoundaryCondition.UserProfile.fa_TB;

      // Residential fractions below 0.0001 are stored as 0 while partial heating stays enabled.
      if (fa_tb < 0.0001f)
      {
        fa_tb = 0.0f;
      }

      // For example 0.7 raises a warning and is stored as 0.5.
      if (fa_tb > 0.5f)
      {
        if (theAdditionalInterfaces.theEvents != null)
          theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");
        // values greater than 0.5 are not allowed
        fa_tb = 0.5f;
      }

      pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = true;
      pZone.ResultsParameterZone.fa_tb = fa_tb;
    }

    /// <summary>
    /// Both wind coefficients are fixed constants, whatever the building or zone.
    /// </summary>
    internal void Get_fe_wind_and_ff_wind(DIN18599Building pBuilding, P0Zone pZone)
    {
      pZone.ResultsParameterZone.fe_wind = 0.07f;
      pZone.ResultsParameterZone.ff_wind = 15.0f;
    }

    /// <summary>
    /// Sets the flag that a non-residential zone is taller than 4 m and heated fully by direct hall
    /// heating; the flag is reset first, so residential zones always end with false.
    /// </summary>
    internal void SetValueForSimplifiedLightningCalculationAccordingChapter6Article19(DIN18599Building pBuilding, P0Zone pZone)
    {
      pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating = false;
      if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
        return;

      // A height of zero or less means none was given, so the clear height is used, as in the
      // heating-mode selection. Only zones over 4 m with direct hall heating contributing in total
      // at least 0.9999 are flagged.
      float h = (pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem < 0.0001f) ? pZone.Geometry.fh_G : pZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
      float fRadHeatingDirect = 0.0f;

      if (h > 4)
      {
        foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit iSupply in pBuilding.CircuitHeatWater.Values)
        {
          foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionComponent iEmiComp in iSupply.Emissions)
          {
            // Contributions are summed over all heat-water circuits whose emission links to this
            // zone, so two circuits contributing 0.6 and 0.4 reach 1.0 and set the flag.
            if (iEmiComp.strIDLink == pZone.strObjectID)
            {
              if (iEmiComp.Emission is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating ||
                  iEmiComp.Emission is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating)
              {
                if (((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHall)iEmiComp.Emission).bHeatingDirect)
                  fRadHeatingDirect = fRadHeatingDirect + iEmiComp.fContribution;
              }
            }
          }
        }
      }

      if (fRadHeatingDirect >= 0.9999f)
        pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating = true;
    }

    /// <summary>
    /// Stores the climate zone in the building results; the building's own climate zone is kept
    /// only when its ID starts with the reference-climate prefix, which also accepts IDs with a
    /// suffix, and any other or missing zone is replaced with the standard reference climate.
    /// </summary>
    protected internal override void GetClimaticZone(DIN18599Building pBuilding)
    {
      //For the EnEV we always use the review climate "c_RefClimate_Dtl". No specific period.
      if (pBuilding.ClimaticZone == null)
      {
        pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
      }
      else
        if (pBuilding.ClimaticZone.strObjectID.StartsWith("c_RefClimate_Dtl"))
      {
        pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.ClimaticZone;
      }
      else
        pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
    }

  } //class
} //namespace
