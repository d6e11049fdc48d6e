''' <summary>
''' Builds the multi-page PDF of a non-residential energy certificate. It imports one template page
''' at a time with DynaPDF and draws text, numbers, check marks, lines and images onto it through
''' shared helper routines. Values come from Variable_XML_Import and from the run settings in
''' Variable_Steuerung. Five fixed pages are imported first, then overflow pages for tables whose
''' rows do not fit on the fixed pages, then one or two summary pages built from the _Aushang
''' templates. Every page follows the same order: raise AktuelleSeite, import and close the
''' template, EditPage, draw, add the optional draft watermark, EndPage. The finished document is
''' saved encrypted and can be started in a viewer, and library errors reach PDFError, which logs
''' them.
''' </summary>
Public Class Klasse_Energieausweis_NWB_2020

    ''' <summary>
    ''' PDF_offnen only decides whether the saved file is started in a viewer afterwards. When it is
    ''' True the call blocks until that viewer process ends. No failure is raised to the caller. A
    ''' missing template ends the sub early with nothing saved. A failed save is written with
    ''' Fehlerlog. Any exception goes to Fehlerfenster. The caller must have filled
    ''' Variable_XML_Import, Variable_Steuerung and Variable_Parameter beforehand, because every
    ''' value and path is read from them.
    ''' </summary>
    Sub Energieausweis_PDF_erzeugen(ByVal PDF_offnen As Boolean)
        Dim PDF_vollständig_erstellt As Boolean = True

        Try
            'Variablendefinition
            Dim datum As String = "08.08.2020"
            ' x, Zeilen_pro_Seite, Versatz, Startzeile and Anzahl_Zeilen are reused across all tables. Each table sets them again before
            ' use.
            Dim x, Zeilen_pro_Seite, Versatz, Startzeile, Anzahl_Zeilen As Integer
            ' Counts the pages added so far. It is raised just before each template import, so
            ' after the import it equals the number of the new page. That number is used by
            ' ImportPDFFile, by EditPage and by the page-number field on overflow pages. Starting
            ' at 0 makes the first template page number 1.
            Dim AktuelleSeite As Integer = 0
            ' Row height of whichever table is being drawn. Each table sets it before its loop.
            ' Row x always occupies the band from Start + Zeilenabstand * (x - 1) to Start +
            ' Zeilenabstand * x, where Start is that table's fixed top value.
            Dim Zeilenabstand As Single

            'Variablen im Speicher anlegen und sofern im XML enthalten fremte Inhalte einlesen
            Dim pdf As New DynaPDF.Modul_DynaPDF

            'Definition einer Fehlerroutine, um im Zweifelsfall abzubrechen und alle Meldungen nachfolgend auszublenden
            pdf.SetLicenseKey(My.Settings.PDF_Key)
            pdf.CreateNewPDF(Nothing)
            ' PDFError logs every error and returns 0, so a failing call such as OpenImportFile
            ' below 0 or CloseFileEx returning False is logged and then seen in its return value.
            pdf.SetOnErrorProc(AddressOf PDFError)

            'Ausgabequalität
            Select Case Variable_Steuerung.Ausgabequalitaet
                ' All four branches set PDF 1.4 and JPEG quality 70. Only the resolution differs:
                ' 0 gives 150, 1 gives 300 and 2 gives 600. Any other value falls back to 300, the
                ' same as 1, so an unset or out-of-range setting still produces a usable document.
                Case 0 'Ausgeben mit niedriger Auflösung
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 150
                Case 1 'Ausgeben mit mittlerer Auflösung
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 300
                Case 2 'Ausgeben mit hoher Auflösung
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 600
                Case Else 'Ausgeben mit mittlerer Auflösung
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 300
            End Select

            ' PDF_PDFVersion, PDF_JPEGQuality and PDF_Resolution are not declared in this sub.
            ' They are filled by the Select just above and handed to the library here. The
            ' compression filter and level are passed on unchanged from wherever they were set
            ' before this call.
            pdf.SetPDFVersion(PDF_PDFVersion)        'Version 1.4 (Acrobat 5.x) oder höher, kann Transparenz enthalten!
            pdf.SetJPEGQuality(PDF_JPEGQuality)      'JPEG mit Qualität 0-100, maximale Komprimierung besitzt bei 0 je nach Bild ca. 10%-20% der Originalgröße, bei Graustufen empfohlene Qualitätseinstellung
            pdf.SetResolution(PDF_Resolution)        'Auflösung in DPI
            pdf.SetCompressionFilter(PDF_CompressionFilter)
            pdf.SetCompressionLevel(PDF_CompressionLevel)

            ' The pages built below all belong to the document created by this call, which comes
            ' after the version, JPEG, resolution and compression calls above.
            pdf.CreateNewPDF(Nothing)

            pdf.SetPageCoords(DynaPDF.TPageCoord.pcTopDown) 'Die Y-Koordinate beginnt oben auf dem Blatt
            ' With ifImportAsPage, each ImportPDFFile below adds the template as a real page of
            ' the new document, which EditPage can then open for drawing. ifImportAll brings over
            ' the template's full content, not only the page contents.
            pdf.SetImportFlags(DynaPDF.TImportFlags.ifImportAll Or DynaPDF.TImportFlags.ifImportAsPage)


            'Hintergrundseiten laden
            AktuelleSeite += 1
            'Vorlage als PDF laden
            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Seite_1.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                ' When a template cannot be opened, the failure is logged and the whole run stops
                ' without saving. Pages built so far are discarded.
                pdf = Nothing
                ' Exit Sub leaves through the Try without reaching the Catch, so Fehlerfenster is
                ' not shown for a missing template. Only the log entry written through the error
                ' callback remains. The same pattern repeats after every OpenImportFile in this
                ' sub.
                Exit Sub
            End If

            ' Each page is built in the same order. Page 1 of the open template is imported as
            ' page AktuelleSeite, the import file is closed, and EditPage opens that page so that
            ' every helper call below draws onto it until pdf.EndPage.
            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
            pdf.CloseImportFile()
            pdf.EditPage(AktuelleSeite)

            ' All field reads on this page go through the With block. The leading dot refers to
            ' Variable_XML_Import, the parsed certificate data.
            With Variable_XML_Import

                ' The datum string is printed in the same kind of header box on every fixed page,
                ' overflow page and summary page. Changing that text therefore needs only the
                ' variable at the top of the sub.
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2129, 2617, 422, 517, 10, False)
                ' Ten years are added to Ausstellungsdatum with DateAdd. The resulting Date goes
                ' to the text helper without explicit formatting, unlike the issue date further
                ' down, which uses FormatDateTime with ShortDate.
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum), 641, 1339, 718, 818, 10, False)
                ' The registration number uses the Mitte_kein_Abschneiden alignment and one extra
                ' argument, 90, compared with most text calls. The same combination appears on
                ' every page that prints the number, though the coordinates differ between
                ' templates.
                PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)
                ' A Sonstiges description replaces the category value whenever it is not equal to
                ' an empty string. In Visual Basic, Nothing also compares equal to an empty
                ' string, so a missing description falls back to the category. A description of
                ' spaces only still wins.
                If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1490, 3248, 1067, 1252, 9, False)
                Else
                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1490, 3248, 1067, 1252, 9, False)
                End If
                ' The address is joined as street and number, a comma, postcode, a space and town.
                ' For example, the parts "Weg 1", "12345" and "Ort" give "Weg 1, 12345 Ort". Empty
                ' parts still leave their separators in the text.
                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1490, 3248, 1256, 1443, 9, False)
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1490, 3248, 1447, 1544, 9, False)
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1490, 3248, 1548, 1645, 9, False)
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Waermeerzeuger.Wert, 1490, 3248, 1649, 1834, 9, False)
                ' Nettogrundflaeche is printed with two decimals and the unit m². A zero area is
                ' still printed here, unlike the table cells further down, which skip zeros.
                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert, 2, "m²", 1490, 3248, 1838, 1935, 9)
                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1490, 4030, 1939, 2033, 9, False)
                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1490, 4030, 2037, 2132, 9, False)
                ' The prefixes "Art: " and "Verwendung: " are added unconditionally. The labels
                ' therefore appear even when the imported values are empty.
                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1490, 2490, 2136, 2321, 9, False)
                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2514, 4030, 2136, 2321, 9, False)


                ' Each PDF_Auswahl_schreiben call takes a Boolean and a box given by two
                ' horizontal and two vertical positions. The ventilation flags are passed straight
                ' through, so several ventilation types can be marked at the same time.
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1515, 1544, 2373, 2403)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1515, 1544, 2450, 2480)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2517, 2547, 2373, 2403)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2517, 2547, 2450, 2480)

                ' Cooling flags work the same way as the ventilation flags above. Each of the four
                ' is independent, so any combination, including none, is possible.
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1515, 1544, 2574, 2605)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1515, 1544, 2652, 2683)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2517, 2547, 2574, 2605)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2517, 2547, 2652, 2683)



                ' The count and due date are printed only when Keine_inspektionspflichtige_Anlage
                ' is False and Anzahl_Klimanlagen is above 0. With 0 systems both fields stay
                ' empty even if a due date is present. The count is printed without decimals and
                ' followed by "Stck.". The due date is formatted as a short date.
                If Not .Energieausweis_Daten.Keine_inspektionspflichtige_Anlage.Wert And .Energieausweis_Daten.Anzahl_Klimanlagen.Wert > 0 Then
                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Anzahl_Klimanlagen.Wert, 0, "Stck.", 1703, 2115, 2744, 2826, 9)
                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, FormatDateTime(.Energieausweis_Daten.Faelligkeitsdatum_Inspektion.Wert, DateFormat.ShortDate), 3226, 4031, 2744, 2826, 9, False)
                End If

                ' Each known issuing reason passes True to exactly one of the five boxes and False
                ' to the other four. A value that matches none of the five strings, including an
                ' empty one, makes no call at all, so the template's boxes stay as they are.
                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                    Case "Neubau"
                        PDF_Auswahl_schreiben(pdf, True, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2884, 2915)
                    Case "Modernisierung-Erweiterung"
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, True, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2884, 2915)
                    Case "Vermietung-Verkauf"
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, True, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2884, 2915)
                    Case "Sonstiges"
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, True, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2884, 2915)
                    Case "Aushangpflicht"
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(pdf, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(pdf, True, 3278, 3309, 2884, 2915)
                End Select

                ' Only the two Berechnungsart strings are handled, each marking its own box and
                ' clearing the other. Any other value leaves both boxes without a call.
                Select Case Variable_Steuerung.Berechnungsart
                    Case "Energiebedarfsausweis"
                        PDF_Auswahl_schreiben(pdf, True, 293, 324, 3598, 3628)
                        PDF_Auswahl_schreiben(pdf, False, 293, 324, 3894, 3925)
                    Case "Energieverbrauchsausweis"
                        PDF_Auswahl_schreiben(pdf, False, 293, 324, 3598, 3628)
                        PDF_Auswahl_schreiben(pdf, True, 293, 324, 3894, 3925)
                End Select


                ' These three boxes take the imported flags directly. Both data-collection boxes,
                ' owner and issuer, can therefore be marked together.
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Datenerhebung_Eigentuemer.Wert, 2101, 2131, 4098, 4129)
                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Datenerhebung_Aussteller.Wert, 3161, 3191, 4098, 4129)
                PDF_Auswahl_schreiben(pdf, .Gebaeudebezogene_Daten.Zusatzinfos_beigefuegt.Wert, 293, 324, 4209, 4239)

                ' FormatDateTime with ShortDate follows the current culture's short date pattern.
                ' The printed issue date therefore depends on the regional settings of the machine
                ' that builds the PDF.
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3549, 3983, 5230, 5324, 9, False)

                ' The project image, the issuer block and the signature are drawn through helpers
                ' that receive the image reference plus four layout values. The issuer block also
                ' receives title, first name, last name, street, postcode and town.
                PDF_Grafik_Projekt_schreiben(pdf, Variable_Steuerung.Bild_Projekt, 3253, 1067, 777, 868)
                PDF_Grafik_Aussteller_schreiben(pdf, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 277, 4925, 2500, 300)
                PDF_Grafik_Unterschrift_schreiben(pdf, Variable_Steuerung.Bild_Unterschrift, 3014, 4925, 1000, 300)

            End With

            ' The watermark is drawn after all other content on the page and just before EndPage.
            ' Because later drawing lies on top of earlier drawing, the text covers the filled
            ' fields. The same check ends every page below, so a draft run marks every page.
            If (Variable_Steuerung.Entwurf) Then
                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If

            ' EndPage closes the page opened by EditPage before the next template is imported as a
            ' new page.
            pdf.EndPage()

            'Hintergrundseiten laden
            AktuelleSeite += 1
            'Vorlage als PDF laden
            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Seite_2.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                pdf = Nothing
                Exit Sub
            End If

            ' The page 2 template is imported in the same way as page 1, as page AktuelleSeite,
            ' which is now 2.
            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
            pdf.CloseImportFile()
            pdf.EditPage(AktuelleSeite)

            ' These two sums collect the renewable shares and the obligation-fulfilment shares for
            ' the Neubau block further down. They start at 0 on every run and are added to only in
            ' that branch, so other issuing reasons never print them.
            Dim DeckungsanteilSummeRegenerativ As Integer = 0
            Dim AnteilPflichterfuellungSumme As Integer = 0
            With Variable_XML_Import

                ' Page 2 is filled only for an Energiebedarfsausweis calculated with
                ' Bedarfsberechnung-18599. In every other case the template page is kept without
                ' date, number or values, apart from the optional watermark.
                Select Case Variable_Steuerung.Berechnungsart
                    Case "Energiebedarfsausweis"
                        PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2129, 2617, 422, 517, 10, False)
                        PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)
                        Select Case .Berechnungsverfahren
                            Case "Bedarfsberechnung-18599"

                                ' CSng converts the emission value before it is printed with two
                                ' decimals. Most decimal values in the tables on this page go
                                ' through the same CSng conversion.
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2649, 3053, 1109, 1212, 10, False)
                                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                                    ' For Neubau, Modernisierung-Erweiterung and Aushangpflicht,
                                    ' the building's primary energy value and a maximum value are
                                    ' printed with one decimal, together with two requirement
                                    ' flags. Vermietung-Verkauf and Sonstiges leave these fields
                                    ' empty, and any other text skips them as well.
                                    Case "Neubau", "Modernisierung-Erweiterung", "Aushangpflicht"
                                        'Kennwert hellblau
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert), 1, "", 516, 759, 2247, 2339, 9, False)
                                        'Höchstwert hellblau
                                        Select Case Variable_Steuerung.Neubau
                                            ' Variable_Steuerung.Neubau selects which maximum
                                            ' appears. 0 prints the Bestand value, 1 prints the
                                            ' Neubau value, and any other number prints no maximum
                                            ' at all.
                                            Case 0 'Bestand immer hellblau
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert), 1, "", 1661, 1904, 2247, 2339, 9, False)
                                            Case 1 'Neubau immer dunkelblau
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Neubau.Wert), 1, "", 1661, 1904, 2247, 2339, 9, False)
                                        End Select
                                        ' The two requirement flags, for the mean heat-transfer
                                        ' coefficients and for summer heat protection, are passed
                                        ' through unchanged.
                                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.mittlere_Waermedurchgangskoeffizienten.Wert, 1388, 1429, 2383, 2425)
                                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Sommerlicher_Waermeschutz.Wert, 1388, 1429, 2468, 2510)
                                    Case "Vermietung-Verkauf", "Sonstiges"
                                End Select
                                ' Ein_Zonen_Modell selects one of two boxes. False marks the upper
                                ' box at 2209 and True marks the lower box at 2293. In each case
                                ' the other box receives False.
                                If Not .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Ein_Zonen_Modell.Wert Then
                                    PDF_Auswahl_schreiben(pdf, True, 2348, 2390, 2209, 2250)
                                    PDF_Auswahl_schreiben(pdf, False, 2348, 2390, 2293, 2335)
                                ElseIf .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Ein_Zonen_Modell.Wert Then
                                    PDF_Auswahl_schreiben(pdf, False, 2348, 2390, 2209, 2250)
                                    PDF_Auswahl_schreiben(pdf, True, 2348, 2390, 2293, 2335)
                                End If
                                ' The simplified-data-collection flags are independent of the zone
                                ' model above and are passed through as read.
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Vereinfachte_Datenaufnahme.Wert, 2348, 2390, 2377, 2419)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Vereinfachungen_18599_1_D.Wert, 2348, 2390, 2462, 2504)

                                ' PDF_Pfeil_NWB receives the building's primary energy value,
                                ' Primaerenergiebedarf_Hoechstwert_Bestand, the caption text, an
                                ' empty second caption and four layout values. An identical call
                                ' with other layout values is made on the demand summary page.
                                PDF_Pfeil_NWB(pdf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 3, "Primärenergiebedarf dieses Gebäudes", "", 552, 3633, 1493, 1844)

                                ' The total end-energy values for heat and power are written with
                                ' two extra True arguments. The headline totals on page 3 and on
                                ' the summary pages use the same pattern.
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Endenergiebedarf_Waerme_NGF.Wert), 1, "", 3019, 3660, 3377, 3493, 12, True, True)
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Endenergiebedarf_Strom_NGF.Wert), 1, "", 3019, 3660, 3497, 3622, 12, True, True)


                                'Für den Bedarfsausweis können bis zu drei Endenergiebedarf dargestellt werden.
                                .Energiebedarf_Anzahl = Anzahl_Energiebedarf()
                                ' Anzahl_Energiebedarf is stored on Variable_XML_Import so that
                                ' the overflow pages later reuse the same count. Anzahl_Zeilen
                                ' becomes the smaller of 3 and that count. Seven entries give 3
                                ' rows here and the rest go to overflow. Two entries give 2 rows,
                                ' and 0 skips the loop.
                                Anzahl_Zeilen = 3
                                ' Three rows of 98.666664 cover about 296 units below 2955. The
                                ' second row, for example, spans roughly 3053.7 to 3152.3.
                                Zeilenabstand = 98.666664
                                If .Energiebedarf_Anzahl < 3 Then
                                    Anzahl_Zeilen = .Energiebedarf_Anzahl
                                End If

                                'Die Daten auslesen
                                For x = 1 To Anzahl_Zeilen

                                    ' Row x reads Energietraeger(x) directly, so this table starts
                                    ' at index 1. Two Chr(160) characters are placed before the
                                    ' name so that it starts slightly inside the cell's left edge.
                                    ' The same prefix is used for every name cell in the tables
                                    ' below.
                                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Energietraeger(x).Energietraegerbezeichnung.Wert, 245, 1761, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8, False)

                                    ' A zero value leaves its cell blank instead of printing a
                                    ' number. The same test guards almost every numeric cell in
                                    ' the tables that follow.
                                    If .Energietraeger(x).Endenergiebedarf_Heizung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x).Endenergiebedarf_Heizung_spezifisch.Wert), 1, "", 1765, 2054, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8)
                                    End If
                                    If .Energietraeger(x).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert), 1, "", 2058, 2456, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8)
                                    End If
                                    If .Energietraeger(x).Endenergiebedarf_Beleuchtung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x).Endenergiebedarf_Beleuchtung_spezifisch.Wert), 1, "", 2460, 2859, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8)
                                    End If
                                    If .Energietraeger(x).Endenergiebedarf_Lueftung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x).Endenergiebedarf_Lueftung_spezifisch.Wert), 1, "", 2863, 3184, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8)
                                    End If
                                    If .Energietraeger(x).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert), 1, "", 3188, 3652, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8)
                                    End If
                                    If .Energietraeger(x).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert), 1, "", 3656, 4032, 2955 + (Zeilenabstand * (x - 1)), 2955 + (Zeilenabstand * x), 8)
                                    End If
                                Next x

                                ' The three row lines are drawn whatever number of rows was
                                ' filled. The grid therefore looks the same with 0, 1, 2 or 3
                                ' entries.
                                For x = 1 To 3
                                    PDF_Linie(pdf, 245, 4030, 2955 + (Zeilenabstand * x), 2955 + (Zeilenabstand * x), True)
                                Next

                                'Sind mehrere Energieträger vorhanden? Dann darauf hinweisen
                                If .Energiebedarf_Anzahl > 3 Then
                                    ' With more than three entries, this box, which refers to the
                                    ' overflow pages, is marked. With three or fewer no call is
                                    ' made.
                                    PDF_Auswahl_schreiben(pdf, True, 300, 331, 3281, 3312)
                                End If


                                'Endenergiebedarfs-Tabelle
                                .Zonen_Anzahl = Anzahl_Zonen()
                                ' Zones are capped in the same way, at no more than 8 rows.
                                ' Zonen_Anzahl is kept on Variable_XML_Import for the zone
                                ' overflow pages, which skip the first 8 zones.
                                Anzahl_Zeilen = 8
                                ' Eight rows of 74.875 together take 599 units starting at 3949.
                                ' Row 3, for example, spans 4098.75 to 4173.625.
                                Zeilenabstand = 74.875
                                If .Zonen_Anzahl < 8 Then
                                    Anzahl_Zeilen = .Zonen_Anzahl
                                End If

                                For x = 1 To Anzahl_Zeilen
                                    ' The running zone number is printed from x itself, converted
                                    ' with CSng and shown without decimals.
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(x), 0, "", 2189, 2299, 3949 + (Zeilenabstand * (x - 1)), 3949 + (Zeilenabstand * x), 8)
                                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Energieausweis_Daten.Nichtwohngebaeude.Zone(x).Zonenbezeichnung.Wert, 2303, 3318, 3949 + (Zeilenabstand * (x - 1)), 3949 + (Zeilenabstand * x), 8, False)
                                    If .Energieausweis_Daten.Nichtwohngebaeude.Zone(x).Nettogrundflaeche_Zone.Wert <> 0 Then
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(x).Nettogrundflaeche_Zone.Wert), 1, "", 3322, 3669, 3949 + (Zeilenabstand * (x - 1)), 3949 + (Zeilenabstand * x), 8)
                                    End If
                                    If .Energieausweis_Daten.Nichtwohngebaeude.Zone(x).Nettogrundflaeche_Zone.Wert <> 0 Then
                                        ' The zone share is the zone's area divided by the
                                        ' building's Nettogrundflaeche, times 100, printed with
                                        ' two decimals. A zone of 250 in a building of 1000 gives
                                        ' 25. A zero zone area prints neither the area nor the
                                        ' share.
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Zone(x).Nettogrundflaeche_Zone.Wert / .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert * 100, 2, "", 3679, 4032, 3949 + (Zeilenabstand * (x - 1)), 3949 + (Zeilenabstand * x), 8)
                                    End If
                                Next

                                ' As in the table above, all 8 row lines are drawn regardless of
                                ' how many zones were filled.
                                For x = 1 To 8
                                    PDF_Linie(pdf, 2189, 4030, 3949 + (Zeilenabstand * x), 3949 + (Zeilenabstand * x), True)
                                Next

                                'Sind mehr als 8 Zonen vorhanden?
                                If .Zonen_Anzahl > 8 Then
                                    ' This marker works like the energy-carrier overflow marker,
                                    ' but here it is set for more than 8 zones. With 8 or fewer no
                                    ' call is made.
                                    PDF_Auswahl_schreiben(pdf, True, 2257, 2288, 4589, 4615)
                                End If

                                'Empfehlungen
                                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                                    ' Only Neubau fills the recommendation block. Up to two
                                    ' renewable sources are printed, each only when its type text
                                    ' is not empty, followed by the column totals. Both totals are
                                    ' printed even when neither source is present, and they then
                                    ' show 0.
                                    Case "Neubau"
                                        If .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_1.Wert <> "" Then
                                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_1.Wert, 270, 1454, 4216, 4322, 8, False)
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_1.Wert, 0, "", 1469, 1677, 4216, 4322, 8)
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_1.Wert, 0, "", 1772, 1978, 4216, 4322, 8)
                                            ' Each printed source adds its share to the running
                                            ' totals. For example, shares of 30 and 20 give 50 in
                                            ' the total row. A source with an empty type text adds
                                            ' nothing.
                                            DeckungsanteilSummeRegenerativ += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_1.Wert
                                            AnteilPflichterfuellungSumme += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_1.Wert
                                        End If

                                        If .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_2.Wert <> "" Then
                                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_2.Wert, 270, 1454, 4330, 4427, 8, False)
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_2.Wert, 0, "", 1469, 1677, 4330, 4427, 8)
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_2.Wert, 0, "", 1772, 1978, 4330, 4427, 8)
                                            DeckungsanteilSummeRegenerativ += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_2.Wert
                                            AnteilPflichterfuellungSumme += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_2.Wert
                                        End If
                                        ' The totals go into the row below the two source rows and
                                        ' are printed without decimals.
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, DeckungsanteilSummeRegenerativ, 0, "", 1469, 1677, 4436, 4540, 8)
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, AnteilPflichterfuellungSumme, 0, "", 1772, 1978, 4436, 4540, 8)

                                        ' The GEG 45 flag is passed straight through, independent
                                        ' of the branch that follows.
                                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.verschaerft_nach_GEG_45_eingehalten.Wert, 305, 347, 5034, 5076)
                                        ' When nicht_verschaerft_nach_GEG_34 is False, the box is
                                        ' marked and the two values are printed without decimals.
                                        ' When it is True, the box receives False and both values
                                        ' stay empty.
                                        If Not .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.nicht_verschaerft_nach_GEG_34.Wert Then
                                            PDF_Auswahl_schreiben(pdf, True, 305, 347, 5191, 5232)
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anforderung_nach_GEG_19_unterschritten.Wert, 0, "", 1724, 1834, 5249, 5311, 8)
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.verschaerft_nach_GEG_34.Wert, 0, "", 1422, 1538, 5321, 5381, 8)
                                        Else
                                            PDF_Auswahl_schreiben(pdf, False, 305, 347, 5191, 5232)
                                        End If
                                    ' Modernisierung-Erweiterung, Aushangpflicht,
                                    ' Vermietung-Verkauf and Sonstiges leave the whole block
                                    ' empty, including the two totals.
                                    Case "Modernisierung-Erweiterung", "Aushangpflicht"


                                    Case "Vermietung-Verkauf", "Sonstiges"


                                End Select
                                ' This flag is printed for every issuing reason within the 18599
                                ' branch, because it sits outside the Select above.
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anforderung_nach_GEG_52_Renovierung_eingehalten.Wert, 305, 347, 5448, 5489)

                        End Select

                End Select

            End With

            If (Variable_Steuerung.Entwurf) Then
                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If

            pdf.EndPage()

            'Hintergrundseiten laden
            AktuelleSeite += 1
            'Vorlage als PDF laden
            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Seite_3.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                pdf = Nothing
                Exit Sub
            End If

            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
            pdf.CloseImportFile()
            pdf.EditPage(AktuelleSeite)

            With Variable_XML_Import

                ' Page 3 is filled for a consumption certificate, or when additional consumption
                ' data is present. Otherwise only the template and the optional watermark are
                ' kept.
                If Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung Then
                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2129, 2617, 422, 517, 10, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)

                    ' With Zusaetzliche_Verbrauchsberechnung set, this inner test always passes.
                    ' Without it, Berechnungsverfahren must be Verbrauchsberechnung. The
                    ' consumption overflow and the consumption summary page use the same combined
                    ' test.
                    If Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung Then
                        ' Heat and power consumption each get their own arrow scale. The
                        ' comparison value is passed next to the measured value, and both arrows
                        ' carry the same second caption.
                        PDF_Pfeil_NWB(pdf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme_Vergleichswert.Wert, 2, "Endenergieverbrauch Wärme", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 1510, 1847)
                        PDF_Pfeil_NWB(pdf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom_Vergleichswert.Wert, 2, "Endenergieverbrauch Strom", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 2511, 2846)

                        ' Both flags only mark boxes and do not change any value printed on this
                        ' page.
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Warmwasser_enthalten.Wert, 295, 334, 1914, 1951)
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Kuehlung_enthalten.Wert, 295, 334, 1998, 2036)

                        ' The six components contained in the power consumption are independent
                        ' flags, so any combination can be marked.
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Zusatzheizung.Wert, 299, 338, 3234, 3272)
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Warmwasser.Wert, 932, 972, 3234, 3272)
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Lueftung.Wert, 1546, 1586, 3234, 3272)
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Beleuchtung.Wert, 1990, 2029, 3234, 3272)
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Kuehlung.Wert, 2984, 3023, 3234, 3272)
                        PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Sonstiges.Wert, 3475, 3514, 3234, 3272)

                        ' Zusammenstellung_NWB_Verbrauchserfassung is called before
                        ' Verbrauchserfassung and Verbrauchserfassung_Anzahl are read below and on
                        ' the consumption overflow pages.
                        Zusammenstellung_NWB_Verbrauchserfassung()

                        'Für den Verbrauchsausweis können bis zu drei Energiebedarfe dargestellt werden.
                        Anzahl_Zeilen = 3
                        ' Three rows of 99.666664 below 3780 take about 299 units together. A
                        ' count below 3 shortens the loop, and 0 skips it.
                        Zeilenabstand = 99.666664
                        If .Verbrauchserfassung_Anzahl < 3 Then
                            Anzahl_Zeilen = .Verbrauchserfassung_Anzahl
                        End If

                        'Die Daten auslesen
                        For x = 1 To Anzahl_Zeilen
                            ' Start and end dates go through PDF_Datum_schreiben rather than the
                            ' text helper. The energy-carrier name gets the same two-character
                            ' indent as the other name cells.
                            PDF_Datum_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Startdatum.Wert, 249, 573, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            PDF_Datum_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Enddatum.Wert, 577, 902, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Verbrauchserfassung(x).Energietraeger_Verbrauch.Wert, 906, 1794, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8, False)
                            ' Primaerenergiefaktor is printed with one decimal and the consumption
                            ' values without decimals. Klimafaktor further down uses two decimals.
                            ' Zeros stay blank.
                            If .Verbrauchserfassung(x).Primaerenergiefaktor.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(x).Primaerenergiefaktor.Wert), 1, "", 1798, 2034, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                            If .Verbrauchserfassung(x).Energieverbrauch.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Energieverbrauch.Wert, 0, "", 2038, 2394, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                            If .Verbrauchserfassung(x).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Energieverbrauchsanteil_Warmwasser_zentral.Wert, 0, "", 2398, 2754, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                            If .Verbrauchserfassung(x).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert, 0, "", 2758, 3113, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                            If .Verbrauchserfassung(x).Energieverbrauchsanteil_Heizung.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Energieverbrauchsanteil_Heizung.Wert, 0, "", 3118, 3474, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                            If .Verbrauchserfassung(x).Klimafaktor.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(x).Klimafaktor.Wert), 2, "", 3478, 3673, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                            If .Verbrauchserfassung(x).Energieverbrauch_Strom.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x).Energieverbrauch_Strom.Wert, 0, "", 3677, 4031, 3780 + (Zeilenabstand * (x - 1)), 3780 + (Zeilenabstand * x), 8)
                            End If
                        Next

                        ' All three row lines are drawn regardless of the number of consumption
                        ' periods filled.
                        For x = 1 To 3
                            PDF_Linie(pdf, 249, 4031, 3780 + (Zeilenabstand * x), 3780 + (Zeilenabstand * x), True)
                        Next

                        'Sind mehr als 3 Energieverbräuche vorhanden?
                        If .Verbrauchserfassung_Anzahl > 3 Then
                            ' This marker is set for more than three consumption periods. With
                            ' three or fewer no call is made.
                            PDF_Auswahl_schreiben(pdf, True, 300, 331, 4131, 4162)
                        End If

                        ' Primaerenergieverbrauch is passed without CSng, unlike the emission
                        ' value below. Both use the two extra True arguments of the headline
                        ' totals.
                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Primaerenergieverbrauch.Wert, 1, "", 3019, 3660, 4238, 4375, 12, True, True)
                        ' The emission field shows Treibhausgasemissionen for a plain consumption
                        ' certificate. When additional consumption data is set, it shows
                        ' Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten instead. The
                        ' consumption summary page repeats this choice.
                        If Not Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung Then
                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 3019, 3660, 4379, 4503, 12, True, True)
                        Else
                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert), 2, "", 3019, 3660, 4379, 4503, 12, True, True)
                        End If

                        'Endenergieverbrauchsanteile nach Anlagensysteme-Tabelle
                        'Nach Gebäudekategorie
                        .Gebaeudenutzung_Anzahl = Anzahl_Gebaeudenutzung()
                        ' Page 3 shows up to 3 building uses. Entries 4 to 53 go to the
                        ' building-use overflow page.
                        Anzahl_Zeilen = 3
                        ' Three rows of 109.333336 below 4955 take about 328 units.
                        ' Gebaeudenutzung_Anzahl is stored for the usage overflow page.
                        Zeilenabstand = 109.333336
                        If .Gebaeudenutzung_Anzahl < 3 Then
                            Anzahl_Zeilen = .Gebaeudenutzung_Anzahl
                        End If

                        For x = 1 To Anzahl_Zeilen
                            ' Flaechenanteil_Nutzung is printed with one decimal as it stands. The
                            ' two comparison values are converted with CSng first.
                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Nutzung_Gebaeudekategorie(x).Gebaeudekategorie.Wert, 249, 1262, 4955 + (Zeilenabstand * (x - 1)), 4955 + (Zeilenabstand * x), 8, False)
                            If .Nutzung_Gebaeudekategorie(x).Flaechenanteil_Nutzung.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Nutzung_Gebaeudekategorie(x).Flaechenanteil_Nutzung.Wert, 1, "", 1266, 1538, 4955 + (Zeilenabstand * (x - 1)), 4955 + (Zeilenabstand * x), 8)
                            End If
                            If .Nutzung_Gebaeudekategorie(x).Vergleichswert_Waerme.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(x).Vergleichswert_Waerme.Wert), 1, "", 1542, 1814, 4955 + (Zeilenabstand * (x - 1)), 4955 + (Zeilenabstand * x), 8)
                            End If
                            If .Nutzung_Gebaeudekategorie(x).Vergleichswert_Strom.Wert <> 0 Then
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(x).Vergleichswert_Strom.Wert), 1, "", 1818, 2090, 4955 + (Zeilenabstand * (x - 1)), 4955 + (Zeilenabstand * x), 8)
                            End If
                        Next

                        ' All three row lines are drawn whatever number of usages was filled.
                        For x = 1 To 3
                            PDF_Linie(pdf, 249, 2090, 4955 + (Zeilenabstand * x), 4955 + (Zeilenabstand * x), True)
                        Next


                        'Sind mehr als 3 Gebäudenutzungen vorhanden?
                        If .Gebaeudenutzung_Anzahl > 3 Then
                            ' More than three usages mark this box. That same count later triggers
                            ' the single usage overflow page.
                            PDF_Auswahl_schreiben(pdf, True, 300, 331, 5329, 5356)
                        End If
                    End If
                End If

            End With

            If (Variable_Steuerung.Entwurf) Then
                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If
            pdf.EndPage()

            'Hintergrundseiten laden
            AktuelleSeite += 1
            'Vorlage als PDF laden
            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Seite_4.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                pdf = Nothing
                Exit Sub
            End If

            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
            pdf.CloseImportFile()
            pdf.EditPage(AktuelleSeite)

            With Variable_XML_Import
                ' Page 4 places the date and the registration number at its own positions, a few
                ' units away from those on pages 1 to 3.
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2128, 2616, 422, 516, 10, False)
                PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)

                ' The recommendation count is stored on every run, before Empfehlungen_moeglich is
                ' checked. The overflow loop further down reads it whether or not recommendations
                ' are possible.
                .Modernisierungsempfehlung_Anzahl = Anzahl_Modernisierungsempfehlung()

                ' When Empfehlungen_moeglich is False, the box at 2848 is marked and the table
                ' stays empty. Otherwise the box at 2440 is marked and up to five recommendations
                ' fill the table.
                If .Energieausweis_Daten.Empfehlungen_moeglich.Wert = False Then
                    PDF_Auswahl_schreiben(pdf, True, 2848, 2882, 1143, 1177)
                    PDF_Auswahl_schreiben(pdf, False, 2440, 2474, 1143, 1177)

                Else
                    PDF_Auswahl_schreiben(pdf, False, 2848, 2882, 1143, 1177)
                    PDF_Auswahl_schreiben(pdf, True, 2440, 2474, 1143, 1177)
                    ' Anzahl_Zeilen becomes the smaller of 5 and the count. Eight recommendations
                    ' fill 5 rows here and leave 3 for an overflow page.
                    Anzahl_Zeilen = 5
                    ' Five rows of 294 start at 1926, so the table ends at 3396.
                    Zeilenabstand = 294
                    If .Modernisierungsempfehlung_Anzahl < 5 Then
                        Anzahl_Zeilen = .Modernisierungsempfehlung_Anzahl
                    End If

                    For x = 1 To Anzahl_Zeilen

                        ' Nummer is printed from the imported value without decimals, so the
                        ' numbering shown follows the data and not the row position.
                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Modernisierungsempfehlungen(x).Nummer.Wert, 0, "", 239, 404, 1926 + (Zeilenabstand * (x - 1)), 1926 + (Zeilenabstand * x), 9)
                        PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x).Bauteil_Anlagenteil.Wert, 428, 912, 1926 + (Zeilenabstand * (x - 1)), 1926 + (Zeilenabstand * x), 9, False)
                        PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x).Massnahmenbeschreibung.Wert, 936, 2572, 1926 + (Zeilenabstand * (x - 1)), 1926 + (Zeilenabstand * x), 9, False)
                        ' The two option boxes of each row sit 48 units below the row's top edge,
                        ' and each is 34 units high. For x = 2 they span 2268 to 2302. Only the
                        ' two exact texts mark a box. Any other text leaves both boxes without a
                        ' call.
                        Select Case .Modernisierungsempfehlungen(x).Modernisierungskombination.Wert
                            Case "in Zusammenhang mit größerer Modernisierung"
                                PDF_Auswahl_schreiben(pdf, True, 2696, 2730, 1974 + (Zeilenabstand * (x - 1)), 2008 + (Zeilenabstand * (x - 1)))
                                PDF_Auswahl_schreiben(pdf, False, 2944, 2978, 1974 + (Zeilenabstand * (x - 1)), 2008 + (Zeilenabstand * (x - 1)))
                            Case "als Einzelmaßnahme"
                                PDF_Auswahl_schreiben(pdf, False, 2696, 2730, 1974 + (Zeilenabstand * (x - 1)), 2008 + (Zeilenabstand * (x - 1)))
                                PDF_Auswahl_schreiben(pdf, True, 2944, 2978, 1974 + (Zeilenabstand * (x - 1)), 2008 + (Zeilenabstand * (x - 1)))
                        End Select
                        ' Payback and specific costs are printed as multi-line text as they stand,
                        ' with no number formatting.
                        PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x).Amortisation.Wert, 3092, 3400, 1926 + (Zeilenabstand * (x - 1)), 1926 + (Zeilenabstand * x), 9, False)
                        PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x).spezifische_Kosten.Wert, 3424, 4032, 1926 + (Zeilenabstand * (x - 1)), 1926 + (Zeilenabstand * x), 9, False)
                    Next

                    ' More than five recommendations mark the box at 3433. With five or fewer the
                    ' Else branch makes a False call instead.
                    If .Modernisierungsempfehlung_Anzahl > 5 Then
                        PDF_Auswahl_schreiben(pdf, True, 316, 347, 3433, 3463)
                    Else
                        PDF_Auswahl_schreiben(pdf, False, 317, 359, 3381, 3423)
                    End If

                End If

                ' Angaben_erhaeltlich and the additional explanations are written outside the
                ' Empfehlungen_moeglich test, so they appear on page 4 in both cases. The
                ' explanations use Multiline_mit_AbschneidenEx over a tall area.
                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Angaben_erhaeltlich.Wert, 1586, 4032, 3682, 3924, 9, False)
                PDF_Text_schreiben(pdf, Ausrichtung.Multiline_mit_AbschneidenEx, .Gebaeudebezogene_Daten.Ergaenzdende_Erlaeuterungen.Wert, 264, 4032, 4195, 5599, 9, False)

            End With

            If (Variable_Steuerung.Entwurf) Then
                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If
            pdf.EndPage()

            'Hintergrundseiten laden
            AktuelleSeite += 1
            'Vorlage als PDF laden
            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Seite_5.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                pdf = Nothing
                Exit Sub
            End If

            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
            pdf.CloseImportFile()
            pdf.EditPage(AktuelleSeite)

            With Variable_XML_Import
                ' Page 5 receives only the date. Apart from the optional watermark, everything
                ' else on it comes from the template.
                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2128, 2616, 422, 516, 10, False)
            End With

            If (Variable_Steuerung.Entwurf) Then
                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If
            pdf.EndPage()


            ' Energy-carrier overflow pages are created only for the same Berechnungsart and
            ' Berechnungsverfahren that filled page 2. Energiebedarf_Anzahl is therefore the value
            ' set there.
            Select Case Variable_Steuerung.Berechnungsart
                Case "Energiebedarfsausweis"
                    With Variable_XML_Import
                        Select Case .Berechnungsverfahren
                            Case "Bedarfsberechnung-18599"
                                'Für den Bedarfsausweis können maximal 50 Endenergiebedarfe dargestellt werden.
                                Versatz = 3
                                ' Here x holds only the loop's end value, 200, before the inner
                                ' loops take it over as the row counter.
                                x = 200
                                ' Each overflow page holds 50 rows. This value is the loop step
                                ' and also the row count of a full page.
                                Zeilen_pro_Seite = 50

                                ' For loop bounds and step are evaluated once on entry, so the
                                ' later reuse of x as the row counter and the shrinking of Zeilen_pro_Seite on
                                ' the last page change neither the end value nor the step. Startzeile runs
                                ' 0, 50, 100, 150, 200, which gives at most five overflow pages of
                                ' 50 rows each. That covers Energietraeger entries 4 to 253.
                                For Startzeile = 0 To x Step Zeilen_pro_Seite
                                    ' A page is produced only while entries remain beyond the 3
                                    ' shown on page 2 plus the Startzeile already placed. Example with 60
                                    ' entries: Startzeile=0 creates a page, Startzeile=50 creates a page, and Startzeile=100
                                    ' stops.
                                    If .Energiebedarf_Anzahl > Startzeile + Versatz Then
                                        'Überlauf Endenergiebedarf muss erstellt werden
                                        'Hintergrundseiten laden
                                        AktuelleSeite += 1
                                        'Vorlage als PDF laden
                                        If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Ueberlauf_Bedarf.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                            pdf = Nothing
                                            Exit Sub
                                        End If

                                        pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                                        pdf.CloseImportFile()
                                        pdf.EditPage(AktuelleSeite)
                                        ' AktuelleSeite is printed as the page number without
                                        ' decimals. After the five fixed pages, the first overflow
                                        ' page shows 6.
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, AktuelleSeite, 0, "", 3893, 4040, 688, 840, 14, True, True)
                                        PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2128, 2616, 422, 516, 10, False)
                                        PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)

                                        'Endenergiebedarf
                                        Zeilenabstand = 4098 / Zeilen_pro_Seite
                                        ' On the last page Zeilen_pro_Seite becomes the number of remaining rows.
                                        ' With 60 entries and Startzeile=50, that is Zeilen_pro_Seite = 60 - 3 - 50 = 7,
                                        ' covering entries 54 to 60. With exactly 53 entries Zeilen_pro_Seite
                                        ' stays 50 and no further page follows.
                                        If .Energiebedarf_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                            Zeilen_pro_Seite = .Energiebedarf_Anzahl - Versatz - Startzeile
                                        End If

                                        ' Zeilen_pro_Seite here is either the full 50 or the
                                        ' remainder set just above, so the loop never reads beyond
                                        ' the last entry that the count reports.
                                        For x = 1 To Zeilen_pro_Seite
                                            ' Entries on overflow pages are addressed as x + Startzeile +
                                            ' Versatz. With Versatz = 3 and Startzeile = 0 the first overflow row shows
                                            ' entry 4, directly after the three rows of page 2.
                                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Energietraeger(x + Startzeile + Versatz).Energietraegerbezeichnung.Wert, 244, 1760, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8, False)
                                            ' On a full page, 4098 / 50 gives 81.96 units per row
                                            ' from 1310, so row 50 ends at 5408. A shorter last
                                            ' page keeps that height, because the division happens
                                            ' before Zeilen_pro_Seite shrinks.
                                            If .Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Heizung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Heizung_spezifisch.Wert), 1, "", 1764, 2054, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8)
                                            End If
                                            If .Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert), 1, "", 2058, 2455, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8)
                                            End If
                                            If .Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Beleuchtung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Beleuchtung_spezifisch.Wert), 1, "", 2459, 2859, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8)
                                            End If
                                            If .Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Lueftung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Lueftung_spezifisch.Wert), 1, "", 2863, 3183, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8)
                                            End If
                                            If .Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert), 1, "", 3187, 3651, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8)
                                            End If
                                            If .Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(x + Startzeile + Versatz).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert), 1, "", 3654, 4033, 1310 + (Zeilenabstand * (x - 1)), 1310 + (Zeilenabstand * x), 8)
                                            End If
                                        Next

                                        ' Only as many row lines as filled rows are drawn here. On
                                        ' page 2 the full grid is always drawn.
                                        For x = 1 To Zeilen_pro_Seite
                                            PDF_Linie(pdf, 244, 4033, 1310 + (Zeilenabstand * x), 1310 + (Zeilenabstand * x), True)
                                        Next

                                        'Sind mehr als 50 Endenergiebedarfe vorhanden?
                                        If .Energiebedarf_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                            ' If entries remain after this page, the continuation
                                            ' box is marked. Otherwise it receives False. With 60
                                            ' entries, the first overflow page (entries 4 to 53)
                                            ' marks it and the second does not.
                                            PDF_Auswahl_schreiben(pdf, True, 300, 330, 5495, 5525)
                                        Else
                                            PDF_Auswahl_schreiben(pdf, False, 300, 330, 5495, 5525)
                                        End If
                                        If (Variable_Steuerung.Entwurf) Then
                                            PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                        End If
                                        pdf.EndPage()
                                    End If
                                Next Startzeile

                        End Select

                    End With
            End Select

            ' Zone overflow pages follow all energy-carrier overflow pages, so their page numbers
            ' continue from where that loop stopped.
            Select Case Variable_Steuerung.Berechnungsart
                Case "Energiebedarfsausweis"
                    'Endenergiebedarfsverteilung Zonen
                    With Variable_XML_Import
                        Select Case .Berechnungsverfahren
                            Case "Bedarfsberechnung-18599"
                                'Für den Bedarfsausweis können maximal 50 Zonen dargestellt werden.
                                Versatz = 8
                                x = 200
                                ' Zeilen_pro_Seite is reset to 50 because the energy-carrier
                                ' overflow above may have shrunk it on its last page.
                                Zeilen_pro_Seite = 50

                                For Startzeile = 0 To x Step Zeilen_pro_Seite
                                    ' Versatz = 8 matches the eight zone rows of page 2. With 70
                                    ' zones, Startzeile 0 creates a page for zones 9 to 58.
                                    ' Startzeile 50 creates one for zones 59 to 70, shrinking
                                    ' Zeilen_pro_Seite to 70 - 8 - 50 = 12. Startzeile 100 stops.
                                    If .Zonen_Anzahl > Startzeile + Versatz Then
                                        'Überlauf Zonen muss erstellt werden
                                        'Hintergrundseiten laden
                                        AktuelleSeite += 1
                                        'Vorlage als PDF laden
                                        If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Ueberlauf_Gebaeudezonen.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                            pdf = Nothing
                                            Exit Sub
                                        End If

                                        pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                                        pdf.CloseImportFile()
                                        pdf.EditPage(AktuelleSeite)
                                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, AktuelleSeite, 0, "", 3893, 4040, 688, 840, 14, True, True)
                                        PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2129, 2617, 422, 517, 10, False)
                                        PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)

                                        'Zonen
                                        Zeilenabstand = 4200 / Zeilen_pro_Seite
                                        ' Row height comes from the full grid before Zeilen_pro_Seite shrinks:
                                        ' 4200 / 50 = 84 units per row, starting at 1189.
                                        If .Zonen_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                            Zeilen_pro_Seite = .Zonen_Anzahl - Versatz - Startzeile
                                        End If

                                        ' The end value is read when the loop starts, so it is the
                                        ' remainder on the last page and 50 on every full page.
                                        For x = 1 To Zeilen_pro_Seite
                                            ' The zone number printed is the overall position (x +
                                            ' Startzeile + Versatz), so numbering continues from 9 after the
                                            ' eight zones of page 2.
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(x + Startzeile + Versatz), 0, "", 244, 438, 1189 + (Zeilenabstand * (x - 1)), 1189 + (Zeilenabstand * x), 8)
                                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Energieausweis_Daten.Nichtwohngebaeude.Zone(x + Startzeile + Versatz).Zonenbezeichnung.Wert, 442, 3318, 1189 + (Zeilenabstand * (x - 1)), 1189 + (Zeilenabstand * x), 8, False)
                                            If .Energieausweis_Daten.Nichtwohngebaeude.Zone(x + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert <> 0 Then
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(x + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert), 1, "", 3322, 3668, 1189 + (Zeilenabstand * (x - 1)), 1189 + (Zeilenabstand * x), 8)
                                            End If
                                            If .Energieausweis_Daten.Nichtwohngebaeude.Zone(x + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert <> 0 Then
                                                ' On overflow pages the whole share is converted
                                                ' with CSng and printed with two decimals. A zone of
                                                ' 120 in 1000 gives 12.
                                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(x + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert / .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert * 100), 2, "", 3672, 4032, 1189 + (Zeilenabstand * (x - 1)), 1189 + (Zeilenabstand * x), 8)
                                            End If
                                        Next

                                        ' As on the other overflow pages, only the filled rows get
                                        ' lines.
                                        For x = 1 To Zeilen_pro_Seite
                                            PDF_Linie(pdf, 244, 4033, 1189 + (Zeilenabstand * x), 1189 + (Zeilenabstand * x), True)
                                        Next

                                        'Sind mehr als 50 Zonen vorhanden?
                                        If .Zonen_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                            ' With 70 zones, the page for zones 9 to 58 marks this
                                            ' box (70 > 0 + 50 + 8), and the page for zones 59 to
                                            ' 70 does not.
                                            PDF_Auswahl_schreiben(pdf, True, 308, 338, 5459, 5488)
                                        Else
                                            PDF_Auswahl_schreiben(pdf, False, 308, 338, 5459, 5488)
                                        End If
                                        If (Variable_Steuerung.Entwurf) Then
                                            PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                        End If
                                        pdf.EndPage()
                                    End If
                                Next Startzeile

                        End Select

                    End With
            End Select


            'Überläufe Energieverbrauchsausweis Endenergieverbräuche
            If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung) AndAlso (Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung) Then
                'Für den Verbrauchsausweis können maximal 50 Energieverbräuche dargestellt werden.
                Versatz = 3
                ' x = 364 with step 50 gives Startzeile 0, 50, and so on up to 350. That is eight
                ' passes, so up to eight overflow pages covering entries 4 to 403. The outer test
                ' matches the one that guards the page 3 table, so the consumption data has been
                ' prepared there.
                x = 364
                ' Zeilen_pro_Seite is the row count per overflow page and also the step. It is reassigned to the
                ' remaining count only on the last page.
                Zeilen_pro_Seite = 50

                ' The With block sits inside the loop here, but it refers to the same
                ' Variable_XML_Import on every pass.
                For Startzeile = 0 To x Step Zeilen_pro_Seite
                    With Variable_XML_Import
                        ' The page test is the same as for the other overflow tables. With Versatz
                        ' = 3, a page is made while more entries exist than the three on page 3
                        ' plus the Startzeile already placed.
                        If .Verbrauchserfassung_Anzahl > Startzeile + Versatz Then
                            'Überlauf Endenergieverbrauch muss erstellt werden
                            'Hintergrundseiten laden
                            AktuelleSeite += 1
                            'Vorlage als PDF laden
                            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Ueberlauf_Verbrauch.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                pdf = Nothing
                                Exit Sub
                            End If

                            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                            pdf.CloseImportFile()
                            pdf.EditPage(AktuelleSeite)
                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, AktuelleSeite, 0, "", 3893, 4040, 688, 840, 14, True, True)
                            PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2128, 2616, 422, 516, 10, False)
                            PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)

                            'Endenergieverbräuche
                            Zeilenabstand = 3995 / Zeilen_pro_Seite
                            ' The row height is 3995 / 50 = 79.9 units from 1389, computed before
                            ' the shrink. A last page with 7 entries therefore uses the top 7 rows
                            ' of a full grid, ending at 1948.3.
                            If .Verbrauchserfassung_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                Zeilen_pro_Seite = .Verbrauchserfassung_Anzahl - Versatz - Startzeile
                            End If

                            ' Entry x + Startzeile + Versatz is read, so the first row of the
                            ' first overflow page shows entry 4, right after the three on page 3.
                            For x = 1 To Zeilen_pro_Seite
                                PDF_Datum_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Startdatum.Wert, 249, 573, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                PDF_Datum_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Enddatum.Wert, 577, 902, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Verbrauchserfassung(x + Startzeile + Versatz).Energietraeger_Verbrauch.Wert, 906, 1793, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8, False)
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Primaerenergiefaktor.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(x + Startzeile + Versatz).Primaerenergiefaktor.Wert), 1, "", 1797, 2034, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauch.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauch.Wert, 0, "", 2037, 2393, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert, 0, "", 2397, 2753, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert, 0, "", 2757, 3113, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauchsanteil_Heizung.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauchsanteil_Heizung.Wert, 0, "", 3117, 3474, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Klimafaktor.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(x + Startzeile + Versatz).Klimafaktor.Wert), 2, "", 3478, 3678, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                                If .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauch_Strom.Wert <> 0 Then
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(x + Startzeile + Versatz).Energieverbrauch_Strom.Wert, 0, "", 3682, 4032, 1389 + (Zeilenabstand * (x - 1)), 1389 + (Zeilenabstand * x), 8)
                                End If
                            Next

                            ' The number of row lines follows the filled rows on this page.
                            For x = 1 To Zeilen_pro_Seite
                                PDF_Linie(pdf, 249, 4032, 1389 + (Zeilenabstand * x), 1389 + (Zeilenabstand * x), True)
                            Next

                            'Sind mehr als 50 Endenergieverbräuche vorhanden?
                            If .Verbrauchserfassung_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                ' The continuation box is marked while entries remain after this
                                ' page. On the last page it receives False.
                                PDF_Auswahl_schreiben(pdf, True, 300, 330, 5462, 5492)
                            Else
                                PDF_Auswahl_schreiben(pdf, False, 300, 330, 5462, 5492)
                            End If
                            If (Variable_Steuerung.Entwurf) Then
                                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                            End If
                            pdf.EndPage()
                        End If
                    End With
                Next Startzeile
            End If

            'Überläufe Energieverbrauchsausweis Gebäudenutzung
            Select Case True
                ' This overflow uses the same condition as the page 3 block, so that block has
                ' run and Gebaeudenutzung_Anzahl is current.
                Case Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung
                    ' Select Case True runs the first Case whose expression is True. Each level
                    ' here has a single Case, so each acts as an If with the same test as page 3.
                    With Variable_XML_Import
                        Select Case True
                            Case .Berechnungsverfahren = "Verbrauchsberechnung" Or .Zusaetzliche_Verbrauchsberechnung
                                ' One usage overflow page is added when more than three usages
                                ' exist. Unlike the other tables, there is no loop over several
                                ' pages here.
                                If .Gebaeudenutzung_Anzahl > 3 Then

                                    'Überlauf Gebäudenutzung muss erstellt werden
                                    'Hintergrundseiten laden
                                    AktuelleSeite += 1
                                    'Vorlage als PDF laden
                                    If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Ueberlauf_Gebaeudenutzung.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                        pdf = Nothing
                                        Exit Sub
                                    End If

                                    pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                                    pdf.CloseImportFile()
                                    pdf.EditPage(AktuelleSeite)
                                    ' The page number is printed in the same way as on the other
                                    ' overflow pages, continuing after any consumption overflow
                                    ' pages.
                                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, AktuelleSeite, 0, "", 3893, 4040, 688, 840, 14, True, True)
                                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2128, 2616, 422, 516, 10, False)
                                    PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)

                                    'Gebäudenutzung
                                    Anzahl_Zeilen = 50
                                    ' Rows of 80.02 units start at 1299.
                                    Zeilenabstand = 80.02
                                    ' Entries 4 to 53 are placed on this page. With 4 entries one
                                    ' row is filled, and with 53 or more all 50 rows are filled.
                                    If .Gebaeudenutzung_Anzahl < 53 Then
                                        ' With fewer than 53 usages, Anzahl_Zeilen becomes the
                                        ' count minus the three on page 3. With 10 usages, 7 rows
                                        ' are filled.
                                        Anzahl_Zeilen = .Gebaeudenutzung_Anzahl - 3
                                    End If

                                    For x = 1 To Anzahl_Zeilen
                                        ' Entries are addressed as x + 3, so row 1 shows usage 4,
                                        ' directly after the three on page 3. The name cell here
                                        ' is wider than the one on page 3.
                                        PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, Chr(160) & Chr(160) & .Nutzung_Gebaeudekategorie(x + 3).Gebaeudekategorie.Wert, 249, 2881, 1299 + (Zeilenabstand * (x - 1)), 1299 + (Zeilenabstand * x), 8, False)
                                        If .Nutzung_Gebaeudekategorie(x + 3).Flaechenanteil_Nutzung.Wert <> 0 Then
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Nutzung_Gebaeudekategorie(x + 3).Flaechenanteil_Nutzung.Wert, 1, "", 2884, 3232, 1299 + (Zeilenabstand * (x - 1)), 1299 + (Zeilenabstand * x), 8)
                                        End If
                                        If .Nutzung_Gebaeudekategorie(x + 3).Vergleichswert_Waerme.Wert <> 0 Then
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(x + 3).Vergleichswert_Waerme.Wert), 1, "", 3226, 3621, 1299 + (Zeilenabstand * (x - 1)), 1299 + (Zeilenabstand * x), 8)
                                        End If
                                        If .Nutzung_Gebaeudekategorie(x + 3).Vergleichswert_Strom.Wert <> 0 Then
                                            PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(x + 3).Vergleichswert_Strom.Wert), 1, "", 3625, 4033, 1299 + (Zeilenabstand * (x - 1)), 1299 + (Zeilenabstand * x), 8)
                                        End If
                                    Next

                                    ' All 50 row lines are drawn regardless of how many rows were
                                    ' filled. The 50th lies at 1299 + 50 × 80.02 = 5300.
                                    For x = 1 To 50
                                        PDF_Linie(pdf, 249, 4033, 1299 + (Zeilenabstand * x), 1299 + (Zeilenabstand * x), True)
                                    Next
                                    If (Variable_Steuerung.Entwurf) Then
                                        PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                    End If
                                    pdf.EndPage()

                                End If
                        End Select
                    End With
            End Select

            'Überläufe Modernisierung

            Versatz = 5
            ' For the recommendation overflow, Versatz = 5 covers the five rows of page 4. With 12
            ' rows per page and x = 30, Startzeile takes the values 0, 12 and 24, so up to three
            ' pages covering recommendations 6 to 41.
            x = 30
            ' The value 12 replaces whatever the earlier overflow tables left in Zeilen_pro_Seite,
            ' and it becomes the fixed step of the loop below.
            Zeilen_pro_Seite = 12

            ' This loop is not limited by Berechnungsart. It runs for every certificate, driven
            ' only by Modernisierungsempfehlung_Anzahl from page 4.
            For Startzeile = 0 To x Step Zeilen_pro_Seite
                With Variable_XML_Import
                    ' With 20 recommendations, Startzeile 0 creates a full page for 6 to 17.
                    ' Startzeile 12 creates a page and shrinks it to 20 - 5 - 12 = 3 rows for 18
                    ' to 20. Startzeile 24 stops, because 20 is not greater than 29.
                    If .Modernisierungsempfehlung_Anzahl > Startzeile + Versatz Then
                        'Überlauf Modernisierung muss erstellt werden
                        'Hintergrundseiten laden
                        AktuelleSeite += 1
                        'Vorlage als PDF laden
                        If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Ueberlauf_Modernisierung.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                            pdf = Nothing
                            Exit Sub
                        End If

                        pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                        pdf.CloseImportFile()
                        pdf.EditPage(AktuelleSeite)
                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, AktuelleSeite, 0, "", 3893, 4040, 688, 840, 14, True, True)
                        PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2128, 2616, 422, 516, 10, False)
                        PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3053, 3768, 722, 820, 10, False, 90)

                        'Modernisierungsempfehlungen
                        If .Energieausweis_Daten.Empfehlungen_moeglich.Wert = False Then
                            ' As on page 4, possible recommendations mark the box at 2425 and
                            ' impossible ones the box at 2833. When recommendations are not
                            ' possible, the page is still added, with no rows and no continuation
                            ' mark.
                            PDF_Auswahl_schreiben(pdf, False, 2425, 2471, 1143, 1176)
                            PDF_Auswahl_schreiben(pdf, True, 2833, 2880, 1143, 1176)
                        Else
                            PDF_Auswahl_schreiben(pdf, True, 2425, 2471, 1143, 1176)
                            PDF_Auswahl_schreiben(pdf, False, 2833, 2880, 1143, 1176)
                            ' Rows are 294 units high and start at 1882, which is 44 higher than
                            ' on page 4. The option boxes sit 40 units below each row's top. For x
                            ' = 2 they span 2216 to 2263.
                            Zeilenabstand = 294
                            ' On the last page only the remaining recommendations are placed.
                            ' Example: 9 recommendations, Startzeile = 0 gives Zeilen_pro_Seite = 9 - 5 - 0 = 4, showing
                            ' recommendations 6 to 9.
                            If .Modernisierungsempfehlung_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                Zeilen_pro_Seite = .Modernisierungsempfehlung_Anzahl - Versatz - Startzeile
                            End If

                            ' Rows show recommendation x + Startzeile + Versatz. On the second
                            ' page (Startzeile 12), row 1 shows recommendation 18.
                            For x = 1 To Zeilen_pro_Seite
                                ' Overflow rows are addressed as x + Startzeile + Versatz, so the first one shows
                                ' recommendation 6.
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, .Modernisierungsempfehlungen(x + Startzeile + Versatz).Nummer.Wert, 0, "", 245, 417, 1882 + (Zeilenabstand * (x - 1)), 1882 + (Zeilenabstand * x), 9)
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x + Startzeile + Versatz).Bauteil_Anlagenteil.Wert, 442, 925, 1882 + (Zeilenabstand * (x - 1)), 1882 + (Zeilenabstand * x), 9, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x + Startzeile + Versatz).Massnahmenbeschreibung.Wert, 951, 2585, 1882 + (Zeilenabstand * (x - 1)), 1882 + (Zeilenabstand * x), 9, False)
                                ' As on page 4, only the two exact combination texts mark a box.
                                ' Any other text leaves both boxes without a call.
                                Select Case .Modernisierungsempfehlungen(x + Startzeile + Versatz).Modernisierungskombination.Wert
                                    Case "in Zusammenhang mit größerer Modernisierung"
                                        PDF_Auswahl_schreiben(pdf, True, 2703, 2750, 1922 + (Zeilenabstand * (x - 1)), 1969 + (Zeilenabstand * (x - 1)))
                                        PDF_Auswahl_schreiben(pdf, False, 2951, 2998, 1922 + (Zeilenabstand * (x - 1)), 1969 + (Zeilenabstand * (x - 1)))
                                    Case "als Einzelmaßnahme"
                                        PDF_Auswahl_schreiben(pdf, False, 2703, 2750, 1922 + (Zeilenabstand * (x - 1)), 1969 + (Zeilenabstand * (x - 1)))
                                        PDF_Auswahl_schreiben(pdf, True, 2951, 2998, 1922 + (Zeilenabstand * (x - 1)), 1969 + (Zeilenabstand * (x - 1)))
                                End Select
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x + Startzeile + Versatz).Amortisation.Wert, 3106, 3412, 1882 + (Zeilenabstand * (x - 1)), 1882 + (Zeilenabstand * x), 9, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(x + Startzeile + Versatz).spezifische_Kosten.Wert, 3439, 4032, 1882 + (Zeilenabstand * (x - 1)), 1882 + (Zeilenabstand * x), 9, False)
                            Next
                            ' The continuation box is marked while recommendations remain after
                            ' this page. On the last page it receives False.
                            If .Modernisierungsempfehlung_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                PDF_Auswahl_schreiben(pdf, True, 317, 359, 5459, 5500)
                            Else
                                PDF_Auswahl_schreiben(pdf, False, 317, 359, 5459, 5500)
                            End If
                        End If
                        If (Variable_Steuerung.Entwurf) Then
                            PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                        End If
                        pdf.EndPage()
                    End If
                End With
            Next

            ' The demand summary page is added only for an Energiebedarfsausweis calculated with
            ' Bedarfsberechnung-18599. It comes after all overflow pages, so its page number
            ' depends on how many of those were created.
            Select Case Variable_Steuerung.Berechnungsart
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"

                            'Hintergrundseiten laden
                            AktuelleSeite += 1
                            'Vorlage als PDF laden
                            If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Bedarf_Aushang.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                pdf = Nothing
                                Exit Sub
                            End If

                            ' The import order is the same as on every other page: import as
                            ' AktuelleSeite, close the import file, then EditPage.
                            pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                            pdf.CloseImportFile()
                            pdf.EditPage(AktuelleSeite)

                            With Variable_XML_Import

                                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2129, 2617, 422, 517, 10, False)
                                ' The validity date is again the issue date plus ten years, passed
                                ' unformatted as on page 1.
                                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum), 641, 1339, 718, 818, 10, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 2770, 3489, 722, 820, 10, False, 90)

                                ' The Sonstiges description replaces the main category by the same
                                ' rule as on page 1.
                                If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1503, 3262, 1065, 1210, 9, False)
                                Else
                                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1503, 3262, 1065, 1210, 9, False)
                                End If
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1503, 3262, 1214, 1358, 9, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1503, 3262, 1362, 1459, 9, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1503, 3262, 1463, 1606, 9, False)
                                ' Here the area is printed with two extra arguments, False and
                                ' True, that the page 1 call does not pass.
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert, 2, "m²", 1503, 3262, 1610, 1706, 9, False, True)

                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1503, 4030, 1710, 1806, 9, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1503, 4030, 1810, 1906, 9, False)

                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1528, 1558, 1939, 1970)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1528, 1558, 2010, 2041)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2695, 2724, 1939, 1970)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2695, 2724, 2010, 2041)

                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1528, 1558, 2103, 2134)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1528, 1558, 2174, 2205)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2695, 2724, 2103, 2134)
                                PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2695, 2724, 2174, 2205)

                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1503, 2647, 2238, 2393, 9, False)
                                PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2671, 4030, 2238, 2393, 9, False)

                                ' On this page the emission value is printed with two decimals in
                                ' a box of its own.
                                PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2635, 2937, 2672, 2775, 10, False)

                                ' The arrow call matches page 2, with the same values and the same
                                ' Bestand maximum, and only the layout values differ.
                                PDF_Pfeil_NWB(pdf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 3, "Primärenergiebedarf dieses Gebäudes", "", 616, 3697, 3121, 3456)
                                ' PDF_Diagram_NWB_Energieaufteilung is passed only the document
                                ' and four layout values, so it gets no values from this sub.
                                PDF_Diagram_NWB_Energieaufteilung(pdf, 471, 2406, 4007, 4795)

                                PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3545, 3983, 5427, 5522, 9, False)

                                ' The project image, issuer block and signature use the same
                                ' helpers as page 1, with smaller image dimensions and a lower
                                ' position.
                                PDF_Grafik_Projekt_schreiben(pdf, Variable_Steuerung.Bild_Projekt, 3266, 1065, 764, 639)
                                PDF_Grafik_Aussteller_schreiben(pdf, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 271, 5132, 2500, 300)
                                PDF_Grafik_Unterschrift_schreiben(pdf, Variable_Steuerung.Bild_Unterschrift, 3000, 5132, 1000, 300)

                            End With

                            If (Variable_Steuerung.Entwurf) Then

                                PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                            End If
                            pdf.EndPage()
                    End Select

            End Select


            ' The consumption summary page uses the same test as page 3 and the consumption
            ' overflow pages. A demand certificate with additional consumption data therefore gets
            ' both summary pages, the demand page first.
            If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung) AndAlso (Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung) Then
                'Hintergrundseiten laden
                AktuelleSeite += 1
                'Vorlage als PDF laden
                If pdf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2020_NWB_Verbrauch_Aushang.pdf", DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                    pdf = Nothing
                    Exit Sub
                End If

                pdf.ImportPDFFile(AktuelleSeite, 1, 1)
                pdf.CloseImportFile()
                pdf.EditPage(AktuelleSeite)

                With Variable_XML_Import

                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, datum, 2129, 2617, 422, 517, 10, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum), 641, 1339, 718, 818, 10, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 2770, 3489, 722, 820, 10, False, 90)

                    If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                        PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1503, 3262, 1053, 1198, 9, False)
                    Else
                        PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1503, 3262, 1053, 1198, 9, False)
                    End If
                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1503, 3262, 1202, 1346, 9, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1503, 3262, 1350, 1447, 9, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1503, 3262, 1451, 1594, 9, False)
                    ' The area is printed with the same extra False and True arguments as on the
                    ' demand summary page.
                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert, 2, "m²", 1503, 3262, 1598, 1694, 9, False, True)

                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1503, 4030, 1698, 1794, 9, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1503, 4030, 1798, 1894, 9, False)

                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1528, 1558, 1933, 1964)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1528, 1558, 2004, 2035)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2695, 2724, 1933, 1964)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2695, 2724, 2004, 2035)

                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1528, 1558, 2097, 2128)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1528, 1558, 2168, 2199)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2695, 2724, 2097, 2128)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2695, 2724, 2168, 2199)

                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1503, 2647, 2227, 2381, 9, False)
                    PDF_Text_schreiben(pdf, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2671, 4030, 2227, 2381, 9, False)

                    ' The two consumption arrows repeat the page 3 calls with the positions of
                    ' this template.
                    PDF_Pfeil_NWB(pdf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme_Vergleichswert.Wert, 2, "Endenergieverbrauch Wärme", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 2981, 3316)
                    PDF_Pfeil_NWB(pdf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom_Vergleichswert.Wert, 2, "Endenergieverbrauch Strom", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 3917, 4252)

                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Warmwasser_enthalten.Wert, 301, 340, 3389, 3422)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Kuehlung_enthalten.Wert, 301, 340, 3470, 3507)

                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Zusatzheizung.Wert, 309, 344, 4617, 4653)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Warmwasser.Wert, 939, 977, 4617, 4653)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Lueftung.Wert, 1553, 1592, 4617, 4653)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Beleuchtung.Wert, 1997, 2039, 4617, 4653)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Kuehlung.Wert, 2991, 3029, 4617, 4653)
                    PDF_Auswahl_schreiben(pdf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Sonstiges.Wert, 3482, 3520, 4617, 4653)

                    ' Unlike page 3, Primaerenergieverbrauch is converted with CSng here before
                    ' printing.
                    PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Primaerenergieverbrauch.Wert), 1, "", 2962, 3668, 4749, 4888, 12, True, True)
                    ' The emission value is chosen by the same rule as on page 3: the
                    ' additional-data value when Zusaetzliche_Verbrauchsberechnung is set,
                    ' otherwise Treibhausgasemissionen.
                    If Not Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung Then
                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2962, 3668, 4892, 5020, 12, True, True)
                    Else
                        PDF_Zahl_schreiben(pdf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert), 2, "", 2962, 3668, 4892, 5020, 12, True, True)
                    End If
                    PDF_Text_schreiben(pdf, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3549, 3983, 5488, 5582, 9, False)

                    PDF_Grafik_Projekt_schreiben(pdf, Variable_Steuerung.Bild_Projekt, 3262, 1053, 768, 641)
                    PDF_Grafik_Aussteller_schreiben(pdf, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 271, 5193, 2500, 300)
                    PDF_Grafik_Unterschrift_schreiben(pdf, Variable_Steuerung.Bild_Unterschrift, 3000, 5193, 1000, 300)


                End With


                If (Variable_Steuerung.Entwurf) Then
                    PDF_Text_im_Winkel_schreiben(pdf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
                pdf.EndPage()
            End If

            ' Document properties come from My.Settings, so they are the same for every
            ' certificate. They are set once, after all pages exist.
            pdf.SetDocInfoA(DynaPDF.TDocumentInfo.diCreator, My.Settings.Creator)
            pdf.SetDocInfoA(DynaPDF.TDocumentInfo.diSubject, My.Settings.Subject)
            pdf.SetDocInfoA(DynaPDF.TDocumentInfo.diTitle, My.Settings.Title)
            pdf.SetDocInfoA(DynaPDF.TDocumentInfo.diAuthor, My.Settings.Author)
            pdf.SetDocInfoA(DynaPDF.TDocumentInfo.diProducer, My.Settings.Producer)
            pdf.SetDocInfoA(DynaPDF.TDocumentInfo.diKeywords, My.Settings.Keywords)


            ' vpDisplayDocTitle asks PDF viewers to show the title set above in the window title
            ' bar instead of the file name.
            pdf.SetViewerPreferences(DynaPDF.TViewerPreference.vpDisplayDocTitle, DynaPDF.TViewPrefAddVal.avNone)

            Aktionlog("Es wird eine PDF erstellt.")

            ' With PDF_Registriernummer set, "_Energieausweis_" and the registration number are
            ' inserted before the extension, so that a name Ausweis.pdf with number N becomes
            ' Ausweis_Energieausweis_N.pdf. FileInfo.Name keeps only the file name, so any folder
            ' part of Ausgabedatei is dropped, and the file still goes to Ausgabepfad.
            If Variable_Steuerung.PDF_Registriernummer = True Then
                Dim DateiInfo As System.IO.FileInfo = New System.IO.FileInfo(Variable_Steuerung.Ausgabedatei)
                Dim Endung As String = DateiInfo.Extension
                ' The extension is cut from the end of the name. DateiInfo.Extension includes the dot, so
                ' it is kept intact for the new name.
                Dim Dateiname As String = DateiInfo.Name.Remove(DateiInfo.Name.Length - Endung.Length, Endung.Length)
                ' The new name is written back into Variable_Steuerung.Ausgabedatei. The save path
                ' and error messages below, and any later reader of that setting, see the extended
                ' name.
                Variable_Steuerung.Ausgabedatei = Dateiname & "_Energieausweis_" & Variable_Steuerung.Registriernummer & Endung
            End If

            ' The save is attempted only while DynaPDF still holds an open document. If it does
            ' not, nothing is written and no message follows.
            If pdf.HaveOpenDoc Then

                ' The output folder and the file name are joined with a backslash.
                Dim pdf_Dateiname As String = Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei

                'Warten bis Datei erzeugt wurde.
                If pdf.OpenOutputFile(pdf_Dateiname) Then
                    If pdf.CloseFileEx("", PDF_Passwort, DynaPDF.TKeyLen.klAES128, DynaPDF.TRestrictions.rsModify) Then
                        ' Speicher_freigeben is called only after a successful save, before any
                        ' viewer is started.
                        Speicher_freigeben()
                        If PDF_offnen Then
                            ' The saved file is started as a process by its path. The loop then
                            ' polls WaitForExit every 1000 ms, so this sub and its caller wait
                            ' until that process ends. If Start returns False, no waiting happens.
                            Dim Betrachter As New Process
                            Betrachter.StartInfo.FileName = pdf_Dateiname
                            If Betrachter.Start() Then
                                Do Until Betrachter.WaitForExit(1000)
                                Loop
                            End If
                        End If
                    Else
                        ' Both failure branches log the same message, with the full path, and ask
                        ' whether a PDF with that name is already open.
                        Fehlerlog("Klasse_Energieausweis_NWB_2020.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbNewLine & vbNewLine & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
                    End If
                Else
                    Fehlerlog("Klasse_Energieausweis_NWB_2020.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbNewLine & vbNewLine & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
                End If
            End If

        Catch ex As Exception
            ' An exception thrown before the save steps leaves the document unsaved. Fehlerfenster
            ' receives a fixed source label and the exception.
            Fehlerfenster("Klasse_Energieausweis_NWB_2020_PDF", ex)
        End Try

    End Sub

    ''' <summary>
    ''' This is the error callback registered with SetOnErrorProc. It logs each error and returns 0.
    ''' </summary>
    Private Function PDFError(ByVal Data As IntPtr, ByVal ErrCode As Integer, ByVal ErrMessage As IntPtr, ByVal ErrType As Integer) As Integer
        ' Marshal.PtrToStringAnsi reads the library's error text from the unmanaged pointer as an
        ' ANSI string. The log line combines that text with ErrCode under a fixed source label.
        Fehlerlog("Klasse_Energieausweis_NWB_2020.PDFError", "DynaPDF Fehler " & ErrCode & ": " & System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ErrMessage))
        ' Every error code and error type gets the same return value.
        Return 0
    End Function


End Class
