' Tests of ObvaVel's client through the synchronous methods against the stand-in of the registration office's
' service (stubs/DibtService), which each test starts on a free port with fresh accounts.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.Xml
Imports ObvaVel.ServiceReferencePublished
Imports Xunit

Public Class DibtEnergieAusweisServiceSoapClientTests
    Implements IDisposable

    Private ReadOnly dienst As DibtService.Server
    Private ReadOnly client As DibtEnergieAusweisServiceSoapClient

    Public Sub New()
        ' Binding to port 0 lets the operating system pick a free port. The listener is stopped
        ' again at once so the Server can bind that port itself.
        Dim frei As New TcpListener(IPAddress.Loopback, 0)
        frei.Start()
        Dim port = CType(frei.LocalEndpoint, IPEndPoint).Port
        frei.Stop()
        ' Two accounts: Buero with a quota of 2, shared by mueller and meier, and Klein with a
        ' quota of 1 for klein. Each test builds a new Server, so it starts from these counts.
        dienst = New DibtService.Server(port, "Buero=2;Klein=1", "mueller:geheim@Buero;meier:passwort@Buero;klein:klein1@Klein")
        client = New DibtEnergieAusweisServiceSoapClient(New BasicHttpBinding(), New EndpointAddress(dienst.Adresse))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Abort ends the channel at once and does not throw the way Close can, so the server below
        ' is disposed in every case.
        client.Abort()
        dienst.Dispose()
    End Sub

    Private Function Registrieren(benutzer As String, passwort As String) As XmlElement
        Dim dokument As New XmlDocument()
        dokument.Load(<Registrierung><Username><%= benutzer %></Username><Passwort><%= passwort %></Passwort></Registrierung>.CreateReader())
        Return client.Datenregistratur(dokument.DocumentElement)
    End Function

    Private Shared Function Kontrolldatei(datei As String, nummer As String) As XmlElement
        Dim dokument As New XmlDocument()
        dokument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, datei))
        ' Passing Nothing keeps whatever Registriernummer the file already contains.
        If nummer IsNot Nothing Then dokument.DocumentElement("Energieausweis-Daten")("Registriernummer").InnerText = nummer
        Return dokument.DocumentElement
    End Function

    <Fact>
    Public Sub Datenregistratur_VergibtNummerAusDemKontingent()
        Dim antwort = Registrieren("mueller", "geheim")
        Assert.StartsWith("DE-", antwort("Registriernummer").InnerText)
        ' mueller's registration drew on the shared Buero quota, so meier sees 2 - 1 = 1.
        Assert.Equal(1, client.Restkontingent("meier", "passwort").Kontingent)
    End Sub

    <Fact>
    Public Sub ZusatzdatenErfassung_SpeichertKontrolldateiUndSchliesstNummer()
        Dim nummer = Registrieren("mueller", "geheim")("Registriernummer").InnerText
        Dim antwort = client.ZusatzdatenErfassung(Kontrolldatei("Kontrolldatei.xml", nummer), nummer, "mueller", "geheim")
        Assert.Equal("erfasst", antwort("Status").InnerText)
        ' The only number issued had its Kontrolldatei captured, so no open entry remains and the
        ' array must be empty, not Nothing.
        Assert.Empty(client.OffeneKontrolldateien("mueller", "geheim", False).Ausweise)
    End Sub

    <Fact>
    Public Sub Restkontingent_JeKonto()
        Dim antwort = client.Restkontingent("klein", "klein1")
        Assert.Equal(1, antwort.Kontingent)
        Assert.Null(antwort.Fehler)
    End Sub

    <Fact>
    Public Sub OffeneKontrolldateien_KontoOderNurEigene()
        Dim eigene = Registrieren("mueller", "geheim")("Registriernummer").InnerText
        Registrieren("meier", "passwort")
        Assert.Equal(2, client.OffeneKontrolldateien("mueller", "geheim", False).Ausweise.Length)
        ' With False both Buero users' numbers are listed (2 entries); with True only the one
        ' mueller registered.
        Assert.Equal({eigene}, client.OffeneKontrolldateien("mueller", "geheim", True).Ausweise.Select(Function(a) a.Registriernummer))
    End Sub

    <Fact>
    Public Sub KontrolldateiPruefen_MeldetFehlerDerKontrolldatei()
        Dim sandbox As New ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoapClient(New BasicHttpBinding(), New EndpointAddress(dienst.Adresse))
        Dim nummer = Registrieren("mueller", "geheim")("Registriernummer").InnerText
        Dim fehlerhaft = sandbox.KontrolldateiPruefen("mueller", "geheim", nummer, Kontrolldatei("Kontrolldatei_fehlerhaft.xml", Nothing), True, True)
        Assert.True(fehlerhaft.Errors_detected)
        ' The faulty file keeps its own Registriernummer, and the expected Error sits on a tag
        ' path ending in /Registriernummer. The correct file with the issued number must then
        ' yield no errors.
        Assert.Contains(fehlerhaft.Evaluation_List, Function(r) r.Error_Warning = "Error" AndAlso r.TagPath.EndsWith("/Registriernummer"))
        Assert.False(sandbox.KontrolldateiPruefen("mueller", "geheim", nummer, Kontrolldatei("Kontrolldatei.xml", nummer), True, True).Errors_detected)
        sandbox.Close()
    End Sub

    <Fact>
    Public Sub FalschesPasswort_FehlerOderFault()
        Assert.NotNull(client.Restkontingent("mueller", "falsch").Fehler)
        Assert.NotNull(Registrieren("mueller", "falsch")("Fehler"))
        ' Restkontingent and Datenregistratur report a wrong password in a Fehler member, whereas
        ' KontrolldateiPruefen is expected to throw a FaultException.
        Assert.Throws(Of FaultException)(Function() client.KontrolldateiPruefen("mueller", "falsch", Nothing, Kontrolldatei("Kontrolldatei.xml", Nothing), False, True))
    End Sub

    <Fact>
    Public Sub KontingentErschoepft_KeineNummer()
        ' Klein's quota is 1: the first registration gets a number, and the second returns Fehler
        ' without a Registriernummer.
        Assert.NotNull(Registrieren("klein", "klein1")("Registriernummer"))
        Dim antwort = Registrieren("klein", "klein1")
        Assert.Null(antwort("Registriernummer"))
        Assert.NotNull(antwort("Fehler"))
    End Sub

End Class
