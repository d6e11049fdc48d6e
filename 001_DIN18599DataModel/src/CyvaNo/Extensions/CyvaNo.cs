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
			bool num = pTargetObject == null;
			if (num)
			{
				return;
			}
			bool num2 = pSourceObject.HeatingPeriod != null;
			if (num2)
			{
				bool num3 = pTargetObject.HeatingPeriod == null;
				if (num3)
				{
					pTargetObject.HeatingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.HeatingPeriod.LenghtOfPeriod += pSourceObject.HeatingPeriod.LenghtOfPeriod;
				pTargetObject.HeatingPeriod.MeanInternalTemperature += pSourceObject.HeatingPeriod.MeanInternalTemperature;
				pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod += pSourceObject.HeatingPeriod.MeanTotalAirChangeInPeriod;
			}
			bool num4 = pSourceObject.CoolingPeriod != null;
			if (num4)
			{
				bool num5 = pTargetObject.CoolingPeriod == null;
				if (num5)
				{
					pTargetObject.CoolingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.CoolingPeriod.LenghtOfPeriod += pSourceObject.CoolingPeriod.LenghtOfPeriod;
				pTargetObject.CoolingPeriod.MeanInternalTemperature += pSourceObject.CoolingPeriod.MeanInternalTemperature;
				pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod += pSourceObject.CoolingPeriod.MeanTotalAirChangeInPeriod;
			}
			bool num6 = pSourceObject.HeatingDemandPerYear != null;
			if (num6)
			{
				bool num7 = pTargetObject.HeatingDemandPerYear == null;
				if (num7)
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
				bool num8 = pTargetObject.HeatingDemandPerYear.ThermalLoad == null;
				if (num8)
				{
					pTargetObject.HeatingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad += pSourceObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad;
				pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea += pSourceObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea * fFactor;
			}
			bool num9 = pSourceObject.CoolingDemandPerYear != null;
			if (num9)
			{
				bool num10 = pTargetObject.CoolingDemandPerYear == null;
				if (num10)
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
				bool num11 = pTargetObject.CoolingDemandPerYear.ThermalLoad == null;
				if (num11)
				{
					pTargetObject.CoolingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad += pSourceObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad;
				pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea += pSourceObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea * fFactor;
			}
		}

		public static void CalculateAverageDemandValues(this ThermalDemandCharacteristics pTargetObject, float pFactor, float pFactor2)
		{
			bool flag = pTargetObject == null;
			if (!flag)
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
			bool flag = pTargetObject == null;
			if (!flag)
			{
				bool flag2 = pTargetObject.HeatingPeriod == null;
				if (flag2)
				{
					pTargetObject.HeatingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.HeatingPeriod.LenghtOfPeriod = (int)pResetVal;
				pTargetObject.HeatingPeriod.MeanInternalTemperature = pResetVal;
				pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod = pResetVal;
				bool flag3 = pTargetObject.CoolingPeriod == null;
				if (flag3)
				{
					pTargetObject.CoolingPeriod = new KeyBalanceSheetData();
				}
				pTargetObject.CoolingPeriod.LenghtOfPeriod = (int)pResetVal;
				pTargetObject.CoolingPeriod.MeanInternalTemperature = pResetVal;
				pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod = pResetVal;
				bool flag4 = pTargetObject.HeatingDemandPerYear == null;
				if (flag4)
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
				bool flag5 = pTargetObject.CoolingDemandPerYear == null;
				if (flag5)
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
				bool flag6 = pTargetObject.HeatingDemandPerYear.ThermalLoad == null;
				if (flag6)
				{
					pTargetObject.HeatingDemandPerYear.ThermalLoad = new ThermalLoad();
				}
				pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = pResetVal;
				pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea = pResetVal;
				bool flag7 = pTargetObject.CoolingDemandPerYear.ThermalLoad == null;
				if (flag7)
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
			bool flag = pTargetObject == null;
			if (!flag)
			{
				bool flag2 = pTargetObject.DHW.HeatDemandDHW == null;
				if (flag2)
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
			bool flag = pTargetObject == null;
			if (!flag)
			{
				UsageBoundaryCondition usageBoundaryCondition = pZone.UsageBoundaryCondition;
				float num = (float)pZone.Geometry.NetFloorArea;
				bool flag2 = pTargetObject.HoursOfUsage == null;
				if (flag2)
				{
					pTargetObject.HoursOfUsage = new UsageWeightedAverageValues();
				}
				pTargetObject.HoursOfUsage.AnnualPeriodOfUsage += usageBoundaryCondition.AnnualPeriodOfUsage * num;
				pTargetObject.HoursOfUsage.DailyHoursOfUsage += usageBoundaryCondition.DailyHoursOfUsage * num;
				pTargetObject.HoursOfUsage.Area += num;
				bool flag3 = pTargetObject.RequiredTemperature == null;
				if (flag3)
				{
					pTargetObject.RequiredTemperature = new UsageWeightedAverageValues();
				}
				pTargetObject.RequiredTemperature.RoomSetTemperatureHeating += usageBoundaryCondition.RoomSetTemperatureHeating * num;
				pTargetObject.RequiredTemperature.RoomSetTemperatureCooling += usageBoundaryCondition.RoomSetTemperatureCooling * num;
				pTargetObject.RequiredTemperature.Area += num;
				bool flag4 = pTargetObject.AirExchange == null;
				if (flag4)
				{
					pTargetObject.AirExchange = new UsageWeightedAverageValues();
				}
				pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea += usageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea * num;
				pTargetObject.AirExchange.MinimumOutsideAirExchange += usageBoundaryCondition.MinimumOutsideAirExchange * num;
				pTargetObject.AirExchange.Area += num;
				bool flag5 = pTargetObject.DHW == null;
				if (flag5)
				{
					pTargetObject.DHW = new UsageWeightedAverageValues();
				}
				pTargetObject.DHW.DHWDemand += usageBoundaryCondition.DHWDemand * num;
				bool flag6 = pTargetObject.DHW.HeatDemandDHW == null;
				if (flag6)
				{
					pTargetObject.DHW.HeatDemandDHW = new HeatDemandDHW();
				}
				bool flag7 = usageBoundaryCondition.HeatDemandDHW != null;
				if (flag7)
				{
					pTargetObject.DHW.HeatDemandDHW.Wh_per_Ref_by_d += usageBoundaryCondition.HeatDemandDHW.Wh_per_Ref_by_d * num;
				}
				bool flag8 = usageBoundaryCondition.HeatDemandDHW != null;
				if (flag8)
				{
					pTargetObject.DHW.HeatDemandDHW.Wh_per_m2_by_d += usageBoundaryCondition.HeatDemandDHW.Wh_per_m2_by_d * num;
				}
				bool flag9 = usageBoundaryCondition.HeatDemandDHW != null;
				if (flag9)
				{
					pTargetObject.DHW.HeatDemandDHW.kWh_per_m2_by_a += usageBoundaryCondition.HeatDemandDHW.kWh_per_m2_by_a * num;
				}
				bool flag10 = pTargetObject.InternalLoads == null;
				if (flag10)
				{
					pTargetObject.InternalLoads = new UsageWeightedAverageValues();
				}
				pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices += usageBoundaryCondition.HeatInputFromPersonsAndTechnicalDevices * num;
				pTargetObject.InternalLoads.Area += num;
				bool flag11 = pTargetObject.Lighting == null;
				if (flag11)
				{
					pTargetObject.Lighting = new UsageWeightedAverageValues();
				}
				pTargetObject.Lighting.LightingMaintenanceValue += usageBoundaryCondition.LightingMaintenanceValue * num;
				pTargetObject.Lighting.Area += num;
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
			bool flag = pTargetObject == null;
			if (!flag)
			{
				bool flag2 = pTargetObject.HoursOfUsage.Area != 0f;
				if (flag2)
				{
					pTargetObject.HoursOfUsage.AnnualPeriodOfUsage /= pTargetObject.HoursOfUsage.Area;
					pTargetObject.HoursOfUsage.DailyHoursOfUsage /= pTargetObject.HoursOfUsage.Area;
				}
				bool flag3 = pTargetObject.RequiredTemperature.Area != 0f;
				if (flag3)
				{
					pTargetObject.RequiredTemperature.RoomSetTemperatureHeating /= pTargetObject.RequiredTemperature.Area;
					pTargetObject.RequiredTemperature.RoomSetTemperatureCooling /= pTargetObject.RequiredTemperature.Area;
				}
				bool flag4 = pTargetObject.AirExchange.Area != 0f;
				if (flag4)
				{
					pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea /= pTargetObject.AirExchange.Area;
					pTargetObject.AirExchange.MinimumOutsideAirExchange /= pTargetObject.AirExchange.Area;
				}
				bool flag5 = pTotalArea != 0f;
				if (flag5)
				{
					pTargetObject.DHW.DHWDemand /= pTotalArea;
					pTargetObject.DHW.HeatDemandDHW.Wh_per_Ref_by_d /= pTotalArea;
					pTargetObject.DHW.HeatDemandDHW.Wh_per_m2_by_d /= pTotalArea;
					pTargetObject.DHW.HeatDemandDHW.kWh_per_m2_by_a /= pTotalArea;
				}
				bool flag6 = pTargetObject.InternalLoads.Area != 0f;
				if (flag6)
				{
					pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices /= pTargetObject.InternalLoads.Area;
				}
				bool flag7 = pTargetObject.Lighting.Area != 0f;
				if (flag7)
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
