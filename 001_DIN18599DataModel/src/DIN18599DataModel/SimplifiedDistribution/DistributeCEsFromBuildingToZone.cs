using System.Collections.Generic;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry;
using DIN18599DataModel.P4Lighting;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace DIN18599DataModel.SimplifiedDistribution
{
    /// <summary>
    /// Simplified geometry (DIN V 18599-1, appendix D): the construction elements are given once
    /// for the whole building (DIN18599Building.SimplifiedGeometryAssigningFromBuilding) and are
    /// shared out to the zones in proportion to the zones' net floor area. Each zone gets a copy
    /// of every element, with the element's area and the areas of its fenestration systems scaled
    /// by the zone's share. The kernels call Distribute before the calculation.
    /// </summary>
    public class DistributeCEsFromBuildingToZone
    {
        public DistributeCEsFromBuildingToZone()
        {
        }

        /// <summary>
        /// Removes the copies of an earlier run, then adds the new copies to the zones (and to the
        /// first lighting domain of each zone if pAddElementsToFirstLightingDomain is set) and
        /// records the assigned areas in ResultsOfAssignment. Zones without net floor area get
        /// nothing. Without building elements nothing is changed.
        /// </summary>
        public void Distribute(DIN18599Building pBuilding, bool pAddElementsToFirstLightingDomain)
        {
            P0SimplifiedGeometryAssigningFromBuildingSettings settings = pBuilding?.SimplifiedGeometryAssigningFromBuilding;
            if (settings?.ConstructionElements == null || settings.ConstructionElements.Count < 1)
                return;

            if (settings.ResultsOfAssignment == null)
                settings.ResultsOfAssignment = new P0ResultsSimplifiedGeometryAssigningInBuilding();
            P0ResultsSimplifiedGeometryAssigningInBuilding results = settings.ResultsOfAssignment;

            RemovePreviousCopies(pBuilding, results);
            results.Clear();

            float fSumA_NGF = 0f;
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (zone.Geometry != null && zone.Geometry.fA_NGF > 0f)
                    fSumA_NGF += zone.Geometry.fA_NGF;
            }
            if (fSumA_NGF < 0.0001f)
                return;

            foreach (P0ConstructionElement ce in settings.ConstructionElements.Values)
            {
                TypeOfConstructionElement group = (TypeOfConstructionElement)ce.enumTypeOfConstructionElement;
                results.TotalOfBuilding.AddValueForGroup(group, ce.fA);

                foreach (P0Zone zone in pBuilding.Zones.Values)
                {
                    if (zone.Geometry == null || zone.Geometry.fA_NGF <= 0f)
                        continue;

                    float fShare = zone.Geometry.fA_NGF / fSumA_NGF;
                    P0ConstructionElement copy = new P0ConstructionElement(ce);
                    copy.strObjectID = GetIDOfCopy(ce.strObjectID, zone.strObjectID);
                    copy.Building = pBuilding;
                    copy.fA = ce.fA * fShare;
                    foreach (P0FenestrationSystem fs in copy.FenestrationSystems)
                    {
                        fs.fA = fs.fA * fShare;
                    }

                    zone.ConstructionElements.Add(copy.strObjectID, copy);
                    if (pAddElementsToFirstLightingDomain)
                    {
                        P4LightingDomain firstDomain = GetFirstLightingDomain(zone);
                        if (firstDomain != null)
                            firstDomain.ConstructionElements.Add(copy);
                    }
                    results.GetResultsForZone(zone.strObjectID).AddValuePerGroup(group, ce.strObjectID, copy.fA);
                }
            }
        }

        /// <summary>
        /// ID of the copy of a building element in a zone.
        /// </summary>
        public static string GetIDOfCopy(string pIDOfBuildingCE, string pZoneID)
        {
            return pIDOfBuildingCE + "_" + pZoneID;
        }

        /// <summary>
        /// Takes the copies listed in the results of the previous run out of their zones and
        /// lighting domains.
        /// </summary>
        private void RemovePreviousCopies(DIN18599Building pBuilding, P0ResultsSimplifiedGeometryAssigningInBuilding pResults)
        {
            foreach (KeyValuePair<string, P0ResultsSimplifiedGeometryAssigningInZonePerCE> zoneResult in pResults.htResultsPerZone)
            {
                P0Zone zone = pBuilding.GetZone(zoneResult.Key);
                if (zone == null)
                    continue;
                for (short group = (short)TypeOfConstructionElement.ExternalWalls; group <= (short)TypeOfConstructionElement.WindowsHorizontal; group++)
                {
                    Dictionary<string, float> areasPerCE = zoneResult.Value.GetValueForGroupAndCE((TypeOfConstructionElement)group);
                    if (areasPerCE == null)
                        continue;
                    foreach (string idOfBuildingCE in areasPerCE.Keys)
                    {
                        string idOfCopy = GetIDOfCopy(idOfBuildingCE, zone.strObjectID);
                        P0ConstructionElement copy = zone.GetConstructionElement(idOfCopy);
                        if (copy == null)
                            continue;
                        zone.ConstructionElements.Remove(idOfCopy);
                        foreach (P4LightingDomain domain in zone.LightingDomains.Values)
                        {
                            domain.ConstructionElements.Remove(copy);
                        }
                    }
                }
            }
        }

        private P4LightingDomain GetFirstLightingDomain(P0Zone pZone)
        {
            foreach (P4LightingDomain domain in pZone.LightingDomains.Values)
            {
                return domain;
            }
            return null;
        }
    }
}
