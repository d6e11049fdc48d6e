using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.Collections.Generic;
namespace CyvaNo.Extensions
{
	public static class ExtensionThermalDemandCharacteristics
	{
		public static void SumUpThermalDemandValues(this ThermalDemandCharacteristics pTargetObject, ThermalDemandCharacteristics pSourceObject, float fFactor)
		{
			if (pTargetObject == null)
			{
				return;
			}
			if (pSourceObject.HeatingPeriod != null)
			{
				if (pTargetObject.HeatingPeriod == null)
				{
					pTargetObject.HeatingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.HeatingPeriod.LenghtOfPeriod += pSourceObject.HeatingPeriod.LenghtOfPeriod;
				pTargetObject.HeatingPeriod.MeanInternalTemperature += pSourceObject.HeatingPeriod.MeanInternalTemperature;
				pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod += pSourceObject.HeatingPeriod.MeanTotalAirChangeInPeriod;
			}
			if (pSourceObject.CoolingPeriod != null)
			{
				if (pTargetObject.CoolingPeriod == null)
				{
					pTargetObject.CoolingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.CoolingPeriod.LenghtOfPeriod += pSourceObject.CoolingPeriod.LenghtOfPeriod;
				pTargetObject.CoolingPeriod.MeanInternalTemperature += pSourceObject.CoolingPeriod.MeanInternalTemperature;
				pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod += pSourceObject.CoolingPeriod.MeanTotalAirChangeInPeriod;
			}
			if (pSourceObject.HeatingDemandPerYear != null)
			{
				if (pTargetObject.HeatingDemandPerYear == null)
				{
					pTargetObject.HeatingDemandPerYear = new ThermalDemandQuantities();
				}
				pTargetObject.HeatingDemandPerYear.Amount += pSourceObject.HeatingDemandPerYear.Amount;
				pTargetObject.HeatingDemandPerYear.TransmissionSinks += pSourceObject.HeatingDemandPerYear.TransmissionSinks;
				pTargetObject.HeatingDemandPerYear.VentilationSinks += pSourceObject.HeatingDemandPerYear.VentilationSinks;
				pTargetObject.HeatingDemandPerYear.OtherSinks += pSourceObject.HeatingDemandPerYear.OtherSinks;
				pTargetObject.HeatingDemandPerYear.SolarSources += pSourceObject.HeatingDemandPerYear.SolarSources;
				pTargetObject.HeatingDemandPerYear.InternalSources += pSourceObject.HeatingDemandPerYear.InternalSources;
				pTargetObject.HeatingDemandPerYear.OtherSources += pSourceObject.HeatingDemandPerYear.OtherSources;
				pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor += pSourceObject.HeatingDemandPerYear.ExternalUtilizationFactor;
				pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod += pSourceObject.HeatingDemandPerYear.AmountPerUsagePeriod;
				pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod += pSourceObject.HeatingDemandPerYear.AmountPerNonUsagePeriod;
				if (pTargetObject.HeatingDemandPerYear.ThermalLoad == null)
				{
					pTargetObject.HeatingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad += pSourceObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad;
				pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea += pSourceObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea * fFactor;
			}
			if (pSourceObject.CoolingDemandPerYear != null)
			{
				if (pTargetObject.CoolingDemandPerYear == null)
				{
					pTargetObject.CoolingDemandPerYear = new ThermalDemandQuantities();
				}
				pTargetObject.CoolingDemandPerYear.Amount += pSourceObject.CoolingDemandPerYear.Amount;
				pTargetObject.CoolingDemandPerYear.TransmissionSinks += pSourceObject.CoolingDemandPerYear.TransmissionSinks;
				pTargetObject.CoolingDemandPerYear.VentilationSinks += pSourceObject.CoolingDemandPerYear.VentilationSinks;
				pTargetObject.CoolingDemandPerYear.OtherSinks += pSourceObject.CoolingDemandPerYear.OtherSinks;
				pTargetObject.CoolingDemandPerYear.SolarSources += pSourceObject.CoolingDemandPerYear.SolarSources;
				pTargetObject.CoolingDemandPerYear.InternalSources += pSourceObject.CoolingDemandPerYear.InternalSources;
				pTargetObject.CoolingDemandPerYear.OtherSources += pSourceObject.CoolingDemandPerYear.OtherSources;
				pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor += pSourceObject.CoolingDemandPerYear.ExternalUtilizationFactor;
				pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod += pSourceObject.CoolingDemandPerYear.AmountPerUsagePeriod;
				pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod += pSourceObject.CoolingDemandPerYear.AmountPerNonUsagePeriod;
				if (pTargetObject.CoolingDemandPerYear.ThermalLoad == null)
				{
					pTargetObject.CoolingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad += pSourceObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad;
				pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea += pSourceObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea * fFactor;
			}
		}

		public static void CalculateAverageDemandValues(this ThermalDemandCharacteristics pTargetObject, float pFactor, float pFactor2)
		{
			if (pTargetObject != null)
			{
				pTargetObject.HeatingPeriod.LenghtOfPeriod = (int)((float)pTargetObject.HeatingPeriod.LenghtOfPeriod * pFactor);
				pTargetObject.HeatingPeriod.MeanInternalTemperature *= pFactor;
				pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod *= pFactor;
				pTargetObject.CoolingPeriod.LenghtOfPeriod = (int)((float)pTargetObject.CoolingPeriod.LenghtOfPeriod * pFactor);
				pTargetObject.CoolingPeriod.MeanInternalTemperature *= pFactor;
				pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod *= pFactor;
				pTargetObject.HeatingDemandPerYear.Amount *= pFactor;
				pTargetObject.HeatingDemandPerYear.TransmissionSinks *= pFactor;
				pTargetObject.HeatingDemandPerYear.VentilationSinks *= pFactor;
				pTargetObject.HeatingDemandPerYear.OtherSinks *= pFactor;
				pTargetObject.HeatingDemandPerYear.SolarSources *= pFactor;
				pTargetObject.HeatingDemandPerYear.InternalSources *= pFactor;
				pTargetObject.HeatingDemandPerYear.OtherSources *= pFactor;
				pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor *= pFactor;
				pTargetObject.CoolingDemandPerYear.Amount *= pFactor;
				pTargetObject.CoolingDemandPerYear.TransmissionSinks *= pFactor;
				pTargetObject.CoolingDemandPerYear.VentilationSinks *= pFactor;
				pTargetObject.CoolingDemandPerYear.OtherSinks *= pFactor;
				pTargetObject.CoolingDemandPerYear.SolarSources *= pFactor;
				pTargetObject.CoolingDemandPerYear.InternalSources *= pFactor;
				pTargetObject.CoolingDemandPerYear.OtherSources *= pFactor;
				pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor *= pFactor;
				pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod *= pFactor;
				pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod *= pFactor;
				pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod *= pFactor;
				pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod *= pFactor;
				pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad *= pFactor;
				pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea *= pFactor2;
				pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad *= pFactor;
				pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea *= pFactor2;
			}
		}

		public static void ResetThermalDemandValues(this ThermalDemandCharacteristics pTargetObject, float pResetVal = 0f)
		{
			if (pTargetObject != null)
			{
				if (pTargetObject.HeatingPeriod == null)
				{
					pTargetObject.HeatingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.HeatingPeriod.LenghtOfPeriod = (int)pResetVal;
				pTargetObject.HeatingPeriod.MeanInternalTemperature = pResetVal;
				pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod = pResetVal;
				if (pTargetObject.CoolingPeriod == null)
				{
					pTargetObject.CoolingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.CoolingPeriod.LenghtOfPeriod = (int)pResetVal;
				pTargetObject.CoolingPeriod.MeanInternalTemperature = pResetVal;
				pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod = pResetVal;
				if (pTargetObject.HeatingDemandPerYear == null)
				{
					pTargetObject.HeatingDemandPerYear = new ThermalDemandQuantities();
				}
				pTargetObject.HeatingDemandPerYear.Amount = pResetVal;
				pTargetObject.HeatingDemandPerYear.TransmissionSinks = pResetVal;
				pTargetObject.HeatingDemandPerYear.VentilationSinks = pResetVal;
				pTargetObject.HeatingDemandPerYear.OtherSinks = pResetVal;
				pTargetObject.HeatingDemandPerYear.SolarSources = pResetVal;
				pTargetObject.HeatingDemandPerYear.InternalSources = pResetVal;
				pTargetObject.HeatingDemandPerYear.OtherSources = pResetVal;
				pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor = pResetVal;
				if (pTargetObject.CoolingDemandPerYear == null)
				{
					pTargetObject.CoolingDemandPerYear = new ThermalDemandQuantities();
				}
				pTargetObject.CoolingDemandPerYear.Amount = pResetVal;
				pTargetObject.CoolingDemandPerYear.TransmissionSinks = pResetVal;
				pTargetObject.CoolingDemandPerYear.VentilationSinks = pResetVal;
				pTargetObject.CoolingDemandPerYear.OtherSinks = pResetVal;
				pTargetObject.CoolingDemandPerYear.SolarSources = pResetVal;
				pTargetObject.CoolingDemandPerYear.InternalSources = pResetVal;
				pTargetObject.CoolingDemandPerYear.OtherSources = pResetVal;
				pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor = pResetVal;
				pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod = pResetVal;
				pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod = pResetVal;
				pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod = pResetVal;
				pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod = pResetVal;
				if (pTargetObject.HeatingDemandPerYear.ThermalLoad == null)
				{
					pTargetObject.HeatingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = pResetVal;
				pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea = pResetVal;
				if (pTargetObject.CoolingDemandPerYear.ThermalLoad == null)
				{
					pTargetObject.CoolingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = pResetVal;
				pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea = pResetVal;
			}
		}
	}
	public static class ExtensionUsageWeightedAverages
	{
		public static void ResetValues(this UsageWeightedAverages pTargetObject)
		{
			if (pTargetObject != null)
			{
				if (pTargetObject.DHW.HeatDemandDHW == null)
				{
					pTargetObject.DHW.HeatDemandDHW = new HeatDemandDHW();
				}
				pTargetObject.HoursOfUsage.Area = (pTargetObject.HoursOfUsage.AnnualPeriodOfUsage = (pTargetObject.HoursOfUsage.DailyHoursOfUsage = 0f));
				pTargetObject.RequiredTemperature.Area = (pTargetObject.RequiredTemperature.RoomSetTemperatureHeating = (pTargetObject.RequiredTemperature.RoomSetTemperatureCooling = 0f));
				pTargetObject.AirExchange.Area = (pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea = (pTargetObject.AirExchange.MinimumOutsideAirExchange = 0f));
				pTargetObject.AirExchange.MinimumOutsideAirVolumeFlow = 0f;
				pTargetObject.DHW.Area = (pTargetObject.DHW.DHWDemand = (pTargetObject.DHW.HeatDemandDHW.Wh_per_Ref_by_d = (pTargetObject.DHW.HeatDemandDHW.Wh_per_m2_by_d = (pTargetObject.DHW.HeatDemandDHW.kWh_per_m2_by_a = 0f))));
				pTargetObject.InternalLoads.Area = (pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices = 0f);
				pTargetObject.Lighting.Area = (pTargetObject.Lighting.LightingMaintenanceValue = 0f);
			}
		}

		public static void SumUpZoneValues(this UsageWeightedAverages pTargetObject, Zone pZone)
		{
			if (pTargetObject != null)
			{
				UsageBoundaryCondition usageBoundaryCondition = pZone.UsageBoundaryCondition;
				float netFloorArea = pZone.Geometry.NetFloorArea;
				if (pTargetObject.HoursOfUsage == null)
				{
					pTargetObject.HoursOfUsage = new UsageWeightedAverageValues();
				}
				pTargetObject.HoursOfUsage.AnnualPeriodOfUsage += usageBoundaryCondition.AnnualPeriodOfUsage * netFloorArea;
				pTargetObject.HoursOfUsage.DailyHoursOfUsage += usageBoundaryCondition.DailyHoursOfUsage * netFloorArea;
				pTargetObject.HoursOfUsage.Area += netFloorArea;
				if (pTargetObject.RequiredTemperature == null)
				{
					pTargetObject.RequiredTemperature = new UsageWeightedAverageValues();
				}
				pTargetObject.RequiredTemperature.RoomSetTemperatureHeating += usageBoundaryCondition.RoomSetTemperatureHeating * netFloorArea;
				pTargetObject.RequiredTemperature.RoomSetTemperatureCooling += usageBoundaryCondition.RoomSetTemperatureCooling * netFloorArea;
				pTargetObject.RequiredTemperature.Area += netFloorArea;
				if (pTargetObject.AirExchange == null)
				{
					pTargetObject.AirExchange = new UsageWeightedAverageValues();
				}
				pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea += usageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea * netFloorArea;
				pTargetObject.AirExchange.MinimumOutsideAirExchange += usageBoundaryCondition.MinimumOutsideAirExchange * netFloorArea;
				pTargetObject.AirExchange.Area += netFloorArea;
				if (pTargetObject.DHW == null)
				{
					pTargetObject.DHW = new UsageWeightedAverageValues();
				}
				pTargetObject.DHW.DHWDemand += usageBoundaryCondition.DHWDemand * netFloorArea;
				if (pTargetObject.DHW.HeatDemandDHW == null)
				{
					pTargetObject.DHW.HeatDemandDHW = new HeatDemandDHW();
				}
				if (usageBoundaryCondition.HeatDemandDHW != null)
				{
					pTargetObject.DHW.HeatDemandDHW.Wh_per_Ref_by_d += usageBoundaryCondition.HeatDemandDHW.Wh_per_Ref_by_d * netFloorArea;
				}
				if (usageBoundaryCondition.HeatDemandDHW != null)
				{
					pTargetObject.DHW.HeatDemandDHW.Wh_per_m2_by_d += usageBoundaryCondition.HeatDemandDHW.Wh_per_m2_by_d * netFloorArea;
				}
				if (usageBoundaryCondition.HeatDemandDHW != null)
				{
					pTargetObject.DHW.HeatDemandDHW.kWh_per_m2_by_a += usageBoundaryCondition.HeatDemandDHW.kWh_per_m2_by_a * netFloorArea;
				}
				if (pTargetObject.InternalLoads == null)
				{
					pTargetObject.InternalLoads = new UsageWeightedAverageValues();
				}
				pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices += usageBoundaryCondition.HeatInputFromPersonsAndTechnicalDevices * netFloorArea;
				pTargetObject.InternalLoads.Area += netFloorArea;
				if (pTargetObject.Lighting == null)
				{
					pTargetObject.Lighting = new UsageWeightedAverageValues();
				}
				pTargetObject.Lighting.LightingMaintenanceValue += usageBoundaryCondition.LightingMaintenanceValue * netFloorArea;
				pTargetObject.Lighting.Area += netFloorArea;
			}
		}

		private static bool IsSum(float[] pArr)
		{
			float sum = 0f;
			System.Array.ForEach<float>(pArr, delegate(float s)
			{
				sum += s;
			});
			return sum != 0f;
		}

		public static void CalculateAverage(this UsageWeightedAverages pTargetObject, float pTotalArea)
		{
			if (pTargetObject != null)
			{
				if (pTargetObject.HoursOfUsage.Area != 0f)
				{
					pTargetObject.HoursOfUsage.AnnualPeriodOfUsage /= pTargetObject.HoursOfUsage.Area;
					pTargetObject.HoursOfUsage.DailyHoursOfUsage /= pTargetObject.HoursOfUsage.Area;
				}
				if (pTargetObject.RequiredTemperature.Area != 0f)
				{
					pTargetObject.RequiredTemperature.RoomSetTemperatureHeating /= pTargetObject.RequiredTemperature.Area;
					pTargetObject.RequiredTemperature.RoomSetTemperatureCooling /= pTargetObject.RequiredTemperature.Area;
				}
				if (pTargetObject.AirExchange.Area != 0f)
				{
					pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea /= pTargetObject.AirExchange.Area;
					pTargetObject.AirExchange.MinimumOutsideAirExchange /= pTargetObject.AirExchange.Area;
				}
				if (pTotalArea != 0f)
				{
					pTargetObject.DHW.DHWDemand /= pTotalArea;
					pTargetObject.DHW.HeatDemandDHW.Wh_per_Ref_by_d /= pTotalArea;
					pTargetObject.DHW.HeatDemandDHW.Wh_per_m2_by_d /= pTotalArea;
					pTargetObject.DHW.HeatDemandDHW.kWh_per_m2_by_a /= pTotalArea;
				}
				if (pTargetObject.InternalLoads.Area != 0f)
				{
					pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices /= pTargetObject.InternalLoads.Area;
				}
				if (pTargetObject.Lighting.Area != 0f)
				{
					pTargetObject.Lighting.LightingMaintenanceValue /= pTargetObject.Lighting.Area;
				}
			}
		}
	}
}
namespace CyvaNo
{
	[GeneratedCode("Xsd2Code", "3.4.1")]
	[DesignerCategory("code")]
	[XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
	[XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[Serializable]
	public class Zones
	{
		private List<Zone> zoneField = new List<Zone>();

		[XmlElement("Zone", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[ComVisible(false)]
		public List<Zone> Zone
		{
			get
			{
				return this.zoneField;
			}
			set
			{
				this.zoneField = value;
			}
		}
	}
}
namespace CyvaNo.Schema
{
	public class Validation
	{
		private XmlSchema schemaField;

		public XmlSchema Schema
		{
			get
			{
				this.schemaField = new XmlSchema();
				return this.schemaField;
			}
		}

		private static void ValidationCallback(object sender, ValidationEventArgs args)
		{
			if (args.Severity == XmlSeverityType.Warning)
			{
				Console.Write("WARNING: ");
			}
			else if (args.Severity == XmlSeverityType.Error)
			{
				Console.Write("ERROR: ");
			}
			Console.WriteLine(args.Message);
		}

		public object Supplement3ReaderSettings()
		{
			XmlReaderSettings xmlReaderSettings = new XmlReaderSettings();
			xmlReaderSettings.Schemas.Add(this.Schema);
			xmlReaderSettings.ValidationType = ValidationType.Schema;
			xmlReaderSettings.ValidationEventHandler += Validation.ValidationCallback;
			return xmlReaderSettings;
		}
	}
}
