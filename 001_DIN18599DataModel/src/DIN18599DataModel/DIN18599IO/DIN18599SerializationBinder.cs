using System.Reflection;
using System.Runtime.Serialization;


namespace DIN18599DataModel.DIN18599IO
{
    /// <summary>
    /// Description of DIN18599SerializationBinder.
    /// </summary>
    public class DIN18599SerializationBinderBinary : SerializationBinder
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public DIN18599SerializationBinderBinary()
        {

        }


        public override System.Type BindToType(string assemblyName, string typeName)
        {
            // Wir suchen alte Objekte (bis Version 3)
            if (assemblyName.StartsWith("DIN18599DataModelV3"))
                return BindToTypeForSoap("DIN18599DataModel", RenameAssemblyTypeForxy2013(typeName));

            if (assemblyName.StartsWith("DIN18599MethodParameters"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = "DIN18599DataModel." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            if (assemblyName.StartsWith("DIN18599Enumerations"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = "DIN18599DataModel." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            if (assemblyName.StartsWith("DIN18599EventHandling"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = "DIN18599DataModel." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            if (assemblyName.StartsWith("DIN18599Utilities"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = "DIN18599DataModel." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            // Für Versionen bis 3 ist der alte Name hinzuzufügen
            return BindToTypeForSoap(assemblyName, RenameAssemblyTypeForxy2013(typeName));
        }

        /// <summary>
        /// Benennt einen Typnamen entsprechend der Entwicklung von Versions 3 auf Version 4 um
        /// </summary>
        /// <param name="pTypeName"></param>
        /// <returns></returns>
        string RenameAssemblyTypeForxy2013(string pTypeName)
        {

            // P7HeatAirCircuit aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7HeatAirCircuit")
            {
                return "DIN18599DataModel.P7Cooling.P7AirCircuit";
            }
            // P7ColdAirCircuit aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7ColdAirCircuit")
            {
                return "DIN18599DataModel.P7Cooling.P7AirCircuit";
            }
            // P7HeatAirDistribution aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7HeatAirDistribution")
            {
                return "DIN18599DataModel.P7Cooling.P7AirDistribution";
            }
            // P7ColdAirDistribution aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7ColdAirDistribution")
            {
                return "DIN18599DataModel.P7Cooling.P7AirDistribution";
            }
            // P7HeatAirEmission aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7HeatAirEmission")
            {
                return "DIN18599DataModel.P7Cooling.P7AirEmission";
            }
            // P7ColdAirEmission aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7ColdAirEmission")
            {
                return "DIN18599DataModel.P7Cooling.P7AirEmission";
            }
            return pTypeName;
        }

        /// <summary>
        /// Weiteres Binden des Soapobjektes
        /// </summary>
        /// <returns>Ein zu serialisierendes Typobjekt</returns>
        private System.Type BindToTypeForSoap(string pAssemblyName, string pTypeName)
        {
            pAssemblyName = Assembly.GetExecutingAssembly().FullName;
            string str = string.Format("{0}, {1}", pTypeName, pAssemblyName);
            System.Type ret = System.Type.GetType(str);
            return ret;
        }
    }

    /// <summary>
    /// Description of DIN18599SerializationBinder.
    /// </summary>
    public class DIN18599SerializationBinderSoap : SerializationBinder
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public DIN18599SerializationBinderSoap()
        {

        }

        public override System.Type BindToType(string assemblyName, string typeName)
        {
            string assemblyDataModelName = "DIN18599DataModel";
            if ((assemblyName == "EvdaNia")) // für Version 3.7 gleich wie DIN18599DataModel
            {
                return BindToTypeForSoap(assemblyDataModelName, RenameAssemblyTypeForxy2013(typeName));
            }

            // Für Version 3.0 bis 3.6 ist DataModelXML zu nehmen
            if ((assemblyName == "DIN18599DataModelV3"))
            {
                return BindToTypeForSoap(assemblyDataModelName, RenameAssemblyTypeForxy2013(typeName));
            }

            // Für Version bis 3.7 ist der Verweis wegen interner Umstrukturierung ungültig
            if ((assemblyName == "DIN18599MethodParameters"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = assemblyDataModelName + "." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            // Für Version bis 3.7 ist der Verweis wegen interner Umstrukturierung ungültig
            if ((assemblyName == "DIN18599Enumerations"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = assemblyDataModelName + "." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            // Für Version bis 3.7 ist der Verweis wegen interner Umstrukturierung ungültig
            if ((assemblyName == "DIN18599EventHandling"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = assemblyDataModelName + "." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            // Für Version bis 3.7 ist der Verweis wegen interner Umstrukturierung ungültig
            if ((assemblyName == "DIN18599Utilities"))
            {
                assemblyName = Assembly.GetExecutingAssembly().FullName;
                typeName = assemblyDataModelName + "." + typeName;
                return BindToTypeForSoap(assemblyName, typeName);
            }

            // Dies ist ein Hack, der dafür sorgt, dass Dateien im Original-Debugmode-Soap-Binderformat (Version 3.7.1) auch geladen werden können
            if (assemblyName == "DIN18599DataModelDebug")
            {
                assemblyName = "DIN18599DataModel";
            }

            return BindToTypeForSoap(assemblyName, RenameAssemblyTypeForxy2013(typeName));
        }

        /// <summary>
        /// Benennt einen Typnamen entsprechend der Entwicklung von Versions 3 auf Version 4 um
        /// </summary>
        /// <param name="pTypeName"></param>
        /// <returns></returns>
        string RenameAssemblyTypeForxy2013(string pTypeName)
        {
            // P7HeatAirCircuit aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7HeatAirCircuit")
            {
                return "DIN18599DataModel.P7Cooling.P7AirCircuit";
            }
            // P7ColdAirCircuit aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7ColdAirCircuit")
            {
                return "DIN18599DataModel.P7Cooling.P7AirCircuit";
            }
            // P7HeatAirDistribution aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7HeatAirDistribution")
            {
                return "DIN18599DataModel.P7Cooling.P7AirDistribution";
            }
            // P7ColdAirDistribution aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7ColdAirDistribution")
            {
                return "DIN18599DataModel.P7Cooling.P7AirDistribution";
            }
            // P7HeatAirEmission aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7HeatAirEmission")
            {
                return "DIN18599DataModel.P7Cooling.P7AirEmission";
            }
            // P7ColdAirEmission aus DataModelXML V3.6
            if (pTypeName == "DIN18599DataModel.P7Cooling.P7ColdAirEmission")
            {
                return "DIN18599DataModel.P7Cooling.P7AirEmission";
            }
            return pTypeName;
        }

        /// <summary>
        /// Weiteres Binden des Soapobjektes
        /// </summary>
        /// <returns>Ein zu serialisierendes Typobjekt</returns>
        private System.Type BindToTypeForSoap(string pAssemblyName, string pTypeName)
        {
            string str = string.Format("{0}, {1}", pTypeName, pAssemblyName);
            System.Type ret = System.Type.GetType(str);
            return ret;
        }
    }
}
