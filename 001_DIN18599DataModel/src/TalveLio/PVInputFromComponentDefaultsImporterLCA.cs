/*
 * Adds a default photovoltaic generator to a mutated building for the LCA case, sized from the
 * roof area of the original building. The original building decides whether anything is added and
 * supplies the roof area, while the copy receives the generator and the local-climate flag. Purely
 * residential buildings get no generator.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P9Renewable;
using BeldeRen;
using System.Runtime.InteropServices;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;

namespace TalveLio
{
    [ComVisible(false)]
    internal class PVInputFromComponentDefaultsImporterLCA : BuildingReferenceMutator
    {
        public PVInputFromComponentDefaultsImporterLCA(CalculatorsInterfaces pCalculatorsInterfaces, AdditionalInterfaces pAdditionalInterfaces) : base(pCalculatorsInterfaces, pAdditionalInterfaces)
        {
        }

        internal override void SetReferencePVSystem(DIN18599Building pBuild, DIN18599Building pOriginalBuilding)
        {
            //only for nonresidential buildings
            if (pOriginalBuilding.ResultsParameterBuilding.IsPureResidentialBuilding)
                return;

            // Peak power is set next from the rule below: a 110 m² horizontal roof gives 110 × 0.5
            // / 5.5 = 10 kWp, and a zero roof area gives 0.
            P9RenewableGeneratorPV PV = pBuild.UnitRenewable.NewP9RenewableGeneratorPV("lcaPV", "lcaPV");

            // laut QNG Bilanzierungskodex 20.12.2023: Die Fläche der installierten PV-Module im Neubau muss min. 50% der gesamten Dachfläche betragen (5.5m² pro kWp).
            PV.fP_pk_design = pOriginalBuilding.theAdditionalInputLCA.fA_RoofHorizontalArea * 0.5f / 5.5f;
            // Set on the mutated building's input so its calculation uses local climate for PV in
            // KfW mode.
            pBuild.InputEnEV.bUseLocalClimateForPVinKfWMode = true;
            PV.enumOrientation = (short)DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.South;
            PV.fIncline = 0;
            PV.enumVentilation = (short)DIN18599DataModel.DIN18599Enumerations.P9Enums.PVVentilation.HeavilyVentilated;
            PV.enumPVType = (short)(DIN18599DataModel.DIN18599Enumerations.P9Enums.PVType.Organic + 1); // no PV type: outside the K_pk table, whose lookup then gives -1
            PV.enumTechnology = (short)DIN18599DataModel.DIN18599Enumerations.P9Enums.PVTechnology.Crystalline;
        }
    }
}
