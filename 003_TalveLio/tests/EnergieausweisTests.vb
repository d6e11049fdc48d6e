Imports System.Diagnostics
Imports System.IO
Imports System.Text
Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' Each test starts TalveLio.exe as the README does (control file and working directory as start
''' parameters) on a copy of the working directory with its sample control files and XMLs, and
''' reads the written certificate back with pdftotext.
''' </summary>
Public Class EnergieausweisTests

    ''' <summary>
    ''' Samples, control files and outputs all live in this one copy of the working directory, which
    ''' every test shares. Each run therefore deletes its own earlier PDFs and writes its variants
    ''' under a test_ prefix.
    ''' </summary>
    Private Shared ReadOnly Arbeitsverzeichnis As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "work")

    ' Writes a control file from the sample plus the given lines (later lines win), starts the
    ' program on it and returns its console output.
    Private Shared Function Programm_starten(ByVal Beispiel As String, ByVal ParamArray Zeilen() As String) As String
        ' The control file sits in the working directory. Relative entries such as beispiele/...
        ' resolve against it because the working directory is passed as the second start
        ' parameter.
        Dim Steuerungsdatei As String = Path.Combine(Arbeitsverzeichnis, "test_" & Beispiel & ".txt")
        ' The extra lines come after the sample's lines. Steuerungsdatei_lesen assigns each
        ' Name=Wert in file order, so a repeated name overrides the sample.
        File.WriteAllLines(Steuerungsdatei, File.ReadAllLines(Path.Combine(Arbeitsverzeichnis, "beispiele", Beispiel & ".txt")).Concat(Zeilen))
        ' The pattern Beispiel*.pdf also matches names with a registration-number suffix. Deleting
        ' these first makes the existence check in PDF_Text prove that this run wrote the file.
        For Each Datei As String In Directory.GetFiles(Path.Combine(Arbeitsverzeichnis, "ausgabe"), Beispiel & "*.pdf")
            File.Delete(Datei)
        Next

        Dim Programm As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TalveLio.exe")
        ' The argument order matches Startparameter_auslesen: argument 1 is the control file and
        ' argument 2 the working directory. Paths are quoted because they may contain spaces.
        Dim Start As New ProcessStartInfo("mono", """" & Programm & """ """ & Steuerungsdatei & """ """ & Arbeitsverzeichnis & """")
        If Type.GetType("Mono.Runtime") Is Nothing Then Start = New ProcessStartInfo(Programm, """" & Steuerungsdatei & """ """ & Arbeitsverzeichnis & """")
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Start.StandardOutputEncoding = Encoding.UTF8
        ' MONO_IOMAP=all lets Mono resolve paths whose case or slash direction differs from the
        ' file system.
        Start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The asserted texts use a decimal comma and a thousands dot (87,4 and 3.411), so the
        ' program is run with a German locale.
        Start.EnvironmentVariables("LANG") = "de_DE.UTF-8"
        Using Ablauf As Process = Process.Start(Start)
            ' Standard output is read to the end before WaitForExit. Waiting first could block
            ' once the pipe buffer is full.
            Dim Ausgabe As String = Ablauf.StandardOutput.ReadToEnd()
            Ablauf.WaitForExit()
            ' The error tests also expect exit code 0; there the errors appear only in the console
            ' output.
            Assert.True(Ablauf.ExitCode = 0, Ausgabe)
            Return Ausgabe
        End Using
    End Function

    ' The text of the written certificate in drawing order; pages are separated by form feeds.
    Private Shared Function PDF_Text(ByVal Ausgabedatei As String) As String
        Dim Datei As String = Path.Combine(Arbeitsverzeichnis, "ausgabe", Ausgabedatei)
        Assert.True(File.Exists(Datei), Datei & " wurde nicht geschrieben.")
        ' The trailing "-" makes pdftotext write to standard output instead of a file.
        Dim Start As New ProcessStartInfo("pdftotext", "-raw """ & Datei & """ -")
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Start.StandardOutputEncoding = Encoding.UTF8
        Using Ablauf As Process = Process.Start(Start)
            Dim Text As String = Ablauf.StandardOutput.ReadToEnd()
            Ablauf.WaitForExit()
            Return Text
        End Using
    End Function

    ' Saves the sample's XML after Aendern as test_<Beispiel>.xml and returns the control-file line
    ' that names it.
    Private Shared Function XML_Variante(ByVal Beispiel As String, ByVal Aendern As Action(Of XDocument)) As String
        Dim Xml As XDocument = XDocument.Load(Path.Combine(Arbeitsverzeichnis, "beispiele", Beispiel & ".xml"))
        Aendern(Xml)
        ' The variant is saved beside the samples so the returned relative path resolves from the
        ' working directory.
        Xml.Save(Path.Combine(Arbeitsverzeichnis, "beispiele", "test_" & Beispiel & ".xml"))
        Return "XML_Datei=beispiele/test_" & Beispiel & ".xml"
    End Function

    Private Shared Function Element(ByVal Xml As XContainer, ByVal Name As String) As XElement
        ' Elements are matched by local name, as the program does, so the namespace of any schema
        ' version is ignored. First throws when no element has that name.
        Return Xml.Descendants().First(Function(e) e.Name.LocalName = Name)
    End Function

    Private Shared Function Seiten(ByVal Text As String) As Integer
        ' pdftotext ends every page with a form feed, so the count equals the page count.
        ' Split(ChrW(12))(n) is therefore page n+1.
        Return Text.Count(Function(c) c = ChrW(12))
    End Function

    <Fact>
    Public Sub Job1_Wohngebaeude_Bedarfsausweis_mit_Empfehlungsueberlauf()
        ' With PDF_Registriernummer=False the output keeps the sample's name. Job6 shows that True
        ' adds _Energieausweis_ and the registration number.
        Programm_starten("wb_bedarf_18599", "PDF_Registriernummer=False")
        Dim Text As String = PDF_Text("wb_bedarf_18599.pdf")
        Assert.Contains("Einfamilienhaus, freistehend", Text)
        Assert.Contains("Lindenallee 17, 12345 Musterstadt", Text)
        Assert.Contains("87,4 kWh/(m²·a)", Text)
        Assert.Contains("48,2 kWh/(m²·a)", Text)
        ' Recommendations 6 and 7 go to the overflow page after page 5.
        Assert.Equal(6, Seiten(Text))
        Assert.Contains("Eingangstür mit gedämmtem Türblatt ersetzen", Text.Split(ChrW(12))(5))

        ' These two samples cover the Bedarfswerte-4108-4701 and Bedarfswerte-easy branches of
        ' XML_Import_lesen.
        Programm_starten("wb_bedarf_4108_4701")
        Assert.Contains("Einfamilienhaus, einseitig angebaut", PDF_Text("wb_bedarf_4108_4701.pdf"))
        Programm_starten("wb_bedarf_easy")
        Assert.Contains("Einfamilienhaus, zweiseitig angebaut", PDF_Text("wb_bedarf_easy.pdf"))
    End Sub

    <Fact>
    Public Sub Job2_Wohngebaeude_Verbrauchsausweis_mit_Verbrauchsueberlauf()
        Programm_starten("wb_verbrauch")
        Dim Text As String = PDF_Text("wb_verbrauch.pdf")
        Assert.Contains("132,7 kWh/(m²·a)", Text)
        Assert.Contains("145,9 kWh/(m²·a)", Text)
        ' 8 periods: 6 on page 3, the last two (Heizöl 2023 and 2024) on the overflow page.
        Assert.Equal(6, Seiten(Text))
        Assert.Contains("3.411", Text.Split(ChrW(12))(5))
    End Sub

    <Fact>
    Public Sub Job3_Wohngebaeude_Bedarfsausweis_mit_zusaetzlichen_Verbrauchsdaten()
        Programm_starten("wb_bedarf_zusatzverbrauch")
        ' Seite(1) is the second page and Seite(2) the third.
        Dim Seite() As String = PDF_Text("wb_bedarf_zusatzverbrauch.pdf").Split(ChrW(12))
        Assert.Contains("87,4 kWh/(m²·a)", Seite(1))
        Assert.Contains("101,3 kWh/(m²·a)", Seite(2))
        Assert.Contains("31,07", Seite(2))
        Assert.Contains("18.974", Seite(2))
    End Sub

    ''' <summary>
    ''' The second value is the date printed on the form. Main picks the form from "GEG-2020" or
    ''' "GEG-2023" in the root namespace and uses the 2026 form otherwise, so each sample has to
    ''' show its own date.
    ''' </summary>
    <Theory>
    <InlineData("nwb_bedarf_geg2020", "08.08.2020")>
    <InlineData("nwb_bedarf_geg2023", "20.07.2022")>
    <InlineData("nwb_bedarf_gmodg2026", "23.07.2026")>
    Public Sub Job4_Nichtwohngebaeude_Bedarfsausweis(ByVal Beispiel As String, ByVal Formulardatum As String)
        Programm_starten(Beispiel)
        Dim Text As String = PDF_Text(Beispiel & ".pdf")
        Assert.Contains(Formulardatum, Text)
        ' The same value appears in all three schema versions, which shows the values are read by
        ' local name alike.
        Assert.Contains("151,8 kWh/(m²·a)", Text)
        ' Pages 1-5, overflow of carriers, zones and recommendations, then the notice page.
        Assert.Equal(9, Seiten(Text))
        Assert.Contains("Holz", Text.Split(ChrW(12))(5))
        Assert.Contains("Technik", Text.Split(ChrW(12))(6))
        Assert.Contains("Lüftungsanlage mit Wärmerückgewinnung", Text.Split(ChrW(12))(7))
        Assert.Contains("7:Bürogebäude", Text.Split(ChrW(12))(8))

        ' With additional consumption data of four building uses (those of the consumption
        ' sample), the fourth goes to a building-use overflow page.
        Programm_starten(Beispiel, XML_Variante(Beispiel, Sub(Xml)
                                                              ' The consumption values are taken from the matching
                                                              ' consumption sample, e.g. nwb_verbrauch_geg2023 for
                                                              ' nwb_bedarf_geg2023, so both use the same
                                                              ' namespace.
                                                              Dim Verbrauch As XElement = Element(XDocument.Load(Path.Combine(Arbeitsverzeichnis, "beispiele", Beispiel.Replace("bedarf", "verbrauch") & ".xml")), "Verbrauchswerte-NWG")
                                                              ' The element is renamed within its own namespace.
                                                              ' This lets XML_Import_lesen find
                                                              ' Zusaetzliche-Verbrauchsdaten under
                                                              ' Bedarfswerte-NWG and read the building uses from
                                                              ' it.
                                                              Verbrauch.Name = Verbrauch.Name.Namespace + "Zusaetzliche-Verbrauchsdaten"
                                                              Element(Xml, "Bedarfswerte-NWG").Add(Verbrauch)
                                                          End Sub))
        Assert.Contains("44:Rechenzentren", PDF_Text(Beispiel & ".pdf"))
    End Sub

    <Theory>
    <InlineData("nwb_verbrauch_geg2020", "08.08.2020")>
    <InlineData("nwb_verbrauch_geg2023", "20.07.2022")>
    <InlineData("nwb_verbrauch_gmodg2026", "23.07.2026")>
    Public Sub Job5_Nichtwohngebaeude_Verbrauchsausweis(ByVal Beispiel As String, ByVal Formulardatum As String)
        Programm_starten(Beispiel)
        Dim Text As String = PDF_Text(Beispiel & ".pdf")
        Assert.Contains(Formulardatum, Text)
        Assert.Contains("112,4 kWh/(m²·a)", Text)
        ' Pages 1-5, overflow of consumption periods and building uses, then the notice page.
        Assert.Equal(8, Seiten(Text))
        Assert.Contains("94.020", Text.Split(ChrW(12))(5))
        Assert.Contains("44:Rechenzentren", Text.Split(ChrW(12))(6))
        Assert.Contains("38,9 kWh/(m²·a)", Text.Split(ChrW(12))(7))

        ' A sixth building use is printed on the overflow page too.
        Programm_starten(Beispiel, XML_Variante(Beispiel, Sub(Xml)
                                                              ' Both copies are inserted directly after the
                                                              ' original, so the second lands before the first.
                                                              ' The order becomes original, 20:Hotels,
                                                              ' 26:Sporthallen, which makes Sporthallen the sixth
                                                              ' use.
                                                              Dim Nutzung As XElement = Xml.Descendants().Last(Function(e) e.Name.LocalName = "Nutzung-Gebaeudekategorie")
                                                              For Each Name As String In {"26:Sporthallen", "20:Hotels"}
                                                                  Dim Kopie As New XElement(Nutzung)
                                                                  Element(Kopie, "Gebaeudekategorie").Value = Name
                                                                  Nutzung.AddAfterSelf(Kopie)
                                                              Next
                                                          End Sub))
        ' Page 7 (index 6) is the building-use overflow page, as in the first part of this test.
        Assert.Contains("26:Sporthallen", PDF_Text(Beispiel & ".pdf").Split(ChrW(12))(6))
    End Sub

    <Fact>
    Public Sub Job6_Optionen_Entwurf_Registriernummer_Bilder()
        ' Ausgabequalitaet=0 selects 150 DPI. The missing Aussteller image is only logged and the
        ' PDF is still written. PDF_Registriernummer=True gives the file name read below.
        Dim Ausgabe As String = Programm_starten("wb_bedarf_easy", "Entwurf=True", "PDF_Registriernummer=True", "Ausgabequalitaet=0", "Bild_Projekt=beispiele/bild.png", "Bild_Aussteller=beispiele/fehlt.png")
        ' The watermark is drawn at 45 degrees, so its letters come out one per line.
        Dim Text As String = PDF_Text("wb_bedarf_easy_Energieausweis_BE-2026-000100111.pdf")
        Assert.Contains("ENTWURF", Text.Replace(vbLf, ""))
        Assert.Contains("fehlt.png) konnte nicht gefunden werden.", Ausgabe)

        ' The same sample without a draft watermark guards against ENTWURF coming from the form
        ' text itself.
        Programm_starten("wb_bedarf_easy", "Entwurf=False")
        Assert.DoesNotContain("ENTWURF", PDF_Text("wb_bedarf_easy.pdf").Replace(vbLf, ""))
    End Sub

    <Fact>
    Public Sub Fehlende_oder_leere_XML_Datei_wird_gemeldet()
        ' A missing XML file is caught in Main before any certificate class runs, so no PDF
        ' appears.
        Dim Ausgabe As String = Programm_starten("wb_bedarf_easy", "XML_Datei=beispiele/fehlt.xml")
        Assert.Contains("fehlt.xml) des Energieausweises konnte nicht gefunden werden.", Ausgabe)
        Assert.False(File.Exists(Path.Combine(Arbeitsverzeichnis, "ausgabe", "wb_bedarf_easy.pdf")))

        File.WriteAllText(Path.Combine(Arbeitsverzeichnis, "beispiele", "leer.xml"), "")
        ' An empty file passes the existence check but makes XDocument.Load throw. The catch in
        ' Main reports the error under the source name Modul_Ablauf_Konsole.Main.
        Ausgabe = Programm_starten("wb_bedarf_easy", "XML_Datei=beispiele/leer.xml")
        Assert.Contains("Modul_Ablauf_Konsole.Main", Ausgabe)
        Assert.False(File.Exists(Path.Combine(Arbeitsverzeichnis, "ausgabe", "wb_bedarf_easy.pdf")))
    End Sub

End Class
