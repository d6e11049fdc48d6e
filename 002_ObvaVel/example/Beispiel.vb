' Example caller of ObvaVel: starts the stand-in of the registration office's service (stubs/DibtService) at the
' port of the configured endpoints and runs the operations through the Published and the Sandbox client.
' Synchronous methods only: under Mono the Task-returning ones fail.
Imports System.Configuration
Imports System.IO
Imports System.Xml

Module Beispiel

    Sub Main()
        ' AppSettings yields Nothing for a missing key. Username, Passwort, Aussteller,
        ' DibtService.Konten and DibtService.Benutzer therefore all have to be set in the
        ' application's configuration.
        Dim einstellungen = ConfigurationManager.AppSettings
        Dim benutzer = einstellungen("Username"), passwort = einstellungen("Passwort")
        ' The parameterless constructors take binding and address from the configuration. That is
        ' why the server below can be started on the port read from the Published client's
        ' endpoint.
        Dim published As New ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoapClient()
        Dim sandbox As New ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoapClient()
        Using dienst As New DibtService.Server(published.Endpoint.Address.Uri.Port, einstellungen("DibtService.Konten"), einstellungen("DibtService.Benutzer"))
            ' This is read before any registration so the later output can show the drop. Each
            ' number issued takes one from the account's quota, so the two registrations below
            ' turn, for instance, 5 into 3.
            Dim vorher = published.Restkontingent(benutzer, passwort).Kontingent
            Console.WriteLine("Restkontingent: " & vorher)

            ' Datenregistratur takes an XmlElement, so the XML literal is converted first, and the
            ' same element is sent for both registrations.
            Dim registrierung = Element(<Registrierung>
                                            <Username><%= benutzer %></Username>
                                            <Passwort><%= passwort %></Passwort>
                                            <Aussteller><%= einstellungen("Aussteller") %></Aussteller>
                                        </Registrierung>)
            Dim nummer1 = Registrieren(published, registrierung)
            ' The second number gets no Kontrolldatei. It therefore still shows up in the open
            ' list and is the one checked through the Sandbox client.
            Dim nummer2 = Registrieren(published, registrierung)

            Dim kontrolldatei = Laden("Kontrolldatei.xml")
            ' The number goes into the file's Registriernummer element and is also passed as a
            ' separate argument, so both must carry the same value.
            kontrolldatei("Energieausweis-Daten")("Registriernummer").InnerText = nummer1
            Console.WriteLine("ZusatzdatenErfassung " & nummer1 & ": " & published.ZusatzdatenErfassung(kontrolldatei, nummer1, benutzer, passwort).OuterXml)

            Console.WriteLine("Restkontingent: " & vorher & " -> " & published.Restkontingent(benutzer, passwort).Kontingent)

            For Each ausweis In published.OffeneKontrolldateien(benutzer, passwort, False).Ausweise
                Console.WriteLine("Offen: " & ausweis.Registriernummer & " (" & ausweis.Aussteller & ", " & ausweis.NummerErzeugtAm & ")")
            Next

            Dim pruefung = sandbox.KontrolldateiPruefen(benutzer, passwort, nummer2, Laden("Kontrolldatei_fehlerhaft.xml"), True, True)
            Console.WriteLine("KontrolldateiPruefen Kontrolldatei_fehlerhaft.xml: Errors_detected=" & pruefung.Errors_detected)
            For Each befund In pruefung.Evaluation_List
                Console.WriteLine("  " & befund.Error_Warning & " " & befund.TagPath & ": " & befund.Result)
            Next
        End Using
        published.Close()
        sandbox.Close()
    End Sub

    Function Registrieren(client As ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoapClient, registrierung As XmlElement) As String
        Dim antwort = client.Datenregistratur(registrierung)
        Console.WriteLine("Datenregistratur: " & antwort.OuterXml)
        ' If the service answers with a Fehler element instead, the indexer returns Nothing, and
        ' reading InnerText throws a NullReferenceException that ends Main inside the Using block.
        Return antwort("Registriernummer").InnerText
    End Function

    Function Laden(datei As String) As XmlElement
        Dim dokument As New XmlDocument()
        ' The path is resolved against the application base directory, not the working directory,
        ' so the XML files must sit next to the executable.
        dokument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, datei))
        Return dokument.DocumentElement
    End Function

    Function Element(xml As XElement) As XmlElement
        Dim dokument As New XmlDocument()
        dokument.Load(xml.CreateReader())
        Return dokument.DocumentElement
    End Function

End Module
