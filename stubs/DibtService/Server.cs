// Stand-in of the registration office's (DIBt) energy-certificate SOAP service (DibtEnergieAusweisService),
// for 002_ObvaVel's example and tests: SOAP 1.1 over plain HTTP on 127.0.0.1. It keeps its state in memory:
// accounts (Konto) with their quota, users with password, the registration numbers handed out and the
// control files (Zusatzdaten) stored for them. The checks of a control file are in Pruefung.cs.
// Datenregistratur's document (its format is ours): <Registrierung><Username/><Passwort/><Aussteller/></Registrierung>;
// it answers <Registrierung><Registriernummer/></Registrierung> or <Registrierung><Fehler/></Registrierung>.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;

namespace DibtService
{
    public sealed partial class Server : IDisposable
    {
        const string NS = "http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService";
        const string SoapNS = "http://schemas.xmlsoap.org/soap/envelope/";
        const string FalscheAnmeldung = "Benutzername oder Passwort falsch";

        class Konto { public int Kontingent; }
        class Benutzer { public string Name, Passwort; public Konto Konto; }
        class Ausweis { public string Nummer, Aussteller; public Benutzer Benutzer; public DateTime ErzeugtAm; public XmlElement Kontrolldatei; }
        class FehlerException : Exception { public FehlerException(string text) : base(text) { } }

        readonly Dictionary<string, Benutzer> benutzer = new Dictionary<string, Benutzer>();
        readonly Dictionary<string, Ausweis> ausweise = new Dictionary<string, Ausweis>();
        readonly HttpListener listener = new HttpListener();
        int laufendeNummer;
        volatile bool beendet;

        public string Adresse { get; }

        /// <summary>Starts listening on http://127.0.0.1:port/. konten: "Konto=Kontingent;...",
        /// benutzerListe: "Name:Passwort@Konto;...".</summary>
        public Server(int port, string konten, string benutzerListe)
        {
            var k = new Dictionary<string, Konto>();
            foreach (var e in Liste(konten)) { var p = e.Split('='); k[p[0]] = new Konto { Kontingent = int.Parse(p[1]) }; }
            foreach (var e in Liste(benutzerListe))
            {
                int a = e.IndexOf(':'), b = e.LastIndexOf('@');
                var name = e.Substring(0, a);
                benutzer[name] = new Benutzer { Name = name, Passwort = e.Substring(a + 1, b - a - 1), Konto = k[e.Substring(b + 1)] };
            }
            Adresse = "http://127.0.0.1:" + port + "/";
            listener.Prefixes.Add(Adresse);
            listener.Start();
            new Thread(Bedienen) { IsBackground = true }.Start();
        }

        public void Dispose()
        {
            beendet = true;
            listener.Close();
        }

        static IEnumerable<string> Liste(string s) => s.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(x => x.Trim());

        static XmlElement Kind(XmlNode el, string name, string ns = NS) =>
            el?.ChildNodes.OfType<XmlElement>().FirstOrDefault(c => name == null || (c.LocalName == name && c.NamespaceURI == ns));

        static string Text(XmlNode el, string name, string ns = NS) => Kind(el, name, ns)?.InnerText;

        // One request at a time, so the state needs no locks.
        void Bedienen()
        {
            while (true)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (Exception) when (beendet) { return; }
                string antwort;
                try { antwort = Bearbeiten(ctx.Request.InputStream); ctx.Response.StatusCode = 200; }
                catch (Exception ex) { antwort = Fault(ex is FehlerException ? "s:Client" : "s:Server", ex.Message); ctx.Response.StatusCode = 500; }
                var bytes = Encoding.UTF8.GetBytes(antwort);
                ctx.Response.ContentType = "text/xml; charset=utf-8";
                ctx.Response.ContentLength64 = bytes.Length;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
        }

        string Bearbeiten(Stream eingang)
        {
            var env = new XmlDocument();
            env.Load(eingang);
            var op = Kind(Kind(env.DocumentElement, "Body", SoapNS), null);
            var sb = new StringBuilder();
            using (var w = XmlWriter.Create(sb, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("s", "Envelope", SoapNS);
                w.WriteStartElement("s", "Body", SoapNS);
                w.WriteStartElement(op.LocalName + "Response", NS);
                w.WriteStartElement(op.LocalName + "Result", NS);
                if (op.NamespaceURI != NS) throw new FehlerException("Unbekannte Operation " + op.Name);
                switch (op.LocalName)
                {
                    case "Datenregistratur": Datenregistratur(Kind(Kind(op, "doc"), null), w); break;
                    case "ZusatzdatenErfassung": ZusatzdatenErfassung(op, w); break;
                    case "Restkontingent": Restkontingent(op, w); break;
                    case "OffeneKontrolldateien": OffeneKontrolldateien(op, w); break;
                    case "KontrolldateiPruefen": KontrolldateiPruefen(op, w); break;
                    default: throw new FehlerException("Unbekannte Operation " + op.LocalName);
                }
                w.WriteEndDocument();
            }
            return sb.ToString();
        }

        static string Fault(string code, string text) =>
            "<s:Envelope xmlns:s=\"" + SoapNS + "\"><s:Body><s:Fault><faultcode>" + code + "</faultcode><faultstring>" +
            System.Security.SecurityElement.Escape(text) + "</faultstring></s:Fault></s:Body></s:Envelope>";

        Benutzer Anmelden(string name, string passwort) =>
            name != null && benutzer.TryGetValue(name, out var b) && b.Passwort == passwort ? b : null;

        void Datenregistratur(XmlElement doc, XmlWriter w)
        {
            var b = Anmelden(Text(doc, "Username", ""), Text(doc, "Passwort", ""));
            w.WriteStartElement("Registrierung", "");
            if (b == null) w.WriteElementString("Fehler", FalscheAnmeldung);
            else if (b.Konto.Kontingent <= 0) w.WriteElementString("Fehler", "Kontingent erschöpft");
            else
            {
                b.Konto.Kontingent--;
                var a = new Ausweis { Nummer = "DE-" + DateTime.Now.Year + "-" + (++laufendeNummer).ToString("D9"), Benutzer = b, ErzeugtAm = DateTime.Now, Aussteller = Text(doc, "Aussteller", "") ?? b.Name };
                ausweise[a.Nummer] = a;
                w.WriteElementString("Registriernummer", a.Nummer);
            }
            w.WriteEndElement();
        }

        void ZusatzdatenErfassung(XmlElement op, XmlWriter w)
        {
            var b = Anmelden(Text(op, "username"), Text(op, "passwort"));
            var nummer = Text(op, "ausweisnummer");
            var doc = Kind(Kind(op, "doc"), null);
            Ausweis a = null;
            string fehler;
            if (b == null) fehler = FalscheAnmeldung;
            else if (nummer == null || !ausweise.TryGetValue(nummer, out a) || a.Benutzer != b) fehler = "Registriernummer " + nummer + " ist für " + b.Name + " nicht vergeben";
            else if (a.Kontrolldatei != null) fehler = "Zusatzdaten zu " + nummer + " sind bereits erfasst";
            else fehler = string.Join("; ", Pruefen(doc, nummer, b.Konto, true, true).Where(x => x.Fehler).Select(x => x.Ergebnis));
            w.WriteStartElement("Zusatzdaten", "");
            if (fehler != "") w.WriteElementString("Fehler", fehler);
            else
            {
                a.Kontrolldatei = doc;
                w.WriteElementString("Registriernummer", nummer);
                w.WriteElementString("Status", "erfasst");
            }
            w.WriteEndElement();
        }

        void Restkontingent(XmlElement op, XmlWriter w)
        {
            var b = Anmelden(Text(op, "Username"), Text(op, "Passwort"));
            w.WriteElementString("Kontingent", NS, b == null ? "0" : XmlConvert.ToString(b.Konto.Kontingent));
            if (b == null) w.WriteElementString("Fehler", NS, FalscheAnmeldung);
        }

        void OffeneKontrolldateien(XmlElement op, XmlWriter w)
        {
            var b = Anmelden(Text(op, "Username"), Text(op, "Passwort"));
            if (b == null) { w.WriteElementString("Fehler", NS, FalscheAnmeldung); return; }
            var nurEigene = XmlConvert.ToBoolean(Text(op, "NurPersonenbezogeneAusweiseErmitteln") ?? "false");
            w.WriteStartElement("Ausweise", NS);
            foreach (var a in ausweise.Values.Where(x => x.Kontrolldatei == null && (nurEigene ? x.Benutzer == b : x.Benutzer.Konto == b.Konto)))
            {
                w.WriteStartElement("Ausweis", NS);
                w.WriteElementString("Registriernummer", NS, a.Nummer);
                w.WriteElementString("Aussteller", NS, a.Aussteller);
                w.WriteElementString("NummerErzeugtAm", NS, XmlConvert.ToString(a.ErzeugtAm, XmlDateTimeSerializationMode.RoundtripKind));
                w.WriteEndElement();
            }
            w.WriteEndElement();
        }

        // Evaluation_Result_List has no Fehler member: wrong credentials answer with a SOAP fault.
        void KontrolldateiPruefen(XmlElement op, XmlWriter w)
        {
            var b = Anmelden(Text(op, "Username"), Text(op, "Passwort")) ?? throw new FehlerException(FalscheAnmeldung);
            var befunde = Pruefen(Kind(Kind(op, "Kontrolldatei"), null), Text(op, "Ausweisnummer"), b.Konto,
                XmlConvert.ToBoolean(Text(op, "Schemapruefung")), XmlConvert.ToBoolean(Text(op, "Inhaltpruefung")));
            w.WriteStartElement("Evaluation_List", NS);
            foreach (var x in befunde)
            {
                w.WriteStartElement("Evaluation_Result", NS);
                w.WriteElementString("Key", NS, x.Key);
                w.WriteElementString("CheckOn", NS, x.CheckOn);
                w.WriteElementString("Result", NS, x.Ergebnis);
                w.WriteElementString("Error_Warning", NS, x.Fehler ? "Error" : "Warning");
                w.WriteElementString("TagPath", NS, x.TagPath);
                w.WriteEndElement();
            }
            w.WriteEndElement();
            w.WriteElementString("Errors_detected", NS, XmlConvert.ToString(befunde.Any(x => x.Fehler)));
        }
    }
}
