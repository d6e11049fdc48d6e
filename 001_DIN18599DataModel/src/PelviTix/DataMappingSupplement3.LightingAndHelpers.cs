/*
 * Copies a finished building calculation (calculatedBuilding) into the report model
 * (reportProject) and supplies the lookups that mapping needs. Small helpers turn enum values and
 * codes into German display text. Other helpers find the heating unit tied to a domestic hot water
 * unit and judge whether it matters, using its annual energy results. SetDaylightCharacteristics
 * builds the building's lighting section in one pass over all zones and their lighting domains: it
 * sums area-weighted totals and adds one report area per domain. It then turns those sums into
 * building-wide values and hands over to SetLightingEnergyBalance. Report areas are created only
 * for zones already present in reportProject.Building, so those zones must be mapped before this
 * runs.
 */
using System;
using System.Collections.Generic;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P3Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P5Enums;
using static DIN18599DataModel.DIN18599Enumerations.P4Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;
using static DIN18599DataModel.DIN18599Enumerations.P9Enums;

namespace PelviTix
{
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
        /// <summary>
        /// Only the two within-zone boundary kinds map to inside the thermal envelope; every other
        /// value, including numbers with no enum member, maps to outside.
        /// </summary>
        private CyvaNo.enumLocationOfComponent GetPositionOfMSR(HAmbientType enumBoundaryHeatedType)
        {
            if ((enumBoundaryHeatedType == HAmbientType.WithinZoneOrZones) ||
                (enumBoundaryHeatedType == HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding))
            {
                return CyvaNo.enumLocationOfComponent.innerhalbderthermischenHuelle;
            }
            else
            {
                return CyvaNo.enumLocationOfComponent.ausserhalbderthermischenHuelle;
            }
        }

        /// <summary>
        /// Overload for stored short codes; the cast is not range-checked, so an undefined code
        /// ends up as outside.
        /// </summary>
        private CyvaNo.enumLocationOfComponent GetPositionOfMSR(short sEnumBoundaryHeatedType)
        {
            return GetPositionOfMSR((HAmbientType)sEnumBoundaryHeatedType);

        }

        /// <summary>
        /// Fills the passed object in place and returns that same instance. Length, width and floor
        /// count become text with two decimals, and zero or negative input gives "k.A." instead.
        /// Floor height and net floor area are copied as numbers. Example: fL 12.345 gives "12.35",
        /// sn_G 3 gives "3.00".
        /// </summary>
        private CyvaNo.CharacteristicGeometry GetCharacteristicGeometryOfMSR(CyvaNo.CharacteristicGeometry cgMSR, P0Geometry geometryMSR)
        {
            cgMSR.CharacteristicLength=(geometryMSR.fL>0)?(geometryMSR.fL.ToString("f2")):("k.A.");
            cgMSR.CharacteristicWidth=(geometryMSR.fB>0)?(geometryMSR.fB.ToString("f2")):("k.A.");
            cgMSR.FloorHeight= geometryMSR.fh_G;
            cgMSR.NetFloorArea=geometryMSR.fA_NGF;
            cgMSR.NumberOfFloors=(geometryMSR.sn_G>0)?(geometryMSR.sn_G.ToString("f2")):("k.A.");

            return cgMSR;

        }

        /// <summary>
        /// All four no-insulation variants share one label; any value not listed falls to the
        /// default label.
        /// </summary>
        private string GetHdPipeInsulationAsString(HdPipeInsulation enumHdPipeInsulation)
        {
            switch (enumHdPipeInsulation)
            {
                case HdPipeInsulation.ClassAfter1995:
                    return "Nach 1995";
                case HdPipeInsulation.Class1980to1995:
                    return "1980-1995";
                case HdPipeInsulation.ClassBefore1980:
                    return "Bis 1980";
                case HdPipeInsulation.NoInsulation:
                case HdPipeInsulation.NoInsulationRunOuterWallUninsulated:
                case HdPipeInsulation.NoInsulationRunOuterWallWithExternalInsulation:
                case HdPipeInsulation.NoInsulationRunOuterWallWithUValue:
                    return "Ungedämmt";
                default:
                    return "Nicht vorhanden";
            }
        }

        /// <summary>
        /// Only evaporative and dry recooling have labels; any other code yields an empty string
        /// rather than null.
        /// </summary>
        private string GetRecoolingTypeAsString(short sType)
        {
            switch ((ChillerRecooling)sType)
            {
                case ChillerRecooling.Evaporation:
                    return "Verdunstungsrückkühler";
                case ChillerRecooling.Dry:
                    return "Trockenrückkühler";
                default:
                    return "";
            }
        }

        /// <summary>
        /// Searches in two stages and returns the first match. The first stage looks for a heating
        /// unit with a generator that names this DHW unit's object ID, so if several heating units
        /// do, the one enumerated first in UnitHeating wins. Returns null when neither stage finds
        /// a unit, and the callers below read null as not relevant or not available.
        /// </summary>
        private DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit GetHeatUnitRelatedToDHWUnit(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit dhwGenerationUnit)
        {
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit heatingUnit in calculatedBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent g in heatingUnit.Generators)
                {
                    if (g.strLinkedDHWUnitID == dhwGenerationUnit.strObjectID)
                    {
                        return heatingUnit;
                    }
                }
            }
            // Fallback used only when no heating unit links back: the first generator of the DHW
            // unit that is linked to heating supplies its LinkedUnit.
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent g in dhwGenerationUnit.Generators)
            {
                if (g is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating)
                {
                    return (g as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating).LinkedUnit;
                }
            }
            return null;
        }

        private bool GenerationUnitDHWrelevant(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit dhwGenerationUnit)
        {
            return GenerationUnitDHWrelevant(GetHeatUnitRelatedToDHWUnit(dhwGenerationUnit));
        }

        private bool GenerationUnitDHWrelevant(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit heatingUnit)
        {
            // The 0.0001 threshold makes tiny annual values count as no contribution; for example
            // 0.00005 gives false and 0.001 gives true.
            return ((heatingUnit != null) && (heatingUnit.ResultsEnergy.Annual.fQ_h_ac.b > 0.0001f));
        }

        private bool GenerationUnitSystemRelevant(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit dhwGenerationUnit)
        {
            return GenerationUnitSystemRelevant(GetHeatUnitRelatedToDHWUnit(dhwGenerationUnit));
        }

        private bool GenerationUnitSystemRelevant(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit heatingUnit)
        {
            // Same null guard and threshold as the DHW test, applied to the annual fQ_h_r value.
            return ((heatingUnit != null) && (heatingUnit.ResultsEnergy.Annual.fQ_h_r.b > 0.0001f));
        }

        private bool GenerationUnitAvailable(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit dhwGenerationUnit)
        {
            return GetHeatUnitRelatedToDHWUnit(dhwGenerationUnit) != null;
        }

        private bool GenerationUnitHeatingRelevant(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit heatingUnit)
        {
            // Unlike the overloads above this reads heatingUnit directly, so it needs a non-null
            // unit; any positive annual fQ_h.b counts.
            return heatingUnit.ResultsEnergy.Annual.fQ_h.b > 0;
        }

        private bool HeatingSystemIsCombinedWithDHW(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit heatingUnit)
        {
            // Checks generators in order and stops at the first that either names a linked DHW
            // unit or is a boiler with a positive DHW fraction; an empty generator list gives
            // false.
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent g in heatingUnit.Generators)
            {
                if (g.strLinkedDHWUnitID != "")
                {
                    return true;
                }
                if ((g is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent) && ((g as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).fGeneratorFractionDHW.fValue > 0))
                {
                    return true;
                }
            }
            return false;
        }

        private string GetTypeOfColdGenerator(DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent coldGenerator)
        {
            string strTypeOfMSR = "";
            return strTypeOfMSR;
        }

        private string GetEnergySourceTypeFromChillerGenerator(string strEnergySourceID)
        {
            // An unknown ID yields an empty string, so the result is never null.
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource energySource = calculatedBuilding.GetEnergySource(strEnergySourceID);
            if (energySource == null)
            {
                return "";
            }
            else
            {
                return energySource.strName;
            }
        }

        private void SetDaylightCharacteristics()
        {
            CyvaNo.Building buildingMSR = reportProject.Building;
            {
                // Counters and sums start at zero and grow inside the loop. The section is
                // attached to the building before the loop, so it exists even when no zone has
                // lighting results.
                CyvaNo.Lighting lightingMSR = new CyvaNo.Lighting()
                {
                    NumberOfZones = 0,
                    NumberOfLightingAreas = 0,
                    FullOperatingTimeOfLighting = 0,
                };
                lightingMSR.EnergyBalance = new CyvaNo.LightingEnergyBalance()
                {
                    TotalServicedArea = 0
                };
                lightingMSR.Characteristics = new CyvaNo.LightingCharacteristics()
                {
                    LightingMaintenanceValue = 0,
                    RatedElectricalEfficiencyCharacteristicValue = 0,
                    RatedElectricalEfficiency = 0
                };
                lightingMSR.Areas = new List<CyvaNo.LightingArea>();
                buildingMSR.Lighting = lightingMSR;
                // l2 refers to the same object as lightingMSR, so the updates below change the
                // attached section.
                CyvaNo.Lighting l2 = lightingMSR;

                CyvaNo.LightingArea tempMSR = null;
                int iIndex = 1;

                // Only zones with lighting results are counted. Totals grow for every domain of
                // such a zone, even when the zone is missing from the report and no area is
                // created. The totals can therefore cover more domains than Areas lists.
                foreach (P0Zone zone in calculatedBuilding.Zones.Values)
                {
                    if (zone.P4LightingResults != null)
                    {
                        l2.NumberOfZones++;
                        foreach (DIN18599DataModel.P4Lighting.P4LightingDomain lightindDomain in zone.LightingDomains.Values)
                        {
                            l2.NumberOfLightingAreas++;
                            l2.EnergyBalance.TotalServicedArea += lightindDomain.fA;
                            // Maintenance value and power are summed weighted by area and divided
                            // by the total area after the loop. Example: 100 m² at 500 and 50 m²
                            // at 300 give 65000, and 65000 / 150 is about 433.3.
                            l2.Characteristics.LightingMaintenanceValue += lightindDomain.ResultsParameterLightingDomain.fE_m * lightindDomain.fA;
                            l2.Characteristics.RatedElectricalEfficiency += lightindDomain.fp * lightindDomain.fA;
                            if (reportProject.Building.GetZoneByID(zone.strObjectID) != null)
                            {
                                tempMSR = new CyvaNo.LightingArea()
                                {
                                    ContainingZone = reportProject.Building.GetZoneByID(zone.strObjectID).Link(),
                                    Description = lightindDomain.strName,
                                    Name = lightindDomain.strName
                                };
                                // The index counts only created areas, starts at 1 and runs on
                                // across all zones.
                                tempMSR.Index = iIndex++;
                                tempMSR.Prefix = CyvaNo.enumCodePrefix.L;
                                tempMSR.LightsAndBallasts = lightindDomain.ArtificialLighting.strName;
                                tempMSR.TypeOfLighting = lightindDomain.LightingControl.strName;
                                tempMSR.SolarProtectionSolution = "";
                                // Stores the enum member name as text.
                                tempMSR.AutomaticLightControl = lightindDomain.LightingControl.enumDaylightDependingControl.ToString();
                                tempMSR.Geometry = new CyvaNo.LightingGeometry()
                                {
                                    Area = lightindDomain.fA,
                                    DaylightSuppliedArea = lightindDomain.fA_TL,
                                    DaylightSuppliedAreaShare = lightindDomain.fA_TL / lightindDomain.fA * 100,
                                    ShareOfZone = lightindDomain.fA / zone.Geometry.fA_NGF,
                                    WindowArrangement = ""
                                };
                                tempMSR.DaylightCharacteristic = new CyvaNo.DaylightCharacteristic()
                                {
                                    AverageQuotient = lightindDomain.Daylighting.fD_RB,
                                    SupplyClassification = GetDaylightSupplyClassificationString(lightindDomain.Daylighting.fD_RB),
                                    SupplyFactor = lightindDomain.fC_TL_Vers
                                };
                                // Full operating time is the annual energy divided by installed
                                // power, fp per area times area, then multiplied by 1000 and
                                // truncated by the int cast. Example: 2000 / 10 / 100 = 2, so the
                                // result is 2000.
                                tempMSR.FullOperationTime = (int)((lightindDomain.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValue / lightindDomain.fp / lightindDomain.fA) * 1000);
                                tempMSR.Characteristics = new CyvaNo.LightingCharacteristics()
                                {
                                    LightingMaintenanceValue = lightindDomain.ResultsParameterLightingDomain.fE_m,
                                    RatedElectricalEfficiency = lightindDomain.fp * lightindDomain.fA,
                                    RatedElectricalEfficiencyCharacteristicValue = lightindDomain.fp / lightindDomain.ResultsParameterLightingDomain.fE_m * 100,
                                    RatedElectricalEfficiencyPerArea = lightindDomain.fp
                                };
                                l2.Areas.Add(tempMSR);

                                // Domes, sheds and any fenestration on an element inclined 60 or
                                // less set bRoofLight. Other fenestration on an element inclined
                                // more than 60 sets the other flag. The continue statements come
                                // last in the loop body, so every fenestration system is still
                                // visited.
                                bool bRoofLight = false, bWindowsInwardsPitchedBy30To60Deg = false;

                                // Elements come from the domain's own list, or from the parent
                                // zone when the zone flag is set. With the flag set and no parent
                                // zone, both flags stay false and the arrangement becomes "keine".
                                if (zone.UseConstructionElementsFromZoneForAllLightingDomains == false)
                                {
                                    foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement ce in lightindDomain.ConstructionElements)
                                    {
                                        foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                                        {
                                            if (fs is P0RoofLightDome)
                                            {
                                                bRoofLight = true;
                                                continue;
                                            }
                                            if (fs is P0RoofLightShed)
                                            {
                                                bRoofLight = true;
                                                continue;
                                            }
                                            if (ce.fIncline > 60)
                                            {
                                                bWindowsInwardsPitchedBy30To60Deg = true;
                                            }
                                            else
                                            {
                                                bRoofLight = true;
                                                continue;
                                            }

                                        }
                                    }
                                }
                                else
                                {
                                    if (lightindDomain.ParentZone != null)
                                    {
                                        foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement ce in lightindDomain.ParentZone.ConstructionElements.Values)
                                        {
                                            foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                                            {
                                                if (fs is P0RoofLightDome)
                                                {
                                                    bRoofLight = true;
                                                    continue;
                                                }
                                                if (fs is P0RoofLightShed)
                                                {
                                                    bRoofLight = true;
                                                    continue;
                                                }
                                                if (ce.fIncline > 60)
                                                {
                                                    bWindowsInwardsPitchedBy30To60Deg = true;
                                                }
                                                else
                                                {
                                                    bRoofLight = true;
                                                    continue;
                                                }
                                            }
                                        }

                                    }
                                }
                                // The two flags give four labels: facade with rooflight, facade
                                // only, rooflight only, or none.
                                if (bWindowsInwardsPitchedBy30To60Deg)
                                {
                                    if (bRoofLight)
                                    {
                                        tempMSR.Geometry.WindowArrangement = "Fassade, Oberlicht";
                                    }
                                    else
                                    {
                                        tempMSR.Geometry.WindowArrangement = "Fassade";
                                    }
                                }
                                else
                                {
                                    if (bRoofLight)
                                    {
                                        tempMSR.Geometry.WindowArrangement = "Oberlicht";
                                    }
                                    else
                                    {
                                        tempMSR.Geometry.WindowArrangement = "keine";
                                    }
                                }
                            }
                        }
                    }
                }

                // Building-wide operating time is lighting final energy divided by the summed
                // power, times 1000. Without any power it stays 0, which avoids a division by
                // zero.
                if (l2.Characteristics.RatedElectricalEfficiency > 0)
                {
                    l2.FullOperatingTimeOfLighting = (int)((calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue / l2.Characteristics.RatedElectricalEfficiency) * 1000);
                }
                if (l2.EnergyBalance.TotalServicedArea > 0)
                {
                    // Turns the area-weighted sum into an area-weighted mean.
                    l2.Characteristics.LightingMaintenanceValue /= l2.EnergyBalance.TotalServicedArea;
                }
                if (l2.EnergyBalance.TotalServicedArea > 0)
                {
                    // This must run before the division by 1000 below, or the per-area value would
                    // also shrink a thousandfold. Example: 100 × 10 + 50 × 6 = 1300 and 1300 / 150
                    // ≈ 8.67, after which the total becomes 1.3.
                    l2.Characteristics.RatedElectricalEfficiencyPerArea = l2.Characteristics.RatedElectricalEfficiency / l2.EnergyBalance.TotalServicedArea;
                }
                l2.Characteristics.RatedElectricalEfficiency /= 1000;
            }
            // This relies on reportProject.Building.Lighting having been created above.
            SetLightingEnergyBalance();

        }

        private void SetLightingEnergyBalance()
        {
            // Fills the energy balance object created by SetDaylightCharacteristics;
            // TotalServicedArea set there is kept, and the conditioned area is added here.
            CyvaNo.LightingEnergyBalance leb = reportProject.Building.Lighting.EnergyBalance;
            leb.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // f and f_in carry the same final energy, f_self is fixed at 0, and the overhead is
            // final minus net energy. Example: 120 final and 100 net give 20.
            leb.EnergyAbsolute = new CyvaNo.BaseEnergyForConditionedAreas()
            {
                b = calculatedBuilding.NetEnergy.Lighting.fValue,
                f = calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                OverheadOfSystem = calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue - calculatedBuilding.NetEnergy.Lighting.fValue,
                f_in = calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                f_self = 0
            };
            // Only f_in is set: final over net energy, for example 120 / 100 = 1.2. It is 0 when
            // net energy is zero or negative.
            leb.ExpenditureNumber = new CyvaNo.BaseEnergyForConditionedAreas()
            {
                f_in = (leb.EnergyAbsolute.b > 0) ? (leb.EnergyAbsolute.f_in / leb.EnergyAbsolute.b) : 0
            };
        }

        /// <summary>
        /// The thresholds are inclusive lower bounds checked from the top: 6 and up gives "gut", 4
        /// up to 6 "mittel", 2 up to 4 "gering", and anything lower, including NaN, "keine".
        /// Example: 5.99 gives "mittel".
        /// </summary>
        private string GetDaylightSupplyClassificationString(float fDaylightSupplyClasification)
        {
            if (fDaylightSupplyClasification >= 6)
            {
                return "gut";
            }
            if (fDaylightSupplyClasification >= 4)
            {
                return "mittel";
            }
            if (fDaylightSupplyClasification >= 2)
            {
                return "gering";
            }
            return "keine";
        }

    }
}
