using System.Collections.Generic;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace TalveLio
{
    /// <summary>
    /// Gives the reference building the heat generation of the reference technology (GEG Anlage 1
    /// and 2): the heat generators of every heating unit and every central DHW unit are replaced by
    /// one improved condensing boiler fired with natural gas (55/45 °C), decentral electric DHW
    /// heaters and decentral hall heaters keep their kind but use the reference energy carrier where
    /// they burn fuel, and the renewable generators (PV, wind) are removed, because the reference
    /// building has none. Up to 500 m² A_N the boiler stands inside the heated residential zones,
    /// above that outside the thermal envelope. Runs on the reference building after the reference
    /// cooling (ReferenceCoolingSystemSetup) and before the reference PV system is set.
    /// </summary>
    [ComVisible(false)]
    internal class ReferenceHeatGenerationSetup
    {
        internal AdditionalInterfaces theAdditionalInterfaces;
        internal CalculatorsInterfaces theCalculatorsInterfaces;

        /// <summary>
        /// The boiler type is looked up by this ID first, so repeated runs on one building reuse it.
        /// </summary>
        private string idReferenceBoiler = "GEG_ReferenceCondensingBoiler";
        private string idReferenceEnergySource = "id_NaturalGas";

        /// <summary>
        /// Units heating water only with decentral electric heaters keep them unless this is off.
        /// </summary>
        protected internal bool bKeepDecentralElectricDHW = true;

        internal ReferenceHeatGenerationSetup(CalculatorsInterfaces pCalculatorsInterfaces, AdditionalInterfaces pAdditionalInterfaces)
        {
            theCalculatorsInterfaces = pCalculatorsInterfaces;
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// The residential floor area and the heated residential zones are taken from the original
        /// building; the reference building shares its zone IDs.
        /// </summary>
        internal void BeforeMainCalculaitionForReferenceBuilding(DIN18599Building pReferenceBuilding, DIN18599Building pOriginalBuilding)
        {
            float fA_N = 0f;
            List<string> heatedResidentialZones = new List<string>();
            foreach (P0Zone zone in pOriginalBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsHeated)
                {
                    fA_N += zone.ResultsParameterZone.fA_N;
                    heatedResidentialZones.Add(zone.strObjectID);
                }
            }
            // Exactly 500 m² still counts as small; without heated residential zones the boiler
            // stands outside.
            bool bInsideThermalEnvelope = heatedResidentialZones.Count > 0 && fA_N <= 500f;

            // Adds natural gas from the database if the building does not use it yet.
            pReferenceBuilding.IsUsedEnergySourceAvailable(idReferenceEnergySource);

            P58HeatGeneratorBoiler boilerType = pReferenceBuilding.GetHeatGeneratorBoiler(idReferenceBoiler);
            if (boilerType == null)
            {
                boilerType = pReferenceBuilding.NewHeatGeneratorBoiler(idReferenceBoiler, "Referenz-Brennwertkessel (verbessert) gemäß GEG");
            }
            boilerType.enumBoilerType = (short)P58Enums.HgBoilerType.CondensingBoiler;
            boilerType.enumCondensingBurnerType = (short)P58Enums.CondensingBurnerType.EnhancedCondensingBoiler;

            foreach (P58GenerationUnit unit in pReferenceBuilding.UnitHeating.Values)
            {
                SetReferenceGenerators(pReferenceBuilding, unit, boilerType, bInsideThermalEnvelope, heatedResidentialZones);
            }
            foreach (P58GenerationUnit unit in pReferenceBuilding.UnitDHW.Values)
            {
                SetReferenceGenerators(pReferenceBuilding, unit, boilerType, bInsideThermalEnvelope, heatedResidentialZones);
            }

            pReferenceBuilding.UnitRenewable.Generators.Clear();
        }

        /// <summary>
        /// A unit whose generators are all decentral (electric DHW heaters, hall heaters) keeps
        /// them; any other unit gets the reference boiler as its only generator. Units without a
        /// generator stay as they are.
        /// </summary>
        private void SetReferenceGenerators(DIN18599Building pReferenceBuilding, P58GenerationUnit pUnit, P58HeatGeneratorBoiler pBoilerType,
                                            bool bInsideThermalEnvelope, List<string> pHeatedResidentialZones)
        {
            if (pUnit.Generators.Count == 0)
            {
                return;
            }

            bool bHasCentralGenerator = false;
            bool bHasDecentralElectricDHW = false;
            foreach (P58HeatGeneratorComponent generator in pUnit.Generators)
            {
                if (generator.enGenerationType == P58Enums.HgHeatGenerationType.HallHeatingDecentral)
                {
                    // The decentral hall heater of the reference is fuel-fired.
                    generator.strEnergySource = idReferenceEnergySource;
                }
                else if (generator.enGenerationType == P58Enums.HgHeatGenerationType.DHWElectric)
                {
                    bHasDecentralElectricDHW = true;
                }
                else
                {
                    bHasCentralGenerator = true;
                }
            }
            if (!bHasCentralGenerator && (!bHasDecentralElectricDHW || bKeepDecentralElectricDHW))
            {
                return;
            }

            P58HeatGeneratorComponent firstGenerator = (P58HeatGeneratorComponent)pUnit.Generators[0];
            P58HeatGeneratorBoilerComponent boiler = new P58HeatGeneratorBoilerComponent(pUnit.strObjectID + "_GEG_ReferenceBoiler", "Referenzkessel " + pUnit.strName, pReferenceBuilding);
            boiler.enUnitType = firstGenerator.enUnitType;
            boiler.strGeneratorID = pBoilerType.strObjectID;
            boiler.strEnergySource = idReferenceEnergySource;
            boiler.ftheta_VA = 55f;
            boiler.ftheta_RA = 45f;
            if (bInsideThermalEnvelope)
            {
                boiler.AmbientTemperature.enumAmbientType = 2;
                pHeatedResidentialZones.ForEach(s => boiler.AmbientTemperature.NewAmbientZoneLink(s));
            }
            else
            {
                boiler.AmbientTemperature.enumAmbientType = 1;
            }

            pUnit.Generators.Clear();
            pUnit.Generators.Add(boiler);
        }
    }
}
