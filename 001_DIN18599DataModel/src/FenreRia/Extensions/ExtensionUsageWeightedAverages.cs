using System.Collections.Generic;
using System.Linq;

namespace FenreRia.Extensions
{
    /// <summary>
    /// Builds net-floor-area-weighted averages of the zone usage profiles and combines the hot
    /// water demand.
    /// </summary>
    public static class ExtensionUsageWeightedAverages
    {
        /// <summary>
        /// Clears the sums before a new pass. Unlike SumUpZoneValues it does not create missing
        /// groups, so every group must already exist. DHW is replaced by a new object.
        /// </summary>
        public static void ResetValues(this UsageWeightedAverages pTargetObject)
        {
            if (pTargetObject == null) return;

            // MinimumOutsideAirVolumeFlow is cleared in the air exchange line below, but
            // SumUpZoneValues never adds to it.
            pTargetObject.HoursOfUsage.Area = pTargetObject.HoursOfUsage.AnnualPeriodOfUsage = pTargetObject.HoursOfUsage.DailyHoursOfUsage = 0.0f;
            // required condition
            pTargetObject.RequiredTemperature.Area = pTargetObject.RequiredTemperature.RoomSetTemperatureHeating = pTargetObject.RequiredTemperature.RoomSetTemperatureCooling = 0.0f;
            // air exchange
            pTargetObject.AirExchange.Area = pTargetObject.AirExchange.MinimumOutsideAirExchange = pTargetObject.AirExchange.MinimumOutsideAirVolumeFlow = pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea = 0.0f;
            //internal load
            pTargetObject.InternalLoads.Area = pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices = 0.0f;
            //lighting
            pTargetObject.Lighting.Area = pTargetObject.Lighting.LightingMaintenanceValue = 0.0f;

            pTargetObject.DHW = new SuppliedDHWDemand();
        }

        /// <summary>
        /// Adds one zone's profile values multiplied by its net floor area and adds that area to
        /// each group's Area, so CalculateAverage can divide value sum by area sum. pZone, its
        /// Geometry and its UserProfile must not be null.
        /// </summary>
        public static void SumUpZoneValues(this UsageWeightedAverages pTargetObject, Zone pZone)
        {
            if (pTargetObject == null) return;

            // The net floor area is the weight; a zone of area 0 adds nothing to the averages.
            var weight = (float)pZone.Geometry.NetFloorArea;
            var userProfile = pZone.UserProfile;
            // usage profile
            if (pTargetObject.HoursOfUsage == null) pTargetObject.HoursOfUsage = new UsageWeightedAverageValues();
            pTargetObject.HoursOfUsage.AnnualPeriodOfUsage += userProfile.AnnualPeriodOfUsage * weight;
            pTargetObject.HoursOfUsage.DailyHoursOfUsage += userProfile.DailyHoursOfUsage * weight;
            pTargetObject.HoursOfUsage.Area += weight;
            // required condition
            if (pTargetObject.RequiredTemperature == null) pTargetObject.RequiredTemperature = new UsageWeightedAverageValues();
            pTargetObject.RequiredTemperature.RoomSetTemperatureHeating += userProfile.RoomSetTemperatureHeating * weight;
            pTargetObject.RequiredTemperature.RoomSetTemperatureCooling += userProfile.RoomSetTemperatureCooling * weight;
            pTargetObject.RequiredTemperature.Area += weight;
            // air exchange
            if (pTargetObject.AirExchange == null) pTargetObject.AirExchange = new UsageWeightedAverageValues();
            pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea += userProfile.MinimumOutsideAirVolumeFlowRelatedToArea * weight;
            pTargetObject.AirExchange.MinimumOutsideAirExchange += userProfile.MinimumOutsideAirExchange * weight;
            pTargetObject.AirExchange.Area += weight;
            //internal load
            if (pTargetObject.InternalLoads == null) pTargetObject.InternalLoads = new UsageWeightedAverageValues();
            pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices += userProfile.HeatInputFromPersonsAndTechnicalDevices * weight;
            pTargetObject.InternalLoads.Area += weight;
            //lighting
            if (pTargetObject.Lighting == null) pTargetObject.Lighting = new UsageWeightedAverageValues();
            pTargetObject.Lighting.LightingMaintenanceValue += userProfile.LightingMaintenanceValue * weight;
            pTargetObject.Lighting.Area += weight;
        }

        /// <summary>
        /// Divides each weighted sum by its group area. A group with Area 0 keeps its summed value,
        /// which is then 0 when it was reset first. pTotalArea is not used here.
        /// </summary>
        public static void CalculateAverage(this UsageWeightedAverages pTargetObject, float pTotalArea, List<SuppliedDHWDemand> pDHWDemands)
        {
            if (pTargetObject == null) return;

            if (pTargetObject.HoursOfUsage.Area != 0.0f)
            {
                pTargetObject.HoursOfUsage.AnnualPeriodOfUsage = pTargetObject.HoursOfUsage.AnnualPeriodOfUsage / pTargetObject.HoursOfUsage.Area;
                pTargetObject.HoursOfUsage.DailyHoursOfUsage = pTargetObject.HoursOfUsage.DailyHoursOfUsage / pTargetObject.HoursOfUsage.Area;
            }

            if (pTargetObject.RequiredTemperature.Area != 0.0f)
            {
                pTargetObject.RequiredTemperature.RoomSetTemperatureHeating = pTargetObject.RequiredTemperature.RoomSetTemperatureHeating / pTargetObject.RequiredTemperature.Area;
                pTargetObject.RequiredTemperature.RoomSetTemperatureCooling = pTargetObject.RequiredTemperature.RoomSetTemperatureCooling / pTargetObject.RequiredTemperature.Area;
            }

            if (pTargetObject.AirExchange.Area != 0.0f)
            {
                pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea = pTargetObject.AirExchange.MinimumOutsideAirVolumeFlowRelatedToArea / pTargetObject.AirExchange.Area;
                pTargetObject.AirExchange.MinimumOutsideAirExchange = pTargetObject.AirExchange.MinimumOutsideAirExchange / pTargetObject.AirExchange.Area;
            }

            if (pTargetObject.InternalLoads.Area != 0.0f)
            {
                pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices = pTargetObject.InternalLoads.HeatInputFromPersonsAndTechnicalDevices / pTargetObject.InternalLoads.Area;
            }

            if (pTargetObject.Lighting.Area != 0.0f)
            {
                pTargetObject.Lighting.LightingMaintenanceValue = pTargetObject.Lighting.LightingMaintenanceValue / pTargetObject.Lighting.Area;
            }

            //last dhw calc
            var saum = 0.0f;
            // With an empty list DHW stays as it was. When the areas sum to 0, the float divisions
            // below give NaN instead of throwing.
            if (pDHWDemands.Any())
            {
                // The area is assigned to saum before the other initialisers use it, because
                // object initialisers run in written order. Example: 100 m² at value 2 and 300 m²
                // at value 4 give (200 + 1200) / 400 = 3.5.
                pTargetObject.DHW = new SuppliedDHWDemand()
                {
                    AreaForDHWDemand = (saum = pDHWDemands.Select(a => a.AreaForDHWDemand).Sum())
                    ,
                    DHWReferenceValue = pDHWDemands.Select(a => a.DHWReferenceValue * a.AreaForDHWDemand).Sum() / saum
                    ,
                    DHWReferenceUnit = pDHWDemands.FirstOrDefault().DHWReferenceUnit
                    ,
                    DailyDHWDemandPerReferenceUnit = pDHWDemands.Select(a => a.DailyDHWDemandPerReferenceUnit * a.AreaForDHWDemand).Sum() / saum
                    ,
                    DailyDHWDemandPerArea = pDHWDemands.Select(a => a.DailyDHWDemandPerArea * a.AreaForDHWDemand).Sum() / saum
                    ,
                    YearlyDHWDemandPerArea = pDHWDemands.Select(a => a.YearlyDHWDemandPerArea * a.AreaForDHWDemand).Sum() / saum
                };
            }
        }
    }
}
