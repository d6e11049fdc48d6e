/*
 * Converts a building's calculation results into report objects: energy values for conditioned
 * areas are summed and then turned into ratios, enum codes become location values or German
 * display strings, heating and DHW generation units are classified by their links and annual
 * results, and an LCA block is assembled. calculatedBuilding is the shared source for the unit
 * lookups, energy carrier names and the LCA data, and reportProject is written only by
 * TransferLCAData. The processResultsForCondAreas overloads must finish adding into a results
 * object before calcResultsForCondAreasTemp runs on it, because that method overwrites the sums
 * with ratios. Every DHW check goes through getLinkedHeatingUnit and then applies a heating-unit
 * test to whatever it finds.
 */
using FenreRia;
using System;
using System.Collections.Generic;
using System.Linq;
using DIN18599DataModel.LCA;

namespace GarvoZa
{
    public partial class Supplement3DataMapping : IGarvoZa
    {
        /// <summary>
        /// Adds to results instead of assigning, so calling it for several interResults builds
        /// running totals on top of whatever results held before the first call.
        /// </summary>
        private void processResultsForCondAreas(DIN18599DataModel.P7Cooling.P7ResultsEnergyM interResults, FenreRia.HVACEnergyForConditionedAreas results) 
        {
            results.b += interResults.b;
            results.ce += interResults.ce;
            results.d += interResults.d;
            // Adding 0f leaves s unchanged; f_prod, f_self and f_out below behave the same way.
            results.s += 0f;
            results.outg += interResults.outg;
            results.f += interResults.f;
            // f_in takes the same interResults.f that was just added to f.
            results.f_in += interResults.f;
            results.f_prod += 0f;
            results.f_self += 0f;
            results.f_out += 0f;
        }
        
        /// <summary>
        /// Adds only to b, ce, d and outg, and outg grows by interResults.fValue; f, f_in, s and
        /// the other fields of results are not touched by this overload.
        /// </summary>
        private void processResultsForCondAreas(DIN18599DataModel.P7Cooling.P7ResultsEnergyV interResults, FenreRia.HVACEnergyForConditionedAreas results) 
        {
            results.b += interResults.b;
            results.ce += interResults.ce;
            results.d += interResults.d;
            results.outg += interResults.fValue;
        }
               
        /// <summary>
        /// Overwrites the sums in result with ratios in place, so it belongs after all
        /// processResultsForCondAreas calls on result, and running it a second time would divide
        /// ratios again.
        /// </summary>
        private void calcResultsForCondAreasTemp(FenreRia.HVACEnergyForConditionedAreas temp_results, FenreRia.HVACEnergyForConditionedAreas result) {
            // The originals are copied first because the ratios build on them: ce is needed for d
            // and d is needed for s. Example: b=10, ce=2, d=3, s=1 gives ce=12/10=1.2,
            // d=15/12=1.25 and s=16/15≈1.067.
            float b = (float)result.b;
            float ce = (float)result.ce;
            float d = (float)result.d;
            float s = (float)result.s;
            // b itself is left as the sum and is the base that every cumulative ratio is built on.
            result.ce = calcSafe(b + ce, b);
            result.d = calcSafe(b + ce + d, b + ce);
            result.s = calcSafe(b + ce + d + s, b + ce + d);
            // f and outg are not overwritten, so g, f_in and f_prod all divide by the same
            // accumulated outg; with f=30 and outg=20, g becomes 1.5.
            result.g = calcSafe((float)result.f, (float)result.outg);
            result.f_in = calcSafe((float)result.f_in, (float)result.outg);
            result.f_prod = calcSafe((float)result.f_prod, (float)result.outg);
        }

        /// <summary>
        /// Any divider of 0.001 or less, negative ones included, gives 0 instead of a division;
        /// calcSafe(5, 0.0005) returns 0 and calcSafe(5, 2) returns 2.5.
        /// </summary>
        private static float calcSafe(float value, float divider) {
            return divider > 0.001f ? value / divider : 0;
        }

        private FenreRia.enumLocationOfComponent intToLocationOfComponent(DIN18599DataModel.DIN18599Enumerations.P58Enums.HAmbientType tmpValue)
        {
            // Only these two ambient types count as inside the thermal envelope; every other
            // value, defined or not, falls through to outside.
            if (tmpValue == DIN18599DataModel.DIN18599Enumerations.P58Enums.HAmbientType.WithinZoneOrZones || tmpValue == DIN18599DataModel.DIN18599Enumerations.P58Enums.HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding)
                return FenreRia.enumLocationOfComponent.insidethermalenvelope;

            //if it is in doubt, assume outside
            return FenreRia.enumLocationOfComponent.outsidethermalenvelope;
        }
    
        private FenreRia.enumLocationOfComponent intToLocationOfComponent(short tmpValue)
        {
            // The cast accepts any short, so a number with no matching HAmbientType member still
            // maps to outsidethermalenvelope.
            return intToLocationOfComponent((DIN18599DataModel.DIN18599Enumerations.P58Enums.HAmbientType)tmpValue);
        }
    
 
        /// <summary>
        /// Writes into the object it is given and returns that same instance, so the caller's
        /// newCharacteristicGeometry is changed even if the return value is ignored.
        /// </summary>
        private FenreRia.CharacteristicGeometry transferGeometryToCharacteristicGeometry(FenreRia.CharacteristicGeometry newCharacteristicGeometry, DIN18599DataModel.P0GeneralModel.P0Geometry oldGeometry)
        {
            // Only positive values are formatted with two decimals under the current culture, so
            // 12.5 becomes "12.50" or "12,50"; zero or negative gives the fixed text "k.A.".
            newCharacteristicGeometry.CharacteristicLength = oldGeometry.fL > 0 ? oldGeometry.fL.ToString("f2") : "k.A.";
            newCharacteristicGeometry.CharacteristicWidth = oldGeometry.fB > 0 ? oldGeometry.fB.ToString("f2") : "k.A.";
            // FloorHeight and NetFloorArea are copied unformatted, so zero or negative values pass
            // through unchanged, unlike length, width and floor count.
            newCharacteristicGeometry.FloorHeight = oldGeometry.fh_G;
            newCharacteristicGeometry.NetFloorArea = oldGeometry.fA_NGF;
            // sn_G is formatted with two decimals as well, so 3 floors becomes "3.00" (with the
            // current culture's separator).
            newCharacteristicGeometry.NumberOfFloors = oldGeometry.sn_G > 0 ? oldGeometry.sn_G.ToString("f2") : "k.A.";

            return newCharacteristicGeometry;
        }
    
        private string intToClassPipes(DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation intValue)
        {
            // Maps the pipe insulation class to German report text.
            switch (intValue)
            {
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.ClassAfter1995:
                    return "Nach 1995";
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.Class1980to1995:
                    return "1980-1995";
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.ClassBefore1980:
                    return "Bis 1980";
                // The four uninsulated variants all give the same text, so the report does not
                // tell them apart.
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.NoInsulation:
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.NoInsulationRunOuterWallUninsulated:
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.NoInsulationRunOuterWallWithExternalInsulation:
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.NoInsulationRunOuterWallWithUValue:
                    return "Ungedämmt";
                // Any value not listed above, including undefined numbers, ends up here.
                default:
                    return "Nicht vorhanden";
            }
        }

        private string intToUsedCoolingTech(short intValue) {
            // The short is cast without a check; only the evaporation and dry recooling types have
            // a text.
            switch ((DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling)intValue)
            {
                case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling.Evaporation:
                    return "Verdunstungsrückkühler";
                case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling.Dry:
                    return "Trockenrückkühler";
                // Every other recooling type, and any undefined number, yields an empty string.
                default:
                    return "";
            }
        }
        
        /// <summary>
        /// Searches in two steps and returns the first match. First it looks for a heating unit
        /// with a generator pointing at this DHW unit's ID, in the order calculatedBuilding.UnitHeating
        /// enumerates. Then it looks for a DHW generator of this unit that is linked to heating.
        /// The second step can also return null if LinkedUnit is null.
        /// </summary>
        private DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit getLinkedHeatingUnit(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit theUnit)
        {
            //find all heating unit generator which has our DHW unit id
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit aHeatingUnit in calculatedBuilding.UnitHeating.Values)
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent aHeatingGenerator in aHeatingUnit.Generators)
                    if (aHeatingGenerator.strLinkedDHWUnitID == theUnit.strObjectID)
                        return aHeatingUnit;

            // Reached only when no heating generator points at this unit; the first own generator
            // of the linked-to-heating type decides, and later ones are not checked.
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent aOwnDHWGenerator in theUnit.Generators)
                if (aOwnDHWGenerator is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating)
                    return (aOwnDHWGenerator as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating).LinkedUnit;

            // Null when neither search finds anything, which the callers below treat as not using
            // heating.
            return null;
        }
        
        private bool isDHWUnitUsingHeating(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit theUnit)
        {
            // A DHW unit with no linked heating unit gives false through the null check in
            // isHeatingUnitUsedForDHW.
            return isHeatingUnitUsedForDHW(getLinkedHeatingUnit(theUnit));
        }
        
        private bool isHeatingUnitUsedForDHW(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit theUnit)
        {
            if (theUnit == null)
                return false;
            // The annual fQ_h_ac.b must exceed 0.0001, so tiny rounding residues do not count as
            // use.
            return theUnit.ResultsEnergy.Annual.fQ_h_ac.b > 0.0001f;
        }
    
        private bool isDHWUnitUsedForSpaceHeating(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit theUnit)
        {
            // Same lookup as isDHWUnitUsingHeating, but tests the linked unit's fQ_h_r value
            // instead.
            return isHeatingUnitUsedForSpaceHeating(getLinkedHeatingUnit(theUnit));
        }

        private bool isHeatingUnitUsedForSpaceHeating(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit theUnit)
        {
            if (theUnit == null)
                return false;
            // Same 0.0001 threshold as the DHW test, applied to the annual fQ_h_r.b.
            return theUnit.ResultsEnergy.Annual.fQ_h_r.b > 0.0001f;
        }
    
        private bool hasDHWUnitLinkedHeatingUnit(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit theUnit)
        {
            // Runs both search steps of getLinkedHeatingUnit, so a linked generator whose
            // LinkedUnit is null gives false.
            return getLinkedHeatingUnit(theUnit) != null;
        }
    
        private bool isHeatingUnitProducingHeat(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit theUnit)
        {
            // Unlike the two tests above, there is no null check and any positive value counts, so
            // the caller must pass a unit.
            return theUnit.ResultsEnergy.Annual.fQ_h.b > 0;
        }
    
        /// <summary>
        /// Returns true at the first generator that either carries a linked DHW unit ID or is a
        /// boiler with a positive DHW fraction; a unit with no generators gives false.
        /// </summary>
        private bool isDHWUnitWithOwnHeatingBoilerGenerator(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit theUnit)
        {
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent by in theUnit.Generators)
            {
                // Any ID other than the empty string counts as a link, without checking whether a
                // DHW unit with that ID exists.
                if (by.strLinkedDHWUnitID != "")
                    return true;

                // The as cast cannot give null here because the is test just before it passed.
                if ((by is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent) && ((by as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).fGeneratorFractionDHW.fValue > 0))
                    return true;
            }
            return false;
        }
    
        private string getNameOfCPOrTR(DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent aGenerator) {
            return "";
        }
    
        private string getNameOfEnergyCarrier(string strObjectID) {
            // Looks the ID up in calculatedBuilding; an unknown ID gives the empty string, so the
            // caller cannot tell it apart from a source whose name is empty.
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource source = calculatedBuilding.GetEnergySource(strObjectID);
            if (source == null)
                return "";

            return source.strName;
        }
        
        // qng data
        #region LCA
        
        // shortcuts
        private DIN18599DataModel.LCA.ResultsLCABuilding d_ {
            // Re-reads calculatedBuilding on every access, so a change to calculatedBuilding.EnergyResultsLCA during the
            // transfer is seen by later reads.
            get {
                return calculatedBuilding.EnergyResultsLCA;
            }
        }
        
        /// <summary>
        /// Every e_ used in TransferLCAData runs this getter again, and it is only checked for null
        /// once, before the objects are built.
        /// </summary>
        private DIN18599DataModel.LCA.AdditionalInputLCA e_ {
            get {
                return calculatedBuilding.theAdditionalInputLCA;
            }
        }
        
        /// <summary>
        /// Builds the complete LCA block and attaches it to reportProject only at the end. If either input is
        /// null it returns early, and reportProject.LCA stays as it was.
        /// </summary>
        public void TransferLCAData()
        {
            string defaultCooling = "";
            
            if (d_ == null || e_ == null)
                return;
            
            // Holds the same reportProject object, so the assignment at the end of the method is
            // seen through reportProject.
            FenreRia.Supplement3Project newSupplement3Data = reportProject;
            // Later in the initializer, each low-voltage system i from 0 to
            // iNumberOfLowVoltageSystems-1 reads arrLowVoltageSystems[i] and gets the IDs and
            // numbers i+1, so a count of 2 gives "1" and "2"; the array must hold at least that
            // many entries. Surveillance demand is area times 0.6, so 50 m2 gives 30.
            FenreRia.LCA newLCA = new FenreRia.LCA();

            // A building usage is marked primary only when its percentage is exactly 100, and its
            // name joins the residential and non-residential enum names. With no usages, a single
            // entry named after enumLCAClass is used and isPrimary keeps its default. Cooling
            // entries are copied one for one from CoolingFluids.
            newLCA.AdditionalLCAInput = new FenreRia.AdditionalLCAInput {
				LevelOfQNG = Enum.GetName(typeof(DIN18599DataModel.LCA.LCAEnums.LevelQNG), d_.enumLevelQNG),
				PlanProjectionOfRoofArea = new FenreRia.DimensionedFloat {

					uom = "m2",
					Value = e_.fA_RoofHorizontalArea
				},
				BuildingClassification = e_.BuildingUsages.Any() ?
                    e_.BuildingUsages.Select(z => new FenreRia.BuildingClass() {
                        isPrimary = z.fPercentage == 100,
                        name = Enum.GetName(typeof(LCAEnums.LCAUsage_Residential), z.enumLCAUsage_Residential) +
                            Enum.GetName(typeof(LCAEnums.LCAUsage_NonResidential), z.enumLCAUsage_NonResidential)
                    }).ToList() : new List<BuildingClass>() { new BuildingClass() { name = Enum.GetName(typeof(DIN18599DataModel.LCA.LCAEnums.LCAClass), e_.enumLCAClass) } },
				CoolingTechnology = e_.CoolingFluids.Select(z => new FenreRia.CoolingSpecification() {
                    isPrimary = z.bIsPrimary,
                    name = Enum.GetName(typeof(LCAEnums.LCAFluidType), z.enumLCAFluidType)
				}).ToList(),
				GrossFloorArea = new FenreRia.DimensionedFloat {
					uom = "m2",
					Value = e_.fArea_bgf
				},
				NetBuildingArea = new FenreRia.DimensionedFloat {
					uom = "m2",
					Value = e_.fArea_nrf
				},
				NetBuildingAreaHeated = new FenreRia.DimensionedFloat {
					uom = "m2",
					Value = e_.fArea_nrf_heated
				},
				ElevatorInformation = new FenreRia.ElevatorInformation {
                    ElevatorUsageCategories = new List<ElevatorUsageCategory>() 
                    {
		                new ElevatorUsageCategory {
                            // The five usage categories have fixed texts and times, and only
                            // NumberOfElevators comes from the input. An elevator's detail
                            // categoryId is its class enum's integer value plus one, so a value of
                            // 2 gives "ElevatorCat3".
                            categoryId = "ElevatorCat" + (1).ToString(),
                            catNumber = 1,
			                NumberOfElevators = e_.Elevators.Where(z => z.enumElV_Ele_Class == LCAEnums.ElevatorClass.ElV_Class1).Count(),
			                IntensityOfUse = "sehr gering, sehr selten",
			                TypeOfUse = "kleines Büro und Verwaltungsgebäude mit wenig Betrieb",
			                AverageTravelTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 0.2f,
				                maxValue = 0.3f,
				                rangeTerm = ">=0.3"
			                },
			                AverageStandingTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 23.8f
			                }
		                },
		                new ElevatorUsageCategory {
                            categoryId = "ElevatorCat" + (2).ToString(),
                            catNumber = 2,
			                NumberOfElevators = e_.Elevators.Where(z => z.enumElV_Ele_Class == LCAEnums.ElevatorClass.ElV_Class2).Count(),
			                IntensityOfUse = "gering, selten",
			                TypeOfUse = "kleines Büro und Verwaltungsgebäude mit 2 bis 5 Geschossen, Lastenaufzug mit wenig Betrieb",
			                AverageTravelTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 0.5f,
				                minValue = 0.3f,
				                maxValue = 1.0f,
				                rangeTerm = ">0.3>=1"
			                },
			                AverageStandingTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 23.5f
			                }
		                },
		                new ElevatorUsageCategory {
                            categoryId = "ElevatorCat" + (3).ToString(),
                            catNumber = 3,
			                NumberOfElevators = e_.Elevators.Where(z => z.enumElV_Ele_Class == LCAEnums.ElevatorClass.ElV_Class3).Count(),
			                IntensityOfUse = "mittel, gelegentlich",
			                TypeOfUse = "mittleres Büro- und Verwaltungsgebäude mit bis zu 10 Geschossen, Lastenaufzug mit mittleren Betrieb",
			                AverageTravelTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 1.5f,
				                minValue = 1.0f,
				                maxValue = 2.0f,
				                rangeTerm = ">1>=2"
			                },
			                AverageStandingTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 22.5f
			                }
		                },
		                new ElevatorUsageCategory {
                            categoryId = "ElevatorCat" + (4).ToString(),
                            catNumber = 4,
			                NumberOfElevators = e_.Elevators.Where(z => z.enumElV_Ele_Class == LCAEnums.ElevatorClass.ElV_Class4).Count(),
			                IntensityOfUse = "stark, häufig",
			                TypeOfUse = "hohes Büro- und Verwaltungsgebäude mit über 10 Geschossen, Lastenaufzug in Produktionsprozess bei einer Schicht",
			                AverageTravelTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 3.0f,
				                minValue = 2.0f,
				                maxValue = 4.5f,
				                rangeTerm = ">2>=4.5"
			                },
			                AverageStandingTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 21.0f
			                }
		                },
		                new ElevatorUsageCategory {
                            categoryId = "ElevatorCat" + (5).ToString(),
                            catNumber = 5,
			                NumberOfElevators = e_.Elevators.Where(z => z.enumElV_Ele_Class == LCAEnums.ElevatorClass.ElV_Class5).Count(),
			                IntensityOfUse = "sehr stark, sehr häufig",
			                TypeOfUse = "Büro- und Verwaltungsgebäude über 100 m Höhe, Lastenaufzug in Produktionsprozess bei mehreren Schichten",
			                AverageTravelTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 6.0f,
				                minValue = 4.5f,
				                rangeTerm = ">4.5"
			                },
			                AverageStandingTime = new MeanValueOfRange {
				                uom = "h/d",
				                Value = 18.0f
			                }
		                }
                    },
			        Elevators = e_.Elevators.Select(z => new ElevatorDetails {
                        categoryId = "ElevatorCat" + ((int)z.enumElV_Ele_Class + 1).ToString(),
				        NominalRatedSpeed = new FenreRia.DimensionedFloat {
				            uom = "m/s",
				            Value = z.fElV_Ele_v
                        },
				        NumberOfParkingStoreys = new FenreRia.DimensionedFloat {
				            uom = "1",
				            Value = z.fElV_Ele_ZS,
                        },
				        NumberOfStops = new FenreRia.DimensionedFloat {
				            uom = "1",
				            Value = z.fElV_Ele_HS,
                        },
				        UsefulArea = new FenreRia.DimensionedFloat {
				            uom = "m2",
				            Value = z.fElV_Ele_Area,
                        },
				        UsefulLoad = new FenreRia.DimensionedFloat {
				            uom = "kg",
				            Value = z.fElV_Ele_Capacity,
                        }
			        }).ToList()
		        },
				LCADocumentation = new FenreRia.LCADocumentation {
					AreaOfTrade = new FenreRia.DimensionedFloat {
						uom = "m2",
						Value = e_.fAreaOfTrade
					},
                    NumberOfCarParking = e_.iNumberOfCarParking,
                    NumberOfWorkplaces = e_.iNumberOfWorkplaces,
					StoreyAboveGround = e_.iNumberOfUpperStoreys,
					StoreyBelowGround = e_.iNumberOfLowerStoreys,
					TypeOfBusinessArea = e_.strTypeOfBusinessAreas
				},
				LowVoltageSystemInformation = new FenreRia.LowVoltageSystemInformation {
					NumberOfSystems = e_.iNumberOfLowVoltageSystems,
                    Systems = Enumerable.Range(0, e_.iNumberOfLowVoltageSystems).Select(z => new FenreRia.LowVoltageSystem {
                        categoryId = (z + 1).ToString(),
                        catNumber = z + 1,
                        TotalAnnualElectricalEnergyDemand = e_.arrLowVoltageSystems[z].fElementsElectricalEnergyOfLowVoltageSystem,
                        ElectricalEnergyDemandRelatedToArea = e_.arrLowVoltageSystems[z].fElectricalEnergyRelatedToLowVoltageSystemUsageArea,
                        Area = e_.arrLowVoltageSystems[z].fAreaLowVoltageSystem,
                        AreaDetermination = "ÖNORM B 1800",
                        UsageCategory = Enum.GetName(typeof(LCAEnums.LowVoltageSystem), e_.arrLowVoltageSystems[z].enumLowVoltageSystem)
                    }).ToList()
				},
				SurveillanceSystemInformation = new FenreRia.SurveillanceSystemInformation {
					Area = e_.fVideoSurveilleidArea,
					ElectricalEnergyDemandRelatedToArea = 0.6f,
					TotalAnnualElectricalEnergyDemand = 0.6f * e_.fVideoSurveilleidArea
				}
		    };

            // The as-is and reference building results are mapped field for field in the same way,
            // and both are tagged with the qng processing context.
            newLCA.EnergyResultsLCA = new FenreRia.EnergyResultsLCA {
				ResultsAssessedObject = new FenreRia.EnergyResultsLCACommon {
					ElectricalEnergyUsedProduced = d_.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite,
					ElectricalEnergyDemand = d_.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1,
					ElectricalEnergyDemandAdditionalServices = d_.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2,
					ElectricalEnergyDemandUserServices = d_.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3,
					ElectricalEnergyDemandWithoutRenewables = d_.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6,
					ElectricalEnergyProduced = d_.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedOnSite,
					OtherEnergySources = new FenreRia.EnergyResultsForServicesAndByCarriers {
						ByEnergyCarrier = d_.theResultsBuildingAsIs.OtherEnergySourcesByEnergyCarrier_HI.Select(z => {
								// Only entries 6, 5, 4 and 3 of fValueByCarrier_hi are copied, in
								// that descending order, so the array needs at least seven
								// entries; the other indices are not reported.
								List<decimal> values = new List<decimal>();
								values.Add(z.fValueByCarrier_hi[6]);
								values.Add(z.fValueByCarrier_hi[5]);
								values.Add(z.fValueByCarrier_hi[4]);
								values.Add(z.fValueByCarrier_hi[3]);
								return new FenreRia.RawEnergyResultsByService {
									Name = z.strCarrierName,
									Value = values
								};
							}).ToList()
					}
				},
				ResultsNotionalBuilding = new FenreRia.EnergyResultsLCACommon {
					ElectricalEnergyUsedProduced = d_.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite,
					ElectricalEnergyDemand = d_.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_1,
					ElectricalEnergyDemandAdditionalServices = d_.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_2,
					ElectricalEnergyDemandUserServices = d_.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_3,
					ElectricalEnergyDemandWithoutRenewables = d_.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6,
					ElectricalEnergyProduced = d_.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedOnSite,
					OtherEnergySources = new FenreRia.EnergyResultsForServicesAndByCarriers {
						ByEnergyCarrier = d_.theResultsReferenceBuilding.OtherEnergySourcesByEnergyCarrier_HI.Select(z => {
								// Same four-entry selection and order as for the assessed
								// building.
								List<decimal> values = new List<decimal>();
								values.Add(z.fValueByCarrier_hi[6]);
								values.Add(z.fValueByCarrier_hi[5]);
								values.Add(z.fValueByCarrier_hi[4]);
								values.Add(z.fValueByCarrier_hi[3]);
								return new FenreRia.RawEnergyResultsByService {
									Name = z.strCarrierName,
									Value = values
								};
							}).ToList()
					}
				},
				ResultProcessingContext = enumEnergyResultsProcessingContext.qng
			};

            // Every module below reads from theResultsBuildingAsIs only, and the reference
            // building results are not used here. Total adds A1_3, B4, B6, C3, C4 and
            // baseAmountA_C but not B1 or D1/D2; with 100, 20, 50, 5, 5 and 10, GWP Total is 190.
            newLCA.LCAResults = new FenreRia.LCAResults {
                ModuleB6 = new FenreRia.LCAModulResult {
                    Submodule1 = new FenreRia.LCAResult {
			            GWP = new FenreRia.DimensionedFloat {
				            uom = "kg CO2-equivalent",
				            Value = d_.theResultsBuildingAsIs.GWP.B6_1
			            },
			            PENRT = new FenreRia.DimensionedFloat {
				            uom = "kWh",
				            Value = d_.theResultsBuildingAsIs.PENRT.B6_1
			            }
                    },
                    Submodule2 = new FenreRia.LCAResult {
			            GWP = new FenreRia.DimensionedFloat {
				            uom = "kg CO2-equivalent",
				            Value = d_.theResultsBuildingAsIs.GWP.B6_2
			            },
			            PENRT = new FenreRia.DimensionedFloat {
				            uom = "kWh",
				            Value = d_.theResultsBuildingAsIs.PENRT.B6_2
			            }
                    },
                    Submodule3 = new FenreRia.LCAResult {
			            GWP = new FenreRia.DimensionedFloat {
				            uom = "kg CO2-equivalent",
				            Value = d_.theResultsBuildingAsIs.GWP.B6_3
			            },
			            PENRT = new FenreRia.DimensionedFloat {
				            uom = "kWh",
				            Value = d_.theResultsBuildingAsIs.PENRT.B6_3
			            }
                    },
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.B6
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.B6
			        }
                },
                ModuleB1 = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.B1
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.B1
			        }
                },
                Total = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.A1_3 + d_.theResultsBuildingAsIs.GWP.B4 + d_.theResultsBuildingAsIs.GWP.B6 + d_.theResultsBuildingAsIs.GWP.C3 + d_.theResultsBuildingAsIs.GWP.C4 + d_.theResultsBuildingAsIs.GWP.baseAmountA_C
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.A1_3 + d_.theResultsBuildingAsIs.PENRT.B4 + d_.theResultsBuildingAsIs.PENRT.B6 + d_.theResultsBuildingAsIs.PENRT.C3 + d_.theResultsBuildingAsIs.PENRT.C4 + d_.theResultsBuildingAsIs.PENRT.baseAmountA_C
			        }
                },
                ModuleA1ToA3 = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.A1_3
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.A1_3
			        }
                },
                ModuleAToC = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.baseAmountA_C
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.baseAmountA_C
			        }
                },
                ModuleC3AndC4 = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.C3 + d_.theResultsBuildingAsIs.GWP.C4
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.C3 + d_.theResultsBuildingAsIs.PENRT.C4
			        }
                },
                ModuleB4 = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.B4
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.B4
			        }
                },
                ModuleD1AndD2 = new FenreRia.LCAResult {
			        GWP = new FenreRia.DimensionedFloat {
				        uom = "kg CO2-equivalent",
				        Value = d_.theResultsBuildingAsIs.GWP.D1 + d_.theResultsBuildingAsIs.GWP.D2
			        },
			        PENRT = new FenreRia.DimensionedFloat {
				        uom = "kWh",
				        Value = d_.theResultsBuildingAsIs.PENRT.D1 + d_.theResultsBuildingAsIs.PENRT.D2
			        }
                }
            };

            // The only write to reportProject: any previous LCA is replaced as a whole, and if an exception
            // is thrown above, reportProject keeps its old LCA.
            newSupplement3Data.LCA = newLCA;
        }

        #endregion
    }
}
