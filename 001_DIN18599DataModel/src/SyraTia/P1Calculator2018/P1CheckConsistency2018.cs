/*
 * Derives each zone's calculation inputs from its geometry, user profile and boundary conditions,
 * and reports gaps through the optional event interface. It overrides the inherited consistency
 * steps with its own rules for geometry, setpoints, internal loads, outside-air flow, automation
 * values, partial heating, hot-water demand and additional electrical power.
 * GetValuesFromUserProfile runs its steps in a fixed order, because later steps read flags and
 * areas that earlier ones write. The internal-load step divides by fA_B and fV, so
 * CheckZoneGeometry, which sets those values and calls GetReferenceArea, must have run before it
 * for the zone. Missing or invalid input raises an event, and the calculation then goes on with a
 * fallback, a zero or an early return.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P10BoundaryConditions;
using BeldeRen;
using System;
using CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters = DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters;
using DHWDemandBasedOn = DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn;

namespace SyraTia.P1Calculator2018
{
	public class P1CheckConsistency2018: DIN18599P1Calculator.P1CheckConsistency
	{
		public P1CheckConsistency2018(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
			: base(pAdditionalInterfaces, pCalculatorsInterfaces)
		{

		}


		/// <summary>
		/// Passes a fixed list of seven energy-source IDs to the inherited
		/// GetTheDefaultEnergySources.
		/// </summary>
		protected internal override void CheckConsistencyEnergySourcesAndDefaultEnergySources(DIN18599Building pBuilding)
		{
			GetTheDefaultEnergySources(pBuilding, "id_Electrical", "id_LiquidGas","id_Prod_Environmental_Heat", "id_Prod_Environmental_Cooling", "id_RenewableElectricalProduced", "id_FeedIn_PVorWind", "id_FeedIn_MicroCHP" );
		}



		protected internal override void GetValuesFromUserProfile(DIN18599Building pBuilding, P0Zone pZone)
		{

			// The error is only reported, execution goes on; the flag below is taken only from a
			// profile that exists.
			if (pZone.BoundaryCondition.UserProfile == null)
			{
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
			}


			// bIsNonResidentialZone must be set before DetermineAutomationValues runs, because
			// that step reads it. When there is no profile, the flag keeps whatever value it had
			// before.
			if (pZone.BoundaryCondition.UserProfile != null)
				pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;

			// These steps run in a fixed order. The setpoint, internal-load, automation and
			// additional-power steps shown here each handle a missing profile on their own.
			GetSetpointTemperature(pZone);

			DetermineOperatingDays(pBuilding, pZone);

			DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);

			DetermineAutomationValues(pBuilding, pZone);

			GetSpecificAdditionalPower(pBuilding, pZone);

		}





		/// <summary>
		/// Copies the heating automation class onto the zone's results and uses its numeric value
		/// as an index into the profile's DeltaTheta_EMS and f_adapt arrays. Only heated zones are
		/// handled. Unheated zones keep their earlier values.
		/// </summary>
		protected internal virtual void DetermineAutomationValues(DIN18599Building pBuild, P0Zone pZone)
		{
			if (pZone.BoundaryCondition.UserProfile == null)
				return;

			if (pZone.ResultsParameterZone.IsHeated == true)
			{


				pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating = pZone.AutomationClassForZone.enumAutomationClassHeating;

				pZone.ResultsParameterZone.fDeltaTheta_EMS = pZone.BoundaryCondition.UserProfile.DeltaTheta_EMS[(int)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];

				pZone.ResultsParameterZone.ff_adapt = pZone.BoundaryCondition.UserProfile.f_adapt[(int)pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating];

				// In a non-residential zone with a class above ClassC and adaptive setback, the
				// factor read from the profile table is replaced by a fixed value. The value is
				// 1.35 when reheating is linked to the return temperature and 1.2 otherwise.
				if(pZone.ResultsParameterZone.bIsNonResidentialZone == true && pZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating > (short)P0Enums.AutomationClass.ClassC && pZone.bHasAdaptiveTemperatureSetback == true)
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

		/// <summary>
		/// Decides whether the single-zone partial-heating approach is used for this zone and sets
		/// the heated share fa_tb. The result is capped at 0.5, and shares below 0.0001 become 0.
		/// </summary>
		protected internal override void DeterminePartialHeating(DIN18599Building pBuilding, P0Zone pZone)
		{
			float fFactor = 0;
			Boolean bApply = false;

			bool nonResidential = pZone.ResultsParameterZone.bIsNonResidentialZone;

			

			if (pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings == true)
			{
				// Counts the heated zones of the same kind as this one (residential or
				// non-residential), this zone included. With more than one such zone, a warning is
				// raised, but partial heating is still applied.
				Int32 iZoneCounter = 0;
				foreach (P0Zone tempZone in pBuilding.Zones.Values)
				{
					if (nonResidential == true)
					{
						if (tempZone.ResultsParameterZone.bIsNonResidentialZone == true && tempZone.ResultsParameterZone.IsHeated == true)
							iZoneCounter++;
					}
					else
					{
						if (tempZone.ResultsParameterZone.bIsNonResidentialZone == false && tempZone.ResultsParameterZone.IsHeated == true)
							iZoneCounter++;
					}
				}


				bApply = true;
				//teilbeheizte Zonen

				if(iZoneCounter > 1 && theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0029");
			}
			// The flag is written here so that it is false whenever the boundary condition does
			// not ask for partial heating.
			pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = bApply;


			if (bApply == false)
				return;

			fFactor = pZone.BoundaryCondition.fa_tb_design;
			// The design value is used if it is at least 0.0001. Otherwise a non-residential zone
			// is excluded with a warning and fa_tb is not written, while a residential zone falls
			// back to a formula or to the profile.
			if (fFactor < 0.0001f)
			{
				if(pZone.ResultsParameterZone.bIsNonResidentialZone == true)
				{
					if (theAdditionalInterfaces.theEvents != null)
						theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0015", "P0Zone.BoundaryCondition.fa_tb");

					pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = false;
					return;
				}
				else
				{
					// Atan keeps the result between about -0.064 and 0.564. For example, A_Wfl =
					// 150 gives 0.25 + 0.2 * atan(1) ≈ 0.407, and A_Wfl = 100 gives 0.25. Negative
					// results become 0 below, and results above 0.5 are capped with a warning.
					if (pZone.BoundaryCondition.bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings == true)
						fFactor = 0.25f + 0.2f * ((float)Math.Atan((pZone.Geometry.fA_Wfl - 100.0f) / 50));
					else
						fFactor = pZone.BoundaryCondition.UserProfile.fa_TB;
				}

			}

			if (fFactor < 0.0001f)
				fFactor = 0;

			if (fFactor > 0.5)
			{
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");

				fFactor = 0.5f;
			}

			pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = true;
			pZone.ResultsParameterZone.fa_tb = fFactor;

		}



		/// <summary>
		/// Sets per-area internal gains for persons and equipment and the outside-air flow, then
		/// converts that flow into the air-change value fn_nutz. It divides by fA_B and fV from the
		/// geometry step, so zero values there give non-finite results.
		/// </summary>
		protected internal override void DetermineInternalLoadsAndExternalAirFlow(DIN18599Building pBuild, P0Zone pZone)
		{
			float q_I_fac = 0;//Einheit: [W/m^2]
			float q_I_p = 0;//Einheit: [W/m^2]
			float Vdot_a = 0;//Einheit: [m^3/s]
			P10BoundaryCondition bc = pZone.BoundaryCondition;

			P10UserProfile UP = pZone.BoundaryCondition.UserProfile;

			if (UP == null)
				return;

			// With partial uses, the result is an area-weighted mean. For example, with fA_B = 100
			// and one use of 30, that use weighs 0.3 and the main profile weighs the remaining
			// 0.7.
			if (bc.alPartialUse.Count > 0)
			{

				float fA_B_Residual = pZone.ResultsParameterZone.fA_B;
				float fA_B_Total = fA_B_Residual;

				float fMultiplier = 0;
				float fq_I_p_Temp = 0;
				float fq_I_fac_Temp = 0;
				float fVdot_a_Temp = 0;

				// Partial uses are only valid for non-residential profiles. The error is reported,
				// but the weighting still goes on.
				if (UP.bIsNonResidential == false)
				{
					if (theAdditionalInterfaces.theEvents != null)
						theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0002", true);
				}

				foreach (P10PartialUse tempUse in bc.alPartialUse)
				{

					if (tempUse.UserProfile.bIsNonResidential == false)
					{
						if (theAdditionalInterfaces.theEvents != null)
							theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0002", true);
					}


					// When the uses cover the whole reference area or more, an error is raised. A
					// negative residual then takes the main profile's values away from the mean.
					fA_B_Residual -= tempUse.fArea;

					if (fA_B_Residual < 0.0001f)
					{
						if (theAdditionalInterfaces.theEvents != null)
							theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0001", true);
					}

					fMultiplier = tempUse.fArea / fA_B_Total;

					fq_I_p_Temp = GetInternalGainsForPersons(bc, tempUse.UserProfile);
					fq_I_fac_Temp = GetInternalGainsForFacilities(bc, tempUse.UserProfile);
					// Every partial use goes through the non-residential air-flow path, whatever
					// kind its profile is.
					fVdot_a_Temp = GetExternalAirFlowNonResidential(pBuild, pZone, bc, tempUse.UserProfile);

					q_I_p += fq_I_p_Temp * fMultiplier;
					q_I_fac += fq_I_fac_Temp * fMultiplier;
					Vdot_a += fVdot_a_Temp * fMultiplier;
				}


				fMultiplier = fA_B_Residual / fA_B_Total;

				fq_I_p_Temp = GetInternalGainsForPersons(bc, UP);
				fq_I_fac_Temp = GetInternalGainsForFacilities(bc, UP);
				fVdot_a_Temp = GetExternalAirFlowNonResidential(pBuild, pZone, bc, UP);


				q_I_p += fq_I_p_Temp * fMultiplier;
				q_I_fac += fq_I_fac_Temp * fMultiplier;
				Vdot_a += fVdot_a_Temp * fMultiplier;
			}
			else
			{
				q_I_p = GetInternalGainsForPersons(bc, UP);
				q_I_fac = GetInternalGainsForFacilities(bc, UP);

				if (UP.bIsNonResidential == true)
				{
					Vdot_a = GetExternalAirFlowNonResidential(pBuild, pZone, bc, UP);
				}
				else
				{
					Vdot_a = Get_n_nutzResidential(pBuild, pZone, bc, UP) * pZone.ResultsParameterZone.fV / pZone.ResultsParameterZone.fA_B;
				}
			}

			pZone.ResultsParameterZone.fq_I_p = q_I_p;
			pZone.ResultsParameterZone.fq_I_fac = q_I_fac;
			pZone.ResultsParameterZone.fq_I = q_I_p + q_I_fac;
			pZone.ResultsParameterZone.fVdot_a = Vdot_a;
			pZone.ResultsParameterZone.fn_nutz = Vdot_a * pZone.ResultsParameterZone.fA_B / pZone.ResultsParameterZone.fV;


		}






		/// <summary>
		/// Picks the outside-air flow path for a non-residential profile. A ventilated zone uses
		/// the demand-controlled formula unless its own profile's mode is 0, in which case it uses
		/// the minimum flow directly. An unventilated zone passes the minimum flow to the
		/// natural-ventilation formula.
		/// </summary>
		protected internal override float GetExternalAirFlowNonResidential(DIN18599Building pBuild, P0Zone pZone, P10BoundaryCondition pBC, P10UserProfile pUP)
		{
			bool DemandControlUsed;
			float VdotDemandControlled;
			if (pZone.ResultsParameterZone.IsVentilated == true)
			{
				DemandControlUsed = true;
				if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == 0)
					DemandControlUsed = false;

				if (DemandControlUsed == true)
				{
					VdotDemandControlled = GetExternalAirFlowNonResidential_VdotA(pBC, pUP);
					return GetExternalAirFlowNonResidential_VdotDC(pBuild, pZone, VdotDemandControlled);
				}
				else
				{
					return GetExternalAirFlowNonResidential_VdotA(pBC, pUP);
				}


			}
			else
			{
				float Vdot_A_min = GetExternalAirFlowNonResidential_VdotA(pBC, pUP);
				return GetExternalAirFlowNonResidential_NaturalVent(pBuild, pZone, Vdot_A_min);
			}
		}






		/// <summary>
		/// Returns the minimum outside-air flow. A boundary-condition flag can take the profile's
		/// fixed fV_dot_a directly; otherwise the value depends on whether the profile allows
		/// occupancy-based flow, area-based flow or both.
		/// </summary>
		protected internal virtual float GetExternalAirFlowNonResidential_VdotA(P10BoundaryCondition pBC, P10UserProfile pUP)
		{
			if (pBC.bUseValuesOfP10Table4 == true)
			{
				return pUP.fV_dot_a;
			}

			switch (pUP.enumMinimumExternalAirFlowCouldBeBasedOn)
			{
				case (short)P10Enums.MinimumExternalAirFlowPossiblyBasedOn.Occupancy_Area:

					// When both bases are possible, the boundary condition chooses between them.
					// Anything other than Area falls through to the per-person value.
					if (pBC.enumMinimumExternalAirFlowBasedOn == (short)P10Enums.MinimumExternalAirFlowBasedOn.Area)
					{
						if (pBC.bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea == true)
						{
							// The alternative area value is taken only when it is above 0.0001.
							// Otherwise the standard area value is used.
							if (pUP.fV_dot_a_area_Alternative > 0.0001f)
							{
								return pUP.fV_dot_a_area_Alternative;
							}
							return pUP.fV_dot_a_area;
						}
						return pUP.fV_dot_a_area;
					}
					// Divides the per-person flow by the occupancy density of the chosen density
					// class. For example, 36 divided by 10 gives 3.6.
					return pUP.fV_dot_a_people / pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fOccupancyDensity;


				case (short)P10Enums.MinimumExternalAirFlowPossiblyBasedOn.Occupancy:
					return pUP.fV_dot_a_people / pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fOccupancyDensity;


				case (short)P10Enums.MinimumExternalAirFlowPossiblyBasedOn.Area:
					if (pBC.bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea == true)
					{
						if (pUP.fV_dot_a_area_Alternative > 0.0001f)
						{
							return pUP.fV_dot_a_area_Alternative;
						}
						return pUP.fV_dot_a_area;
					}
					return pUP.fV_dot_a_area;
			}
			// Any other profile setting gives no minimum flow.
			return 0;
		}






		/// <summary>
		/// Computes the demand-controlled flow (Vgeb + (V - Vgeb) * F) * (1 - C) + Vgeb * C. With
		/// the defaults F = 1 and C = 0, used for the constant, manual and time-control sensor
		/// classes, this reduces to the input flow V. A design value of the zone ventilation
		/// replaces the profile's Vgeb and C when it is above 0.0001.
		/// </summary>
		protected internal virtual float GetExternalAirFlowNonResidential_VdotDC(DIN18599Building pBuild, P0Zone pZone, float fVdot_a)
		{

			String strError = "";

			Boolean bUse_fC_RLT = false;
			Boolean bUse_fF_RLT = false;

			Boolean bRatioUsed = false;

			float fVdot_a_Geb = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
			float fF_RLT = 1;
			float fC_RLT = 0;
			float fVdot_a_DC = 0;

			switch (pZone.ZoneVentilation.enumSensorClassDemandControlledVentilation)
			{

				case (short)P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C4_OccupancyControl:
					fF_RLT = pZone.BoundaryCondition.UserProfile.fF_RLT;

					if (pZone.ZoneVentilation.fV_dot_a_Geb_design > 0.0001f)
					{
						fVdot_a_Geb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
					}
					fVdot_a_Geb = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
					if (pZone.ZoneVentilation.fV_dot_a_Geb_design > 0.0001f)
					{
						fVdot_a_Geb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
					}


					// Only mode 2 turns on the range checks below. Other modes use the factors as
					// read, without clamping.
					if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == 2)
					{
						bUse_fF_RLT = true;
						bRatioUsed = true;
					}

					break;

				case (short)P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C5_DemandControl_NumberOfPeople:
				case (short)P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C6_Demand_ControlGasSensors:

					fF_RLT = pZone.BoundaryCondition.UserProfile.fF_RLT;
					if (pZone.ZoneVentilation.fV_dot_a_Geb_design > 0.0001f)
					{
						fVdot_a_Geb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
					}
					fVdot_a_Geb = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
					if (pZone.ZoneVentilation.fV_dot_a_Geb_design > 0.0001f)
					{
						fVdot_a_Geb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
					}

					fC_RLT = pZone.BoundaryCondition.UserProfile.fC_RLT;
					if (pZone.ZoneVentilation.fC_RLT_design > 0.0001f)
					{
						fC_RLT = pZone.ZoneVentilation.fC_RLT_design;
					}


					if (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation == 2)
					{
						bUse_fC_RLT = true;
						bUse_fF_RLT = true;
						bRatioUsed = true;
					}

					break;

				case (short)P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C1_Constant:
				case (short)P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C2_ManualControl:
				case (short)P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C3_TimeControl:

					break;
			}

			// C is limited to 0..1. A missing C is recorded as an error name.
			if (bUse_fC_RLT == true)
			{
				if (fC_RLT < 0.0001f)
				{
					strError = "fC_RLT_design,";

					fC_RLT = 0;

				}
				else if (fC_RLT > 1)
				{
					fC_RLT = 1;
				}
			}

			// F is capped at 1 above 0.999. A value below 0.0001 is recorded as an error.
			if (bUse_fF_RLT == true)
			{
				if (fF_RLT > 0.999f)
				{
					fF_RLT = 1;
				}
				else if (fF_RLT < 0.0001f)
				{
					strError += "fF_RLT_design,";

					fC_RLT = 0;
				}
			}

			if (bRatioUsed == true)
			{
				if (fVdot_a_Geb < 0.0001f)
				{
					strError += "fV_dot_a_Geb_design,";
				}
			}

			// Any appended name makes the string longer than two characters. The error is raised
			// and the flow becomes 0.
			if (strError.Length > 2)
			{
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.ErrorReferences.DIN18599Building, "P10_DataModel_Error_0003", strError, true);

				return 0;
			}

			// Example: V = 4, Vgeb = 1, F = 0.5, C = 0.2 gives (1 + 3 * 0.5) * 0.8 + 1 * 0.2 =
			// 2.2.
			fVdot_a_DC = (fVdot_a_Geb + (fVdot_a - fVdot_a_Geb) * fF_RLT) * (1 - fC_RLT) + fVdot_a_Geb * fC_RLT;

			if (fVdot_a_DC < 0.0001f)
				fVdot_a_DC = 0;

			return fVdot_a_DC;

		}







		/// <summary>
		/// Computes the natural-ventilation flow Vgeb + (V - Vgeb) * F, with fVdot_a as the minimum
		/// flow. The design values of the zone ventilation come first. A missing value is filled
		/// according to the profile's mode: 0 uses fixed values, 1 uses profile values, and 2 is an
		/// error.
		/// </summary>
		protected internal virtual float GetExternalAirFlowNonResidential_NaturalVent(DIN18599Building pBuild, P0Zone pZone, float fVdot_a)
		{
			String strError = "";

			float fVdot_a_Geb = pZone.ZoneVentilation.fV_dot_a_Geb_design;
			float fF_RLT = pZone.ZoneVentilation.fF_RLT_design;

			float fVdot_a_NaturalVent = 0;

			if (fVdot_a_Geb < 0.001f)
			{
				switch (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation)
				{
					case 0:
						// With Vgeb = 1 and F = 1 the formula returns fVdot_a unchanged.
						fVdot_a_Geb = 1;
						break;

					case 1:
						fVdot_a_Geb = pZone.BoundaryCondition.UserProfile.fV_dot_a_Geb;
						break;

					case 2:

						strError += "fV_dot_a_Geb_design,";

						fVdot_a_Geb = 0;
						break;
				}
			}

			if (fF_RLT < 0.001f)
			{
				switch (pZone.BoundaryCondition.UserProfile.enumPossibleModeDemandControlledVentilation)
				{
					case 0:
						fF_RLT = 1;
						break;

					case 1:
						fF_RLT = pZone.BoundaryCondition.UserProfile.fF_RLT;
						break;

					case 2:

						strError += "fF_RLT_design,";

						fF_RLT = 1;
						break;
				}
			}

			// Any missing mode-2 design value gives an error event and a flow of 0.
			if (strError.Length > 2)
			{
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.ErrorReferences.DIN18599Building, "P10_DataModel_Error_0003", strError, true);

				return 0;
			}

			// Example: V = 3, Vgeb = 1, F = 0.6 gives 1 + 2 * 0.6 = 2.2. Results below 0.0001,
			// including negative ones, become 0.
			fVdot_a_NaturalVent = (fVdot_a_Geb + (fVdot_a - fVdot_a_Geb) * fF_RLT);


			if (fVdot_a_NaturalVent < 0.0001f)
				fVdot_a_NaturalVent = 0;

			return fVdot_a_NaturalVent;
		}















		/// <summary>
		/// Checks that the geometry needed for the zone kind is present, collects the missing names
		/// into one event, and then writes the result areas and volume anyway. Returns false if
		/// anything was missing. pAsError is passed on to the event.
		/// </summary>
		protected internal override bool CheckZoneGeometry(DIN18599Building pBuild, P0Zone pZone, bool pAsError)
		{
			bool bValustionComplete = true;



			String strError = "Folgende Elemente wurden nicht definiert: ";

			if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
			{
				if (pZone.Geometry.fA_NGF < 0.0001f)
				{
					strError += "A_NGF, ";
					bValustionComplete = false;
				}

				if (pZone.Geometry.fV_design < 0.0001f)
				{
					strError += "fV_design, ";
					bValustionComplete = false;
				}
			}
			else
			{
				// Residential zones need at least one of each pair. The non-short-circuit & still
				// gives a logical AND here.
				if (pZone.Geometry.fV_design < 0.0001f & pZone.Geometry.fV_e < 0.0001f)
				{
					strError += "V oder V_e, ";
					bValustionComplete = false;
				}


				if ((pZone.Geometry.fA_NGF < 0.0001f) & (pZone.Geometry.fA_Wfl < 0.0001f))
				{
					strError += "A_NGF oder A_Wfl, ";
					bValustionComplete = false;
				}
			}

			if (pZone.Geometry.fh_G < 0.0001f)
			{
				strError += "h_G, ";
				bValustionComplete = false;
			}

			// sn_G must be at least 1.
			if (pZone.Geometry.sn_G < 1)
			{
				strError += "n_G, ";
				bValustionComplete = false;
			}



			if (bValustionComplete == false)
			{
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.DefaultValueUsed, "P0_DataModel_Warning_0013", strError, pAsError);
			}





			if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
			{
				pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
				pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
				pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
			}
			else
			{
				pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
				pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;


				// Without a design volume, the net volume is taken from the gross volume fV_e. For
				// example, fV_e = 1000 gives 760 for up to three storeys and 800 for more.
				if (pZone.Geometry.fV_design < 0.0001f)
				{
					//bis zu drei Geschosse
					if (pZone.Geometry.sn_G <= 3)
					{
						pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.76f;
					}
					//mehr als drei Geschosse
					else
					{
						pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.8f;
					}

				}
				else
				{
					pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
				}

				// A storey height of 2.8 is used when fh_G is at most 0.1.
				float fH_NH = 2.8f;

				if (pZone.Geometry.fh_G > 0.1f)
					fH_NH = pZone.Geometry.fh_G;


				// Heights from 2.5 to 3 use the fixed factor 0.32. Other heights use 1/h - 0.04,
				// for example h = 3.2 gives 0.2725 * fV_e.
				if (fH_NH < 2.5f || fH_NH > 3f)
					pZone.ResultsParameterZone.fA_N = (1 / fH_NH - 0.04f) * pZone.Geometry.fV_e;
				else
					pZone.ResultsParameterZone.fA_N = 0.32f * pZone.Geometry.fV_e;



				// Area per dwelling unit: the design value, otherwise A_NGF divided by the number
				// of units. If that is below 0.1, 1.1 * A_Wfl per unit is used; with no unit
				// count, the whole A_NGF is used.
				if (pZone.Geometry.fAGF_WE_m_design > 0.01f)
				{
					pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.Geometry.fAGF_WE_m_design;
				}
				else if (pZone.Geometry.sn_we > 0)
				{
					pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.ResultsParameterZone.fA_NGF / pZone.Geometry.sn_we;

					if (pZone.ResultsParameterZone.fA_NGF_WE_m < 0.1f)
						pZone.ResultsParameterZone.fA_NGF_WE_m = (pZone.ResultsParameterZone.fA_Wfl * 1.1f) / pZone.Geometry.sn_we;
				}
				else
				{
					pZone.ResultsParameterZone.fA_NGF_WE_m = pZone.ResultsParameterZone.fA_NGF;
				}



				if(pZone.ResultsParameterZone.fA_NGF > 1)
                {
					// Warns when Utilities.CompareFloats3 returns true for A_NGF and A_Wfl.
					if (Utilities.CompareFloats3(pZone.ResultsParameterZone.fA_NGF, pZone.ResultsParameterZone.fA_Wfl) == true)
					{
						if (theAdditionalInterfaces.theEvents != null)
							theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.DINEventReferences.WarningReferences.DataModel, "P1_Calculator_Warning_0008");
					}
				}


			}

			// Runs after fA_NGF is written, because the reference area is copied from it.
			GetReferenceArea(pZone);

			return bValustionComplete;

		}







		/// <summary>
		/// The reference area fA_B is the net floor area for both residential and non-residential
		/// zones.
		/// </summary>
		protected internal override void GetReferenceArea(P0Zone pZone)
		{
			pZone.ResultsParameterZone.fA_B = pZone.ResultsParameterZone.fA_NGF;
		}











		/// <summary>
		/// Computes the daily hot-water demand fQ_w_b_d and adds daily value times d_nutz[i] to
		/// each of the twelve monthly entries of fQ_w_b. Reference buildings, zones without a
		/// profile and zones that are neither heated nor cooled are skipped entirely.
		/// </summary>
		protected internal override void DetermineNetEnergyForDHW(DIN18599Building pBuild, P0Zone pZone)
		{
			if (pBuild.IsReferenceBuilding == true)
				return;

			if (pZone.BoundaryCondition.UserProfile == null)
				return;

			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == true)
				return;

			float fReletiveCorrection = 1;
			float fValue = 0;

			P0MonthlyValue pFilling = pZone.ResultsParameterZone.fQ_w_b;

			// sn_sp starts at 0 and is raised to the largest sn_sp of the standard demands used.
			pZone.ResultsParameterZone.sn_sp = 0;


			if (pZone.BoundaryCondition.UserProfile.bIsNonResidential == false)
			{
				// The correction factor is 0.98 for automatic regulation of the tapping
				// temperature, 1.05 for hydraulically controlled heaters, and 1 otherwise.
				switch (pZone.BoundaryCondition.enCorrectionDHWDemandForResidentialBuildings)
				{
					case CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
						fReletiveCorrection = 0.98f;
						break;
					case CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
						fReletiveCorrection = 1.05f;
						break;
					default:
						fReletiveCorrection = 1;
						break;
				}



				if (pZone.BoundaryCondition.bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings == false)
				{
					// When the flag is false, the yearly per-area demand is 16.5 - 0.05 * area per
					// unit, with a floor of 8.5 that is reached from 160 per unit. For example,
					// 100 per unit gives 11.5, which becomes 11.5 / 365 * A_NGF per day.
					fValue = 16.5f - pZone.ResultsParameterZone.fA_NGF_WE_m * 0.05f;
					if (fValue < 8.5f)
						fValue = 8.5f;

					fValue = fValue / 365 * pZone.ResultsParameterZone.fA_NGF;

					if (fValue < 0.0001f)
						fValue = 0;
				}
				else
				{
					fValue = pZone.BoundaryCondition.UserProfile.fq_w_b * pZone.ResultsParameterZone.fA_NGF / 365;

					if (fValue < 0.0001f)
						fValue = 0;

				}


				fValue = fValue * fReletiveCorrection;

				pZone.ResultsParameterZone.fQ_w_b_d = fValue;

				for (short i = 0; i < 12; i++)
				{
					// The += keeps whatever the monthly entries already held before this call.
					pFilling[i] += fValue * pZone.ResultsParameterZone.d_nutz[i];
				}

				pFilling.AddUp();


				// HasDHWDemand follows the summed total after AddUp.
				if (pFilling.fValue > 0)
					pZone.ResultsParameterZone.HasDHWDemand = true;
				else
					pZone.ResultsParameterZone.HasDHWDemand = false;

			}
			else
			{
				pZone.ResultsParameterZone.fQ_w_b_d = 0;

				// These early returns skip AddUp and leave HasDHWDemand unchanged. A null own list
				// returns even when demands from other zones exist.
				if (pZone.BoundaryCondition.alDHWDemand == null)
					return;

				if (pZone.BoundaryCondition.alDHWDemand.Count == 0 && pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0)
					return;

				foreach (P10DHWDemand tempDHWDemand in pZone.BoundaryCondition.alDHWDemand)
				{
					switch (tempDHWDemand.enCorrectionDHWDemand)
					{
						case CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
							fReletiveCorrection = 0.98f;
							break;
						case CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
							fReletiveCorrection = 1.05f;
							break;
						default:
							fReletiveCorrection = 1;
							break;
					}


					// A demand tied to another zone is counted only there, so it is skipped here.
					if (tempDHWDemand.strZoneIDWhereDemandIsCovered != "" && tempDHWDemand.strZoneIDWhereDemandIsCovered.Equals(pZone.strObjectID) == false)
					{
						continue;
					}

					// A given external demand takes precedence over the standard value and is not
					// scaled by area or multiplier.
					if (tempDHWDemand.fExternalDHWDemand > 0.00001f)
					{
						fValue = tempDHWDemand.fExternalDHWDemand * fReletiveCorrection;
						pZone.ResultsParameterZone.fQ_w_b_d += fValue;

						for (short i = 0; i < 12; i++)
							pFilling[i] += fValue * pZone.ResultsParameterZone.d_nutz[i];
						
						continue;
					}

					if (tempDHWDemand.ApproxDHWDemand == null)
					{
						if (theAdditionalInterfaces.theEvents != null)
							theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, tempDHWDemand.strObjectID, tempDHWDemand.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.AnotherObjectWarning, "MethodParameters_Error_0005", tempDHWDemand.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");

						continue;
					}

					// sn_sp keeps the largest value among the standard demands processed.
					if (pZone.ResultsParameterZone.sn_sp < tempDHWDemand.ApproxDHWDemand.sn_sp)
						pZone.ResultsParameterZone.sn_sp = tempDHWDemand.ApproxDHWDemand.sn_sp;


					if (tempDHWDemand.enBasedOn == DHWDemandBasedOn.Area || tempDHWDemand.enBasedOn == DHWDemandBasedOn.Use_Area)
					{
						// The area-based value is fValueBasedOnArea * area * 0.001. The demand's
						// own reference area is used if it is set, otherwise the zone's fA_B. For
						// example, 200 * 500 * 0.001 gives 100.
						if (tempDHWDemand.fReferenceArea > 0.0001f)
							fValue = tempDHWDemand.ApproxDHWDemand.fValueBasedOnArea * tempDHWDemand.fReferenceArea * 0.001f;
						else
							fValue = tempDHWDemand.ApproxDHWDemand.fValueBasedOnArea * pZone.ResultsParameterZone.fA_B * 0.001f;
					}
					else
					{
						// Without a positive multiplier only an error is raised, and fValue is 0.
						fValue = 0;
						if (tempDHWDemand.fMultiplier > 0.0001f)
							fValue = tempDHWDemand.ApproxDHWDemand.fValueBasedOnUse * tempDHWDemand.fMultiplier;
						else
						{
							if (theAdditionalInterfaces.theEvents != null)
								theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0004", tempDHWDemand.strObjectID, true);
						}
					}

					fValue = fValue * fReletiveCorrection;

					pZone.ResultsParameterZone.fQ_w_b_d += fValue;

					for (short i = 0; i < 12; i++)
						pFilling[i] += fValue * pZone.ResultsParameterZone.d_nutz[i];

				}






				// Demands defined in another zone but covered here use that zone's area fA_B and
				// its d_nutz days. Zone IDs that are not in the building are skipped without an
				// event.
				foreach (P10DHWDemandDefinedInAnotherZone pD_Another in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
				{
					if (pBuild.Zones.ContainsKey(pD_Another.strZoneIDWhereDemandIsDefined) == false)
					{
						continue;
					}
					P0Zone tempZone = pBuild.GetZone(pD_Another.strZoneIDWhereDemandIsDefined);
					P10DHWDemand tempDHWDemand = tempZone.BoundaryCondition.GetDHWDemand(pD_Another.strDHWDemandID);

					if(tempDHWDemand != null)
					{
						switch (tempDHWDemand.enCorrectionDHWDemand)
						{
							case CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
								fReletiveCorrection = 0.98f;
								break;
							case CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
								fReletiveCorrection = 1.05f;
								break;
							default:
								fReletiveCorrection = 1;
								break;
						}
					}




					if (tempDHWDemand == null)
					{
						if (theAdditionalInterfaces.theEvents != null)
							theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0005", pD_Another.strDHWDemandID, true);
					}
					else
					{
						if (tempDHWDemand.fExternalDHWDemand > 0.0001f)
						{
							fValue = tempDHWDemand.fExternalDHWDemand * fReletiveCorrection;
							pZone.ResultsParameterZone.fQ_w_b_d += fValue;

							for (short i = 0; i < 12; i++)
								pFilling[i] += fValue * tempZone.ResultsParameterZone.d_nutz[i];
						}
						else
						{
							if (tempDHWDemand.ApproxDHWDemand == null)
							{
								if (theAdditionalInterfaces.theEvents != null)
									theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, tempDHWDemand.strObjectID, tempDHWDemand.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.AnotherObjectWarning, "MethodParameters_Error_0005", tempDHWDemand.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");

							}
							else
							{
								if (pZone.ResultsParameterZone.sn_sp < tempDHWDemand.ApproxDHWDemand.sn_sp)
									pZone.ResultsParameterZone.sn_sp = tempDHWDemand.ApproxDHWDemand.sn_sp;


								if (tempDHWDemand.enBasedOn == DHWDemandBasedOn.Area || tempDHWDemand.enBasedOn == DHWDemandBasedOn.Use_Area)
								{
									if (tempDHWDemand.fReferenceArea > 0.0001f)
										fValue = tempDHWDemand.ApproxDHWDemand.fValueBasedOnArea * tempDHWDemand.fReferenceArea * 0.001f;
									else
										fValue = tempDHWDemand.ApproxDHWDemand.fValueBasedOnArea * tempZone.ResultsParameterZone.fA_B * 0.001f;
								}
								else
								{
									fValue = 0;
									if (tempDHWDemand.fMultiplier > 0.0001f)
										fValue = tempDHWDemand.ApproxDHWDemand.fValueBasedOnUse * tempDHWDemand.fMultiplier;
									else
									{
										if (theAdditionalInterfaces.theEvents != null)
											theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599P1Calculator.DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0004", tempDHWDemand.strObjectID, true);
									}

								}
								fValue = fValue * fReletiveCorrection;

								pZone.ResultsParameterZone.fQ_w_b_d += fValue;

								for (short i = 0; i < 12; i++)
									pFilling[i] += fValue * tempZone.ResultsParameterZone.d_nutz[i];
							}

						}
					}
				}




				pFilling.AddUp();

				if (pFilling.fValue > 0)
					pZone.ResultsParameterZone.HasDHWDemand = true;
				else
					pZone.ResultsParameterZone.HasDHWDemand = false;
			}

		}









		/// <summary>
		/// Sets the heating setpoint, the below-19 flag and the lower setpoint. A zone without a
		/// profile gets 21 and 20.
		/// </summary>
		protected internal override void GetSetpointTemperature(P0Zone pZone)
		{
			if (pZone.BoundaryCondition.UserProfile == null)
			{
				pZone.ResultsParameterZone.ftheta_i_h_setpoint = 21;	//Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
				pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = false;

				//untere Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
				//falls nichts ausgewählt wurde, wird 20 angenommen
				pZone.ResultsParameterZone.ftheta_i_h_min = 20;
				return;
			}
				
			// Low-heated zones are handled only when the profile's setpoint is above 17. Listed
			// standard profiles and all non-standard profiles are lowered to 17. Other standard
			// profiles keep their own values.
			if (pZone.BoundaryCondition.bIsStandardProfileUsedForLowHeatedZone == true && pZone.BoundaryCondition.UserProfile.ftheta_i_h_setpoint > 17)
			{

				if (pZone.BoundaryCondition.UserProfile.bIsStandardProfile == true)
				{
					switch (pZone.BoundaryCondition.UserProfile.strObjectID)
					{
						case "u05_counter_area":
						case "u06_retail_store_no_cooling":
						case "u07_retail_store_with_cooling":
						case "u33_parking_garage_public_use":

						case "u15_kitchen_prearrangement_storage":
						case "u16_toilet_sanitary_facilities":
						case "u18_auxiliary_spaces":
						case "u19_circulation_area":
						case "u20_storage_plant_archive":
						case "u24_foyer":
						case "u26_fair_congress":
						case "u27_exhibition_room_museum":
						case "u32_parking_garage_private_office_use":
							pZone.ResultsParameterZone.ftheta_i_h_setpoint = 17;	//Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
							pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = true;

							pZone.ResultsParameterZone.ftheta_i_h_min = (float)17;
							break;
						default:
							pZone.ResultsParameterZone.ftheta_i_h_setpoint = pZone.BoundaryCondition.UserProfile.ftheta_i_h_setpoint;	//Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
							pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = pZone.ResultsParameterZone.ftheta_i_h_setpoint < 19;

							//untere Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
							pZone.ResultsParameterZone.ftheta_i_h_min = pZone.BoundaryCondition.UserProfile.ftheta_i_h_min;
							break;
					}
				}
				else
				{
					pZone.ResultsParameterZone.ftheta_i_h_setpoint = 17;	//Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
					pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = true;

					pZone.ResultsParameterZone.ftheta_i_h_min = 17;
				}

				
			}
			else
			{
				pZone.ResultsParameterZone.ftheta_i_h_setpoint = pZone.BoundaryCondition.UserProfile.ftheta_i_h_setpoint;	//Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
				pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = pZone.ResultsParameterZone.ftheta_i_h_setpoint < 19;

				//untere Sollwert der operativen Raumtemperatur für beheizte Zonen in °C
				pZone.ResultsParameterZone.ftheta_i_h_min = pZone.BoundaryCondition.UserProfile.ftheta_i_h_min;
			}

		}












		/// <summary>
		/// Additional electrical power per area is chosen in order: zero when the building ignores
		/// it, then a design value above 0.01, then a profile value above 0.01, and otherwise 0.
		/// </summary>
		protected internal override void GetSpecificAdditionalPower(DIN18599Building pBuilding, P0Zone pZone)
		{
			if(pBuilding.BuildingParameters.IgnoreAdditionalPowerDemandInPure18599 == true)
            {
				pZone.ResultsParameterZone.fq_el_b = 0;
				return;
			}

			if (pZone.BoundaryCondition.fq_el_b_design > 0.01f)
			{
				pZone.ResultsParameterZone.fq_el_b = pZone.BoundaryCondition.fq_el_b_design;
			}
			else if (pZone.BoundaryCondition.UserProfile != null && pZone.BoundaryCondition.UserProfile.fq_el_b > 0.01f)
			{
				pZone.ResultsParameterZone.fq_el_b = pZone.BoundaryCondition.UserProfile.fq_el_b;
			}
			else
            {
				pZone.ResultsParameterZone.fq_el_b = 0;
			}
		}
	}
}
