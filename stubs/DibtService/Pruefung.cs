// Stand-in of the registration office's (DIBt) energy-certificate SOAP service: the checks of a control file
// (GEG-Energieausweis) for KontrolldateiPruefen and ZusatzdatenErfassung. The schema check validates against the
// schema that XmlSerializer derives from 001's Kontrollsystem classes (the class whose XmlRoot is
// GEG-Energieausweis in the file's namespace, from the DIN18599DataModel assembly); the content check looks at the
// Registriernummer (present, handed out to this account, the number asked about) and the Ausstellungsdatum.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;

namespace DibtService
{
    partial class Server
    {
        const string KontrollsystemNS = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-";

        class Befund
        {
            public string Key, CheckOn, Ergebnis, TagPath;
            public bool Fehler;
            public Befund(string key, string checkOn, string ergebnis, bool fehler, string tagPath)
            { Key = key; CheckOn = checkOn; Ergebnis = ergebnis; Fehler = fehler; TagPath = tagPath; }
        }

        static readonly Dictionary<string, XmlSchemaSet> schemata = new Dictionary<string, XmlSchemaSet>();

        List<Befund> Pruefen(XmlElement datei, string ausweisnummer, Konto konto, bool schema, bool inhalt)
        {
            var befunde = new List<Befund>();
            if (datei == null || datei.LocalName != "GEG-Energieausweis" || !datei.NamespaceURI.StartsWith(KontrollsystemNS))
                befunde.Add(new Befund(datei?.LocalName, "Kontrolldatei", "Keine Kontrolldatei GEG-Energieausweis", true, "/" + datei?.LocalName));
            else
            {
                if (schema) Schema(datei, befunde);
                if (inhalt) Inhalt(datei, ausweisnummer, konto, befunde);
            }
            return befunde;
        }

        static void Schema(XmlElement datei, List<Befund> befunde)
        {
            Assembly klassen;
            try { klassen = Assembly.Load("DIN18599DataModel"); }
            catch (FileNotFoundException)
            {
                befunde.Add(new Befund(datei.LocalName, "Schema", "Schemaprüfung nicht möglich: Kontrollsystem-Klassen (DIN18599DataModel) nicht vorhanden", false, "/" + datei.LocalName));
                return;
            }
            var ns = datei.NamespaceURI;
            if (!schemata.TryGetValue(ns, out var set))
            {
                var typ = klassen.GetTypes().FirstOrDefault(t => t.GetCustomAttributes(typeof(XmlRootAttribute), false)
                    .Cast<XmlRootAttribute>().Any(r => r.ElementName == "GEG-Energieausweis" && r.Namespace == ns));
                if (typ != null)
                {
                    var xsd = new XmlSchemas();
                    new XmlSchemaExporter(xsd).ExportTypeMapping(new XmlReflectionImporter().ImportTypeMapping(typ));
                    set = new XmlSchemaSet();
                    foreach (XmlSchema s in xsd) set.Add(s);
                    set.Compile();
                }
                schemata[ns] = set;
            }
            if (set == null)
            {
                befunde.Add(new Befund(datei.LocalName, "Schema", "Schema " + ns + " unbekannt", true, "/" + datei.LocalName));
                return;
            }
            var doc = new XmlDocument();
            doc.AppendChild(doc.ImportNode(datei, true));
            doc.Schemas = set;
            doc.Validate((s, e) =>
            {
                var knoten = (e.Exception as XmlSchemaValidationException)?.SourceObject as XmlNode;
                befunde.Add(new Befund(knoten?.LocalName, "Schema", e.Message, e.Severity == XmlSeverityType.Error, Pfad(knoten)));
            });
        }

        void Inhalt(XmlElement datei, string ausweisnummer, Konto konto, List<Befund> befunde)
        {
            var ns = datei.NamespaceURI;
            var daten = Kind(datei, "Energieausweis-Daten", ns);
            const string pfad = "/GEG-Energieausweis/Energieausweis-Daten/";
            var nummer = Text(daten, "Registriernummer", ns);
            string fehler = null;
            if (string.IsNullOrEmpty(nummer)) fehler = "Registriernummer fehlt";
            else if (!ausweise.TryGetValue(nummer, out var ausweis) || ausweis.Benutzer.Konto != konto) fehler = "Registriernummer " + nummer + " unbekannt";
            else if (ausweisnummer != null && ausweisnummer != nummer) fehler = "Registriernummer " + nummer + " ist nicht die Ausweisnummer " + ausweisnummer;
            if (fehler != null) befunde.Add(new Befund("Registriernummer", "Inhalt", fehler, true, pfad + "Registriernummer"));
            if (!DateTime.TryParseExact(Text(daten, "Ausstellungsdatum", ns), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out _))
                befunde.Add(new Befund("Ausstellungsdatum", "Inhalt", "Ausstellungsdatum fehlt oder ist kein Datum", true, pfad + "Ausstellungsdatum"));
        }

        static string Pfad(XmlNode n) =>
            n == null || n is XmlDocument ? "" : n is XmlAttribute at ? Pfad(at.OwnerElement) + "/@" + at.LocalName : Pfad(n.ParentNode) + "/" + n.LocalName;
    }
}
