''' <summary>
''' Builds a certificate PDF from single-page templates and saves it as one file.
''' Energieausweis_PDF_erzeugen reads the certificate data in Variable_XML_Import and the run
''' settings in Variable_Steuerung. Each page is imported, opened with EditPage, filled through the
''' PDF_ helper calls with text, numbers, check boxes, rulings and pictures, and closed with EndPage
''' before the next template is opened. Five fixed pages come first. Overflow pages and notice pages
''' follow only when the certificate type, the calculation procedure and the table counts call for
''' them. Counts set while pages 2 to 4 are filled are read again by the later overflow blocks, so
''' the fixed pages have to be built first, and PDFError receives the errors the PDF library
''' reports.
''' </summary>
Public Class Klasse_Energieausweis_NWB_2026

    ''' <summary>
    ''' Builds the certificate from Variable_XML_Import and Variable_Steuerung: five fixed template
    ''' pages, overflow pages for tables longer than the main pages allow, and the notice pages. It
    ''' then saves to Ausgabepfad and Ausgabedatei and opens the file when PDF_offnen is set. Every
    ''' page follows the same sequence: import the template, EditPage, write the fields, add the
    ''' optional draft stamp, EndPage.
    ''' </summary>
    Public Sub Energieausweis_PDF_erzeugen(ByVal PDF_offnen As Boolean)
        ' Exceptions from the PDF object and from every helper call end up in the single Catch at
        ' the end of the method. A failure part way through a page therefore skips every later
        ' page as well as the save.
        Try
            ' Fixed text written into the header box of every page.
            Dim Datum = "23.07.2026"
            ' Loop variable of the overflow loops: how many entries of a table earlier overflow
            ' pages of the same table have already shown, not counting those on the fixed page.
            Dim Startzeile As Integer
            ' How many entries of a table its fixed page already shows. Overflow row Zeile
            ' therefore reads list index Zeile + Startzeile + Versatz. Each overflow block sets
            ' its own value just before its loop.
            Dim Versatz As Integer
            ' Rows per overflow page. It serves as the loop Step and is also reduced on the last
            ' page of a table, so every overflow block resets it before its For statement.
            Dim Zeilen_pro_Seite As Integer
            ' Seite is the page index for ImportPDFFile and EditPage, and also the number printed
            ' on overflow pages. It goes up by exactly one per template, so every template file
            ' has to hold a single page. After the five fixed pages the first overflow page is
            ' number 6.
            Dim Seite As Integer = 0
            ' Row counter of all table loops. Lists are read from index 1 upward, so the first
            ' entry of each table is index 1.
            Dim Zeile As Integer
            ' Rows filled on a fixed page: the table's capacity there, or the entry count when
            ' that is smaller. A count of zero gives For 1 To 0, which runs no rows.
            Dim Anzahl_Zeilen As Integer
            ' Row height in page units. Every row edge is computed from the table top as top +
            ' height × row rather than by adding heights, so fractional heights such as 100.5 do
            ' not add up rounding errors from row to row.
            Dim Zeilenhoehe As Single
            ' A new PDF object is created on each call and passed to every drawing helper below as
            ' its first argument.
            Dim Pdf_Document As New TalveLio.DynaPDF.Modul_DynaPDF()

            ' The license key is read from the application settings and set before any document is
            ' created.
            Pdf_Document.SetLicenseKey(My.Settings.PDF_Key)

            ' Nothing is passed instead of a file name. The output file is named only at the end
            ' through OpenOutputFile, just before CloseFileEx writes it.
            Pdf_Document.CreateNewPDF(Nothing)
            ' PDFError, defined below, becomes the handler for errors the library reports, so they
            ' reach the error log with their code and message text.
            Pdf_Document.SetOnErrorProc(AddressOf PDFError)

            ' Only the resolution differs between settings: 0, 1 and 2 select 150, 300 and 600
            ' dpi, and any other value falls back to 300. PDF version 1.4 and JPEG quality 70 are
            ' the same in every case.
            Select Case Variable_Steuerung.Ausgabequalitaet
                Case 0 ' 150 dpi
                    PDF_PDFVersion = TalveLio.DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 150
                Case 1 ' 300 dpi
                    PDF_PDFVersion = TalveLio.DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 300
                Case 2 ' 600 dpi
                    PDF_PDFVersion = TalveLio.DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 600
                Case Else ' 300 dpi
                    PDF_PDFVersion = TalveLio.DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 300
            End Select

            Pdf_Document.SetPDFVersion(PDF_PDFVersion)
            Pdf_Document.SetJPEGQuality(PDF_JPEGQuality)
            ' The resolution is the only value the quality setting changes. For example,
            ' Ausgabequalitaet 2 passes 600 here, and an unknown value such as 5 passes 300
            ' through the Case Else branch.
            Pdf_Document.SetResolution(PDF_Resolution)
            ' Compression filter and level do not depend on the quality setting above.
            Pdf_Document.SetCompressionFilter(PDF_CompressionFilter)
            Pdf_Document.SetCompressionLevel(PDF_CompressionLevel)

            ' ab hier wird die PDF erzeugt

            Pdf_Document.CreateNewPDF(Nothing)
            ' With top-down page coordinates every y value grows down the page. Row n of a table
            ' with top t and row height h therefore spans t + h × (n - 1) to t + h × n.
            Pdf_Document.SetPageCoords(TalveLio.DynaPDF.TPageCoord.pcTopDown)
            ' ifImportAsPage brings each template in as a complete page, which the fields are then
            ' drawn onto.
            Pdf_Document.SetImportFlags(TalveLio.DynaPDF.TImportFlags.ifImportAll Or TalveLio.DynaPDF.TImportFlags.ifImportAsPage)

            ' Seite is now 1, the index under which the first template is imported and edited.
            Seite = Seite + 1

            ' A template that cannot be opened ends the method at once, with no file written and
            ' without reaching the Catch block. Every later template check follows the same
            ' pattern.
            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Seite_1.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                Pdf_Document = Nothing
                Exit Sub
            End If

            ' Imports the template as page Seite. EditPage reopens it for drawing, and EndPage has
            ' to close it before the next template is imported.
            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
            ' The import file is closed as soon as its page has been copied, so no import file is
            ' still open when the next OpenImportFile runs.
            Pdf_Document.CloseImportFile()
            ' All drawing calls until the next EndPage land on this page.
            Pdf_Document.EditPage(Seite)
            ' Inside this With block a leading dot refers to Variable_XML_Import.
            ' Variable_Steuerung is always written out in full.
            With Variable_XML_Import
                'oberer Bereich
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2479, 2967, 422, 517, 10, False, 100)
                ' The validity end is the issue date plus ten years via DateAdd, so a 29 February
                ' issue date maps to 28 February. It goes through CType rather than
                ' FormatDateTime, so a non-midnight time part in Ausstellungsdatum would be
                ' printed as well.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, CType(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum), String), 641, 1339, 718, 818, 10, False, 100)
                ' The registration number uses Mitte_kein_Abschneiden with 90 as its last
                ' argument, while the other header text uses 100. Every page writes it with this
                ' same pair.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)


                'Allgemeine Informationen
                If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                    ' Used when the free description is empty: the chosen category itself is
                    ' printed in the box from y 1067 to 1252.
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1490, 3248, 1067, 1252, 9, False, 100)
                Else
                    ' A non-empty description replaces the category completely, so the category
                    ' text is not printed next to it.
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1490, 3248, 1067, 1252, 9, False, 100)
                End If

                ' Joined as "street, postcode city". Empty parts still leave their separators,
                ' e.g. an empty postcode gives "street,  city".
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1490, 3248, 1256, 1443, 9, False, 100)
                ' Building part, construction years and area follow in stacked boxes from x 1490
                ' to 3248, each about 97 or 185 units high.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1490, 3248, 1447, 1544, 9, False, 100)
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1490, 3248, 1548, 1645, 9, False, 100)
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Waermeerzeuger.Wert, 1490, 3248, 1649, 1834, 9, False, 100)
                ' The area is printed with two decimals and the unit m². The zone share columns on
                ' page 2 and on the zone overflow pages divide by this same value.
                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert, 2, "m²", 1490, 3248, 1838, 1935, 9, False, True, 100)
                ' The energy carrier boxes reach x 4030, wider than the fields above, and use a
                ' multi-line mode so that a long list of carriers can wrap inside its row.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1490, 4030, 1939, 2033, 9, False, 100)
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1490, 4030, 2037, 2132, 9, False, 100)
                ' The labels "Art: " and "Verwendung: " are printed even when the value is empty.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.Multiline_mit_AbschneidenEx2, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1490, 2490, 2136, 2321, 9, False, 100)
                ' Art and Verwendung share the row from y 2136 to 2321, split between x 2490 and
                ' 2514.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.Multiline_mit_AbschneidenEx2, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2514, 4030, 2136, 2321, 9, False, 100)

                ' Each check box call gets the flag from the data and the box corners. The four
                ' ventilation boxes form a 2 × 2 grid, with columns at x 1515 and 2517 and rows at
                ' y 2373 and 2450.
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1515, 1544, 2373, 2403)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1515, 1544, 2450, 2480)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2517, 2547, 2373, 2403)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2517, 2547, 2450, 2480)
                ' The cooling boxes use the same two columns one block lower, with rows at y 2574
                ' and 2652.
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1515, 1544, 2574, 2605)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1515, 1544, 2652, 2683)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2517, 2547, 2574, 2605)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2517, 2547, 2652, 2683)
                ' Number of systems and inspection due date are printed only when an
                ' inspection-liable system exists and the count is above zero. Otherwise both
                ' fields stay blank.
                If .Energieausweis_Daten.Keine_inspektionspflichtige_Anlage.Wert = False And .Energieausweis_Daten.Anzahl_Klimanlagen.Wert > 0 Then
                    ' The count is printed as a whole number with the unit text Stck.
                    PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Anzahl_Klimanlagen.Wert, 0, "Stck.", 1703, 2115, 2744, 2826, 9, False, True, 100)
                    ' The due date is formatted as a short date in the current culture, which
                    ' drops any time part.
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, FormatDateTime(.Energieausweis_Daten.Faelligkeitsdatum_Inspektion.Wert, DateFormat.ShortDate), 3226, 4031, 2744, 2826, 9, False, 100)
                End If


                ' Every branch writes all five boxes, one true and the rest false. Neubau,
                ' Modernisierung-Erweiterung and Aushangpflicht sit in the row at y 2884;
                ' Vermietung-Verkauf and Sonstiges sit in the row at y 2962. Any other value
                ' writes none of them.
                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                    Case "Neubau"
                        PDF_Auswahl_schreiben(Pdf_Document, True, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2884, 2915)
                    Case "Modernisierung-Erweiterung"
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, True, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2884, 2915)
                    Case "Vermietung-Verkauf"
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, True, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2884, 2915)
                    Case "Sonstiges"
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, True, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2884, 2915)
                    Case "Aushangpflicht"
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 1515, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(Pdf_Document, True, 3278, 3309, 2884, 2915)
                End Select

                ' Ausweisart
                Select Case Variable_Steuerung.Berechnungsart
                    ' A calculation type other than these two writes neither box.
                    Case "Energiebedarfsausweis"
                        ' The two certificate type boxes sit in one column at x 293 to 324: demand
                        ' at y 3598 and consumption at y 3894.
                        PDF_Auswahl_schreiben(Pdf_Document, True, 293, 324, 3598, 3628)
                        PDF_Auswahl_schreiben(Pdf_Document, False, 293, 324, 3894, 3925)
                    Case "Energieverbrauchsausweis"
                        PDF_Auswahl_schreiben(Pdf_Document, False, 293, 324, 3598, 3628)
                        PDF_Auswahl_schreiben(Pdf_Document, True, 293, 324, 3894, 3925)
                End Select

                ' Owner and issuer each have their own data collection box at y 4098. Each reads
                ' its own flag, so both, one or neither may be ticked.
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Datenerhebung_Eigentuemer.Wert, 2101, 2131, 4098, 4129)
                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Datenerhebung_Aussteller.Wert, 3161, 3191, 4098, 4129)
                PDF_Auswahl_schreiben(Pdf_Document, .Gebaeudebezogene_Daten.Zusatzinfos_beigefuegt.Wert, 293, 324, 4209, 4239)
                ' The issue date uses the culture's short date form, the same form as the
                ' inspection due date above.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3549, 3983, 5230, 5324, 9, False, 100)

                'Projektbild
                PDF_Grafik_Projekt_schreiben(Pdf_Document, Variable_Steuerung.Bild_Projekt, 3253, 1067, 777, 868)

                'Aussteller
                PDF_Grafik_Aussteller_schreiben(Pdf_Document, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 277, 4925, 2500, 300)

                'unterschrift
                PDF_Grafik_Unterschrift_schreiben(Pdf_Document, Variable_Steuerung.Bild_Unterschrift, 3014, 4925, 1000, 300)

                'QR Code
                PDF_Grafik_QR_Code_schreiben(Pdf_Document, Variable_Steuerung.QR_Code_Bezeichnung, Variable_Steuerung.QR_Code_Link)

                'Entwurfsstempel
                If Variable_Steuerung.Entwurf = True Then
                    ' The draft stamp is drawn on each page just before EndPage. A new page block
                    ' needs the same call, or that page will carry no stamp.
                    PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
            End With
            ' The page has to be closed here before the next template is opened.
            Pdf_Document.EndPage()

            ' Page 2 is always added. Its header and fields are filled only for a demand
            ' certificate calculated with "Bedarfsberechnung-18599"; otherwise it stays the bare
            ' template apart from the draft stamp.
            Seite = Seite + 1
            ' Template of page 2. Seite is now 2.
            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Seite_2.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                Pdf_Document = Nothing
                Exit Sub
            End If

            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
            Pdf_Document.CloseImportFile()
            Pdf_Document.EditPage(Seite)

            With Variable_XML_Import
                Select Case Variable_Steuerung.Berechnungsart
                    Case "Energiebedarfsausweis"
                        ' Berechnungsart
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2479, 2967, 422, 517, 10, False, 100)
                        ' The header positions on this template are identical to page 1.
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)
                        'Allgemeine Informationen
                        Select Case .Berechnungsverfahren
                            ' An Energiebedarfsausweis with any other procedure still gets the
                            ' date and the registration number written above, but no values.
                            Case "Bedarfsberechnung-18599"

                                'Aktuelle und Anforderungswerte
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2649, 3053, 1109, 1212, 10, False, True, 100)

                                ' Primaerenergiebedarf, da Neubau,Modernisierung-Erweiterung oder Aushagngpflicht
                                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                                    ' Primary energy demand, its maximum value and the two
                                    ' requirement boxes are written only for these occasions.
                                    ' Vermietung-Verkauf and Sonstiges leave them empty.
                                    Case "Neubau", "Modernisierung-Erweiterung", "Aushangpflicht"
                                        ' Primary energy demand with one decimal, in the box from
                                        ' x 516 to 759. The maximum value goes into the box at x
                                        ' 1661 on the same row.
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert), 1, "", 516, 759, 2247, 2339, 9, False, True, 100)
                                        ' Neubau 0 prints the maximum for existing buildings and 1
                                        ' the maximum for new buildings. Any other value prints no
                                        ' maximum.
                                        Select Case Variable_Steuerung.Neubau
                                            ' Neubau is compared as a number. 0 and 1 pick which
                                            ' maximum field is read, and both print into the same
                                            ' box.
                                            Case 0
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert), 1, "", 1661, 1904, 2247, 2339, 9, False, True, 100)
                                            Case 1
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Neubau.Wert), 1, "", 1661, 1904, 2247, 2339, 9, False, True, 100)
                                        End Select
                                        ' The two requirement results are check boxes at x 1388,
                                        ' on rows 2383 and 2468, taken straight from the data
                                        ' flags.
                                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.mittlere_Waermedurchgangskoeffizienten.Wert, 1388, 1429, 2383, 2425)
                                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Sommerlicher_Waermeschutz.Wert, 1388, 1429, 2468, 2510)
                                    ' This case names the occasions that print nothing. The Select
                                    ' would behave the same without it.
                                    Case "Vermietung-Verkauf", "Sonstiges"
                                End Select
                                'Berechnungsverfahren
                                ' Zonenverfahren
                                Select Case .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Ein_Zonen_Modell.Wert
                                    ' Exactly one of the two boxes is set: False marks the upper
                                    ' one at y 2209, True the lower one at y 2293.
                                    Case False
                                        PDF_Auswahl_schreiben(Pdf_Document, True, 2348, 2390, 2209, 2250)
                                        PDF_Auswahl_schreiben(Pdf_Document, False, 2348, 2390, 2293, 2335)
                                    Case True
                                        PDF_Auswahl_schreiben(Pdf_Document, False, 2348, 2390, 2209, 2250)
                                        PDF_Auswahl_schreiben(Pdf_Document, True, 2348, 2390, 2293, 2335)
                                End Select
                                ' The simplification flags share the zone-method column at x 2348,
                                ' on the two rows below the zone boxes.
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Vereinfachte_Datenaufnahme.Wert, 2348, 2390, 2377, 2419)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Vereinfachungen_18599_1_D.Wert, 2348, 2390, 2462, 2504)

                                ' Pfeil
                                PDF_Pfeil_NWB(Pdf_Document, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 3, "Primärenergiebedarf dieses Gebäudes", "", 552, 3633, 1493, 1844)


                                'Endenergiebedarf und CO2-Emission
                                'Ausgabedetail
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Endenergiebedarf_Waerme_NGF.Wert), 1, "", 3019, 3660, 3264, 3379, 12, True, True, 100)
                                ' Electricity demand sits directly under the heat demand, with one
                                ' decimal, in the same column from 3019 to 3660.
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Endenergiebedarf_Strom_NGF.Wert), 1, "", 3019, 3660, 3385, 3487, 12, True, True, 100)

                                ' Energiebedarf_Anzahl is set here and read again by the overflow
                                ' pages. Those run under the same Berechnungsart and
                                ' Berechnungsverfahren, so the count is always freshly set when
                                ' they use it. At most two carriers fit on this page: 2 × 100.5 =
                                ' 201 units, y 2955 to 3156.
                                .Energiebedarf_Anzahl = Anzahl_Energiebedarf()
                                ' Two rows are the capacity of the demand table on page 2.
                                Anzahl_Zeilen = 2
                                Zeilenhoehe = 100.5F
                                ' Example: one carrier gives Anzahl_Zeilen 1, so only row 1 is
                                ' filled. Zero carriers leave the table empty but still get the
                                ' rulings below.
                                If .Energiebedarf_Anzahl < 2 Then
                                    Anzahl_Zeilen = .Energiebedarf_Anzahl
                                End If
                                ' Row Zeile spans 2955 + 100.5 × (Zeile − 1) to 2955 + 100.5 ×
                                ' Zeile, so row 1 runs from 2955 to 3055.5 and row 2 from 3055.5
                                ' to 3156.
                                For Zeile = 1 To Anzahl_Zeilen

                                    ' The two non-breaking spaces pad the text away from the left
                                    ' cell border.
                                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energietraeger(Zeile).Energietraegerbezeichnung.Wert, 245, 1761, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, 100)
                                    ' A zero value leaves the cell blank instead of printing 0.
                                    ' All numeric cells in these tables follow this rule.
                                    If .Energietraeger(Zeile).Endenergiebedarf_Heizung_spezifisch.Wert <> 0 Then
                                        ' Heizung
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile).Endenergiebedarf_Heizung_spezifisch.Wert), 1, "", 1765, 2054, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                    ' Neighbouring columns leave a gap of about four units. For
                                    ' example, heating ends at 2054 and hot water starts at 2058.
                                    ' The demand overflow pages use almost the same column edges.
                                    If .Energietraeger(Zeile).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert <> 0 Then
                                        ' Trinnwasser
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert), 1, "", 2058, 2456, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Zeile).Endenergiebedarf_Beleuchtung_spezifisch.Wert <> 0 Then
                                        ' Beleuchtung 
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile).Endenergiebedarf_Beleuchtung_spezifisch.Wert), 1, "", 2460, 2859, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Zeile).Endenergiebedarf_Lueftung_spezifisch.Wert <> 0 Then
                                        ' Lueftung
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile).Endenergiebedarf_Lueftung_spezifisch.Wert), 1, "", 2863, 3184, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Zeile).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert <> 0 Then
                                        ' kuehlung/befeuchtung
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert), 1, "", 3188, 3652, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                    ' The whole-building value in the last column ends at x 4032,
                                    ' two units past the right end of the rulings at 4030.
                                    If .Energietraeger(Zeile).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert <> 0 Then
                                        ' Gesamtgebäude
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert), 1, "", 3656, 4032, 2955 + Zeilenhoehe * (Zeile - 1), 2955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                Next
                                ' Both rulings are drawn even when fewer than two carriers are
                                ' listed.
                                For Zeile = 1 To 2
                                    ' Each ruling lies on the lower edge of a row, at y 3055.5 and
                                    ' 3156.
                                    PDF_Linie(Pdf_Document, 245, 4030, 2955 + Zeilenhoehe * Zeile, 2955 + Zeilenhoehe * Zeile, True, 0)
                                Next
                                ' Marked exactly when more than two carriers exist, which is also
                                ' the condition for the demand overflow pages.
                                If .Energiebedarf_Anzahl > 2 Then PDF_Auswahl_schreiben(Pdf_Document, True, 294, 335, 3176, 3217)

                                'Gebäudezonen
                                .Zonen_Anzahl = Anzahl_Zonen()
                                ' Five zone rows fit on page 2, at 99.8 units each, from y 3816 to
                                ' 4315.
                                Anzahl_Zeilen = 5
                                Zeilenhoehe = 99.8F
                                If .Zonen_Anzahl < 5 Then
                                    Anzahl_Zeilen = .Zonen_Anzahl
                                End If
                                ' Zone Zeile spans 3816 + 99.8 × (Zeile − 1) to 3816 + 99.8 ×
                                ' Zeile. For example, zone 3 runs from 4015.6 to 4115.4.
                                For Zeile = 1 To Anzahl_Zeilen
                                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile).Zonenbezeichnung.Wert, 2303, 3318, 3816 + Zeilenhoehe * (Zeile - 1), 3816 + Zeilenhoehe * Zeile, 8, False, 100)
                                    ' A zone area of 0 leaves both the area cell and the share
                                    ' cell blank. The two checks below test the same value.
                                    If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile).Nettogrundflaeche_Zone.Wert <> 0 Then
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile).Nettogrundflaeche_Zone.Wert, 1, "", 3322, 3669, 3816 + Zeilenhoehe * (Zeile - 1), 3816 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                    If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile).Nettogrundflaeche_Zone.Wert <> 0 Then
                                        ' Share of the total net floor area with two decimals,
                                        ' e.g. 350 m² of 1400 m² gives 25.00. The total area has
                                        ' to be non-zero whenever a zone has an area.
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, (.Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile).Nettogrundflaeche_Zone.Wert / .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert * 100), 2, "", 3679, 4032, 3816 + Zeilenhoehe * (Zeile - 1), 3816 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                    End If
                                Next
                                ' All five rulings are drawn whatever the zone count, the last one
                                ' at 4315.
                                For Zeile = 1 To 5
                                    PDF_Linie(Pdf_Document, 2189, 4030, 3816 + Zeilenhoehe * Zeile, 3816 + Zeilenhoehe * Zeile, True, 0)
                                Next
                                ' Same threshold as the zone overflow pages.
                                If .Zonen_Anzahl > 5 Then PDF_Auswahl_schreiben(Pdf_Document, True, 2252, 2294, 4346, 4387)

                        End Select
                End Select

            End With

            ' Page 2 gets the stamp whichever of the branches above ran.
            If Variable_Steuerung.Entwurf Then
                PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If

            Pdf_Document.EndPage()

            Seite = Seite + 1
            ' Template of page 3. Seite is now 3.
            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Seite_3.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                Pdf_Document = Nothing
                Exit Sub
            End If

            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
            Pdf_Document.CloseImportFile()
            Pdf_Document.EditPage(Seite)

            With Variable_XML_Import
                ' Same condition as the consumption overflow and consumption notice pages: a
                ' consumption certificate, or a certificate with an additional consumption
                ' calculation. Otherwise page 3 is added without its header or fields.
                If Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or
               Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True Then
                    ' Berechnungsart
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2479, 2967, 422, 517, 10, False, 100)
                    ' The header positions are the same as on pages 1 and 2.
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)

                    'Allgemeine Informationen

                    If .Berechnungsverfahren = "Verbrauchsberechnung" Or
                   Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True Then

                        'Verbrauchskennwerte
                        PDF_Pfeil_NWB(Pdf_Document, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme_Vergleichswert.Wert, 2, "Endenergieverbrauch Wärme", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 1510, 1847)
                        ' The heat and electricity consumption scales share the x range 616 to
                        ' 3697. Heat sits at y 1510 to 1847 and electricity at y 2511 to 2846.
                        PDF_Pfeil_NWB(Pdf_Document, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom_Vergleichswert.Wert, 2, "Endenergieverbrauch Strom", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 2511, 2846)
                        ' Whether the heat value includes hot water and cooling is ticked from
                        ' data flags in the left column, at y 1914 and 1998.
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Warmwasser_enthalten.Wert, 295, 334, 1914, 1951)
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Kuehlung_enthalten.Wert, 295, 334, 1998, 2036)
                        ' Six electricity content boxes share one row at y 3234 to 3272, from x
                        ' 299 to 3514. In order they are auxiliary heating, hot water,
                        ' ventilation, lighting, cooling and other.
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Zusatzheizung.Wert, 299, 338, 3234, 3272)
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Warmwasser.Wert, 932, 972, 3234, 3272)
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Lueftung.Wert, 1546, 1586, 3234, 3272)
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Beleuchtung.Wert, 1990, 2029, 3234, 3272)
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Kuehlung.Wert, 2984, 3023, 3234, 3272)
                        PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Sonstiges.Wert, 3475, 3514, 3234, 3272)


                        ' Runs before Verbrauchserfassung and its count are read below. This
                        ' method does not assign Verbrauchserfassung_Anzahl itself.
                        Zusammenstellung_NWB_Verbrauchserfassung()

                        'Verbrauchserfassung
                        Anzahl_Zeilen = 3
                        ' 299 / 3 units per row, so three rows fill y 3780 to 4079.
                        Zeilenhoehe = 99.666664F
                        ' Three readings fit on page 3. Fewer readings shorten the loop, so two
                        ' readings fill only rows 1 and 2.
                        If .Verbrauchserfassung_Anzahl < 3 Then
                            Anzahl_Zeilen = .Verbrauchserfassung_Anzahl
                        End If
                        ' Row Zeile spans 3780 + 99.67 × (Zeile − 1) to 3780 + 99.67 × Zeile. For
                        ' example, row 2 runs from about 3879.7 to 3979.3.
                        For Zeile = 1 To Anzahl_Zeilen
                            ' Start and end dates go through PDF_Datum_schreiben, which takes only
                            ' the box and one number after it.
                            PDF_Datum_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Startdatum.Wert, 249, 573, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8)
                            PDF_Datum_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Enddatum.Wert, 577, 902, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8)
                            ' The carrier text runs from x 906 to 1794, left aligned with the same
                            ' two-space padding as the other tables.
                            PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Verbrauchserfassung(Zeile).Energietraeger_Verbrauch.Wert, 906, 1794, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, 100)
                            ' Primary energy factor with one decimal, climate factor with two, and
                            ' consumption values as whole numbers. The overflow rows use the same
                            ' precision.
                            If .Verbrauchserfassung(Zeile).Primaerenergiefaktor.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Zeile).Primaerenergiefaktor.Wert), 1, "", 1798, 2034, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            ' The consumption figures in this and the next three columns are whole
                            ' numbers, and each is skipped when it is zero.
                            If .Verbrauchserfassung(Zeile).Energieverbrauch.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Energieverbrauch.Wert, 0, "", 2038, 2394, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            If .Verbrauchserfassung(Zeile).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Energieverbrauchsanteil_Warmwasser_zentral.Wert, 0, "", 2398, 2754, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            If .Verbrauchserfassung(Zeile).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert, 0, "", 2758, 3113, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            If .Verbrauchserfassung(Zeile).Energieverbrauchsanteil_Heizung.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Energieverbrauchsanteil_Heizung.Wert, 0, "", 3118, 3474, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            ' The climate factor has two decimals and is converted with CSng, like
                            ' the primary energy factor.
                            If .Verbrauchserfassung(Zeile).Klimafaktor.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Zeile).Klimafaktor.Wert), 2, "", 3478, 3673, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            ' Electricity consumption fills the last column, from x 3677 to 4031.
                            If .Verbrauchserfassung(Zeile).Energieverbrauch_Strom.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile).Energieverbrauch_Strom.Wert, 0, "", 3677, 4031, 3780 + Zeilenhoehe * (Zeile - 1), 3780 + Zeilenhoehe * Zeile, 8, False, True, 100)
                        Next
                        ' Rulings lie on the three row edges, near y 3879.7, 3979.3 and 4079, and
                        ' are drawn even when fewer rows are filled.
                        For Zeile = 1 To 3
                            PDF_Linie(Pdf_Document, 249, 4031, 3780 + Zeilenhoehe * Zeile, 3780 + Zeilenhoehe * Zeile, True, 0)
                        Next
                        ' Marked exactly when the consumption overflow pages will follow.
                        If .Verbrauchserfassung_Anzahl > 3 Then PDF_Auswahl_schreiben(Pdf_Document, True, 300, 331, 4131, 4162)

                        'Gesamtenergieverbrauch
                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Primaerenergieverbrauch.Wert), 1, "", 3019, 3660, 4238, 4375, 12, True, True, 100)

                        'CO2-EMission
                        If Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = False Then

                            ' Without an additional consumption calculation, the emissions value
                            ' comes from the main certificate data.
                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 3019, 3660, 4379, 4503, 12, True, True, 100)
                        Else
                            ' With an additional consumption calculation, the separate emissions
                            ' value for the consumption data is printed in the same box instead.
                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert), 2, "", 3019, 3660, 4379, 4503, 12, True, True, 100)
                        End If

                        'Gebäudenutzung
                        .Gebaeudenutzung_Anzahl = Anzahl_Gebaeudenutzung()
                        ' Three usage rows fit on page 3.
                        Anzahl_Zeilen = 3
                        ' 328 / 3 units per row, so three rows fill y 4955 to 5283.
                        Zeilenhoehe = 109.333336F
                        If .Gebaeudenutzung_Anzahl < 3 Then
                            Anzahl_Zeilen = .Gebaeudenutzung_Anzahl
                        End If
                        ' Usage Zeile spans 4955 + 109.33 × (Zeile − 1) to 4955 + 109.33 × Zeile.
                        ' For example, row 2 runs from about 5064.3 to 5173.7.
                        For Zeile = 1 To Anzahl_Zeilen
                            PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Nutzung_Gebaeudekategorie(Zeile).Gebaeudekategorie.Wert, 249, 1262, 4955 + Zeilenhoehe * (Zeile - 1), 4955 + Zeilenhoehe * Zeile, 8, False, 100)
                            If .Nutzung_Gebaeudekategorie(Zeile).Flaechenanteil_Nutzung.Wert <> 0 Then
                                ' Area share with one decimal, from x 1266 to 1538. The two
                                ' comparison values follow in columns 272 units wide, ending at
                                ' 1814 and 2090.
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Nutzung_Gebaeudekategorie(Zeile).Flaechenanteil_Nutzung.Wert, 1, "", 1266, 1538, 4955 + Zeilenhoehe * (Zeile - 1), 4955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            End If
                            If .Nutzung_Gebaeudekategorie(Zeile).Vergleichswert_Waerme.Wert <> 0 Then
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Zeile).Vergleichswert_Waerme.Wert), 1, "", 1542, 1814, 4955 + Zeilenhoehe * (Zeile - 1), 4955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            End If
                            If .Nutzung_Gebaeudekategorie(Zeile).Vergleichswert_Strom.Wert <> 0 Then
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Zeile).Vergleichswert_Strom.Wert), 1, "", 1818, 2090, 4955 + Zeilenhoehe * (Zeile - 1), 4955 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            End If
                        Next
                        For Zeile = 1 To 3
                            ' The usage rulings stop at x 2090, the right edge of this narrower
                            ' table.
                            PDF_Linie(Pdf_Document, 249, 2090, 4955 + Zeilenhoehe * Zeile, 4955 + Zeilenhoehe * Zeile, True, 0)
                        Next
                        ' Marks more than three usages. The usage overflow page itself is added
                        ' only for a consumption certificate with "Verbrauchsberechnung".
                        If .Gebaeudenutzung_Anzahl > 3 Then PDF_Auswahl_schreiben(Pdf_Document, True, 300, 331, 5329, 5356)


                    End If
                End If
            End With

            If Variable_Steuerung.Entwurf Then
                PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If

            Pdf_Document.EndPage()


            Seite = Seite + 1
            ' Template of page 4. Seite is now 4.
            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Seite_4.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                Pdf_Document = Nothing
                Exit Sub
            End If

            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
            Pdf_Document.CloseImportFile()
            Pdf_Document.EditPage(Seite)

            With Variable_XML_Import
                ' Field positions belong to each template, and the header fields sit a unit or
                ' more apart from one template to the next. Coordinates cannot be copied between
                ' page blocks.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2478, 2966, 422, 516, 10, False, 100)
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)
                'Modernisierungsempfehlungen      

                .Modernisierungsempfehlung_Anzahl = Anzahl_Modernisierungsempfehlung()
                ' Empfehlungen_moeglich selects one of the two answer boxes, and only the yes case
                ' fills the table. The count above is set in both cases.
                If .Energieausweis_Daten.Empfehlungen_moeglich.Wert = False Then
                    PDF_Auswahl_schreiben(Pdf_Document, True, 2848, 2882, 1143, 1177) ' nein
                    PDF_Auswahl_schreiben(Pdf_Document, False, 2440, 2474, 1143, 1177) ' ja
                Else
                    PDF_Auswahl_schreiben(Pdf_Document, False, 2848, 2882, 1143, 1177) ' nein
                    PDF_Auswahl_schreiben(Pdf_Document, True, 2440, 2474, 1143, 1177) ' ja
                    ' Five recommendations fit: 5 × 294 = 1470 units, y 1926 to 3396.
                    Anzahl_Zeilen = 5
                    ' The row height is a constant here and on the recommendation overflow pages,
                    ' so both tables use rows 294 units high.
                    Zeilenhoehe = 294
                    If .Modernisierungsempfehlung_Anzahl < 5 Then
                        Anzahl_Zeilen = .Modernisierungsempfehlung_Anzahl
                    End If

                    ' Recommendation Zeile spans 1926 + 294 × (Zeile − 1) to 1926 + 294 × Zeile.
                    ' For example, row 5 runs from 3102 to 3396.
                    For Zeile = 1 To Anzahl_Zeilen
                        ' The number is printed with no decimals.
                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Modernisierungsempfehlungen(Zeile).Nummer.Wert, 0, "", 239, 404, 1926 + Zeilenhoehe * (Zeile - 1), 1926 + Zeilenhoehe * Zeile, 9, False, True, 100)
                        ' Component text runs from x 428 to 912 and the description from 936 to
                        ' 2572. Both are multi-line, to fit into the tall rows.
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile).Bauteil_Anlagenteil.Wert, 428, 912, 1926 + Zeilenhoehe * (Zeile - 1), 1926 + Zeilenhoehe * Zeile, 9, False, 100)
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile).Massnahmenbeschreibung.Wert, 936, 2572, 1926 + Zeilenhoehe * (Zeile - 1), 1926 + Zeilenhoehe * Zeile, 9, False, 100)

                        ' The two boxes sit 48 units below the top of each row. A combination text
                        ' not listed here writes neither box.
                        Select Case .Modernisierungsempfehlungen(Zeile).Modernisierungskombination.Wert
                            ' For row 2 the boxes span y 1974 + 294 = 2268 to 2008 + 294 = 2302.
                            Case "in Zusammenhang mit größerer Modernisierung"
                                PDF_Auswahl_schreiben(Pdf_Document, True, 2696, 2730, 1974 + (Zeilenhoehe * (Zeile - 1)), 2008 + (Zeilenhoehe * (Zeile - 1)))
                                PDF_Auswahl_schreiben(Pdf_Document, False, 2944, 2978, 1974 + (Zeilenhoehe * (Zeile - 1)), 2008 + (Zeilenhoehe * (Zeile - 1)))
                            Case "als Einzelmaßnahme"
                                PDF_Auswahl_schreiben(Pdf_Document, False, 2696, 2730, 1974 + (Zeilenhoehe * (Zeile - 1)), 2008 + (Zeilenhoehe * (Zeile - 1)))
                                PDF_Auswahl_schreiben(Pdf_Document, True, 2944, 2978, 1974 + (Zeilenhoehe * (Zeile - 1)), 2008 + (Zeilenhoehe * (Zeile - 1)))
                        End Select


                        ' Payback and costs are passed as text, so they print as given, without
                        ' number formatting.
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile).Amortisation.Wert, 3092, 3400, 1926 + Zeilenhoehe * (Zeile - 1), 1926 + Zeilenhoehe * Zeile, 9, False, 100)
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile).spezifische_Kosten.Wert, 3424, 4032, 1926 + Zeilenhoehe * (Zeile - 1), 1926 + Zeilenhoehe * Zeile, 9, False, 100)
                    Next

                    ' More than five marks the box below the table. The overflow pages continue
                    ' from the sixth entry.
                    If .Modernisierungsempfehlung_Anzahl > 5 Then
                        ' The continuation box sits at y 3433 to 3463, below the table.
                        PDF_Auswahl_schreiben(Pdf_Document, True, 316, 347, 3433, 3463) ' ja
                    Else

                        PDF_Auswahl_schreiben(Pdf_Document, False, 317, 359, 3381, 3423) ' nein
                    End If
                End If
                'Gebäudebezogene Daten
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Angaben_erhaeltlich.Wert, 1586, 4032, 3682, 3924, 9, False, 100)

                ' The supplementary explanations fill the large area from y 4195 to 5599 in the
                ' Multiline_mit_AbschneidenEx mode.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.Multiline_mit_AbschneidenEx, .Gebaeudebezogene_Daten.Ergaenzdende_Erlaeuterungen.Wert, 264, 4032, 4195, 5599, 9, False, 100)
            End With

            If Variable_Steuerung.Entwurf Then
                PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If

            Pdf_Document.EndPage()

            Seite = Seite + 1
            ' Template of page 5, the last fixed page.
            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Seite_5.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                Pdf_Document = Nothing
                Exit Sub
            End If

            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
            Pdf_Document.CloseImportFile()
            Pdf_Document.EditPage(Seite)

            ' Unlike pages 1 to 4, page 5 gets no registration number.
            With Variable_XML_Import
                ' Page 5 carries only the header text and, when set, the draft stamp.
                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2478, 2966, 422, 516, 10, False, 100)

            End With
            If Variable_Steuerung.Entwurf Then
                PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
            End If
            Pdf_Document.EndPage()


            ' From here pages are appended in code order: demand, zones, consumption, usages,
            ' recommendations, then the demand and consumption notices. Moving a block changes
            ' both the page order and the printed page numbers.
            Select Case Variable_Steuerung.Berechnungsart
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"
                            Versatz = 2
                            Dim Max_Zeilen_Bedarf As Integer = 200
                            Zeilen_pro_Seite = 50
                            ' Versatz 2 is the number of carriers already printed on page 2, so
                            ' the overflow starts at index 3. Startzeile runs 0, 50, 100, 150,
                            ' 200, which gives at most five pages and carriers up to index 2 + 250
                            ' = 252. VB reads the Step once when the loop starts, so shrinking
                            ' Zeilen_pro_Seite inside the loop does not change the stride. Later
                            ' passes simply find no rows left.
                            For Startzeile = 0 To Max_Zeilen_Bedarf Step Zeilen_pro_Seite

                                With Variable_XML_Import
                                    ' A page is added only while entries remain beyond those
                                    ' already shown. For example, 3 carriers add one page at
                                    ' Startzeile 0, since 3 > 2, and none at 50, since 3 > 52 is
                                    ' false.
                                    If .Energiebedarf_Anzahl > Startzeile + Versatz Then

                                        ' Seite goes up only when a page is actually added, so the
                                        ' printed page numbers have no gaps.
                                        Seite = Seite + 1
                                        If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Ueberlauf_Bedarf.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                            Pdf_Document = Nothing
                                            Exit Sub
                                        End If

                                        Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                                        Pdf_Document.CloseImportFile()
                                        Pdf_Document.EditPage(Seite)
                                        ' Page number in the top right box, e.g. 6 on the first
                                        ' overflow page after the five fixed pages. Every overflow
                                        ' page prints it the same way.
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                                        ' The header positions on this template differ from page 1
                                        ' by a unit or more, and the registration number starts at
                                        ' x 3049.
                                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2478, 2966, 422, 516, 10, False, 100)
                                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)

                                        ' The height is computed from the full 50 rows before any
                                        ' reduction: 4098 / 50 = 81.96 units, so a full page ends
                                        ' at 1310 + 4098 = 5408. The last page keeps this height
                                        ' and simply shows fewer rows.
                                        Zeilenhoehe = 4098 / Zeilen_pro_Seite
                                        ' On the last overflow page the row count shrinks to the
                                        ' entries still left. Example with 60 carriers: page 2
                                        ' shows 1 and 2, the first overflow page shows rows 3 to
                                        ' 52, and the second (Startzeile 50) shows 60 - 2 - 50 = 8
                                        ' rows, 53 to 60.
                                        If .Energiebedarf_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                            Zeilen_pro_Seite = .Energiebedarf_Anzahl - Versatz - Startzeile
                                        End If
                                        ' Row Zeile reads carrier Zeile + Startzeile + Versatz.
                                        ' For example, row 1 of the second page reads 1 + 50 + 2 =
                                        ' 53.
                                        For Zeile = 1 To Zeilen_pro_Seite
                                            PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energietraeger(Zeile + Startzeile + Versatz).Energietraegerbezeichnung.Wert, 244, 1760, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, 100)
                                            If .Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Heizung_spezifisch.Wert <> 0 Then
                                                ' Heizung
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Heizung_spezifisch.Wert), 1, "", 1764, 2054, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If

                                            If .Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert <> 0 Then
                                                ' Trinnwasser
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert), 1, "", 2058, 2455, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                            If .Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Beleuchtung_spezifisch.Wert <> 0 Then
                                                ' Beleuchtung 
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Beleuchtung_spezifisch.Wert), 1, "", 2459, 2859, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                            If .Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Lueftung_spezifisch.Wert <> 0 Then
                                                ' Lueftung
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Lueftung_spezifisch.Wert), 1, "", 2863, 3183, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                            If .Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert <> 0 Then
                                                ' kuehlung/befeuchtung
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert), 1, "", 3187, 3651, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                            If .Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert <> 0 Then
                                                ' Gesamtgebäude
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Zeile + Startzeile + Versatz).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert), 1, "", 3654, 4033, 1310 + Zeilenhoehe * (Zeile - 1), 1310 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                        Next
                                        ' On overflow pages rulings are drawn only under filled
                                        ' rows, unlike the fixed pages.
                                        For Zeile = 1 To Zeilen_pro_Seite
                                            ' Each ruling lies on the lower edge of a filled row,
                                            ' the first at 1391.96.
                                            PDF_Linie(Pdf_Document, 244, 4033, 1310 + Zeilenhoehe * Zeile, 1310 + Zeilenhoehe * Zeile, True, 0)
                                        Next
                                        ' Marked while entries remain for a further overflow page,
                                        ' and cleared on the last one.
                                        If .Energiebedarf_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                            ' The continuation box sits at y 5495 to 5525, below
                                            ' the last row edge at 5408.
                                            PDF_Auswahl_schreiben(Pdf_Document, True, 300, 330, 5495, 5525)
                                        Else
                                            PDF_Auswahl_schreiben(Pdf_Document, False, 300, 330, 5495, 5525)
                                        End If
                                        If Variable_Steuerung.Entwurf Then
                                            PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                        End If
                                        ' EndPage sits inside the If, so loop passes with no
                                        ' entries left add no page and close none.
                                        Pdf_Document.EndPage()
                                    End If
                                End With
                            Next
                    End Select
            End Select

            Select Case Variable_Steuerung.Berechnungsart
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"
                            ' Versatz becomes 5 for this table, and Startzeile starts again at 0
                            ' in the loop below.
                            Versatz = 5
                            Dim Max_Zeilen_Zonen As Integer = 200
                            ' Reset to 50 because the demand block above may have left a reduced
                            ' value in this shared variable.
                            Zeilen_pro_Seite = 50
                            ' Versatz 5 matches the five zones on page 2. Startzeile 0 to 200 in
                            ' steps of 50 gives up to five pages, covering zones 6 to 255.
                            For Startzeile = 0 To Max_Zeilen_Zonen Step Zeilen_pro_Seite
                                With Variable_XML_Import
                                    ' Same condition as in the demand block. For example, 6 zones
                                    ' add one page with a single row, zone 6.
                                    If .Zonen_Anzahl > Startzeile + Versatz Then
                                        Seite = Seite + 1
                                        If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Ueberlauf_Gebaeudezonen.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                            Pdf_Document = Nothing
                                            Exit Sub
                                        End If

                                        Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                                        Pdf_Document.CloseImportFile()
                                        Pdf_Document.EditPage(Seite)
                                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                                        ' The zone overflow header uses the page 1 header
                                        ' coordinates, not the slightly shifted ones of the other
                                        ' overflow templates.
                                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2479, 2967, 422, 517, 10, False, 100)
                                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)

                                        ' 4200 / 50 = 84 units per row, so a full page runs from
                                        ' 1189 to 5389.
                                        Zeilenhoehe = 4200 / Zeilen_pro_Seite
                                        ' Example with 57 zones: page 2 shows 1 to 5, the first
                                        ' overflow page 6 to 55, and the second 57 - 5 - 50 = 2
                                        ' rows.
                                        If .Zonen_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                            Zeilen_pro_Seite = .Zonen_Anzahl - Versatz - Startzeile
                                        End If

                                        ' Row 1 of the first page reads zone 1 + 0 + 5 = 6 and,
                                        ' with height 84, spans 1189 to 1273.
                                        For Zeile = 1 To Zeilen_pro_Seite
                                            ' The first column prints the list position,
                                            ' continuing after the five zones on page 2, so the
                                            ' first row here shows 6.
                                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Zeile + Startzeile + Versatz, 0, "", 244, 438, 1189 + Zeilenhoehe * (Zeile - 1), 1189 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            ' The zone name starts at x 442 because the number
                                            ' column from 244 to 438 comes first. On page 2 the
                                            ' name starts at 2303.
                                            PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile + Startzeile + Versatz).Zonenbezeichnung.Wert, 442, 3318, 1189 + Zeilenhoehe * (Zeile - 1), 1189 + Zeilenhoehe * Zeile, 8, False, 100)
                                            If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert <> 0 Then
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert, 1, "", 3322, 3668, 1189 + Zeilenhoehe * (Zeile - 1), 1189 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                            If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert <> 0 Then
                                                ' Share from x 3672 to 4032 with two decimals. For
                                                ' example, 120 m² of 2400 m² gives 5.00.
                                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, (.Energieausweis_Daten.Nichtwohngebaeude.Zone(Zeile + Startzeile + Versatz).Nettogrundflaeche_Zone.Wert / .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert * 100), 2, "", 3672, 4032, 1189 + Zeilenhoehe * (Zeile - 1), 1189 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                            End If
                                        Next
                                        For Zeile = 1 To Zeilen_pro_Seite
                                            ' Rulings are drawn only under filled rows, the first
                                            ' at 1273.
                                            PDF_Linie(Pdf_Document, 244, 4033, 1189 + Zeilenhoehe * Zeile, 1189 + Zeilenhoehe * Zeile, True, 0)
                                        Next
                                        ' Marked while zones remain for a further overflow page,
                                        ' and cleared on the last one.
                                        If .Zonen_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                            ' The continuation box sits at y 5459 to 5488, below
                                            ' the last row edge at 5389.
                                            PDF_Auswahl_schreiben(Pdf_Document, True, 308, 338, 5459, 5488)
                                        Else
                                            PDF_Auswahl_schreiben(Pdf_Document, False, 308, 338, 5459, 5488)
                                        End If
                                        If Variable_Steuerung.Entwurf Then
                                            PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                        End If
                                        Pdf_Document.EndPage()

                                    End If


                                End With

                            Next
                    End Select
            End Select

            ' Both bracketed groups must hold. For example, an Energieverbrauchsausweis whose
            ' procedure is not Verbrauchsberechnung and that has no additional data fails the
            ' second group and gets no pages here, matching its empty table on page 3. Or
            ' evaluates both of its sides, while AndAlso skips the second group once the first is
            ' false.
            If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or
               Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) AndAlso
               (Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or
               Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) Then
                ' Mehr als 3 Verbrauchserfassung  Berechnungsverfahren=Verbrauch
                Versatz = 3
                Dim Max_Zeilen_Verbrauch As Integer = 364
                ' Reset to 50 because the zone block above may have left a reduced value in this
                ' shared variable.
                Zeilen_pro_Seite = 50
                ' Versatz 3 matches the three consumption rows on page 3. Startzeile takes 0 to
                ' 350 in steps of 50, because 364 is not itself a step. That gives up to eight
                ' pages and rows up to 3 + 400 = 403.
                For Startzeile = 0 To Max_Zeilen_Verbrauch Step Zeilen_pro_Seite

                    With Variable_XML_Import
                        ' Verbrauchserfassung_Anzahl is read here under the same condition as on
                        ' page 3, so Zusammenstellung_NWB_Verbrauchserfassung has already run by
                        ' this point.
                        If .Verbrauchserfassung_Anzahl > Startzeile + Versatz Then
                            Seite = Seite + 1
                            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Ueberlauf_Verbrauch.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                Pdf_Document = Nothing
                                Exit Sub
                            End If

                            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                            Pdf_Document.CloseImportFile()
                            Pdf_Document.EditPage(Seite)
                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                            PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2478, 2966, 422, 516, 10, False, 100)
                            PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)
                            ' 3995 / 50 = 79.9 units per row, so a full page spans 1389 to 5384.
                            Zeilenhoehe = 3995 / Zeilen_pro_Seite
                            ' Example with 10 readings: page 3 shows 1 to 3, and a single overflow
                            ' page shows 10 - 3 - 0 = 7 rows, 4 to 10.
                            If .Verbrauchserfassung_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                Zeilen_pro_Seite = .Verbrauchserfassung_Anzahl - Versatz - Startzeile
                            End If
                            ' Overflow row Zeile reads reading Zeile + Startzeile + 3. For
                            ' example, row 1 of the first page reads reading 4.
                            For Zeile = 1 To Zeilen_pro_Seite
                                PDF_Datum_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Startdatum.Wert, 249, 573, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8)
                                PDF_Datum_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Enddatum.Wert, 577, 902, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energietraeger_Verbrauch.Wert, 906, 1793, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, 100)
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Primaerenergiefaktor.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Zeile + Startzeile + Versatz).Primaerenergiefaktor.Wert), 1, "", 1797, 2034, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauch.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauch.Wert, 0, "", 2037, 2393, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert, 0, "", 2397, 2753, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert, 0, "", 2757, 3113, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauchsanteil_Heizung.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauchsanteil_Heizung.Wert, 0, "", 3117, 3474, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                ' The climate factor column reaches x 3678 here, against 3673 on
                                ' page 3.
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Klimafaktor.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Zeile + Startzeile + Versatz).Klimafaktor.Wert), 2, "", 3478, 3678, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                If .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauch_Strom.Wert <> 0 Then PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zeile + Startzeile + Versatz).Energieverbrauch_Strom.Wert, 0, "", 3682, 4032, 1389 + Zeilenhoehe * (Zeile - 1), 1389 + Zeilenhoehe * Zeile, 8, False, True, 100)
                            Next
                            For Zeile = 1 To Zeilen_pro_Seite
                                ' The first ruling lies at 1389 + 79.9 = 1468.9.
                                PDF_Linie(Pdf_Document, 249, 4032, 1389 + Zeilenhoehe * Zeile, 1389 + Zeilenhoehe * Zeile, True, 0)
                            Next
                            ' Marked while readings remain for a further overflow page, and
                            ' cleared on the last one.
                            If .Verbrauchserfassung_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                ' The continuation box sits at y 5462 to 5492, below the last row
                                ' edge at 5384.
                                PDF_Auswahl_schreiben(Pdf_Document, True, 300, 330, 5462, 5492)
                            Else
                                PDF_Auswahl_schreiben(Pdf_Document, False, 300, 330, 5462, 5492)
                            End If
                            If Variable_Steuerung.Entwurf Then
                                PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                            End If
                            Pdf_Document.EndPage()
                        End If
                    End With
                Next
            End If


            ' Mehr als 3 Gebaeudenutzunge
            Select Case True
                ' Select Case True runs the first Case whose expression is True. Each of these two
                ' nested Selects has a single Case, so together they act as the same two-part
                ' condition as the consumption overflow block.
                Case Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True
                    Select Case True
                        Case Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True
                            ' As page 3 and the consumption overflow, this page appears for a
                            ' consumption certificate and with additional consumption data.
                            If Variable_XML_Import.Gebaeudenutzung_Anzahl > 3 Then

                                Seite = Seite + 1
                                If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Ueberlauf_Gebaeudenutzung.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                    Pdf_Document = Nothing
                                    Exit Sub
                                End If

                                Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                                Pdf_Document.CloseImportFile()
                                Pdf_Document.EditPage(Seite)
                                With Variable_XML_Import
                                    ' The page number is written the same way as on the other
                                    ' overflow pages.
                                    PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2478, 2966, 422, 516, 10, False, 100)
                                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)


                                    ' There is no loop here, so at most one usage overflow page is
                                    ' added, with up to 50 rows of 80.02 units.
                                    Anzahl_Zeilen = 50
                                    Zeilenhoehe = 80.02F
                                    ' Example: 10 usages give 10 − 3 = 7 rows, entries 4 to 10.
                                    ' With 53 or more usages the page shows 50 rows, entries 4 to
                                    ' 53.
                                    If .Gebaeudenutzung_Anzahl < 53 Then
                                        Anzahl_Zeilen = .Gebaeudenutzung_Anzahl - 3
                                    End If

                                    For Zeile = 1 To Anzahl_Zeilen
                                        ' Entry Zeile + 3 continues after the three usages on page
                                        ' 3. The category text here runs from 249 to 2881, much
                                        ' wider than on page 3.
                                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Nutzung_Gebaeudekategorie(Zeile + 3).Gebaeudekategorie.Wert, 249, 2881, 1299 + Zeilenhoehe * (Zeile - 1), 1299 + Zeilenhoehe * Zeile, 8, False, 100)
                                        If .Nutzung_Gebaeudekategorie(Zeile + 3).Flaechenanteil_Nutzung.Wert <> 0 Then
                                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Nutzung_Gebaeudekategorie(Zeile + 3).Flaechenanteil_Nutzung.Wert, 1, "", 2884, 3232, 1299 + Zeilenhoehe * (Zeile - 1), 1299 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                        End If
                                        If .Nutzung_Gebaeudekategorie(Zeile + 3).Vergleichswert_Waerme.Wert <> 0 Then
                                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Zeile + 3).Vergleichswert_Waerme.Wert), 1, "", 3226, 3621, 1299 + Zeilenhoehe * (Zeile - 1), 1299 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                        End If
                                        If .Nutzung_Gebaeudekategorie(Zeile + 3).Vergleichswert_Strom.Wert <> 0 Then
                                            PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Zeile + 3).Vergleichswert_Strom.Wert), 1, "", 3625, 4033, 1299 + Zeilenhoehe * (Zeile - 1), 1299 + Zeilenhoehe * Zeile, 8, False, True, 100)
                                        End If
                                    Next
                                    ' All 50 rulings are drawn whether or not the rows are filled,
                                    ' down to 1299 + 80.02 × 50 ≈ 5300.
                                    For Zeile = 1 To 50
                                        PDF_Linie(Pdf_Document, 249, 4033, 1299 + Zeilenhoehe * Zeile, 1299 + Zeilenhoehe * Zeile, True, 0)
                                    Next
                                End With
                                If Variable_Steuerung.Entwurf Then
                                    PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                End If
                                Pdf_Document.EndPage()
                            End If
                    End Select
            End Select


            ' Mehr als 5 Modernisierungsempfehlungen
            Versatz = 5
            Dim Max_Zeilen_Modernisierung As Integer = 30
            ' Reset here for the same reason; recommendations use 12 rows per page.
            Zeilen_pro_Seite = 12
            ' Versatz 5 matches the five recommendations on page 4. Startzeile 0, 12, 24 gives up
            ' to three pages and entries up to 5 + 36 = 41.
            For Startzeile = 0 To Max_Zeilen_Modernisierung Step Zeilen_pro_Seite
                With Variable_XML_Import
                    ' Modernisierungsempfehlung_Anzahl was set on page 4 without any condition, so
                    ' this block runs for every certificate type. For example, 6 recommendations
                    ' add one page with one row, entry 6.
                    If .Modernisierungsempfehlung_Anzahl > Startzeile + Versatz Then
                        Seite = Seite + 1
                        If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Ueberlauf_Modernisierung.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                            Pdf_Document = Nothing
                            Exit Sub
                        End If

                        Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                        Pdf_Document.CloseImportFile()
                        Pdf_Document.EditPage(Seite)
                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2478, 2966, 422, 516, 10, False, 100)
                        ' On this template the registration number starts at x 3053.
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3053, 3768, 722, 820, 10, False, 90)
                        ' When recommendations are marked not possible, a page is still added if
                        ' the count exceeds five. It then carries only the header and the "nein"
                        ' box.
                        If .Energieausweis_Daten.Empfehlungen_moeglich.Wert = False Then
                            ' On this template the yes box is on the left at x 2425 and the no box
                            ' on the right at 2833.
                            PDF_Auswahl_schreiben(Pdf_Document, False, 2425, 2471, 1143, 1176) ' ja
                            PDF_Auswahl_schreiben(Pdf_Document, True, 2833, 2880, 1143, 1176) ' nein
                        Else
                            PDF_Auswahl_schreiben(Pdf_Document, True, 2425, 2471, 1143, 1176) ' ja
                            PDF_Auswahl_schreiben(Pdf_Document, False, 2833, 2880, 1143, 1176) ' nein
                            ' 12 rows of 294 units span 1882 to 5410.
                            Zeilenhoehe = 294
                            ' Example with 20 recommendations: page 4 shows 1 to 5, the first
                            ' overflow page 6 to 17, and the second 20 - 5 - 12 = 3 rows, 18 to
                            ' 20. Row height stays 294 here, so cutting the count only shortens
                            ' the list.
                            If .Modernisierungsempfehlung_Anzahl < Startzeile + Zeilen_pro_Seite + Versatz Then
                                Zeilen_pro_Seite = .Modernisierungsempfehlung_Anzahl - Versatz - Startzeile
                            End If
                            ' Row 1 of the second page reads entry 1 + 12 + 5 = 18.
                            For Zeile = 1 To Zeilen_pro_Seite
                                ' The number is printed with no decimals, as on page 4.
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, .Modernisierungsempfehlungen(Zeile + Startzeile + Versatz).Nummer.Wert, 0, "", 245, 417, 1882 + Zeilenhoehe * (Zeile - 1), 1882 + Zeilenhoehe * Zeile, 9, False, True, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile + Startzeile + Versatz).Bauteil_Anlagenteil.Wert, 442, 925, 1882 + Zeilenhoehe * (Zeile - 1), 1882 + Zeilenhoehe * Zeile, 9, False, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile + Startzeile + Versatz).Massnahmenbeschreibung.Wert, 951, 2585, 1882 + Zeilenhoehe * (Zeile - 1), 1882 + Zeilenhoehe * Zeile, 9, False, 100)

                                Select Case .Modernisierungsempfehlungen(Zeile + Startzeile + Versatz).Modernisierungskombination.Wert
                                    ' Here the boxes start 40 units below the row top (1922
                                    ' against 1882) and are 47 units tall. On page 4 they start 48
                                    ' units below and are 34 tall.
                                    Case "in Zusammenhang mit größerer Modernisierung"
                                        PDF_Auswahl_schreiben(Pdf_Document, True, 2703, 2750, 1922 + (Zeilenhoehe * (Zeile - 1)), 1969 + (Zeilenhoehe * (Zeile - 1)))
                                        PDF_Auswahl_schreiben(Pdf_Document, False, 2951, 2998, 1922 + (Zeilenhoehe * (Zeile - 1)), 1969 + (Zeilenhoehe * (Zeile - 1)))
                                    Case "als Einzelmaßnahme"
                                        PDF_Auswahl_schreiben(Pdf_Document, False, 2703, 2750, 1922 + (Zeilenhoehe * (Zeile - 1)), 1969 + (Zeilenhoehe * (Zeile - 1)))
                                        PDF_Auswahl_schreiben(Pdf_Document, True, 2951, 2998, 1922 + (Zeilenhoehe * (Zeile - 1)), 1969 + (Zeilenhoehe * (Zeile - 1)))
                                End Select

                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile + Startzeile + Versatz).Amortisation.Wert, 3106, 3412, 1882 + Zeilenhoehe * (Zeile - 1), 1882 + Zeilenhoehe * Zeile, 9, False, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zeile + Startzeile + Versatz).spezifische_Kosten.Wert, 3439, 4032, 1882 + Zeilenhoehe * (Zeile - 1), 1882 + Zeilenhoehe * Zeile, 9, False, 100)
                            Next
                            ' Marked while recommendations remain for a further overflow page, and
                            ' cleared on the last one.
                            If .Modernisierungsempfehlung_Anzahl > Startzeile + Zeilen_pro_Seite + Versatz Then
                                ' The continuation box sits at y 5459 to 5500, just after the last
                                ' row edge at 5410.
                                PDF_Auswahl_schreiben(Pdf_Document, True, 317, 359, 5459, 5500)
                            Else
                                PDF_Auswahl_schreiben(Pdf_Document, False, 317, 359, 5459, 5500)
                            End If
                        End If
                        If Variable_Steuerung.Entwurf Then
                            PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                        End If
                        ' As in the other loops, EndPage stays inside the If, so only pages that
                        ' were added are closed.
                        Pdf_Document.EndPage()
                    End If
                End With
            Next


            ' Aushang
            Select Case Variable_Steuerung.Berechnungsart
                ' The demand notice page is added only for "Bedarfsberechnung-18599".
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"
                            ' Seite continues after the last overflow page, so the number of this
                            ' notice page depends on how many overflow pages were added.
                            Seite = Seite + 1
                            If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Bedarf_Aushang.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                                Pdf_Document = Nothing
                                Exit Sub
                            End If

                            Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                            Pdf_Document.CloseImportFile()
                            Pdf_Document.EditPage(Seite)
                            ' Berechnungsart
                            With Variable_XML_Import
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2479, 2967, 422, 517, 10, False, 100)
                                ' The notice page repeats the validity end from page 1, with the
                                ' same ten-year DateAdd rule.
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, CType(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum), String), 641, 1339, 718, 818, 10, False, 100)
                                ' On the notice page the registration number sits further left,
                                ' from x 2770 to 3489.
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 2770, 3489, 722, 820, 10, False, 90)
                                ' Gebäudebezogene Daten                    
                                If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                                    ' Same category rule as on page 1, with the box moved to x
                                    ' 1503 to 3262.
                                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1503, 3262, 1065, 1210, 9, False, 100)
                                Else
                                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1503, 3262, 1065, 1210, 9, False, 100)
                                End If
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1503, 3262, 1214, 1358, 9, False, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1503, 3262, 1362, 1459, 9, False, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1503, 3262, 1463, 1606, 9, False, 100)
                                ' The area follows directly after the building year. The heat
                                ' generator year written on page 1 is not written here.
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert, 2, "m²", 1503, 3262, 1610, 1706, 9, False, True, 100)


                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1503, 4030, 1710, 1806, 9, False, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1503, 4030, 1810, 1906, 9, False, 100)

                                ' The same eight ventilation and cooling flags as on page 1, on
                                ' this template's own grid: columns at x 1528 and 2695, rows at y
                                ' 1945, 2016, 2110 and 2180.
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1528, 1558, 1945, 1975)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1528, 1558, 2016, 2046)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2695, 2724, 1945, 1975)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2695, 2724, 2016, 2046)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1528, 1558, 2110, 2140)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1528, 1558, 2180, 2210)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2695, 2724, 2110, 2140)
                                PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2695, 2724, 2180, 2210)

                                ' Art and Verwendung use MehrzeiligLinksMitte here, while page 1
                                ' uses Multiline_mit_AbschneidenEx2.
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1503, 2647, 2238, 2393, 9, False, 100)
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2671, 4030, 2238, 2393, 9, False, 100)

                                'Allgemeine Informationen

                                'Aktuelle und Anforderungswerte
                                PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2635, 2937, 2672, 2775, 10, False, True, 100)

                                'Bedarfskennwerte
                                PDF_Pfeil_NWB(Pdf_Document, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 3, "Primärenergiebedarf dieses Gebäudes", "", 616, 3697, 3121, 3456)

                                'Diagramm
                                PDF_Diagram_NWB_Energieaufteilung(Pdf_Document, 471, 2406, 4007, 4795)

                                ' The issue date is printed in short date form near the bottom, at
                                ' y 5427 to 5522.
                                PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3545, 3983, 5427, 5522, 9, False, 100)
                                'Projektbild
                                PDF_Grafik_Projekt_schreiben(Pdf_Document, Variable_Steuerung.Bild_Projekt, 3266, 1065, 764, 639)
                                ' Aussteller
                                PDF_Grafik_Aussteller_schreiben(Pdf_Document, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 271, 5132, 2500, 300)
                                'unterschrift
                                PDF_Grafik_Unterschrift_schreiben(Pdf_Document, Variable_Steuerung.Bild_Unterschrift, 3000, 5132, 1000, 300)
                                If Variable_Steuerung.Entwurf Then
                                    PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                End If
                                ' EndPage sits inside the With block here. That makes no
                                ' difference, since With only supplies the object for leading-dot
                                ' access.
                                Pdf_Document.EndPage()
                            End With
                    End Select
            End Select

            ' A demand certificate with an additional consumption calculation gets both notice
            ' pages, the demand one above and this one.
            If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or
               Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) AndAlso
               (Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or
               Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) Then
                ' For a demand certificate with additional consumption data, this page comes right
                ' after the demand notice and is numbered one higher.
                Seite = Seite + 1

                If Pdf_Document.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_NWB_Verbrauch_Aushang.pdf", TalveLio.DynaPDF.TPwdType.ptOpen, Nothing) < 0 Then
                    Pdf_Document = Nothing
                    Exit Sub
                End If

                Pdf_Document.ImportPDFFile(Seite, 1.0, 1.0)
                Pdf_Document.CloseImportFile()
                Pdf_Document.EditPage(Seite)
                ' Berechnungsart
                With Variable_XML_Import
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, Datum, 2479, 2967, 422, 517, 10, False, 100)
                    ' The notice page repeats the validity end from page 1, with the same ten-year
                    ' DateAdd rule.
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, CType(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum), String), 641, 1339, 718, 818, 10, False, 100)
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 2770, 3489, 722, 820, 10, False, 90)
                    ' Gebäudebezogene Daten
                    If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1503, 3262, 1053, 1198, 9, False, 100)
                    Else
                        PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1503, 3262, 1053, 1198, 9, False, 100)
                    End If
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1503, 3262, 1202, 1346, 9, False, 100)
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1503, 3262, 1350, 1447, 9, False, 100)
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1503, 3262, 1451, 1594, 9, False, 100)
                    PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert, 2, "m²", 1503, 3262, 1598, 1694, 9, False, True, 100)

                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1503, 4030, 1698, 1794, 9, False, 100)
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1503, 4030, 1798, 1894, 9, False, 100)

                    ' Same flags as on the demand notice, each row about 12 units higher: y 1933,
                    ' 2004, 2097 and 2168.
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1528, 1558, 1933, 1964)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1528, 1558, 2004, 2035)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2695, 2724, 1933, 1964)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2695, 2724, 2004, 2035)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1528, 1558, 2097, 2128)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1528, 1558, 2168, 2199)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2695, 2724, 2097, 2128)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2695, 2724, 2168, 2199)

                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1503, 2647, 2227, 2381, 9, False, 100)
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2671, 4030, 2227, 2381, 9, False, 100)

                    'Allgemeine Informationen

                    'Verbrauchskennwerte
                    PDF_Pfeil_NWB(Pdf_Document, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme_Vergleichswert.Wert, 2, "Endenergieverbrauch Wärme", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 2981, 3316)
                    ' The electricity scale sits lower than on page 3, at y 3917 to 4252, below
                    ' the heat scale at 2981 to 3316.
                    PDF_Pfeil_NWB(Pdf_Document, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom_Vergleichswert.Wert, 2, "Endenergieverbrauch Strom", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 3917, 4252)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Warmwasser_enthalten.Wert, 301, 340, 3389, 3422)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Kuehlung_enthalten.Wert, 301, 340, 3470, 3507)
                    ' The electricity content boxes share the row at y 4617 to 4653, in the same
                    ' order as on page 3.
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Zusatzheizung.Wert, 309, 344, 4617, 4653)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Warmwasser.Wert, 939, 977, 4617, 4653)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Lueftung.Wert, 1553, 1592, 4617, 4653)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Beleuchtung.Wert, 1997, 2039, 4617, 4653)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Kuehlung.Wert, 2991, 3029, 4617, 4653)
                    PDF_Auswahl_schreiben(Pdf_Document, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Sonstiges.Wert, 3482, 3520, 4617, 4653)


                    'Gesamtenergieverbrauch
                    PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Primaerenergieverbrauch.Wert), 1, "", 2962, 3668, 4749, 4888, 12, True, True, 100)
                    ' The emissions value is chosen the same way as on page 3.
                    If Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = False Then

                        'CO2-EMission
                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2962, 3668, 4892, 5020, 12, True, True, 100)
                    Else
                        PDF_Zahl_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert), 2, "", 2962, 3668, 4892, 5020, 12, True, True, 100)
                    End If

                    ' The issue date sits at y 5488 to 5582 on this template.
                    PDF_Text_schreiben(Pdf_Document, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3549, 3983, 5488, 5582, 9, False, 100)
                    'Projektbild
                    PDF_Grafik_Projekt_schreiben(Pdf_Document, Variable_Steuerung.Bild_Projekt, 3262, 1053, 768, 641)
                    ' Aussteller
                    PDF_Grafik_Aussteller_schreiben(Pdf_Document, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 271, 5193, 2500, 300)
                    ''unterschrift
                    PDF_Grafik_Unterschrift_schreiben(Pdf_Document, Variable_Steuerung.Bild_Unterschrift, 3000, 5193, 1000, 300)
                    If Variable_Steuerung.Entwurf Then
                        PDF_Text_im_Winkel_schreiben(Pdf_Document, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                    End If
                    Pdf_Document.EndPage()
                End With
            End If

            ' Document information is taken from the application settings.
            Pdf_Document.SetDocInfoA(TalveLio.DynaPDF.TDocumentInfo.diCreator, My.Settings.Creator)
            Pdf_Document.SetDocInfoA(TalveLio.DynaPDF.TDocumentInfo.diSubject, My.Settings.Subject)
            Pdf_Document.SetDocInfoA(TalveLio.DynaPDF.TDocumentInfo.diTitle, My.Settings.Title)
            Pdf_Document.SetDocInfoA(TalveLio.DynaPDF.TDocumentInfo.diAuthor, My.Settings.Author)
            Pdf_Document.SetDocInfoA(TalveLio.DynaPDF.TDocumentInfo.diProducer, My.Settings.Producer)
            Pdf_Document.SetDocInfoA(TalveLio.DynaPDF.TDocumentInfo.diKeywords, My.Settings.Keywords)
            ' Viewers show the diTitle value in the title bar instead of the file name.
            Pdf_Document.SetViewerPreferences(TalveLio.DynaPDF.TViewerPreference.vpDisplayDocTitle, TalveLio.DynaPDF.TViewPrefAddVal.avNone)

            ' Logged before saving, whatever the outcome.
            Aktionlog("Es wird eine PDF erstellt.")

            ' Puts the registration number into the output file name, e.g. "Bericht.pdf" becomes
            ' "Bericht_Energieausweis_<Nr>.pdf". FileInfo.Name keeps only the file name part. The
            ' setting itself is overwritten, so a second call with this flag set appends the
            ' suffix again.
            If Variable_Steuerung.PDF_Registriernummer = True Then
                ' FileInfo only parses the name here, so the file does not have to exist yet.
                Dim Dateiinfo As New System.IO.FileInfo(Variable_Steuerung.Ausgabedatei)
                Dim Dateiendung As String = Dateiinfo.Extension
                ' Extension includes the dot. For a name with no extension it is empty, Remove
                ' cuts nothing, and the suffix is simply appended to the whole name.
                Dim Dateiname As String = Dateiinfo.Name.Remove(Dateiinfo.Name.Length - Dateiendung.Length, Dateiendung.Length)
                Variable_Steuerung.Ausgabedatei = Dateiname & "_Energieausweis_" & Variable_Steuerung.Registriernummer & Dateiendung
            End If

            ' Saving runs only while a document is open. Otherwise the method ends with no file
            ' and no message.
            If Pdf_Document.HaveOpenDoc() = True Then
                ' Output path and file name are joined with a backslash.
                Dim Datei_speichern As String = Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei

                ' The document built above is directed to this file, and CloseFileEx below writes
                ' it.
                If Pdf_Document.OpenOutputFile(Datei_speichern) = True Then
                    ' Written with 128-bit AES encryption and with modification restricted. The
                    ' open password is empty, so the file opens without a prompt, and PDF_Passwort
                    ' becomes the owner password.
                    If Pdf_Document.CloseFileEx("", PDF_Passwort, DynaPDF.TKeyLen.klAES128, DynaPDF.TRestrictions.rsModify) = True Then

                        ' Reached only after a successful save.
                        Speicher_freigeben()

                        ' The file is started with its default application. When that starts a
                        ' new process, the loop waits, one second at a time, until it ends, so the
                        ' method does not return while the viewer stays open.
                        If PDF_offnen = True Then
                            ' Only the file name is set. Whether the file's default application is
                            ' used depends on StartInfo.UseShellExecute, which keeps its default
                            ' value here.
                            Dim myProcess As New Process()
                            myProcess.StartInfo.FileName = Datei_speichern
                            ' Start returns False when no new process is started, for example when
                            ' an already running program takes the file. The method then returns
                            ' without waiting.
                            If myProcess.Start() = True Then
                                ' WaitForExit(1000) returns True once the process has ended and
                                ' False after each one-second timeout, so the empty loop just
                                ' repeats the wait.
                                Do Until myProcess.WaitForExit(1000) = True

                                Loop
                            End If

                        End If
                    Else
                        ' Both save failures log the same message, which points at a file of that
                        ' name held open elsewhere. Nothing is opened afterwards.
                        Fehlerlog("Klasse_Energieausweis_WB_2026.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbNewLine & vbNewLine & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
                    End If
                Else
                    ' Reached when the output file cannot be opened for writing at all.
                    Fehlerlog("Klasse_Energieausweis_WB_2026.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbNewLine & vbNewLine & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
                End If
            End If
            ' Normal end, reached after a successful save, after a logged save failure, or when no
            ' document was open.
            Exit Sub
        Catch ex As Exception
            ' Any exception ends here in the error window. No file exists unless saving had
            ' already succeeded.
            Fehlerfenster("Klasse_Energieausweis_NWB_2026_PDF", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Error handler registered through SetOnErrorProc. Only the error code and the message text
    ''' reach the log.
    ''' </summary>
    Private Function PDFError(ByVal Data As IntPtr, ByVal ErrCode As Integer,
         ByVal ErrMessage As IntPtr, ByVal ErrType As Integer) As Integer

        ' The message arrives as a native pointer and is read as an ANSI string by
        ' Marshal.PtrToStringAnsi before it is logged.
        Fehlerlog("Klasse_Energieausweis_NWB_2026.PDFError", "DynaPDF Fehler " & ErrCode & ": " & System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ErrMessage))

        ' The same value, 0, is returned for every error code and type.
        Return 0
    End Function
End Class
