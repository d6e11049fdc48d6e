/*
 * Adds checks to the base P58 consistency checker for heat emission, distribution, generators and
 * CHP units. Options not accepted here are mostly reported as errors under
 * P58_Calculator_Error_0040 through the events interface, and each report is skipped when no
 * events object is set. Generator checks run the base check first and then branch on component
 * type. Heat pumps get their linked DHW unit noted and their per-bin performance tables checked by
 * control type. Residential-ventilation heat pumps get their bin counts checked, user-defined
 * solar systems need external simulation data, and pellet condensing biomass boilers are rejected.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599P58Calculator;
using BeldeRen;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;

namespace QuavoNix.P58Calculator2011
{
	internal class P58CheckConsistency2011 : DIN18599P58Calculator.P58CheckConsistency
	{
		protected internal P58CheckConsistency2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
		}

		protected internal override void CheckConsistencyEmission(P58EmissionComponent lEmission, DIN18599Building pBuilding)
		{
			// Only P5EmissionData emissions are examined; any other emission type passes without a
			// report.
			if (lEmission.Emission is P5EmissionData)
			{
				P5EmissionData p5EmissionData = (P5EmissionData)lEmission.Emission;
				if (p5EmissionData.enumEmissionType == (short)DIN18599Enumerations.P58Enums.HceEmissionType.Radiator)
				{
					// A radiator with pre-1988 P control only gets a warning, while one with room
					// temperature control gets an error.
					if (p5EmissionData.enumControlType == (short)DIN18599Enumerations.P58Enums.HceControlTypeRadiator.PControlPre1988)
					{
						if (theAdditionalInterfaces.theEvents != null)
						{
							theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 30, "P58_Calculator_Warning_0008");
							return;
						}
					}
					else if (p5EmissionData.enumControlType == (short)DIN18599Enumerations.P58Enums.HceControlTypeRadiator.RoomtemperatureControl && theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0040", "enumControlType: RoomteperatureControl", true);
						return;
					}
				}
				else if (p5EmissionData.enumEmissionType == (short)DIN18599Enumerations.P58Enums.HceEmissionType.PanelHeating && p5EmissionData.enumControlType == 8 && theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0040", "enumControlType: RoomtemperatureControl", true);
				}
			}
		}

		protected internal override void CheckConsistencyDistribution(P5HeatDistribution pDist, DIN18599Building pBuilding)
		{
			// The two conditions are tested independently, so a single distribution can raise two
			// errors: hydraulic balance values from Option4 upward, and heating network types
			// above Riserpipes.
			if (pDist.enumHydraulicBalance >= (short)DIN18599Enumerations.P58Enums.HdHydraulicBalance.Option4 && theAdditionalInterfaces.theEvents != null)
			{
				theAdditionalInterfaces.theEvents.TriggerError(pDist.strObjectID, pDist.strName, 31, "P58_Calculator_Error_0040", "", true);
			}
			if (pDist.enumNetworkTypeHeating > (short)DIN18599Enumerations.P58Enums.HdNetTypeHeating.Riserpipes && theAdditionalInterfaces.theEvents != null)
			{
				theAdditionalInterfaces.theEvents.TriggerError(pDist.strObjectID, pDist.strName, 31, "P58_Calculator_Error_0040", "", true);
			}
		}

		protected internal override void CheckConsistencyGenerator(P58HeatGeneratorComponent pGen, DIN18599Building pBuilding, bool pbDHW)
		{
			// The base generator check runs before any of the type tests below.
			base.CheckConsistencyGenerator(pGen, pBuilding, pbDHW);
			if (pGen is P58HeatGeneratorHeatPumpComponent)
			{
				this.CheckHeatPump(pGen as P58HeatGeneratorHeatPumpComponent, pBuilding, pbDHW);
			}
			// The type tests are separate ifs rather than else branches, so a component matching
			// more than one gets every matching check.
			if (pGen is DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)
			{
				this.CheckResidentialVentilationHeatPump(pGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent, pBuilding, pbDHW);
			}
			// A user-defined solar system needs at least one of the DHW or heating simulation data
			// sets; error 0028 is raised only when both are null.
			if (pGen is P58HeatGeneratorSolarComponent && (pGen as P58HeatGeneratorSolarComponent).enumSolarSize == (short)DIN18599Enumerations.P58Enums.HgSolarSize.UserDefinedData && (pGen as P58HeatGeneratorSolarComponent).ExternalDataFromSimulation_DHW == null && (pGen as P58HeatGeneratorSolarComponent).ExternalDataFromSimulation_Heating == null && theAdditionalInterfaces.theEvents != null)
			{
				theAdditionalInterfaces.theEvents.TriggerError(pGen.strObjectID, pGen.strName, 31, "P58_Calculator_Error_0028", "", true);
			}
			if (pGen is P58HeatGeneratorBoilerComponent)
			{
				this.CheckBoiler(pGen.Generator as P58HeatGeneratorBoiler, pBuilding);
			}
		}

		protected internal override void CheckConsistencyCHP(P9CombinedHeatPowerGeneration pGen, DIN18599Building pBuilding)
		{
			// Only fuel-cell CHP units are rejected; every other type returns at once.
			DIN18599Enumerations.P58Enums.HgCHPType hgCHPType = (DIN18599Enumerations.P58Enums.HgCHPType)pGen.enumCHPType;
			if (hgCHPType != DIN18599Enumerations.P58Enums.HgCHPType.FuelCell)
			{
				return;
			}
			if (theAdditionalInterfaces.theEvents != null)
			{
				theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGen.strObjectID, pGen.strName, 31, "P58_Calculator_Error_0040", "", true);
			}
		}

		private void CheckBoiler(P58HeatGeneratorBoiler boiler, DIN18599Building building)
		{
			// Only the pellet condensing variant of a biomass boiler is rejected.
			if (boiler.enumBoilerType == (short)DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler && boiler.enumBoilerTypeAdditional == (short)DIN18599Enumerations.P58Enums.HgBiomassBlowerType.PelletCondensingBoiler)
			{
				if (theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(boiler.strObjectID, boiler.strName, 31, "P58_Calculator_Error_0040", "", true);
				}
			}
		}

		private void CheckResidentialVentilationHeatPump(DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent component, DIN18599Building building, bool isDHW)
		{
			// Only the heating case is checked, and only when standard bin data is not used.
			if (!isDHW)
			{
				DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump p6HeatGeneratorHeatPump = (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump)component.Generator;
				if (!p6HeatGeneratorHeatPump.bDataPerBin_Standard)
				{
					// enumHeatPumpRV 0 or 2 needs exactly three bins, and 1 needs exactly one,
					// matching the measuring points named in the messages; other values are not
					// checked.
					if (p6HeatGeneratorHeatPump.enumHeatPumpRV == 0 || p6HeatGeneratorHeatPump.enumHeatPumpRV == 2)
					{
						if (p6HeatGeneratorHeatPump.DataPerBinHeating.Count != 3 && theAdditionalInterfaces.theEvents != null)
						{
							theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0039", "Wohnungslüftungswärmepumpe: Die Leistungsdaten müssen in den in 18599-6 vorgegebenen Messpunkten vorliegen (-3°C, +4°C und +10°C).", true);
							return;
						}
					}
					else if (p6HeatGeneratorHeatPump.enumHeatPumpRV == 1 && p6HeatGeneratorHeatPump.DataPerBinHeating.Count != 1 && theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0039", "Wohnungslüftungswärmepumpe: Die Leistungsdaten müssen in dem in 18599-6 vorgegebenen Messpunkt vorliegen (21°C).", true);
					}
				}
			}
		}

		private void CheckHeatPump(P58HeatGeneratorHeatPumpComponent component, DIN18599Building building, bool isDHW)
		{
			P58HeatGeneratorHeatPump p58HeatGeneratorHeatPump = (P58HeatGeneratorHeatPump)component.Generator;
			// The DHW unit is looked up by the component's linked ID, and a P8DHWGenerationUnit
			// marks the component as combined, which the simultaneous-operation checks below read.
			// This method never clears the flag.
			object dhwUnit = building.UnitDHW[component.strLinkedDHWUnitID];
			if (dhwUnit != null && dhwUnit is P8DHWGenerationUnit)
			{
				component.bCombinedHeatPump = true;
			}
			// A gas-engine-driven pump whose control type is not SingleStage gets error 0017.
			if (p58HeatGeneratorHeatPump.enumHeatPumpDrive == (short)DIN18599Enumerations.P58Enums.HpHeatPumpDrive.GasEngineDriven && p58HeatGeneratorHeatPump.enumControlTypeHeatPump != (short)DIN18599Enumerations.P58Enums.HpHeatPumpExternalDataType.SingleStage && theAdditionalInterfaces.theEvents != null)
			{
				theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0017", "Für Gasmotorwärmepumpen kann kein Teillastverhalten berechnet werden.", true);
			}
			// With standard bin data, heating use requires SingleStage and, for combined pumps, an
			// operation mode other than Simultaneous; DHW use is not checked in this branch.
			if (p58HeatGeneratorHeatPump.bDataPerBin_Standard)
			{
				if (!isDHW)
				{
					if (p58HeatGeneratorHeatPump.enumControlTypeHeatPump != (short)DIN18599Enumerations.P58Enums.HpHeatPumpExternalDataType.SingleStage && theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0017", "Standardwerte sind nur für einstufige/taktende Wärmepumpen verfügbar.", true);
					}
					if (component.bCombinedHeatPump && component.enumCombinedOperation == (short)DIN18599Enumerations.P58Enums.HpCombinedOperation.Simultaneous && theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0017", "Standardwerte sind nur für alternativen Betrieb (Heizung und Trinkwarmwasser) verfügbar. Für den Kombibetrieb müssen Kenngrößen nach DIN EN 15316 vorhanden sein.", true);
					}
				}
			}
			else
			{
				// With user bin data, heating needs the data classes matching the control type:
				// single stage needs one class, double stage needs max and min, and steadily
				// controlled needs max and optimal; any other control type checks none.
				if (!isDHW)
				{
					switch ((DIN18599Enumerations.P58Enums.HpHeatPumpExternalDataType)p58HeatGeneratorHeatPump.enumControlTypeHeatPump)
					{
					case DIN18599Enumerations.P58Enums.HpHeatPumpExternalDataType.SingleStage:
						this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.SingleStage_HeatingOnly);
						break;
					case DIN18599Enumerations.P58Enums.HpHeatPumpExternalDataType.DoubleStage:
						this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.MultiStageMax_HeatingOnly);
						this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.MultiStageMin_HeatingOnly);
						break;
					case DIN18599Enumerations.P58Enums.HpHeatPumpExternalDataType.SteadilyControlled:
						this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.MultiStageMax_HeatingOnly);
						this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.MultiStageOptimal_HeatingOnly);
						break;
					}
					// Simultaneous combined pumps also need the combined-mode class.
					if (component.bCombinedHeatPump && component.enumCombinedOperation == (short)DIN18599Enumerations.P58Enums.HpCombinedOperation.Simultaneous)
					{
						this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.CombinedMode);
					}
				}
				// DHW use needs only the DHW class.
				if (isDHW)
				{
					this.CheckHeatPumpDataClass(component, p58HeatGeneratorHeatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.DHW);
				}
			}
		}

		private void CheckHeatPumpDataClass(P58HeatGeneratorHeatPumpComponent component, P58HeatGeneratorHeatPump heatPump, DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType dataClassType)
		{
			// A missing or empty data class raises error 0018, with the class type's name as the
			// message text.
			P58HeatGeneratorHeatPumpDataClass dataClassPerBin = heatPump.GetDataClassPerBin((short)dataClassType);
			if (dataClassPerBin != null && dataClassPerBin.DataPerBin.Count > 0)
			{
				// Sink temperatures are checked only for non-DHW classes.
				if (dataClassType != DIN18599Enumerations.P58Enums.HpHeatPumpDataClassType.DHW)
				{
					bool hasSinkTemperature35 = false;
					bool hasOtherSinkTemperature = false;
					foreach (P58HeatGeneratorHeatPumpDataPerBin p58HeatGeneratorHeatPumpDataPerBin in dataClassPerBin.DataPerBin)
					{
						// Each bin counts either as exactly 35 °C, by exact float comparison, or
						// as another temperature.
						if (p58HeatGeneratorHeatPumpDataPerBin.ftheta_sink_i == 35f)
						{
							hasSinkTemperature35 = true;
						}
						else
						{
							hasOtherSinkTemperature = true;
						}
					}
					// These rules apply only to electric water/water, brine/water and
					// Waterice_melting_is_by_air pumps. For example, bins at 35 and 45 pass, bins
					// all at 35 fail the second test, and bins all at 45 fail the first.
					if (heatPump.enumHeatPumpDrive == (short)DIN18599Enumerations.P58Enums.HpHeatPumpDrive.ElectricDriven && (heatPump.enumHeatPumpType == (short)DIN18599Enumerations.P58Enums.HeatPumpType.WaterWater || heatPump.enumHeatPumpType == (short)DIN18599Enumerations.P58Enums.HeatPumpType.BrineWater || heatPump.enumHeatPumpType == (short)DIN18599Enumerations.P58Enums.HeatPumpType.Waterice_melting_is_by_air))
					{
						if (!hasSinkTemperature35 && theAdditionalInterfaces.theEvents != null)
						{
							theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0018", "Diese Tabellenwerte müssen mindestens für die in DIN EN 14511 definierten Senkentemperaturen (35 °C, tx) vorliegen.", true);
						}
						if (!hasOtherSinkTemperature && theAdditionalInterfaces.theEvents != null)
						{
							theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0018", "Es müssen mindestens zwei Temperaturklassen übergeben werden.", true);
							return;
						}
					}
				}
			}
			else if (theAdditionalInterfaces.theEvents != null)
			{
				theAdditionalInterfaces.theEvents.TriggerError(component.strObjectID, component.strName, 11, "P58_DataModel_Error_0018", dataClassType.ToString(), true);
			}
		}
	}
}
