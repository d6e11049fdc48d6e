/*
 * Fills the report project's lighting section and project header from a calculated building.
 * Q_Lighting replaces the building's lighting record and walks every zone that has lighting
 * results and each of its lighting domains, adding area-weighted sums and building one lighting
 * area per domain whose zone also exists in the report building. It then turns the sums into
 * averages and calls Q_Lighting_EnergyBalance, which reads the record Q_Lighting created.
 * Q_Project copies the building name, picks project type and standard edition from the calculation
 * basis text, and sets software and climate details.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Xml.Serialization;

using TorlaFen;
using TorlaFen.AlveRelTemp;

using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;

using FenreRia;




namespace GarvoZa
{
    public partial class Supplement3DataMapping : IGarvoZa
    {
        /// <summary>
        /// Builds the lighting record from scratch on each call, so earlier lighting data on the
        /// report building is discarded; reportProject.Building must already be set.
        /// </summary>
        private void Q_Lighting()
        {
            FenreRia.Building cBuilding = this.reportProject.Building;
            // Counters start at zero because the loop below adds to them, and
            // FullOperatingTimeOfLighting stays 0 unless the summed rated efficiency ends up
            // positive.
            FenreRia.Lighting cLighting = cBuilding.Lighting = new FenreRia.Lighting
            {
                NumberOfZones = 0,
                NumberOfLightingAreas = 0,
                FullOperatingTimeOfLighting = 0
            };

            cLighting.EnergyBalance = new LightingEnergyBalance() { TotalServicedArea = 0 };
            cLighting.Characteristics = new LightingCharacteristics()
            {
                LightingMaintenanceValue = 0,
                RatedElectricalEfficiencyCharacteristicValue = 0,
                RatedElectricalEfficiency = 0
            };
            cLighting.Areas = new List<LightingArea>();

            // Same object as cLighting, so every change through this name lands on the report
            // building.
            FenreRia.Lighting Lightning = cLighting;
            LightingArea sCalculatedLightingArea = null;
            // Only increments when an area is actually added, so indices run 1, 2, 3 without gaps
            // even when some domains are skipped.
            int sLightingAreaIndex = 1;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone cZone in this.calculatedBuilding.Zones.Values)
            {
                // Zones without lighting results add nothing, neither to the counts nor to the
                // areas.
                if (cZone.P4LightingResults != null)
                {
                    Lightning.NumberOfZones += 1;

                    foreach (DIN18599DataModel.P4Lighting.P4LightingDomain sLightingDomain in cZone.LightingDomains.Values)
                    {
                        // Counted for every domain, even one whose zone is missing in the report
                        // building, so this count can exceed the number of entries in Areas.
                        Lightning.NumberOfLightingAreas += 1;
                        Lightning.EnergyBalance.TotalServicedArea += sLightingDomain.fA;
                        // Collects fE_m weighted by domain area and is divided by the total area
                        // after the loop; for example 100 at 500 and 50 at 300 give (50000 +
                        // 15000) / 150 ≈ 433.3.
                        Lightning.Characteristics.LightingMaintenanceValue += sLightingDomain.ResultsParameterLightingDomain.fE_m * sLightingDomain.fA;
                        // Sums fp times area over all domains, which feeds both the building's
                        // full operating time and the per-area value below.
                        Lightning.Characteristics.RatedElectricalEfficiency += sLightingDomain.fp * sLightingDomain.fA;

                        // A domain becomes a listed lighting area only if the report building has
                        // a zone with the same object ID.
                        if (this.reportProject.Building.GetZoneByID(cZone.strObjectID) != null)
                        {
                            LightingArea LA = new LightingArea
                            {
                                ContainingZone = this.reportProject.Building.GetZoneByID(cZone.strObjectID).Link(),
                                Description = sLightingDomain.strName,
                                Name = sLightingDomain.strName
                            };
                            LA.Index = sLightingAreaIndex++;
                            LA.Prefix = enumCodePrefix.L;
                            LA.LightsAndBallasts = sLightingDomain.ArtificialLighting.strName;
                            LA.TypeOfLighting = sLightingDomain.LightingControl.strName;
                            LA.SolarProtectionSolution = "";
                            LA.AutomaticLightControl = sLightingDomain.LightingControl.enumDaylightDependingControl.ToString();
                            // DaylightSuppliedAreaShare is a percentage (40 of 100 gives 40),
                            // while ShareOfZone stays a fraction of the zone's fA_NGF (100 of 400
                            // gives 0.25).
                            LA.Geometry = new LightingGeometry()
                            {
                                Area = sLightingDomain.fA,
                                DaylightSuppliedArea = sLightingDomain.fA_TL,
                                DaylightSuppliedAreaShare = sLightingDomain.fA_TL / sLightingDomain.fA * 100,
                                ShareOfZone = sLightingDomain.fA / cZone.Geometry.fA_NGF,
                                WindowArrangement = ""
                            };
                            // The class comes from the thresholds in daylightClass applied to the
                            // same fD_RB value.
                            LA.DaylightCharacteristic = new DaylightCharacteristic()
                            {
                                AverageQuotient = sLightingDomain.Daylighting.fD_RB,
                                SupplyClassification = daylightClass(sLightingDomain.Daylighting.fD_RB),
                                SupplyFactor = sLightingDomain.fC_TL_Vers,
                            };
                            // Lighting final energy divided by fp and area, scaled by 1000 and
                            // truncated to an integer; for example Q_l_f 2 with fp 10 and area 100
                            // gives 2 / 10 / 100 × 1000 = 2.
                            LA.FullOperationTime = (int)(sLightingDomain.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValue / sLightingDomain.fp / sLightingDomain.fA * 1000);
                            // The characteristic value is fp relative to fE_m times 100, so fp 10
                            // at fE_m 500 gives 2.
                            LA.Characteristics = new LightingCharacteristics()
                            {
                                LightingMaintenanceValue = sLightingDomain.ResultsParameterLightingDomain.fE_m,
                                RatedElectricalEfficiency = sLightingDomain.fp * sLightingDomain.fA,
                                RatedElectricalEfficiencyCharacteristicValue = sLightingDomain.fp / sLightingDomain.ResultsParameterLightingDomain.fE_m * 100,
                                RatedElectricalEfficiencyPerArea = sLightingDomain.fp
                            };
                            sCalculatedLightingArea = LA;
                            Lightning.Areas.Add(sCalculatedLightingArea);



                            // Set from the domain's fenestration systems and then turned into one
                            // of four arrangement labels.
                            bool bAnyFacadeWindow = false;
                            bool bAnyRoofWindow = false;
                            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement sConstructionElement in sLightingDomain.ConstructionElements)
                            {
                                foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem sFenestration in sConstructionElement.FenestrationSystems)
                                {
                                    // Dome and shed roof lights always count as roof windows,
                                    // whatever the incline of their element.
                                    if (sFenestration is DIN18599DataModel.P0GeneralModel.P0RoofLightDome)
                                    {
                                        bAnyRoofWindow = true;
                                    }

                                    else if (sFenestration is DIN18599DataModel.P0GeneralModel.P0RoofLightShed)
                                    {
                                        bAnyRoofWindow = true;
                                    }

                                    else if (sConstructionElement.fIncline > 60)
                                    {
                                        bAnyFacadeWindow = true;
                                    }

                                    else
                                    {
                                        bAnyRoofWindow = true;
                                    }
                                }
                            }

                            // Both kinds give the combined label, and a domain with no
                            // fenestration systems at all gets "keine".
                            if (bAnyFacadeWindow)
                            {
                                if (bAnyRoofWindow)
                                {
                                    sCalculatedLightingArea.Geometry.WindowArrangement = "Fassade, Oberlicht";
                                }
                                else
                                {
                                    sCalculatedLightingArea.Geometry.WindowArrangement = "Fassade";
                                }
                            }

                            else if (bAnyRoofWindow)
                            {
                                sCalculatedLightingArea.Geometry.WindowArrangement = "Oberlicht";
                            }

                            else
                            {
                                sCalculatedLightingArea.Geometry.WindowArrangement = "keine";
                            }
                        }
                    }
                }
            }

            // Building total: lighting final energy over the summed fp times area, scaled by 1000;
            // this must run before the sum is divided by 1000 further down.
            if (Lightning.Characteristics.RatedElectricalEfficiency > 0)
            {
                Lightning.FullOperatingTimeOfLighting = (int)(this.calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue / Lightning.Characteristics.RatedElectricalEfficiency * 1000);
            }

            // Turns the weighted sum into an area-weighted average; with no serviced area the
            // value stays 0.
            if (Lightning.EnergyBalance.TotalServicedArea > 0)
            {
                Lightning.Characteristics.LightingMaintenanceValue /= Lightning.EnergyBalance.TotalServicedArea;
            }

            if (Lightning.EnergyBalance.TotalServicedArea > 0)
            {
                // Uses the sum before the later division by 1000, so it is the area-weighted
                // average of fp.
                Lightning.Characteristics.RatedElectricalEfficiencyPerArea = Lightning.Characteristics.RatedElectricalEfficiency / Lightning.EnergyBalance.TotalServicedArea;
            }

            // Runs last among these steps because the operating time and per-area value above need
            // the undivided sum.
            Lightning.Characteristics.RatedElectricalEfficiency /= 1000;


            // Must follow the setup above, since it writes into the EnergyBalance object created
            // there.
            Q_Lighting_EnergyBalance();
        }

        private void Q_Lighting_EnergyBalance()
        {
            // Adds to the balance record that Q_Lighting already filled with TotalServicedArea.
            LightingEnergyBalance le = this.reportProject.Building.Lighting.EnergyBalance;
            le.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // OverheadOfSystem is lighting final energy minus lighting net energy, and f_self is
            // fixed at 0.
            le.EnergyAbsolute = new BaseEnergyForConditionedAreas()
            {
                b = this.calculatedBuilding.NetEnergy.Lighting.fValue,
                f = this.calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                OverheadOfSystem = this.calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue - this.calculatedBuilding.NetEnergy.Lighting.fValue,
                f_in = this.calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                f_self = 0
            };
            
            // Ratio of lighting final energy to net energy, or 0 when net energy is not positive,
            // which avoids a division by zero.
            le.ExpenditureNumber = new BaseEnergyForConditionedAreas()
            {
                f_in = le.EnergyAbsolute.b > 0 ? le.EnergyAbsolute.f_in / le.EnergyAbsolute.b : 0
            };
        }

        /// <summary>
        /// Checks from the top threshold down, so 6 or more, at least 4, at least 2 and below 2
        /// each map to one constant; 5.1 falls into the second band.
        /// </summary>
        private string daylightClass(float ergebnisD_RB)
        {
            if (ergebnisD_RB >= 6)
            {
                return Supplement3.e;
            }
            else if (ergebnisD_RB >= 4)
            {
                return Supplement3.g;
            }
            else if (ergebnisD_RB >= 2)
            {
                return Supplement3.f;
            }
            else
            {
                return Supplement3.h;
            }
        }

        /// <summary>
        /// Without building result parameters the method returns at once and leaves every project
        /// field it would set untouched.
        /// </summary>
        private void Q_Project()
        {
            if (this.calculatedBuilding.ResultsParameterBuilding == null)
            {
                return;
            }
            this.reportProject.Name = this.calculatedBuilding.strName;
            this.reportProject.FullName = this.calculatedBuilding.strName;
            this.reportProject.Variant = new ProjectVariant();

            // Writes FullName again with the same name set just above.
            this.reportProject.Variant.Name 
                = this.reportProject.FullName 
                = this.calculatedBuilding.strName;

            this.reportProject.TypeOfProject = new TypeOfProject();
            
            // A basis text containing "EnEV" or "GEG" marks an energy certificate; any other text
            // marks energy advice.
            if (this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV") || this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG")) // EPC, Energieausweis
            { 
                this.reportProject.TypeOfProject.EPC = true;
            
                // Only a reference building is flagged as notional here; otherwise the flag keeps
                // its default.
                if (this.calculatedBuilding.IsReferenceBuilding)
                {
                    this.reportProject.Variant.IsNotionalBuilding = true;
                }

                if (this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV"))
                {
                    this.reportProject.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2011-12";
                }

                // Checked after the EnEV test, so a text containing both names ends up with the
                // 2018-09 edition.
                if (this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG"))
                {
                    this.reportProject.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2018-09";
                }

            }
            else
            {
                this.reportProject.TypeOfProject.EnergyAdvice = true;
                this.reportProject.Variant.IsNotionalBuilding = false;
                this.reportProject.Variant.IsBuildingAssessment = true;

                // The three checks overwrite each other in order, so a text containing "2007"
                // always ends up with the 2007-02 edition; with none of the years the edition is
                // left as it was.
                if (this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2011"))
                {
                    this.reportProject.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2011-12";
                }

                if (this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2018"))
                {
                    this.reportProject.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2018-09";
                }

                if (this.calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2007"))
                {
                    this.reportProject.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2007-02";
                }
            }

            // A notional building is always marked as a building assessment as well.
            if (this.reportProject.Variant.IsNotionalBuilding)
            {
                this.reportProject.Variant.IsBuildingAssessment = this.reportProject.Variant.IsNotionalBuilding;
            }

            // Exactly one of NewBuilding and ExistingBuilding is set, based on the input's
            // existing-building flag.
            if (this.calculatedBuilding.InputEnEV.bIsExistingBuilding)
            {
                this.reportProject.TypeOfProject.NewBuilding = false;
                this.reportProject.TypeOfProject.ExistingBuilding = true;
            }
            else
            {
                this.reportProject.TypeOfProject.NewBuilding = true;
                this.reportProject.TypeOfProject.ExistingBuilding = false;
            }

            // The version is read from the assembly running this code at run time.
            this.reportProject.Software = new ProjectSoftware
            {
                Name = "evdania - Rechenkern zur DIN 18599",
                SoftwareManufacturer = "Bravavex-Institut für Bauphyik (SOLRETEC)",
                SoftwareVersion = Assembly.GetExecutingAssembly().GetName().Version.ToString()
            };

            this.reportProject.BuildingContext = new BuildingContext();
            // Without a climatic zone the name is empty and the climate counts as non-reference.
            if (this.calculatedBuilding.ResultsParameterBuilding.ClimaticZone != null)
            {
                this.reportProject.BuildingContext.NameOfClimate = this.calculatedBuilding.ResultsParameterBuilding.ClimaticZone.strName;
                // Case-sensitive substring test, so only names containing "Referenz" exactly as
                // written count as reference climate.
                this.reportProject.BuildingContext.IsReferenceClimate 
                    = this.calculatedBuilding.ResultsParameterBuilding.ClimaticZone.strName.Contains("Referenz");
            }
            else
            {
                this.reportProject.BuildingContext.NameOfClimate = "";
                this.reportProject.BuildingContext.IsReferenceClimate = false;
            }
        }
    }
}
