/*
 * Walks a DIN18599Building and writes QNG codes, and in most cases an amount and a technical
 * lifetime, into the LCACalculationData of heat and DHW generators, absorption chillers,
 * air-conditioning units, residential ventilation units and PV generators. Brine and water heat
 * pumps also get a second pipe record. DoTheAssign is the only public method; it runs the
 * categories in a fixed order and reports any exception through the optional event interface, so
 * one failure ends the run for everything after it. For most records a design code set beforehand
 * takes precedence: "-1" stops assignment, another non-empty value is copied, and only an empty
 * one lets the code be derived from fuel, generator type, nominal power, air distribution, heat
 * recovery or volume flow. Lifetimes are looked up in DataAdminQNG by the chosen code.
 */
using System;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P9Renewable;
using CalreBex.Admin;

namespace CalreBex.Assign
{
    /// <summary>
    /// Keeps only the event interface between calls; all results are written onto the building
    /// objects passed to DoTheAssign, so each run overwrites the records it reaches.
    /// </summary>
    public class AssignQNGCodes
    {
        /// <summary>
        /// May be null; in that case errors caught in DoTheAssign are dropped without any report.
        /// </summary>
        private BeldeRen.AdditionalInterfaces additionalInterfaces;

        public AssignQNGCodes(BeldeRen.AdditionalInterfaces additionalInterfaces)
        {
            this.additionalInterfaces = additionalInterfaces;
        }

        /// <summary>
        /// Wraps the whole run in one catch: any exception ends the run and is raised as a "QNG"
        /// error through theEvents when present. Codes written before the failure stay on the
        /// building; nothing is undone.
        /// </summary>
        public void DoTheAssign(DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            try
            {
                this.DoTheQSDiTasks(pBuilding, pDataAdminQNG);
                
            }
            catch (Exception ex)
            {
                if (this.additionalInterfaces != null && this.additionalInterfaces.theEvents != null)
                    this.additionalInterfaces.theEvents.TriggerError((short)0, "QNG", "Fehler bei ParseQNG: " + ex.Message, false);
                
            }
        }

        /// <summary>
        /// The five steps write to separate collections of the building, so order only matters on
        /// failure: an exception in heating leaves cooling, AC, RV and PV unassigned in this run.
        /// </summary>
        private void DoTheQSDiTasks(DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            this.AssignHeating(pBuilding, pDataAdminQNG);
            this.AssignCooling(pBuilding, pDataAdminQNG);
            this.AssignAC(pBuilding, pDataAdminQNG);
            this.AssignRV(pBuilding, pDataAdminQNG);
            this.AssignPV(pBuilding, pDataAdminQNG);

           

        }

        #region QNG Assign
        /// <summary>
        /// Space-heating and DHW generators go through the same path, so a given generator type,
        /// fuel and power yields the same code whether it heats rooms or water.
        /// </summary>
        void AssignHeating(DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            foreach (P5HeatGenerationUnit heatUnit in pBuilding.UnitHeating.Values) 
            {
                foreach(P58HeatGeneratorComponent component in heatUnit.Generators)
                {
                    SetQNGForHeatGeneration(component, pBuilding, pDataAdminQNG);
                }
            }
            foreach(P8DHWGenerationUnit heatUnit in pBuilding.UnitDHW.Values)
            {
                foreach(P58HeatGeneratorComponent component in heatUnit.Generators)
                {
                    SetQNGForHeatGeneration(component, pBuilding, pDataAdminQNG);
                }
            }
            
        }

        /// <summary>
        /// Prepares one generator's LCA record with ResetAll (the other categories use
        /// ResetGWPPENRT), honours a design code, and otherwise dispatches on the generation type.
        /// Helpers that find a code pass it to SetQNGForHeatGenerationDistrictHeating, which resets
        /// and checks the design code once more.
        /// </summary>
        private void SetQNGForHeatGeneration(P58HeatGeneratorComponent component, DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            // A missing record is created, so every generator reached here has one afterwards even
            // if no code is chosen.
            if(component.theLCACalculationData == null)
            {
                // da ist der generisch aufgebaute unit in der library nicht notwending
                component.theLCACalculationData = new LCACalculationData();
            }
            else
            {
                component.theLCACalculationData.ResetAll();
            }
            
            // A design code of "-1" ends the method with strQNGCode left as the reset left it.
            if(component.theLCACalculationData.strQNGCode_design == "-1")
            {
                return;
            }//code bei design wird genutzt;
            else if(component.theLCACalculationData.strQNGCode_design != "")
            {
                // Only the code is copied on this path; fAmount and iTechnicalLifetime are not set
                // here.
                component.theLCACalculationData.strQNGCode = component.theLCACalculationData.strQNGCode_design;
               
            }
            else
            {
                // Types without a case, and the HeatPumpRV and DHWStation cases, get no code from
                // this method.
                switch (component.enGenerationType)
                {
                    case HgHeatGenerationType.Boiler:
                        // The as-cast relies on a Boiler generation type coming with a
                        // P58HeatGeneratorBoilerComponent.
                        SetQNGForHeatGenerationBoiler(component as P58HeatGeneratorBoilerComponent, pBuilding, pDataAdminQNG);
                        break;
                    case HgHeatGenerationType.DistrictHeating:
                        // District heating is the only case passing "10.38", which the helper
                        // scales by nominal power instead of counting one unit.
                        SetQNGForHeatGenerationDistrictHeating(component, "10.38", pDataAdminQNG);
                        break;
                    case HgHeatGenerationType.DHWGasFlowHeater:
                        // Gas flow heaters for DHW are classified like boilers, so their boiler
                        // type, fuel and nominal power select the code.
                        SetQNGForHeatGenerationBoiler(component as P58HeatGeneratorBoilerComponent, pBuilding, pDataAdminQNG);
                        break;
                    case HgHeatGenerationType.HeatPump:
                        SetQNGForHeatGenerationHeatPump(component as P58HeatGeneratorHeatPumpComponent, pBuilding, pDataAdminQNG);
                        break;
                    case HgHeatGenerationType.Solar:
                        // Flat-plate collectors get "10.24"; every other collector type falls to
                        // "10.23".
                        if(((component.Generator as P58HeatGeneratorSolar).enumCollectorType == (short)HgCollectorType.FlatPlateCollector))
                        {
                            SetQNGForHeatGenerationDistrictHeating(component, "10.24", pDataAdminQNG);
                        } 
                        else
                           SetQNGForHeatGenerationDistrictHeating(component, "10.23", pDataAdminQNG);
                        break;
                    case HgHeatGenerationType.SorptionGasHeatPump:
                        // Shares "10.37" with heat pumps running on a Gas-category energy source.
                        SetQNGForHeatGenerationDistrictHeating(component, "10.37", pDataAdminQNG);
                        break;
                    // These types leave strQNGCode as the reset left it.
                    case HgHeatGenerationType.HeatPumpRV:
                    case HgHeatGenerationType.DHWStation:
                        break;
                        
                }
                
            }
            
        }

        /// <summary>
        /// Chooses the heat pump's own code and, for brine-to-water and water-to-water types, a
        /// separate pipe code in theLCACalculationDataPipes. Both use nominal power bands whose
        /// lower limit is inclusive: a value exactly on a limit, such as 10, belongs to the higher
        /// band.
        /// </summary>
        private void SetQNGForHeatGenerationHeatPump(P58HeatGeneratorHeatPumpComponent hp, DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            P1EnergySource energySource = pBuilding.GetEnergySource(hp.strEnergySource);

            // An energy source that cannot be resolved from strEnergySource leaves the pump
            // without a code and without pipe data.
            if (energySource == null)
            {
                return;
            }

            
            // Only the Gas category is matched here, not Biogas as in the boiler rules; a
            // gas-driven pump gets "10.37" and no pipe record.
            if (energySource.enCategory == CategoryEnergySource.Gas)
            {
                SetQNGForHeatGenerationDistrictHeating(hp, "10.37", pDataAdminQNG);
            }
            else
            {
                switch ((HpHeatPumpType)(hp.Generator as P58HeatGeneratorHeatPump).enumHeatPumpType)
                {
                    case HpHeatPumpType.AirToWater:
                        // Example: an air-to-water pump with fQdot_N 8 fails '< 7', passes '< 10'
                        // and gets "10.25"; with 12 it gets "10.26".
                        if (hp.fQdot_N < 7)
                            SetQNGForHeatGenerationDistrictHeating(hp, "10.27", pDataAdminQNG);
                        else if (hp.fQdot_N < 10)
                            SetQNGForHeatGenerationDistrictHeating(hp, "10.25", pDataAdminQNG);
                        else
                            SetQNGForHeatGenerationDistrictHeating(hp, "10.26", pDataAdminQNG);
                        break;
                    case HpHeatPumpType.BrineToWater:
                        // The Downhole brine source uses limits 10 and 20; every other brine
                        // source type, marked EWSA, uses 7 and 10.
                        if ((hp.Generator as P58HeatGeneratorHeatPump).enumBrineSourceType == (short)HpHeatPumpBrineSourceType.Downhole)// Sole-Wasser WP 
                        {
                            if (hp.fQdot_N < 10)
                                SetQNGForHeatGenerationDistrictHeating(hp, "10.31", pDataAdminQNG);
                            else if (hp.fQdot_N < 20)
                                SetQNGForHeatGenerationDistrictHeating(hp, "10.32", pDataAdminQNG);
                            else
                                SetQNGForHeatGenerationDistrictHeating(hp, "10.33", pDataAdminQNG);
                        }
                        else //EWSA
                        {
                            if (hp.fQdot_N < 7)
                                SetQNGForHeatGenerationDistrictHeating(hp, "10.28", pDataAdminQNG);
                            else if (hp.fQdot_N < 10)
                                SetQNGForHeatGenerationDistrictHeating(hp, "10.29", pDataAdminQNG);
                            else
                                SetQNGForHeatGenerationDistrictHeating(hp, "10.30", pDataAdminQNG);
                        }
                        break;
                    case HpHeatPumpType.WaterToWater:
                        if (hp.fQdot_N < 10)
                            SetQNGForHeatGenerationDistrictHeating(hp, "10.34", pDataAdminQNG);
                        else if (hp.fQdot_N < 20)
                            SetQNGForHeatGenerationDistrictHeating(hp, "10.35", pDataAdminQNG);
                        else
                            SetQNGForHeatGenerationDistrictHeating(hp, "10.36", pDataAdminQNG);
                        break;
                }
                // This second pass sets only pipe data; air-to-water pumps and types without a
                // case never call CalculateLCAPipes, so their pipe record keeps whatever it held.
                switch ((HpHeatPumpType)(hp.Generator as P58HeatGeneratorHeatPump).enumHeatPumpType)
                {
                    case HpHeatPumpType.BrineToWater:
                        if((hp.Generator as P58HeatGeneratorHeatPump).enumBrineSourceType == (short)HpHeatPumpBrineSourceType.Downhole )
                        {
                            // Pipes follow the same bands as the pump: a Downhole pump with 15
                            // gets "10.32" for itself and "10.18" for its pipes.
                            if (hp.fQdot_N < 10)
                                CalculateLCAPipes(hp, "10.17");
                            else if (hp.fQdot_N < 20)
                                CalculateLCAPipes(hp, "10.18");
                            else
                                CalculateLCAPipes(hp, "10.19");
                        }
                        else
                        {
                            if (hp.fQdot_N < 7)
                                CalculateLCAPipes(hp, "10.14");
                            else if (hp.fQdot_N < 10)
                                CalculateLCAPipes(hp, "10.15");
                            else
                                CalculateLCAPipes(hp, "10.16");
                        }
                        break;
                    case HpHeatPumpType.WaterToWater:
                        if (hp.fQdot_N < 10)
                            CalculateLCAPipes(hp, "10.20");
                        else if (hp.fQdot_N < 20)
                            CalculateLCAPipes(hp, "10.21");
                        else
                            CalculateLCAPipes(hp, "10.22");
                        break;
                }
            }



            
        }

        /// <summary>
        /// Creates or resets the pipe record and sets only its code; no amount or lifetime is
        /// written for pipes. A non-empty design code on the pipe record replaces the derived code.
        /// </summary>
        private void CalculateLCAPipes(P58HeatGeneratorHeatPumpComponent hp, string strQNGPipes)
        {
            if (hp.theLCACalculationDataPipes == null)
            {
                // da ist der generisch aufgebaute unit in der library nicht notwending
                hp.theLCACalculationDataPipes = new LCACalculationData();
            }
            else
            {
                hp.theLCACalculationDataPipes.ResetGWPPENRT();
            }
            if (hp.theLCACalculationDataPipes.strQNGCode_design == "")
            {
                
                hp.theLCACalculationDataPipes.strQNGCode = strQNGPipes;
            }
            else
            {
                hp.theLCACalculationDataPipes.strQNGCode = hp.theLCACalculationDataPipes.strQNGCode_design;
            }
        }

        /// <summary>
        /// Classifies a boiler by fuel group and boiler type, then by nominal power; fuel and type
        /// combinations not handled below, such as a condensing boiler on biomass, end with no
        /// code.
        /// </summary>
        private void SetQNGForHeatGenerationBoiler(P58HeatGeneratorBoilerComponent heater, DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            P1EnergySource energySource = pBuilding.GetEnergySource(heater.strEnergySource);
            // boilerIn is only read inside the biomass tests, and the && short-circuit keeps those
            // reads from happening for non-biomass sources.
            P58HeatGeneratorBoiler boilerIn = heater.Generator as P58HeatGeneratorBoiler;
            if (energySource == null)
            {
                return;
            }
            // Biogas counts as gas and Biooil as oil, so fossil and bio variants share codes.
            bool isGas = (energySource.enCategory == CategoryEnergySource.Gas ||
                            energySource.enCategory == CategoryEnergySource.Biogas);
            bool isOil = (energySource.enCategory == CategoryEnergySource.Oil ||
                            energySource.enCategory == CategoryEnergySource.Biooil);
            // isBiomass and isSolid split the Biomass category by burner type; a burner type in
            // neither list leaves both false and the biomass boiler without a code.
            bool isBiomass = ((energySource.enCategory == CategoryEnergySource.Biomass) && (boilerIn.enumBiomassBurnerType == (short)BiomassBurnerType.PelletBoiler
                            || boilerIn.enumBiomassBurnerType == (short)BiomassBurnerType.ChipBoiler || boilerIn.enumBiomassBurnerType == (short)BiomassBurnerType.WoodGasBurner));
            bool isSolid = ((energySource.enCategory == CategoryEnergySource.Biomass) && (boilerIn.enumBiomassBurnerType == (short)BiomassBurnerType.Standard ||
                            boilerIn.enumBiomassBurnerType == (short)BiomassBurnerType.LogMultiple));
            switch ((HgBoilerType)(heater.Generator as P58HeatGeneratorBoiler).enumBoilerType)
            {
                case HgBoilerType.CondensingBoiler:
                case HgBoilerType.CondensingCirculatoryCombinationBoiler:
                    // Three bands, with the middle one between 20 and below 120: a gas boiler with
                    // 15 gets "10.1", 50 gets "10.3" and 120 or more gets "10.2".
                    if (isGas)
                    {
                        if (heater.fQdot_N < 20)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.1", pDataAdminQNG);
                        else if (heater.fQdot_N < 120)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.3", pDataAdminQNG);
                        else
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.2", pDataAdminQNG);
                    }
                    else if (isOil)
                    {
                        if (heater.fQdot_N < 20)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.8", pDataAdminQNG);
                        else if (heater.fQdot_N < 120)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.10", pDataAdminQNG);
                        else
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.9", pDataAdminQNG);
                    }
                    break;
                case HgBoilerType.BiomassBoiler:
                    if (isBiomass)
                    {
                        if (heater.fQdot_N < 20)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.12", pDataAdminQNG);
                        else
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.13", pDataAdminQNG);
                    }
                    else if (isSolid)
                    {
                        // Same three bands as condensing boilers, applied to standard and log
                        // burners.
                        if (heater.fQdot_N < 20)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.5", pDataAdminQNG);
                        else if (heater.fQdot_N < 120)
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.7", pDataAdminQNG);
                        else
                            SetQNGForHeatGenerationDistrictHeating(heater, "10.6", pDataAdminQNG);
                    }
                    break;
                case HgBoilerType.LowTemperatureBoiler:
                case HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                    // Low-temperature boilers get "10.4" for any resolved fuel, with no power
                    // band.
                    SetQNGForHeatGenerationDistrictHeating(heater, "10.4", pDataAdminQNG);
                    break;
            }
        }
        /// <summary>
        /// Used for every heat generator type, not only district heating: resets the record with
        /// ResetGWPPENRT, honours the design code and fills code, amount and lifetime.
        /// </summary>
        private void SetQNGForHeatGenerationDistrictHeating(P58HeatGeneratorComponent fernwaerme, string strQNG, DataAdminQNG pDataAdminQNG)
        {
            if(fernwaerme.theLCACalculationData == null)
            {
                fernwaerme.theLCACalculationData = new LCACalculationData();
            }
            else
            {  
                    fernwaerme.theLCACalculationData.ResetGWPPENRT();
                
            }
            // A "-1" design code leaves the record without a new code, amount or lifetime.
            if(fernwaerme.theLCACalculationData.strQNGCode_design == "-1")
            {
                return;
            }
            if(fernwaerme.theLCACalculationData.strQNGCode_design == "")
            {
                fernwaerme.theLCACalculationData.strQNGCode = strQNG;
                fernwaerme.theLCACalculationData.fAmount = 1; //adaption for one generator
                // For district heating the amount becomes fQdot_N, e.g. a transfer station with
                // 150 gets fAmount 150 rather than 1.
                if (strQNG == "10.38") // besonderheiten Austauschstation
                {
                    fernwaerme.theLCACalculationData.fAmount = fernwaerme.fQdot_N;
                }
                // The cast to int drops any fraction of the threshold, e.g. 19.9 becomes 19.
                fernwaerme.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQNG.GetRechenwertByCode(strQNG).lifecycle.Threshold;
            }
            else
            {
                // With a design code the amount stays 1 even for district heating, and the
                // lifetime is looked up for the design code, not for strQNG.
                fernwaerme.theLCACalculationData.strQNGCode = fernwaerme.theLCACalculationData.strQNGCode_design;
                fernwaerme.theLCACalculationData.fAmount = 1;
                fernwaerme.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQNG.GetRechenwertByCode(fernwaerme.theLCACalculationData.strQNGCode).lifecycle.Threshold;
            }
        }

        /// <summary>
        /// Only absorption chillers in cold-water systems are handled; other generators are skipped
        /// without a reset, so their existing records stay as they were.
        /// </summary>
        void AssignCooling(DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            foreach(P7ColdGenerationUnit coolGen in pBuilding.UnitCooling.Values)
            {
                foreach(P7ColdGeneratorComponent coolComponet in coolGen.Generators)
                {
                    if(coolGen.enumCoolingSystem == P7Enums.CoolingSystem.ColdWater && coolComponet.Generator.enumChiller == (short)P7Enums.Chiller.AbsorptionChiller)
                    {
                        if (coolComponet.theLCACalculationData == null)
                        {
                            coolComponet.theLCACalculationData = new LCACalculationData();
                        }
                        else
                        {
                            coolComponet.theLCACalculationData.ResetGWPPENRT();

                        }

                        // "-1" skips just this component and moves on to the next one.
                        if (coolComponet.theLCACalculationData.strQNGCode_design == "-1")
                        {
                            continue;
                        }
                        if (coolComponet.theLCACalculationData.strQNGCode_design == "")
                        {
                            // Every qualifying absorption chiller gets the same code regardless of
                            // power, counted once each.
                            coolComponet.theLCACalculationData.strQNGCode = "10.47";
                            coolComponet.theLCACalculationData.fAmount = 1; //adaption for one generator
                            coolComponet.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQNG.GetRechenwertByCode(coolComponet.theLCACalculationData.strQNGCode).lifecycle.Threshold;
                        }
                        else
                        {
                            coolComponet.theLCACalculationData.strQNGCode = coolComponet.theLCACalculationData.strQNGCode_design;
                            coolComponet.theLCACalculationData.fAmount = 1;
                            coolComponet.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQNG.GetRechenwertByCode(coolComponet.theLCACalculationData.strQNGCode).lifecycle.Threshold;
                        }
                    }

                }
            }
        }

        /// <summary>
        /// AC and RV records sit on the unit, not on components, and both use the decision table in
        /// generateAssignAirAC with their own inputs.
        /// </summary>
        void AssignAC(DIN18599Building pBuilding, DataAdminQNG pDataAdminQng)
        {
            foreach(P7ACSystemUnit acSystemUnit in pBuilding.UnitAC.Values)
            {
                if (acSystemUnit.theLCACalculationData == null)
                {
                    acSystemUnit.theLCACalculationData = new LCACalculationData();
                }
                else
                {
                    acSystemUnit.theLCACalculationData.ResetGWPPENRT(); //KGs will be set within the calculation later on
                }
                if (acSystemUnit.theLCACalculationData.strQNGCode_design == "-1")
                    continue; //use design
                else if (acSystemUnit.theLCACalculationData.strQNGCode_design == "")// if generated code zero
                {
                    // True when any linked air circuit has no distribution, which selects "10.39"
                    // or "10.40" regardless of volume flow.
                    bool bNoAirDistributionDischarge = checkAirsidePropertiesAC(acSystemUnit, pBuilding);
                    bool bHeatRecovery = (acSystemUnit.enTypeHeatRecovery != P3Enums.HeatRecovery.NoHeatExchange);
                    // Reads a P3 calculation result, so the chosen band depends on those results
                    // being present when DoTheAssign runs.
                    float fVolumeFlow = acSystemUnit.P3ResultsForUnit.fVdot_ac_ZUL;
                    acSystemUnit.theLCACalculationData.strQNGCode = generateAssignAirAC(bNoAirDistributionDischarge,bHeatRecovery, fVolumeFlow);
                    acSystemUnit.theLCACalculationData.fAmount = 1;
                    acSystemUnit.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQng.GetRechenwertByCode(acSystemUnit.theLCACalculationData.strQNGCode).lifecycle.Threshold;
                    
                }
                else// previously set code for design not zero
                {
                    acSystemUnit.theLCACalculationData.strQNGCode = acSystemUnit.theLCACalculationData.strQNGCode_design;
                    acSystemUnit.theLCACalculationData.fAmount = 1;
                    acSystemUnit.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQng.GetRechenwertByCode(acSystemUnit.theLCACalculationData.strQNGCode).lifecycle.Threshold;
                }
            }
        }

        /// <summary>
        /// RV counterpart of AssignAC: heat recovery comes from bRVHeatExchanger and the flow from
        /// fVdot_mech_mth.
        /// </summary>
        void AssignRV(DIN18599Building pBuilding, DataAdminQNG pDataAdminQng)
        {
            foreach (P6RVSystemUnit rvSystemUnit in pBuilding.UnitRV.Values)
            {
                if (rvSystemUnit.theLCACalculationData == null)
                {
                    rvSystemUnit.theLCACalculationData = new LCACalculationData();
                }
                else
                {
                    rvSystemUnit.theLCACalculationData.ResetGWPPENRT(); //KGs will be set within the calculation later on
                }
                if (rvSystemUnit.theLCACalculationData.strQNGCode_design == "-1")
                    continue; //use design
                else if (rvSystemUnit.theLCACalculationData.strQNGCode_design == "")// if generated code zero
                {
                    bool bNoAirDistributionDischarge = checkAirsidePropertiesRV(rvSystemUnit, pBuilding);
                    bool bHeatRecovery = rvSystemUnit.bRVHeatExchanger;
                    float fVolumeFlow = rvSystemUnit.OperatingData.fVdot_mech_mth;
                    rvSystemUnit.theLCACalculationData.strQNGCode = generateAssignAirAC(bNoAirDistributionDischarge, bHeatRecovery, fVolumeFlow);
                    rvSystemUnit.theLCACalculationData.fAmount = 1;
                    rvSystemUnit.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQng.GetRechenwertByCode(rvSystemUnit.theLCACalculationData.strQNGCode).lifecycle.Threshold;

                }
                else// previously set code for design not zero
                {
                    rvSystemUnit.theLCACalculationData.strQNGCode = rvSystemUnit.theLCACalculationData.strQNGCode_design;
                    rvSystemUnit.theLCACalculationData.fAmount = 1;
                    // Unlike the other lookups, this one tolerates a null result and stores a
                    // lifetime of 0 for a design code that is not found.
                    rvSystemUnit.theLCACalculationData.iTechnicalLifetime = (int)(pDataAdminQng.GetRechenwertByCode(rvSystemUnit.theLCACalculationData.strQNGCode)?.lifecycle.Threshold ?? 0f);
                }
            }
        }
        /// <summary>
        /// Returns true at the first linked circuit whose distribution list is empty; with no
        /// circuit relations at all it returns false, so the unit counts as having air
        /// distribution.
        /// </summary>
        private bool checkAirsidePropertiesAC(P7ACSystemUnit acSystem, DIN18599Building pBuilding)
        {
            foreach (P0CircuitRelation circuit in acSystem.OperatingData.CircuitRelationAir)
            {
                if (pBuilding.GetCircuitAir(circuit.strCircuitID).Distributions.Count == 0)
                {
                    return true;
                }
            }
            return false;
            
        }
        /// <summary>
        /// Same test over the RV circuit relations, resolved through GetCircuitHeatAirRV.
        /// </summary>
        private bool checkAirsidePropertiesRV(P6RVSystemUnit rvSystem, DIN18599Building pBuilding)
        {
            foreach (P0CircuitRelation circuit in rvSystem.OperatingData.CircuitRelationHeatAirRV)
            {
                if (pBuilding.GetCircuitHeatAirRV(circuit.strCircuitID).Distributions.Count == 0)
                {
                    return true;
                }
            }
            return false;

        }

        /// <summary>
        /// Without air distribution only heat recovery matters; with distribution, heat recovery
        /// and volume flow pick one of three bands. Limits are strict, so a flow exactly on a limit
        /// falls into the lower band.
        /// </summary>
        private string generateAssignAirAC(bool bNoAirDistributionDischarge, bool bHeatRecovery, float fVolumeFlow)
        {
            if (bNoAirDistributionDischarge == true && bHeatRecovery == true)
            {
                return "10.40";
            }
            else if(bNoAirDistributionDischarge == true && bHeatRecovery == false)
            {
                return "10.39";
            }
            else if(bNoAirDistributionDischarge == false)
            {
                if (bHeatRecovery == true)
                {
                    // With heat recovery, 12000 gives "10.45", 8000 gives "10.46", exactly 10000
                    // gives "10.46" and 3000 gives "10.44".
                    if(fVolumeFlow > 10000)
                    {
                        return "10.45";
                    }
                    else if(fVolumeFlow > 5000)
                    {
                        return "10.46";
                    }
                    else
                    {
                        return "10.44";
                    }
                }
                else
                {
                    // Without heat recovery the limits are 30000 and 10000: 40000 gives "10.42",
                    // 12000 gives "10.41" and exactly 10000 gives "10.43".
                    if(fVolumeFlow > 30000)
                    {
                        return "10.42";
                    }
                    else if(fVolumeFlow >10000)
                    {
                        return "10.41";
                    }
                    else
                    {
                        return "10.43";
                    }
                }
            }
            return "";

        }
        /// <summary>
        /// Every PV generator gets "10.48" unless a design code says otherwise; in both branches
        /// the amount is fA rather than 1, so the record scales with that value.
        /// </summary>
        void AssignPV(DIN18599Building pBuilding, DataAdminQNG pDataAdminQNG)
        {
            foreach (P9RenewableGeneratorPV pvGen in pBuilding.UnitRenewable.GetPVGenerators())
            {
                if (pvGen.theLCACalculationData == null)
                {
                    pvGen.theLCACalculationData = new LCACalculationData();
                }
                else
                {
                    pvGen.theLCACalculationData.ResetGWPPENRT();
                }
                if (pvGen.theLCACalculationData.strQNGCode_design == "-1")
                {
                    continue;
                }
                if (pvGen.theLCACalculationData.strQNGCode_design == "")
                {
                    pvGen.theLCACalculationData.strQNGCode = "10.48";
                    pvGen.theLCACalculationData.fAmount = pvGen.fA;
                    pvGen.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQNG.GetRechenwertByCode(pvGen.theLCACalculationData.strQNGCode).lifecycle.Threshold;
                }
                else
                {
                    pvGen.theLCACalculationData.strQNGCode = pvGen.theLCACalculationData.strQNGCode_design;
                    pvGen.theLCACalculationData.fAmount = pvGen.fA;
                    pvGen.theLCACalculationData.iTechnicalLifetime = (int)pDataAdminQNG.GetRechenwertByCode(pvGen.theLCACalculationData.strQNGCode).lifecycle.Threshold;
                }
            }
        }
        #endregion
    }
}
