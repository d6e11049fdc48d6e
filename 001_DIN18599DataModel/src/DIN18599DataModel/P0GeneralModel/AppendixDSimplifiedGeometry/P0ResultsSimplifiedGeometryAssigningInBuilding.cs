using System.Collections.Generic;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
namespace DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry
{
    /// <summary>
    /// Result of distributing the construction elements given for the whole building to the zones
    /// (DistributeCEsFromBuildingToZone): the area of each element per group for every zone, and
    /// the total area of the building per group. Not saved with the building; the distribution
    /// rebuilds it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P0ResultsSimplifiedGeometryAssigningInBuilding
    {
        /// <summary>
        /// Key is the zone ID. Generic, so hidden from COM and from the XmlSerializer.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, P0ResultsSimplifiedGeometryAssigningInZonePerCE> htResultsPerZone { get; set; } = new Dictionary<string, P0ResultsSimplifiedGeometryAssigningInZonePerCE>();

        /// <summary>
        /// Area of the building's elements per group [m²].
        /// </summary>
        public P0ResultsSimplifiedGeometryAssigningInZone TotalOfBuilding { get; set; } = new P0ResultsSimplifiedGeometryAssigningInZone();

        /// <summary>
        /// Results of the zone; created empty on first use.
        /// </summary>
        public P0ResultsSimplifiedGeometryAssigningInZonePerCE GetResultsForZone(string pZoneID)
        {
            P0ResultsSimplifiedGeometryAssigningInZonePerCE res;
            if (!this.htResultsPerZone.TryGetValue(pZoneID, out res))
            {
                res = new P0ResultsSimplifiedGeometryAssigningInZonePerCE();
                this.htResultsPerZone.Add(pZoneID, res);
            }
            return res;
        }

        public void Clear()
        {
            this.htResultsPerZone.Clear();
            this.TotalOfBuilding = new P0ResultsSimplifiedGeometryAssigningInZone();
        }
    }
}
