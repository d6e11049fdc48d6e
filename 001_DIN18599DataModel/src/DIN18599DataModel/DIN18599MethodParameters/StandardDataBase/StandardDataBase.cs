using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary>
    /// The editions of the calculation database that the kernels read from their resources
    /// (BeldeRen/QuavoNix/SyraTia/VelteVo Properties.Resources).
    /// </summary>
    internal enum StandardDataBaseEdition
    {
        /// <summary>DIN V 18599:2007, EnEV 2007/2009 (BeldeRen DataBase2007DAT).</summary>
        DIN18599_2007,
        /// <summary>DIN V 18599:2011, EnEV 2013/2014 (QuavoNix DataBase2011DAT).</summary>
        DIN18599_2011,
        /// <summary>DIN V 18599:2018 (SyraTia DataBase).</summary>
        DIN18599_2018,
        /// <summary>DIN V 18599:2018 with the factors of GEG Anlage 4 and 9 (SyraTia e, Output, db_obj_GEG2023).</summary>
        GEG,
        /// <summary>DIN V 18599:2025 (VelteVo DIN18599_Database_v4p0).</summary>
        DIN18599_2025,
        /// <summary>DIN V 18599:2025 with the factors of the GEG (VelteVo DIN18599_DataBase, GModG 2026).</summary>
        GModG2026,
    }

    /// <summary>
    /// The standard data of DIN V 18599 and the GEG that the method parameters look up, filled into
    /// DataTablesAndStructures. A resource property asks for the bytes of an edition; they are built
    /// and written with the binary formatter on the first request, and every kernel reads its own
    /// copy back through DIN18599IO.IO.ReadObjectFromStream, as from a database file.
    /// </summary>
    internal static partial class StandardDataBase
    {
        private static readonly Dictionary<StandardDataBaseEdition, byte[]> m_Serialized = new Dictionary<StandardDataBaseEdition, byte[]>();

        /// <summary>
        /// The serialized database of the edition (binary formatter, as IO reads it).
        /// </summary>
        internal static byte[] GetSerialized(StandardDataBaseEdition pEdition)
        {
            lock (m_Serialized)
            {
                byte[] bytes;
                if (!m_Serialized.TryGetValue(pEdition, out bytes))
                {
                    using (MemoryStream stream = new MemoryStream())
                    {
                        new BinaryFormatter().Serialize(stream, Build(pEdition));
                        bytes = stream.ToArray();
                    }
                    m_Serialized[pEdition] = bytes;
                }
                return bytes;
            }
        }

        /// <summary>
        /// Fills a new DataTablesAndStructures with the tables of the edition. Tables that no
        /// builder below fills stay null, as the parameterless constructor leaves them.
        /// </summary>
        internal static DataTablesAndStructures Build(StandardDataBaseEdition pEdition)
        {
            DataTablesAndStructures db = new DataTablesAndStructures("db_" + pEdition, "DIN V 18599 standard data " + pEdition);
            FillP1(db, pEdition);
            FillP2(db, pEdition);
            FillP3(db, pEdition);
            FillP4(db, pEdition);
            FillP5(db, pEdition);
            FillP6(db, pEdition);
            FillP7(db, pEdition);
            FillP9(db, pEdition);
            FillP10(db, pEdition);
            FillEnEV09(db);
            return db;
        }

        /// <summary>True for the editions that carry the tables of DIN V 18599:2018 and later.</summary>
        private static bool Is2018OrLater(StandardDataBaseEdition pEdition)
        {
            return pEdition != StandardDataBaseEdition.DIN18599_2007 && pEdition != StandardDataBaseEdition.DIN18599_2011;
        }
    }
}
