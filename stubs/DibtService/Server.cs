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
            var kontoNachName = new Dictionary<string, Konto>();
            foreach (var eintrag in Liste(konten)) { var teile = eintrag.Split('='); kontoNachName[teile[0]] = new Konto { Kontingent = int.Parse(teile[1]) }; }
            foreach (var eintrag in Liste(benutzerListe))
            {
                int doppelpunkt = eintrag.IndexOf(':'), klammeraffe = eintrag.LastIndexOf('@');
                var name = eintrag.Substring(0, doppelpunkt);
                benutzer[name] = new Benutzer { Name = name, Passwort = eintrag.Substring(doppelpunkt + 1, klammeraffe - doppelpunkt - 1), Konto = kontoNachName[eintrag.Substring(klammeraffe + 1)] };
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
            name != null && benutzer.TryGetValue(name, out var angemeldet) && angemeldet.Passwort == passwort ? angemeldet : null;

        void Datenregistratur(XmlElement doc, XmlWriter w)
        {
            var angemeldet = Anmelden(Text(doc, "Username", ""), Text(doc, "Passwort", ""));
            w.WriteStartElement("Registrierung", "");
            if (angemeldet == null) w.WriteElementString("Fehler", FalscheAnmeldung);
            else if (angemeldet.Konto.Kontingent <= 0) w.WriteElementString("Fehler", "Kontingent erschöpft");
            else
            {
                angemeldet.Konto.Kontingent--;
                var ausweis = new Ausweis { Nummer = "DE-" + DateTime.Now.Year + "-" + (++laufendeNummer).ToString("D9"), Benutzer = angemeldet, ErzeugtAm = DateTime.Now, Aussteller = Text(doc, "Aussteller", "") ?? angemeldet.Name };
                ausweise[ausweis.Nummer] = ausweis;
                w.WriteElementString("Registriernummer", ausweis.Nummer);
            }
            w.WriteEndElement();
        }

        void ZusatzdatenErfassung(XmlElement op, XmlWriter w)
        {
            var angemeldet = Anmelden(Text(op, "username"), Text(op, "passwort"));
            var nummer = Text(op, "ausweisnummer");
            var doc = Kind(Kind(op, "doc"), null);
            Ausweis ausweis = null;
            string fehler;
            if (angemeldet == null) fehler = FalscheAnmeldung;
            else if (nummer == null || !ausweise.TryGetValue(nummer, out ausweis) || ausweis.Benutzer != angemeldet) fehler = "Registriernummer " + nummer + " ist für " + angemeldet.Name + " nicht vergeben";
            else if (ausweis.Kontrolldatei != null) fehler = "Zusatzdaten zu " + nummer + " sind bereits erfasst";
            else fehler = string.Join("; ", Pruefen(doc, nummer, angemeldet.Konto, true, true).Where(x => x.Fehler).Select(x => x.Ergebnis));
            w.WriteStartElement("Zusatzdaten", "");
            if (fehler != "") w.WriteElementString("Fehler", fehler);
            else
            {
                ausweis.Kontrolldatei = doc;
                w.WriteElementString("Registriernummer", nummer);
                w.WriteElementString("Status", "erfasst");
            }
            w.WriteEndElement();
        }

        void Restkontingent(XmlElement op, XmlWriter w)
        {
            var angemeldet = Anmelden(Text(op, "Username"), Text(op, "Passwort"));
            w.WriteElementString("Kontingent", NS, angemeldet == null ? "0" : XmlConvert.ToString(angemeldet.Konto.Kontingent));
            if (angemeldet == null) w.WriteElementString("Fehler", NS, FalscheAnmeldung);
        }

        void OffeneKontrolldateien(XmlElement op, XmlWriter w)
        {
            var angemeldet = Anmelden(Text(op, "Username"), Text(op, "Passwort"));
            if (angemeldet == null) { w.WriteElementString("Fehler", NS, FalscheAnmeldung); return; }
            var nurEigene = XmlConvert.ToBoolean(Text(op, "NurPersonenbezogeneAusweiseErmitteln") ?? "false");
            w.WriteStartElement("Ausweise", NS);
            foreach (var ausweis in ausweise.Values.Where(x => x.Kontrolldatei == null && (nurEigene ? x.Benutzer == angemeldet : x.Benutzer.Konto == angemeldet.Konto)))
            {
                w.WriteStartElement("Ausweis", NS);
                w.WriteElementString("Registriernummer", NS, ausweis.Nummer);
                w.WriteElementString("Aussteller", NS, ausweis.Aussteller);
                w.WriteElementString("NummerErzeugtAm", NS, XmlConvert.ToString(ausweis.ErzeugtAm, XmlDateTimeSerializationMode.RoundtripKind));
                w.WriteEndElement();
            }
            w.WriteEndElement();
        }

        // Evaluation_Result_List has no Fehler member: wrong credentials answer with a SOAP fault.
        void KontrolldateiPruefen(XmlElement op, XmlWriter w)
        {
            var angemeldet = Anmelden(Text(op, "Username"), Text(op, "Passwort")) ?? throw new FehlerException(FalscheAnmeldung);
            var befunde = Pruefen(Kind(Kind(op, "Kontrolldatei"), null), Text(op, "Ausweisnummer"), angemeldet.Konto,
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
