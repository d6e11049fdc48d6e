/*
 * Copies the loaded DIN 18599 building into the shared supplement project object: names, project
 * type, regulation edition, new or existing status, software data, climate context and energy
 * certificate totals. It only reads the building and only writes into mSupplement3Project, and it
 * leaves the project untouched when the building has no result parameters.
 */
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using DIN18599DataModel;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;
using AlsaDex;

namespace DalveDex
{
    public partial class DataMappingLCA
    {
        /// <summary>
        /// Besides ResultsParameterBuilding, it reads InputEnEV and
        /// EnergyResultsLCA.theResultsReferenceBuilding without null checks, so both must be set
        /// before this is called.
        /// </summary>
        private void FillProject()
        {
            // The project type, regulation edition, climate and energy values are all derived from
            // these result parameters, so without them nothing is written.
            if (mDIN18599Building.ResultsParameterBuilding == null)
            {
                return;
            }
            // zw refers to mSupplement3Project, so every assignment below changes that shared
            // field's object.
            var zw = mSupplement3Project;
            zw.Name = mDIN18599Building.strName;
            zw.FullName = mDIN18599Building.strName;

            zw.Variant = new ProjectVariant();
            // The chained assignment gives both Variant.Name and FullName the building name.
            zw.Variant.Name = zw.FullName = mDIN18599Building.strName;

            zw.TypeOfProject = new TypeOfProject();
            // A case-sensitive substring test on the calculation label: any label containing
            // "EnEV" or "GEG" takes the certificate branch, and every other label takes the energy
            // advice branch.
            if (mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV") ||
                mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG"))
            {
                // EPC
                zw.TypeOfProject.EPC = true;
                if (mDIN18599Building.IsReferenceBuilding)
                {
                    zw.Variant.IsNotionalBuilding = true;
                }
                if (mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV"))
                {
                    zw.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2011-12";
                }
                // This check runs after the EnEV check, so a label that contains both markers ends
                // up with the GEG edition.
                if (mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG"))
                {
                    zw.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2018-09";
                }
            }
            else
            {
                zw.TypeOfProject.EnergyAdvice = true;
                zw.Variant.IsNotionalBuilding = false;
                zw.Variant.IsBuildingAssessment = true;

                // The three year checks run in order 2011, 2018, 2007, and the last match wins.
                // For example, a label containing both "2018" and "2007" gets the 2007 edition. If
                // none matches, the previously stored edition stays unchanged.
                if (mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2011"))
                {
                    zw.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2011-12";
                }
                if (mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2018"))
                {
                    zw.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2018-09";
                }
                if (mDIN18599Building.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2007"))
                {
                    zw.CalculatedBasedOnEditionOfRegulation = "DIN V 18599:2007-02";
                }
            }

            // IsNotionalBuilding can only be true from the certificate branch, because the advice
            // branch clears it; a notional building is then also marked as a building assessment.
            if (zw.Variant.IsNotionalBuilding)
            {
                zw.Variant.IsBuildingAssessment = zw.Variant.IsNotionalBuilding;
            }

            // The two flags are always set as opposites.
            if (mDIN18599Building.InputEnEV.bIsExistingBuilding)
            {
                zw.TypeOfProject.NewBuilding = false;
                zw.TypeOfProject.ExistingBuilding = true;
            }
            else
            {
                zw.TypeOfProject.NewBuilding = true;
                zw.TypeOfProject.ExistingBuilding = false;
            }

            zw.Software = new ProjectSoftware
            {
                Name = "evdania - Rechenkern zur DIN 18599",
                SoftwareManufacturer = "Musterhersteller GmbH",
                SoftwareVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(),
            };

            zw.BuildingContext = new BuildingContext();
            if (mDIN18599Building.ResultsParameterBuilding.ClimaticZone != null)
            {
                zw.BuildingContext.NameOfClimate = mDIN18599Building.ResultsParameterBuilding.ClimaticZone.strName;
                // A reference climate is recognised by the case-sensitive text "Referenz" in the
                // climate zone name.
                zw.BuildingContext.IsReferenceClimate = mDIN18599Building.ResultsParameterBuilding.ClimaticZone.strName.Contains("Referenz");
            }
            else
            {
                // Without a climate zone, the name is empty and the climate counts as
                // non-reference.
                zw.BuildingContext.NameOfClimate = "";
                zw.BuildingContext.IsReferenceClimate = false;
            }

            // Every value comes from theResultsReferenceBuilding. Q_P_max is the summed
            // f1_5FinalEnergy of the other carriers plus electrical final energy times 1.8, and
            // Q_del_tot is the same sum without the factor. For example, carriers of 100 and 50
            // with electricity of 20 give Q_P_max 186 and Q_del_tot 170. ByEnergyCarrier keeps one
            // per-service breakdown per carrier, in the source order.
            zw.EnergyPerformanceCertificate = new EnergyPerformanceCertificate()
            {
                EnergyResultsNotionalBuilding = new EnergyResultsEPCNotionalBuilding()
                {
                    Q_P_max = new Q_P_max()
                    {
                        Value = mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.OtherEnergySourcesByEnergyCarrier_HI.Sum(x => x.f1_5FinalEnergy) + mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.fValue * 1.8F,
                    }
                },

                DeliveredEnergy = new EnergyResultsEPC()
                {
                    Q_del_tot = mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.OtherEnergySourcesByEnergyCarrier_HI.Sum(x => x.f1_5FinalEnergy) + mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.fValue,
                    ElectricalEnergyUsedProduced = mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.fValue,

                    OtherEnergySources = new EnergyResultsForServicesAndByCarriers()
                    {
                        Total = mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.OtherEnergySourcesByEnergyCarrier_HI.Sum(x => x.f1_5FinalEnergy),
                        ByEnergyCarrier = mDIN18599Building.EnergyResultsLCA.theResultsReferenceBuilding.OtherEnergySourcesByEnergyCarrier_HI.Select(x =>
                      new RawEnergyResultsByService
                      {
                          Heating = x.mvFinalEnergy_Heating_HI_B3_1.fValue,
                          DomesticHotWater = x.mvFinalEnergy_HotWater_HI_B3_1.fValue,
                          VentilationFanAndCirculationPumps = x.mvFinalEnergy_VentilatingFansAndPumps_HI_B3_1.fValue,
                          Lighting = x.mvFinalEnergy_Lightning_HI_B3_1.fValue,
                          CarriedBackViaPV = x.mvFinalEnergy_CariedBackByPV_B3.fValue,
                      }).ToList(),
                    }
                }
            };
        }
    }
}
