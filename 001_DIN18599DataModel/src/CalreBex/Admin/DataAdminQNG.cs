/*
 * Loads QNG lifecycle data, two sets of calculation-value tables and two annotated p-value tables
 * from embedded XML resources. It keeps one table set active for lookups and computes LCA base
 * amounts. Init must run first: until LoadData succeeds, activeRechenwerte is null and
 * GetRechenwertByCode returns null for every code. SetVersion then switches both active references
 * together, so the value dictionary and the p-value table always come from the same set. The two
 * base-amount methods write PENRT and GWP figures into a ResultSetLCA, each scaled by an area
 * times 50.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using DIN18599DataModel.DIN18599Enumerations;
using CalreBex.DataModel.Database;
using CalreBex.Properties;

namespace CalreBex.Admin
{
    public class DataAdminQNG
    {
        /// <summary>
        /// Points at either rechenwerte or rechenwerteRegular. It is null until LoadData finishes
        /// all five loads, and it is reassigned only by LoadData and SetVersion.
        /// </summary>
        internal Dictionary<string, DBRechenwerttabelle> activeRechenwerte;
        /// <summary>
        /// Table selected by SetVersion for the two 1.2 versions; pValueTableRegular is selected
        /// otherwise and after loading.
        /// </summary>
        private DBRechenwerttabelleWithAnnotations pValueTable;
        private DBRechenwerttabelleWithAnnotations pValueTableRegular;
        internal DBRechenwerttabelleWithAnnotations activePValueTable;
        /// <summary>
        /// Starts as an empty list so lookups before Init find nothing instead of failing;
        /// deserialization can still leave it null, which GetLifecycleByCode handles with ?.
        /// </summary>
        private List<DBLifecycle> lifecycles = new List<DBLifecycle>();
        /// <summary>
        /// Replaced wholesale by LoadData, keyed by each entry's id.
        /// </summary>
        private Dictionary<string, DBRechenwerttabelle> rechenwerte = new Dictionary<string, DBRechenwerttabelle>();
        private Dictionary<string, DBRechenwerttabelle> rechenwerteRegular = new Dictionary<string, DBRechenwerttabelle>();

        /// <summary>
        /// Returns false as soon as one resource fails. Fields loaded before that failure keep
        /// their new contents, while the active references stay as they were, which is null on a
        /// first call.
        /// </summary>
        public bool Init()
        {
            return LoadData();
        }

        private bool LoadData()
        {
            try
            {
                // The explicit root name lets a bare list be read from a document whose root is
                // Lifecycle rather than the serializer's default list element name.
                var xmlSerializer = new XmlSerializer(typeof(List<DBLifecycle>), new XmlRootAttribute("Lifecycle"));
                using (var stringReader = new System.IO.StringReader(Resources.DB_QNG_Lifecycle))
                {
                    lifecycles = xmlSerializer.Deserialize(stringReader) as List<DBLifecycle>;
                }
            }
            catch
            {
                // Any exception ends loading here, so the later resources are not read and no
                // active table is selected.
                return false;
            }

            try
            {
                var xmlSerializer = new XmlSerializer(typeof(List<DBRechenwerttabelle>), new XmlRootAttribute("Rechenwert"));
                using (var stringReader = new System.IO.StringReader(Resources.DB_QNG_Rechenwert))
                {
                    var list = xmlSerializer.Deserialize(stringReader) as List<DBRechenwerttabelle>;
                    // ToDictionary throws on a duplicate or null id, and a null list from the
                    // as-cast throws too. The catch turns either case into a false result.
                    rechenwerte = list.ToDictionary(x => x.id, x => x);
                }
            }
            catch
            {
                return false;
            }

            try
            {
                var xmlSerializer = new XmlSerializer(typeof(List<DBRechenwerttabelle>), new XmlRootAttribute("Rechenwert"));
                using (var stringReader = new System.IO.StringReader(Resources.DB_QNG_REGULAR_Rechenwert))
                {
                    var list = xmlSerializer.Deserialize(stringReader) as List<DBRechenwerttabelle>;
                    // Same handling as the other set: a duplicate id makes the whole load fail.
                    rechenwerteRegular = list.ToDictionary(x => x.id, x => x);
                }
            }
            catch
            {
                return false;
            }

            try
            {
                // Deserialized as a single object, not a list, under its own root element name.
                var xmlSerializer = new XmlSerializer(typeof(DBRechenwerttabelleWithAnnotations), new XmlRootAttribute("DBRechenwerttabelleWithAnnotations"));
                using (var stringReader = new System.IO.StringReader(Resources.pVALUE_TABLE))
                {
                    pValueTable = xmlSerializer.Deserialize(stringReader) as DBRechenwerttabelleWithAnnotations;
                }
            }
            catch
            {
                return false;
            }

            try
            {
                var xmlSerializer = new XmlSerializer(typeof(DBRechenwerttabelleWithAnnotations), new XmlRootAttribute("DBRechenwerttabelleWithAnnotations"));
                using (var stringReader = new System.IO.StringReader(Resources.pVALUE_TABLE_REGULAR))
                {
                    pValueTableRegular = xmlSerializer.Deserialize(stringReader) as DBRechenwerttabelleWithAnnotations;
                }
            }
            catch
            {
                return false;
            }

            // Reached only after all five loads succeed. It selects the regular set by default,
            // the same choice as the default branch of SetVersion.
            this.activeRechenwerte = this.rechenwerteRegular;
            this.activePValueTable = this.pValueTableRegular;

            return true;
        }

        /// <summary>
        /// The two QNG 1.2 versions select the 1.2 sets (rechenwerte, pValueTable); every other
        /// version, 1.3.1 among them, selects the regular 1.3 sets (rechenwerteRegular, pValueTableRegular).
        /// </summary>
        internal void SetVersion(EnEVEnums.VersionQNGDefinition version)
        {
            switch(version)
            {
                case EnEVEnums.VersionQNGDefinition.QNGVersion_1_2_2023_08_10:
                case EnEVEnums.VersionQNGDefinition.QNGVersion_1_2_2023_08_10_AdditionKFWInfoletter:
                    // Only references are assigned, so activeRechenwerte and rechenwerte are the
                    // same dictionary object afterwards.
                    this.activeRechenwerte = this.rechenwerte;
                    this.activePValueTable = this.pValueTable;
                    break;
                default:
                    this.activeRechenwerte = this.rechenwerteRegular;
                    this.activePValueTable = this.pValueTableRegular;
                    break;
            }
        }

        /// <summary>
        /// Returns the first lifecycle whose Code matches, or null when none matches or the list is
        /// null.
        /// </summary>
        public DBLifecycle GetLifecycleByCode(string strCode)
        {
            return lifecycles?.Find(x => x.Code == strCode);
        }

        /// <summary>
        /// Returns null for an empty code, for the three air-film codes, before loading, and for
        /// unknown codes. A null code passes the checks, but the indexer then throws
        /// ArgumentNullException, which the catch also turns into null.
        /// </summary>
        public DBRechenwerttabelle GetRechenwertByCode(string strCode)
        {
            if (strCode == "")
            {
                return null;
            }

            // The air-film codes are answered before the dictionary is consulted, so entries with
            // these ids in the tables are never returned.
            if (strCode == "AirFilm")
            {
                return null;
            }
            if (strCode == "AirFilmHeavilyVentilated")
            {
                return null;
            }
            if (strCode == "AirFilmNotVentilated")
            {
                return null;
            }

            if (activeRechenwerte == null)
            {
                return null;
            }

            try
            {
                // A missing key throws KeyNotFoundException, which the catch maps to null.
                return activeRechenwerte[strCode];
            }
            catch
            {
                return null;
            }
        }
        /// <summary>
        /// Overwrites the Plus values rather than adding to them, using fArea_nrf times 50. The
        /// coefficient set depends on whether the ratio is strictly above 0.4, so exactly 0.4 takes
        /// the second set. Example: ratio 0.5 and fArea_nrf 100 give PENRT A_C 4.5*100*50 = 22500,
        /// PENRT D1 -7250, GWP A_C 6000 and GWP D1 -2600.
        /// </summary>
        public void GetBaseAmount_Residential(DIN18599DataModel.LCA.ResultSetLCA lResults, float ratioBuildingAsIsToReferenceBuilding_Q_p, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuildingAsIs)
        {
            if (ratioBuildingAsIsToReferenceBuilding_Q_p > 0.4f)
            {
                lResults.PENRT.baseAmount_Plus_A_C = 4.5f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
                lResults.PENRT.baseAmount_Plus_D1 = -1.45f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
                lResults.GWP.baseAmount_Plus_A_C = 1.2f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
                lResults.GWP.baseAmount_Plus_D1 = -0.52f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
            }
            else
            {
                lResults.PENRT.baseAmount_Plus_A_C = 4.7f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
                lResults.PENRT.baseAmount_Plus_D1 = -1.6f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
                lResults.GWP.baseAmount_Plus_A_C = 1.3f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
                lResults.GWP.baseAmount_Plus_D1 = -0.61f * pBuildingAsIs.theAdditionalInputLCA.fArea_nrf * 50;
            }

            // For residential buildings the Premium amounts are plain copies of the Plus amounts.
            lResults.PENRT.baseAmount_Premium_A_C = lResults.PENRT.baseAmount_Plus_A_C;
            lResults.PENRT.baseAmount_Premium_D1 = lResults.PENRT.baseAmount_Plus_D1;
            lResults.GWP.baseAmount_Premium_A_C = lResults.GWP.baseAmount_Plus_A_C;
            lResults.GWP.baseAmount_Premium_D1 = lResults.GWP.baseAmount_Plus_D1;
        }

        /// <summary>
        /// Adds per-usage contributions with +=, so the result fields must already hold the
        /// intended starting values. Calling it twice on the same ResultSetLCA counts every usage
        /// twice.
        /// </summary>
        public void GetBaseAmountByLCAClass_LevelOfRequirementAndModule_NonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuildingAsIs, DIN18599DataModel.LCA.ResultSetLCA lResults, float ratioBuildingAsIsToReferenceBuilding_Q_p, DIN18599DataModel.LCA.AdditionalInputLCA additionalInput)
        {
            // determine value
            float areaSum = 0.0f;
            foreach (DIN18599DataModel.LCA.LCAUsage usage in additionalInput.BuildingUsages)
            {
                areaSum += usage.fArea;

                // Each usage's class picks its coefficients. Classes K1 to K3 use larger Premium
                // coefficients than Plus coefficients.
                switch (usage.enumClass)
                {
                    case DIN18599DataModel.LCA.LCAEnums.LCAClass.K1:
                        // Example: a K1 usage of 200 m² adds 4.11*200*50 = 41100 to PENRT Plus A_C
                        // and 5.67*10000 = 56700 to PENRT Premium A_C.
                        lResults.PENRT.baseAmount_Plus_A_C += 4.11f * usage.fArea * 50.0f;
                        lResults.PENRT.baseAmount_Plus_D1 += -2.06f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Plus_A_C += 1.23f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Plus_D1 += -0.62f * usage.fArea * 50.0f;
                        lResults.PENRT.baseAmount_Premium_A_C += 5.67f * usage.fArea * 50.0f;
                        lResults.PENRT.baseAmount_Premium_D1 += -2.83f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Premium_A_C += 1.72f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Premium_D1 += -0.86f * usage.fArea * 50.0f;

                        break;

                    // K2 and K3 share one coefficient set.
                    case DIN18599DataModel.LCA.LCAEnums.LCAClass.K2:
                    case DIN18599DataModel.LCA.LCAEnums.LCAClass.K3:

                        lResults.PENRT.baseAmount_Plus_A_C += 5.75f * usage.fArea * 50.0f;
                        lResults.PENRT.baseAmount_Plus_D1 += -2.83f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Plus_A_C += 1.72f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Plus_D1 += -0.86f * usage.fArea * 50.0f;
                        lResults.PENRT.baseAmount_Premium_A_C += 7.94f * usage.fArea * 50.0f;
                        lResults.PENRT.baseAmount_Premium_D1 += -3.9f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Premium_A_C += 2.41f * usage.fArea * 50.0f;
                        lResults.GWP.baseAmount_Premium_D1 += -1.19f * usage.fArea * 50.0f;

                        break;

                    // Usages of class K4 or K5, like unlisted classes, add nothing to any base
                    // amount.
                    case DIN18599DataModel.LCA.LCAEnums.LCAClass.K4:
                    case DIN18599DataModel.LCA.LCAEnums.LCAClass.K5:

                        break;

                    // Uses the residential coefficients and the same 0.4 threshold, scaled by this
                    // usage's area. Plus and Premium receive identical additions.
                    case DIN18599DataModel.LCA.LCAEnums.LCAClass.K6:
                        // the old formula for resi

                        if (ratioBuildingAsIsToReferenceBuilding_Q_p > 0.4f)
                        {   
                            lResults.PENRT.baseAmount_Plus_A_C += 4.5f * usage.fArea * 50;
                            lResults.PENRT.baseAmount_Plus_D1 += -1.45f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Plus_A_C += 1.2f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Plus_D1 += -0.52f * usage.fArea * 50;
                            lResults.PENRT.baseAmount_Premium_A_C += 4.5f * usage.fArea * 50;
                            lResults.PENRT.baseAmount_Premium_D1 += -1.45f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Premium_A_C += 1.2f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Premium_D1 += -0.52f * usage.fArea * 50;
                        }
                        else
                        {
                            lResults.PENRT.baseAmount_Plus_A_C += 4.7f * usage.fArea * 50;
                            lResults.PENRT.baseAmount_Plus_D1 += -1.6f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Plus_A_C += 1.3f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Plus_D1 += -0.61f * usage.fArea * 50;
                            lResults.PENRT.baseAmount_Premium_A_C += 4.7f * usage.fArea * 50;
                            lResults.PENRT.baseAmount_Premium_D1 += -1.6f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Premium_A_C += 1.3f * usage.fArea * 50;
                            lResults.GWP.baseAmount_Premium_D1 += -0.61f * usage.fArea * 50;
                        }

                        break;

                    default: break;
                }
            }
        }
    }
}
