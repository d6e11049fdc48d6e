' Builds the energy certificate PDF for a non-residential building by stacking one-page PDF
' templates and filling them with values from Variable_XML_Import and Variable_Steuerung.
' Energieausweis_PDF_erzeugen creates one DynaPDF document. For each page it imports a template as
' page aktuelle_Seite, opens that page with EditPage, writes text, numbers, checkboxes, lines and
' graphics at fixed coordinates, and closes it with EndPage. Pages 1 to 5 come first, then
' overflow pages for tables longer than their main-page slots, then the Aushang pages for demand
' or consumption; Berechnungsart, Berechnungsverfahren and Zusaetzliche_Verbrauchsberechnung
' decide which sections appear. Counts stored on Variable_XML_Import while the main pages are
' filled are read again by the overflow loops, so that order must be kept. Finally the document
' gets its metadata, is written with encryption to the output path and is opened if asked; library
' errors reach PDFError through the registered callback.
Imports System.IO
Public Class Klasse_Energieausweis_NWB_2023
    ''' <summary>
    ''' PDF_offnen only decides whether the finished file is launched afterwards. The method never
    ''' throws to its caller: a template that cannot be opened ends it early, save failures go to
    ''' Fehlerlog, and any exception is caught at the end and handed to Fehlerfenster.
    ''' </summary>
    Public Sub Energieausweis_PDF_erzeugen(PDF_offnen As Boolean)
        Try

            ' Fixed text for the header box at the top of every page, overflow pages included. It
            ' is separate from Variable_Steuerung.Ausstellungsdatum, which feeds the date ten
            ' years later on the cover and Aushang pages and the date field beside the signature.
            Dim Ausstellungsdatum As String = "20.07.2022"
            ' Laufvariable_Seite, Versatz and Zeilen_pro_Seite are shared by all overflow blocks
            ' further down. Each block sets Versatz and Zeilen_pro_Seite again before its loop,
            ' because the block before it may have left Zeilen_pro_Seite lowered for a short last
            ' page.
            Dim Laufvariable_Seite, Versatz, Zeilen_pro_Seite As Integer
            ' Holds the index of the page being built. It is raised by one right before each
            ' template import, so pages are numbered 1, 2, 3 and so on without gaps, and the
            ' overflow pages can print it as their own page number.
            Dim aktuelle_Seite As Integer = 0
            Dim Laufvariable, Laufzahl As Integer
            ' Row height of whichever table is being filled. Each table sets it before use: 98.67
            ' for the carriers on page 2, 74.875 for zones, 294 for recommendations, and a
            ' computed value on the overflow pages.
            Dim Hohe_Linie As Single

            ' A new DynaPDF instance for this run only. No output path is given when the document
            ' is created; the path is supplied at the very end through OpenOutputFile, so
            ' everything up to then is built in memory.
            Dim PDF_Datei_Energiebedarf As New DynaPDF.Modul_DynaPDF
            PDF_Datei_Energiebedarf.SetLicenseKey(My.Settings.PDF_Key)
            PDF_Datei_Energiebedarf.CreateNewPDF(Nothing)
            ' Every DynaPDF error goes to PDFError, which logs it and returns 0.
            PDF_Datei_Energiebedarf.SetOnErrorProc(AddressOf PDFError)

            ' Integer totals of the renewable-energy shares shown on page 2. They are reset to
            ' zero right before page 2 is filled and only grow in the Neubau branch, so for any
            ' other occasion they are never printed.
            Dim Summe_Heizung, Summe_TWW As Integer

            ' Only the resolution differs between the quality levels: 0 gives 150, 1 gives 300, 2
            ' gives 600, and any other value falls back to 300. PDF version 1.4 and JPEG quality
            ' 70 are the same in every case. The three results go into PDF_PDFVersion,
            ' PDF_JPEGQuality and PDF_Resolution, which are declared outside this method.
            Select Case Variable_Steuerung.Ausgabequalitaet
                Case 0
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 150
                Case 1
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 300
                Case 2
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 600
                Case Else
                    PDF_PDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
                    PDF_JPEGQuality = 70
                    PDF_Resolution = 300
            End Select

            ' Applies the chosen settings, plus a compression filter and level that are not set in
            ' this method, to the document before any page is imported, so every imported and
            ' drawn page uses them.
            PDF_Datei_Energiebedarf.SetPDFVersion(PDF_PDFVersion)
            PDF_Datei_Energiebedarf.SetJPEGQuality(PDF_JPEGQuality)
            PDF_Datei_Energiebedarf.SetResolution(PDF_Resolution)
            PDF_Datei_Energiebedarf.SetCompressionFilter(PDF_CompressionFilter)
            PDF_Datei_Energiebedarf.SetCompressionLevel(PDF_CompressionLevel)
            PDF_Datei_Energiebedarf.CreateNewPDF(Nothing)
            ' With top-down coordinates a larger y lies lower on the page. That is why every table
            ' below finds the top of row n as start + Hohe_Linie * (n - 1) and its bottom as start
            ' + Hohe_Linie * n.
            PDF_Datei_Energiebedarf.SetPageCoords(DynaPDF.TPageCoord.pcTopDown)
            ' These flags make each template import bring in the whole source page as a page of
            ' its own, which the later ImportPDFFile calls rely on to create page aktuelle_Seite.
            PDF_Datei_Energiebedarf.SetImportFlags(DynaPDF.TImportFlags.ifImportAll Or DynaPDF.TImportFlags.ifImportAsPage)

            '##############################################################
            'Seite 1 
            aktuelle_Seite += 1
            ' If a template cannot be opened, PDFError logs it, the instance is dropped and the
            ' method ends. No file is written. Every later template import follows the same
            ' pattern.
            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Seite_1.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                PDF_Datei_Energiebedarf = Nothing
                Exit Sub
            End If
            ' Imports the template into destination page aktuelle_Seite at scale 1 in both
            ' directions, then closes the import file at once. That way only one template is open
            ' at any time, and the next OpenImportFile starts from a clean state.
            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
            PDF_Datei_Energiebedarf.CloseImportFile()

            ' Opens the imported page for drawing. Every EditPage in this method is matched by an
            ' EndPage before the next template is imported, so calls on the instance always go to
            ' the page just created.
            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

            ' Inside this block, names starting with a dot are fields of Variable_XML_Import.
            ' Values from Variable_Steuerung are always written out in full.
            With Variable_XML_Import

                ' Page header: the fixed date, then a date ten years after
                ' Variable_Steuerung.Ausstellungsdatum, then the registration number. The number
                ' is written with Mitte_kein_Abschneiden and a last argument of 90, where most
                ' other calls pass 100.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2129, 2617, 422, 517, 10, False, 100)
                ' DateAdd shifts the issue date by ten calendar years and keeps day and month.
                ' CStr then formats the result in the current culture, so the printed form follows
                ' the machine's regional settings.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CStr(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum)), 641, 1339, 718, 818, 10, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)

                ' The free-text category description takes priority. Only when it is an empty
                ' string is the standard category from Hauptnutzung_Gebaeudekategorie printed, in
                ' the same box either way.
                If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1490, 3248, 1067, 1252, 9, False, 100)
                Else
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1490, 3248, 1067, 1252, 9, False, 100)
                End If
                ' The address is built as street and number, a comma and a space, then postcode, a
                ' space and town. If all three parts are empty, only ", " and a space are left in
                ' the box.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1490, 3248, 1256, 1443, 9, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1490, 3248, 1447, 1544, 9, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1490, 3248, 1548, 1645, 9, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Waermeerzeuger.Wert, 1490, 3248, 1649, 1834, 9, False, 100)

                ' The net floor area is converted to Single and printed with two decimals and the
                ' unit m². The same conversion is used on the Aushang pages, so both show the same
                ' rounding.
                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert), 2, "m²", 1490, 3248, 1838, 1935, 9, False, True, 100)


                ' The heating and hot-water carrier boxes reach x 4030, wider than the 3248 used
                ' by the rows above, because the template gives these rows the full width.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1490, 4030, 1939, 2033, 9, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1490, 4030, 2037, 2132, 9, False, 100)

                ' Art and Verwendung share one row as two boxes side by side. The fixed prefixes
                ' are always printed, even when the field after them is empty.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1490, 2490, 2136, 2321, 9, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2514, 4030, 2136, 2321, 9, False, 100)

                ' Each ventilation checkbox takes its Boolean field directly, so any mix of the
                ' four, including none or all of them, is drawn as given; nothing here makes them
                ' exclusive.
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1519, 1544, 2373, 2403)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1519, 1544, 2450, 2480)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2517, 2547, 2373, 2403)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2517, 2547, 2450, 2480)


                ' The cooling boxes follow the same layout as the ventilation boxes: two columns
                ' at x 1519 and 2517, two rows per column.
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1519, 1544, 2574, 2605)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1519, 1544, 2652, 2683)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2517, 2547, 2574, 2605)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2517, 2547, 2652, 2683)

                ' The number of air-conditioning systems and the inspection due date are printed
                ' only when the no-inspection flag is clear and the count is above zero. Otherwise
                ' both fields stay empty.
                If Not .Energieausweis_Daten.Keine_inspektionspflichtige_Anlage.Wert And .Energieausweis_Daten.Anzahl_Klimanlagen.Wert > 0 Then
                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CSng(.Energieausweis_Daten.Anzahl_Klimanlagen.Wert), 0, "Stck.", 1703, 2115, 2744, 2826, 9, False, True, 100)

                    ' FormatDateTime with ShortDate uses the current culture, so the date form
                    ' follows the machine's regional settings.
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, FormatDateTime(.Energieausweis_Daten.Faelligkeitsdatum_Inspektion.Wert, DateFormat.ShortDate), 3226, 4031, 2744, 2826, 9, False, 100)
                End If

                ' Exactly one of the five occasion boxes is set to True for each known
                ' Ausstellungsanlass value, and the other four are written as False. Any other
                ' value matches no case, and none of the five boxes is written.
                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                    Case "Neubau"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 1519, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2884, 2915)
                    Case "Modernisierung-Erweiterung"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2884, 2915)
                    Case "Vermietung-Verkauf"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 1519, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2884, 2915)
                    Case "Sonstiges"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2884, 2915)
                    Case "Aushangpflicht"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2441, 2472, 2884, 2915)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 1519, 1544, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 3278, 3309, 2962, 2993)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 3278, 3309, 2884, 2915)
                End Select

                ' The two boxes at the bottom left mark demand or consumption. A Berechnungsart
                ' other than these two strings leaves both unwritten.
                Select Case Variable_Steuerung.Berechnungsart
                    Case "Energiebedarfsausweis"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 293, 324, 3598, 3628)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 293, 324, 3894, 3925)
                    Case "Energieverbrauchsausweis"
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 293, 324, 3598, 3628)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 293, 324, 3894, 3925)
                End Select

                ' Data source boxes. Owner and issuer are separate Booleans, so both can be ticked
                ' together.
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Datenerhebung_Eigentuemer.Wert, 2101, 2131, 4098, 4129)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Datenerhebung_Aussteller.Wert, 3161, 3191, 4098, 4129)
                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Gebaeudebezogene_Daten.Zusatzinfos_beigefuegt.Wert, 293, 324, 4209, 4239)

                ' The date beside the signature uses Variable_Steuerung.Ausstellungsdatum in short
                ' form, not the fixed header text.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString(), 3549, 3983, 5230, 5324, 9, False, 100)

                ' The project picture, the issuer block and the signature are placed at fixed
                ' positions. The last four numbers of each call are position and size values for
                ' the template's boxes.
                PDF_Grafik_Projekt_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Projekt, 3253, 1067, 777, 868)
                PDF_Grafik_Aussteller_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 277, 4925, 2500, 300)
                PDF_Grafik_Unterschrift_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Unterschrift, 3014, 4925, 1000, 300)

                ' The draft watermark is drawn last on each page, at -45 degrees across the box 0
                ' to 2100 by 0 to 2970, so it lies over everything written before it. Every page
                ' in this method repeats this check.
                If Variable_Steuerung.Entwurf = True Then
                    PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
                PDF_Datei_Energiebedarf.EndPage()
            End With
            '##############################################################
            'Seite 2
            aktuelle_Seite += 1
            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Seite_2.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                PDF_Datei_Energiebedarf = Nothing
                Exit Sub
            End If
            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
            PDF_Datei_Energiebedarf.CloseImportFile()

            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

            ' Both totals start at zero so that only the renewable rows written on this page are
            ' added up.
            Summe_Heizung = 0
            Summe_TWW = 0
            With Variable_XML_Import
                ' Page 2 is filled only for a demand certificate computed by
                ' Bedarfsberechnung-18599. For Energieverbrauchsausweis or Baubeschreibung the
                ' page keeps only its template content and the optional watermark.
                Select Case Variable_Steuerung.Berechnungsart
                    Case "Energiebedarfsausweis"
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2129, 2617, 422, 517, 10, False, 100)
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)
                        Select Case .Berechnungsverfahren
                            Case "Bedarfsberechnung-18599"

                                ' Greenhouse gas emissions are printed with two decimals in the
                                ' box at the top right of page 2.
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2649, 3053, 1109, 1212, 10, False, True, 100)

                                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                                    ' The requirement values and the two compliance boxes are
                                    ' filled for Neubau, Modernisierung-Erweiterung and
                                    ' Aushangpflicht. Vermietung-Verkauf and Sonstiges lead to an
                                    ' empty case, so those fields stay blank.
                                    Case "Neubau", "Modernisierung-Erweiterung", "Aushangpflicht"

                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert), 1, "", 516, 759, 2247, 2339, 9, False, True, 100)

                                        ' Variable_Steuerung.Neubau selects which maximum is
                                        ' printed beside the building's own value: 0 uses the
                                        ' existing-building maximum and 1 the new-building
                                        ' maximum. Any other value prints neither.
                                        Select Case Variable_Steuerung.Neubau
                                            Case 0
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert), 1, "", 1661, 1904, 2247, 2339, 9, False, True, 100)

                                            Case 1
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Neubau.Wert), 1, "", 1661, 1904, 2247, 2339, 9, False, True, 100)
                                        End Select

                                        ' The U-value and summer heat protection boxes take their
                                        ' Booleans directly.
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.mittlere_Waermedurchgangskoeffizienten.Wert, 1388, 1429, 2383, 2425)
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Sommerlicher_Waermeschutz.Wert, 1388, 1429, 2468, 2510)

                                    Case "Vermietung-Verkauf", "Sonstiges"
                                End Select

                                ' Exactly one of the two zone-model boxes is ticked. False ticks
                                ' the upper box at y 2209 and True the lower one at y 2293.
                                Select Case .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Ein_Zonen_Modell.Wert
                                    Case False
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2348, 2390, 2209, 2250)
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2348, 2390, 2293, 2335)
                                    Case True
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2348, 2390, 2209, 2250)
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2348, 2390, 2293, 2335)
                                End Select
                                ' The simplified-survey boxes use the same column at x 2348 as the
                                ' zone-model boxes above them.
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Vereinfachte_Datenaufnahme.Wert, 2348, 2390, 2377, 2419)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Vereinfachungen_18599_1_D.Wert, 2348, 2390, 2462, 2504)
                                ' Primärenergiebedarf des Gebäudes
                                PDF_Pfeil_NWB(PDF_Datei_Energiebedarf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 3, "Primärenergiebedarf dieses Gebäudes", "", 552, 3633, 1493, 1844)

                                ' Heat and electricity end-energy demand are printed at size 12 in
                                ' two stacked boxes, with one decimal each.
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Endenergiebedarf_Waerme_NGF.Wert), 1, "", 3019, 3660, 3377, 3493, 12, True, True, 100)
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Endenergiebedarf_Strom_NGF.Wert), 1, "", 3019, 3660, 3497, 3622, 12, True, True, 100)

                                ' The carrier count is stored on Variable_XML_Import because the
                                ' overflow block after page 5 reads Energiebedarf_Anzahl again to
                                ' decide whether carrier pages are needed. Moving this call below
                                ' that block would leave the count unset there.
                                .Energiebedarf_Anzahl = Anzahl_Energiebedarf()

                                ' Page 2 has room for three carriers. Laufzahl becomes the smaller
                                ' of 3 and the count: 2 carriers give 2 rows, 7 carriers give 3
                                ' rows. With 0 the loop body does not run. Three rows of 98.67
                                ' fill 2955 to about 3251.
                                Laufzahl = 3
                                Hohe_Linie = 98.666664#
                                If .Energiebedarf_Anzahl < Laufzahl Then
                                    Laufzahl = .Energiebedarf_Anzahl
                                End If

                                For Laufvariable = 1 To Laufzahl
                                    ' The carrier name gets two non-breaking spaces in front, a
                                    ' left indent that also appears in the other tables with
                                    ' left-aligned names.
                                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energietraeger(Laufvariable).Energietraegerbezeichnung.Wert, 245, 1761, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, 100)

                                    ' A value of exactly zero is not printed, so its cell stays
                                    ' empty instead of showing 0.0. Every numeric column in these
                                    ' tables follows this rule.
                                    If .Energietraeger(Laufvariable).Endenergiebedarf_Heizung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable).Endenergiebedarf_Heizung_spezifisch.Wert), 1, "", 1765, 2054, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Laufvariable).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert), 1, "", 2058, 2456, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Laufvariable).Endenergiebedarf_Beleuchtung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable).Endenergiebedarf_Beleuchtung_spezifisch.Wert), 1, "", 2460, 2859, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Laufvariable).Endenergiebedarf_Lueftung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable).Endenergiebedarf_Lueftung_spezifisch.Wert), 1, "", 2863, 3184, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Laufvariable).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert), 1, "", 3188, 3652, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                    If .Energietraeger(Laufvariable).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert), 1, "", 3656, 4032, 2955 + Hohe_Linie * (Laufvariable - 1), 2955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                Next
                                ' The three separator lines are drawn whatever the count is, so
                                ' the table keeps its ruled grid even when there are no carriers
                                ' at all.
                                For Laufvariable = 1 To 3
                                    PDF_Linie(PDF_Datei_Energiebedarf, 245, 4030, 2955 + Hohe_Linie * Laufvariable, 2955 + Hohe_Linie * Laufvariable, True, 0)
                                Next Laufvariable
                                ' More than three carriers ticks the continuation mark. This
                                ' matches the overflow block with Versatz 3 that later prints
                                ' carriers 4 and up.
                                If .Energiebedarf_Anzahl > 3 Then
                                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 300, 331, 3281, 3312)
                                End If

                                '##############################################################################################################
                                '#########################   Nutzung   ########################################################################
                                '##############################################################################################################

                                .Zonen_Anzahl = Anzahl_Zonen()

                                ' Page 2 shows up to eight zones. Laufzahl is the smaller of 8 and
                                ' the zone count, set on Variable_XML_Import just before for reuse
                                ' by the zone overflow block. Eight rows of 74.875 fill 3949 to
                                ' 4548.
                                Laufzahl = 8
                                Hohe_Linie = 74.875
                                If .Zonen_Anzahl < Laufzahl Then
                                    Laufzahl = .Zonen_Anzahl
                                End If

                                For Laufvariable = 1 To Laufzahl
                                    ' The number printed in the first column is the row index,
                                    ' which here is also the zone's index in Zone.
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(Laufvariable), 0, "", 2189, 2299, 3949 + Hohe_Linie * (Laufvariable - 1), 3949 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable).Zonenbezeichnung.Wert, 2303, 3318, 3949 + Hohe_Linie * (Laufvariable - 1), 3949 + Hohe_Linie * Laufvariable, 8, False, 100)
                                    If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable).Nettogrundflaeche_Zone.Wert <> 0 Then
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable).Nettogrundflaeche_Zone.Wert), 1, "", 3322, 3669, 3949 + Hohe_Linie * (Laufvariable - 1), 3949 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If
                                    If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable).Nettogrundflaeche_Zone.Wert <> 0 Then
                                        ' The share is the zone's net floor area as a percentage
                                        ' of the whole building, with two decimals. Example: 250
                                        ' of 1000 m² gives 250 / 1000 * 100 = 25.00.
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable).Nettogrundflaeche_Zone.Wert / .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert * 100), 2, "", 3679, 4032, 3949 + Hohe_Linie * (Laufvariable - 1), 3949 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                    End If

                                Next
                                ' All eight separator lines are drawn whatever the zone count is,
                                ' keeping the grid complete.
                                For Laufvariable = 1 To 8
                                    PDF_Linie(PDF_Datei_Energiebedarf, 2189, 4030, 3949 + Hohe_Linie * Laufvariable, 3949 + Hohe_Linie * Laufvariable, True, 0)
                                Next Laufvariable
                                ' More than eight zones ticks the continuation mark. This matches
                                ' the zone overflow block, which starts at zone 9.
                                If .Zonen_Anzahl > 8 Then
                                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2257, 2288, 4589, 4615)
                                End If


                                ' The renewable table and the GEG checks are filled only for
                                ' Neubau. The other four occasions fall into an empty case and
                                ' leave this area blank.
                                Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
                                    Case "Neubau"
                                        ' Each of the two renewable rows is written only when its
                                        ' type text is not empty. Its coverage and fulfilment
                                        ' shares are added to the totals only in that case.
                                        If .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_1.Wert <> "" Then
                                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_1.Wert, 270, 1454, 4216, 4322, 8, False, 100)
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_1.Wert), 0, "", 1469, 1677, 4216, 4322, 8, False, True, 100)
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_1.Wert), 0, "", 1772, 1978, 4216, 4322, 8, False, True, 100)

                                            ' The shares are added to Integer totals. Example:
                                            ' rows of 30 and 45 give 75 and are printed with no
                                            ' decimals.
                                            Summe_Heizung += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_1.Wert
                                            Summe_TWW += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_1.Wert
                                        End If
                                        If .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_2.Wert <> "" Then
                                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Art_der_Nutzung_erneuerbaren_Energie_2.Wert, 270, 1454, 4330, 4427, 8, False, 100)
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_2.Wert), 0, "", 1469, 1677, 4330, 4427, 8, False, True, 100)
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_2.Wert), 0, "", 1772, 1978, 4330, 4427, 8, False, True, 100)

                                            Summe_Heizung += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Deckungsanteil_2.Wert
                                            Summe_TWW += .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anteil_der_Pflichterfuellung_2.Wert
                                        End If
                                        ' The totals are printed even when both rows were skipped,
                                        ' in which case 0 appears in both cells.
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(Summe_Heizung), 0, "", 1469, 1677, 4436, 4540, 8, False, True, 100)
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(Summe_TWW), 0, "", 1772, 1978, 4436, 4540, 8, False, True, 100)

                                        ' The strict-requirement box takes its Boolean directly.
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.verschaerft_nach_GEG_45_eingehalten.Wert, 305, 347, 5034, 5076)
                                        ' When nicht_verschaerft_nach_GEG_34 is False, the box is
                                        ' ticked and two whole numbers are printed at scale 80 in
                                        ' narrow boxes. When it is True, the box is written as
                                        ' unticked and the numbers are left out.
                                        If Not .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.nicht_verschaerft_nach_GEG_34.Wert Then
                                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 305, 347, 5191, 5232)
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anforderung_nach_GEG_19_unterschritten.Wert), 0, "", 1724, 1834, 5249, 5311, 8, False, True, 80)
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.verschaerft_nach_GEG_34.Wert), 0, "", 1422, 1538, 5321, 5381, 8, False, True, 80)
                                        Else
                                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 305, 347, 5191, 5232)
                                        End If
                                    Case "Modernisierung-Erweiterung", "Aushangpflicht", "Vermietung-Verkauf", "Sonstiges"

                                End Select

                                ' The GEG 52 box is written for every occasion within the 18599
                                ' branch, since it sits after the occasion Select Case.
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Anforderung_nach_GEG_52_Renovierung_eingehalten.Wert, 305, 347, 5448, 5489)

                            Case "Baubeschreibung"
                        End Select
                    Case "Energieverbrauchsausweis"
                End Select
                If Variable_Steuerung.Entwurf = True Then
                    PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
                PDF_Datei_Energiebedarf.EndPage()
            End With

            '##############################################################
            'Seite 3 
            aktuelle_Seite += 1
            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Seite_3.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                PDF_Datei_Energiebedarf = Nothing
                Exit Sub
            End If
            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
            PDF_Datei_Energiebedarf.CloseImportFile()

            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

            With Variable_XML_Import
                ' Energieausweis Kopf
                If Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True Then

                    ' This header is written only when the certificate is a consumption
                    ' certificate or additional consumption data exists. Otherwise page 3 keeps
                    ' just its template and the optional watermark.
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2129, 2617, 422, 517, 10, False, 100)
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)
                    ' The consumption details need one more test: the calculation method must be
                    ' Verbrauchsberechnung or additional consumption data must be present. The
                    ' later consumption overflow and Aushang pages use the same combined
                    ' condition.
                    If Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True Then

                        ' Two arrow scales, heat above and electricity below, each with its value
                        ' and comparison value, in the bands 1510 to 1847 and 2511 to 2846.
                        PDF_Pfeil_NWB(PDF_Datei_Energiebedarf, Lage.Oben, Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme.Wert, 1, Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme_Vergleichswert.Wert, 2, "Endenergieverbrauch Wärme", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 1510, 1847)
                        PDF_Pfeil_NWB(PDF_Datei_Energiebedarf, Lage.Oben, Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom.Wert, 1, Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom_Vergleichswert.Wert, 2, "Endenergieverbrauch Strom", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 2511, 2846)

                        ' The hot-water and cooling boxes state what the heat value includes. Each
                        ' takes its Boolean directly.
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Warmwasser_enthalten.Wert, 295, 334, 1914, 1951)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Kuehlung_enthalten.Wert, 295, 334, 1998, 2036)

                        'GEG Nichtwohngebaeude - Verbrauchsberechnung
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Zusatzheizung.Wert, 299, 338, 3234, 3272)
                        ' The six electricity-content boxes share the band y 3234 to 3272 and
                        ' differ only in x, so any mix of them can be ticked.
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Warmwasser.Wert, 932, 972, 3234, 3272)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Lueftung.Wert, 1546, 1586, 3234, 3272)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Beleuchtung.Wert, 1990, 2029, 3234, 3272)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Kuehlung.Wert, 2984, 3023, 3234, 3272)
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Sonstiges.Wert, 3475, 3514, 3234, 3272)

                        ' This runs before the table reads Verbrauchserfassung and
                        ' Verbrauchserfassung_Anzahl. Both the table below and the consumption
                        ' overflow pages depend on what is available after this call.
                        Zusammenstellung_NWB_Verbrauchserfassung()


                        ' Three rows of 99.67 fill 3780 to about 4079. Laufzahl is the smaller of
                        ' 3 and the record count, so 1 record gives 1 row and 0 records give none.
                        Laufzahl = 3
                        Hohe_Linie = 99.666664#
                        If .Verbrauchserfassung_Anzahl < Laufzahl Then
                            Laufzahl = .Verbrauchserfassung_Anzahl
                        End If

                        For Laufvariable = 1 To Laufzahl
                            ' Start and end dates go through PDF_Datum_schreiben into the first
                            ' two columns of the row.
                            PDF_Datum_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Laufvariable).Startdatum.Wert, 249, 573, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8)

                            PDF_Datum_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Laufvariable).Enddatum.Wert, 577, 902, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8)

                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Verbrauchserfassung(Laufvariable).Energietraeger_Verbrauch.Wert, 906, 1794, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, 100)

                            ' Like the demand table, zero values are left blank. The primary
                            ' energy factor keeps one decimal, the consumption amounts none.
                            If .Verbrauchserfassung(Laufvariable).Primaerenergiefaktor.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Primaerenergiefaktor.Wert), 1, "", 1798, 2034, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If

                            If .Verbrauchserfassung(Laufvariable).Energieverbrauch.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Energieverbrauch.Wert), 0, "", 2038, 2394, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If
                            If .Verbrauchserfassung(Laufvariable).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Energieverbrauchsanteil_Warmwasser_zentral.Wert), 0, "", 2398, 2754, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If
                            If .Verbrauchserfassung(Laufvariable).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert), 0, "", 2758, 3113, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If
                            If .Verbrauchserfassung(Laufvariable).Energieverbrauchsanteil_Heizung.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Energieverbrauchsanteil_Heizung.Wert), 0, "", 3118, 3474, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If
                            ' The climate factor is the only column here printed with two
                            ' decimals.
                            If .Verbrauchserfassung(Laufvariable).Klimafaktor.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Klimafaktor.Wert), 2, "", 3478, 3673, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If

                            If .Verbrauchserfassung(Laufvariable).Energieverbrauch_Strom.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable).Energieverbrauch_Strom.Wert), 0, "", 3677, 4031, 3780 + Hohe_Linie * (Laufvariable - 1), 3780 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If
                        Next

                        ' The three separator lines are always drawn, whatever the number of
                        ' records.
                        For Laufvariable = 1 To 3
                            PDF_Linie(PDF_Datei_Energiebedarf, 249, 4031, 3780 + Hohe_Linie * Laufvariable, 3780 + Hohe_Linie * Laufvariable, True, 0)
                        Next

                        ' More than three records ticks the continuation mark. The consumption
                        ' overflow pages then show records 4 and up.
                        If .Verbrauchserfassung_Anzahl > 3 Then
                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 300, 331, 4131, 4162)
                        End If
                        ' Primary energy consumption is printed at size 12 with one decimal.
                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Primaerenergieverbrauch.Wert), 1, "", 3019, 3660, 4238, 4375, 12, True, True, 100)

                        ' Treibhausgasemissionen
                        If Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = False Then
                            ' Without additional consumption data the regular emissions value is
                            ' printed. With it,
                            ' Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten is printed in
                            ' the same box instead.
                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 3019, 3660, 4379, 4503, 12, True, True, 100)
                        Else
                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert), 2, "", 3019, 3660, 4379, 4503, 12, True, True, 100)
                        End If

                        'Nutzungskategorie

                        .Gebaeudenutzung_Anzahl = Anzahl_Gebaeudenutzung()

                        ' Up to three usage categories fit on page 3. The count is stored on
                        ' Variable_XML_Import for the later overflow page, and three rows of
                        ' 109.33 fill 4955 to 5283.
                        Laufzahl = 3
                        Hohe_Linie = 109.333336#
                        If .Gebaeudenutzung_Anzahl < Laufzahl Then
                            Laufzahl = .Gebaeudenutzung_Anzahl
                        End If

                        For Laufvariable = 1 To Laufzahl
                            ' Area share and the two comparison values follow the same
                            ' zero-is-blank rule, each with one decimal.
                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Nutzung_Gebaeudekategorie(Laufvariable).Gebaeudekategorie.Wert, 249, 1262, 4955 + Hohe_Linie * (Laufvariable - 1), 4955 + Hohe_Linie * Laufvariable, 8, False, 100)

                            If .Nutzung_Gebaeudekategorie(Laufvariable).Flaechenanteil_Nutzung.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Laufvariable).Flaechenanteil_Nutzung.Wert), 1, "", 1266, 1538, 4955 + Hohe_Linie * (Laufvariable - 1), 4955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If

                            If .Nutzung_Gebaeudekategorie(Laufvariable).Vergleichswert_Waerme.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Laufvariable).Vergleichswert_Waerme.Wert), 1, "", 1542, 1814, 4955 + Hohe_Linie * (Laufvariable - 1), 4955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If
                            If .Nutzung_Gebaeudekategorie(Laufvariable).Vergleichswert_Strom.Wert <> 0 Then
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Laufvariable).Vergleichswert_Strom.Wert), 1, "", 1818, 2090, 4955 + Hohe_Linie * (Laufvariable - 1), 4955 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                            End If

                        Next
                        For Laufvariable = 1 To 3
                            PDF_Linie(PDF_Datei_Energiebedarf, 249, 2090, 4955 + Hohe_Linie * Laufvariable, 4955 + Hohe_Linie * Laufvariable, True, 0)
                        Next Laufvariable
                        ' More than three categories ticks the continuation mark. The single usage
                        ' overflow page then shows categories 4 and up.
                        If .Gebaeudenutzung_Anzahl > 3 Then
                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 300, 331, 5329, 5356)
                        End If

                    End If

                End If
                If Variable_Steuerung.Entwurf = True Then
                    PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
                PDF_Datei_Energiebedarf.EndPage()
            End With
            '##############################################################
            'Seite 4
            aktuelle_Seite += 1
            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Seite_4.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                PDF_Datei_Energiebedarf = Nothing
                Exit Sub
            End If
            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
            PDF_Datei_Energiebedarf.CloseImportFile()

            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

            With Variable_XML_Import
                ' Energieausweis Kopf
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2128, 2616, 422, 516, 10, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)

                ' The recommendation count is set even when recommendations are not possible,
                ' because the overflow loop after the consumption pages reads
                ' Modernisierungsempfehlung_Anzahl in every case.
                .Modernisierungsempfehlung_Anzahl = Anzahl_Modernisierungsempfehlung()
                ' Exactly one of the two answer boxes is ticked: x 2848 when no recommendations
                ' are possible, x 2440 otherwise. Only the second case fills the table.
                If Not .Energieausweis_Daten.Empfehlungen_moeglich.Wert Then
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2848, 2882, 1143, 1177)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2440, 2474, 1143, 1177)
                Else
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2848, 2882, 1143, 1177)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2440, 2474, 1143, 1177)

                    ' Page 4 holds up to five recommendations of height 294 each, from 1926 to
                    ' 3396. With 2 recommendations Laufzahl is 2; with 8 it stays 5, and the rest
                    ' go to overflow pages.
                    Laufzahl = 5
                    Hohe_Linie = 294
                    If .Modernisierungsempfehlung_Anzahl < Laufzahl Then
                        Laufzahl = .Modernisierungsempfehlung_Anzahl
                    End If

                    For Laufvariable = 1 To Laufzahl
                        ' Nummer
                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Modernisierungsempfehlungen(Laufvariable).Nummer.Wert), 0, "", 239, 404, 1926 + Hohe_Linie * (Laufvariable - 1), 1926 + Hohe_Linie * Laufvariable, 9, False, True, 100)
                        ' Bauteile
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable).Bauteil_Anlagenteil.Wert, 428, 912, 1926 + Hohe_Linie * (Laufvariable - 1), 1926 + Hohe_Linie * Laufvariable, 9, False, 100)
                        ' Massnahmen
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable).Massnahmenbeschreibung.Wert, 936, 2572, 1926 + Hohe_Linie * (Laufvariable - 1), 1926 + Hohe_Linie * Laufvariable, 9, False, 100)
                        ' Exactly one box is ticked when the combination text is one of the two
                        ' known strings. Any other text, including an empty one, leaves both boxes
                        ' unwritten.
                        Select Case .Modernisierungsempfehlungen(Laufvariable).Modernisierungskombination.Wert
                            Case "in Zusammenhang mit größerer Modernisierung"
                                ' The checkbox pair sits 48 to 82 units below the top of its row,
                                ' so it moves down with the row by the same multiple of
                                ' Hohe_Linie.
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2696, 2730, 1974 + Hohe_Linie * (Laufvariable - 1), 2008 + Hohe_Linie * (Laufvariable - 1))
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2944, 2978, 1974 + Hohe_Linie * (Laufvariable - 1), 2008 + Hohe_Linie * (Laufvariable - 1))

                            Case "als Einzelmaßnahme"
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2696, 2730, 1974 + Hohe_Linie * (Laufvariable - 1), 2008 + Hohe_Linie * (Laufvariable - 1))
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2944, 2978, 1974 + Hohe_Linie * (Laufvariable - 1), 2008 + Hohe_Linie * (Laufvariable - 1))
                        End Select

                        ' Kosten Amortisation
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable).Amortisation.Wert, 3092, 3400, 1926 + Hohe_Linie * (Laufvariable - 1), 1926 + Hohe_Linie * Laufvariable, 9, False, 100)

                        ' spezifizierte Kosten
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable).spezifische_Kosten.Wert, 3424, 4032, 1926 + Hohe_Linie * (Laufvariable - 1), 1926 + Hohe_Linie * Laufvariable, 9, False, 100)

                    Next Laufvariable

                    ' More than five recommendations ticks the continuation mark. This matches the
                    ' overflow block that starts at recommendation 6.
                    If .Modernisierungsempfehlung_Anzahl > 5 Then
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 316, 347, 3433, 3463)
                    Else
                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 317, 359, 3381, 3423)
                    End If

                End If

                ' The availability text and the additional notes go into fixed boxes. The notes
                ' get the largest box on the page, 264 to 4032 by 4195 to 5599.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Angaben_erhaeltlich.Wert, 1586, 4032, 3682, 3924, 9, False, 100)
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Multiline_mit_AbschneidenEx, .Gebaeudebezogene_Daten.Ergaenzdende_Erlaeuterungen.Wert, 264, 4032, 4195, 5599, 9, False, 100)

                If Variable_Steuerung.Entwurf = True Then
                    PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
                PDF_Datei_Energiebedarf.EndPage()
            End With
            '##############################################################
            'Seite 5
            aktuelle_Seite += 1
            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Seite_5.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                PDF_Datei_Energiebedarf = Nothing
                Exit Sub
            End If
            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
            PDF_Datei_Energiebedarf.CloseImportFile()

            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

            With Variable_XML_Import
                ' Page 5 is always added and gets only the header date and the optional watermark.
                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2128, 2616, 422, 516, 10, False, 100)
                If Variable_Steuerung.Entwurf = True Then
                    PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                End If
                PDF_Datei_Energiebedarf.EndPage()
            End With

            ' Carrier overflow pages exist only for a demand certificate computed by
            ' Bedarfsberechnung-18599, the same case in which page 2 set Energiebedarf_Anzahl.
            Select Case Variable_Steuerung.Berechnungsart
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"
                            ' Versatz is the number of carrier rows page 2 already holds, so
                            ' overflow rows start after it. Both values are set here because each
                            ' overflow block below reuses the same two variables with its own
                            ' numbers.
                            Versatz = 3
                            Zeilen_pro_Seite = 50
                            ' Each pass can add one overflow page holding up to Zeilen_pro_Seite energy
                            ' carriers after the Versatz carriers already shown on page 2. VB
                            ' evaluates the start, end and Step of a For loop once on entry, so
                            ' the step stays 50 even when Zeilen_pro_Seite is lowered inside.
                            ' Laufvariable_Seite runs 0, 50, 100, 150, 200, which gives at most
                            ' five pages and covers carriers up to number 253.
                            For Laufvariable_Seite = 0 To 200 Step Zeilen_pro_Seite
                                With Variable_XML_Import
                                    ' A page is added only while carriers remain past those
                                    ' already shown. Example: 60 carriers pass at 0 (60 > 3) and
                                    ' at 50 (60 > 53) but not at 100, so two pages are added.
                                    If .Energiebedarf_Anzahl > Laufvariable_Seite + Versatz Then
                                        aktuelle_Seite += 1
                                        If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Ueberlauf_Bedarf.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                                            PDF_Datei_Energiebedarf = Nothing
                                            Exit Sub
                                        End If
                                        PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                                        PDF_Datei_Energiebedarf.CloseImportFile()

                                        PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

                                        ' The page number goes into the top right box at size 14.
                                        ' aktuelle_Seite counts every page added so far, so the
                                        ' first carrier overflow page after pages 1 to 5 shows 6.
                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, aktuelle_Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2128, 2616, 422, 516, 10, False, 100)
                                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)

                                        ' The row height comes from the full 50-row grid: 4098 /
                                        ' 50 = 81.96. It is set before Zeilen_pro_Seite can shrink, so
                                        ' a short last page keeps the same row height and its rows
                                        ' are not stretched to fill the box.
                                        Hohe_Linie = 4098 / Zeilen_pro_Seite
                                        ' The last page is shortened to the carriers left. Example
                                        ' with 60: at 0, 60 < 53 is false, so 50 rows show
                                        ' carriers 4 to 53; at 50, 60 < 103, so Zeilen_pro_Seite
                                        ' becomes 60 - 3 - 50 = 7 for carriers 54 to 60.
                                        If .Energiebedarf_Anzahl < Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                            Zeilen_pro_Seite = .Energiebedarf_Anzahl - Versatz - Laufvariable_Seite
                                        End If
                                        For Laufvariable = 1 To Zeilen_pro_Seite
                                            ' Overflow row Laufvariable shows carrier Laufvariable
                                            ' + Laufvariable_Seite + Versatz. Row 1 of the
                                            ' first overflow page is carrier 4, and row 1 of the
                                            ' second is carrier 54.
                                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Energietraegerbezeichnung.Wert, 244, 1760, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, 100)
                                            If .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Heizung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Heizung_spezifisch.Wert), 1, "", 1764, 2054, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If
                                            If .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Trinkwarmwasser_spezifisch.Wert), 1, "", 2058, 2455, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If

                                            If .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Beleuchtung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Beleuchtung_spezifisch.Wert), 1, "", 2459, 2859, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If

                                            If .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Lueftung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Lueftung_spezifisch.Wert), 1, "", 2863, 3183, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If

                                            If .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch.Wert), 1, "", 3187, 3651, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If

                                            If .Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energietraeger(Laufvariable + Laufvariable_Seite + Versatz).Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch.Wert), 1, "", 3654, 4033, 1310 + Hohe_Linie * (Laufvariable - 1), 1310 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If
                                        Next
                                        ' Unlike page 2, separator lines are drawn only for the
                                        ' rows actually filled, so a short last page has a shorter
                                        ' grid.
                                        For Laufvariable = 1 To Zeilen_pro_Seite
                                            PDF_Linie(PDF_Datei_Energiebedarf, 244, 4033, 1310 + Hohe_Linie * Laufvariable, 1310 + Hohe_Linie * Laufvariable, True, 0)
                                        Next Laufvariable

                                        ' The mark is ticked when more carriers follow on another
                                        ' page. With 60 carriers the first page ticks it (60 > 53)
                                        ' and the second does not (60 > 60 is false).
                                        If .Energiebedarf_Anzahl > Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 300, 330, 5495, 5525)
                                        Else
                                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 300, 330, 5495, 5525)

                                        End If

                                        If Variable_Steuerung.Entwurf = True Then
                                            PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                        End If
                                        ' Ends the overflow page inside the If, so a page is
                                        ' opened and closed only when it was actually added.
                                        PDF_Datei_Energiebedarf.EndPage()
                                    End If
                                End With
                            Next


                    End Select

            End Select


            ' ##############################################################
            ' Ergaenzende Gebaeudezonen
            Select Case Variable_Steuerung.Berechnungsart
                ' Zone overflow pages exist under the same demand and 18599 condition as page 2,
                ' which set Zonen_Anzahl.
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"

                            ' Page 2 shows eight zones, so overflow zones start at number 9.
                            ' Zeilen_pro_Seite is set back to 50 here because the carrier loop above
                            ' may have lowered it on its last page.
                            Versatz = 8
                            Zeilen_pro_Seite = 50
                            ' The step stays 50, giving passes 0, 50, 100, 150 and 200: at most
                            ' five pages covering zones up to 258. Example: 20 zones give one page
                            ' whose row count is lowered to 20 - 8 - 0 = 12, zones 9 to 20.
                            For Laufvariable_Seite = 0 To 200 Step Zeilen_pro_Seite
                                With Variable_XML_Import
                                    If .Zonen_Anzahl > Laufvariable_Seite + Versatz Then
                                        aktuelle_Seite += 1
                                        If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Ueberlauf_Gebaeudezonen.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                                            PDF_Datei_Energiebedarf = Nothing
                                            Exit Sub
                                        End If
                                        PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                                        PDF_Datei_Energiebedarf.CloseImportFile()

                                        PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

                                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, aktuelle_Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2129, 2617, 422, 517, 10, False, 100)
                                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3032, 3748, 718, 818, 10, False, 90)

                                        ' Row height is 4200 / 50 = 84, so a full page spans 1189
                                        ' to 5389. As with carriers, it is set before a short last
                                        ' page lowers Zeilen_pro_Seite.
                                        Hohe_Linie = 4200 / Zeilen_pro_Seite
                                        If .Zonen_Anzahl < Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                            Zeilen_pro_Seite = .Zonen_Anzahl - Versatz - Laufvariable_Seite
                                        End If
                                        For Laufvariable = 1 To Zeilen_pro_Seite
                                            ' Here the zone number is the absolute index, row
                                            ' index plus page start plus 8, so numbering goes on
                                            ' from page 2.
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(Laufvariable + Laufvariable_Seite + Versatz), 0, "", 244, 438, 1189 + Hohe_Linie * (Laufvariable - 1), 1189 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable + Laufvariable_Seite + Versatz).Zonenbezeichnung.Wert, 442, 3318, 1189 + Hohe_Linie * (Laufvariable - 1), 1189 + Hohe_Linie * Laufvariable, 8, False, 100)

                                            If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable + Laufvariable_Seite + Versatz).Nettogrundflaeche_Zone.Wert <> 0 Then
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable + Laufvariable_Seite + Versatz).Nettogrundflaeche_Zone.Wert), 1, "", 3322, 3668, 1189 + Hohe_Linie * (Laufvariable - 1), 1189 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If
                                            If .Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable + Laufvariable_Seite + Versatz).Nettogrundflaeche_Zone.Wert <> 0 Then
                                                ' Same percentage as on page 2: zone area divided by
                                                ' the building's net floor area, times 100, with two
                                                ' decimals.
                                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Zone(Laufvariable + Laufvariable_Seite + Versatz).Nettogrundflaeche_Zone.Wert / .Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert * 100), 2, "", 3672, 4032, 1189 + Hohe_Linie * (Laufvariable - 1), 1189 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                            End If

                                        Next
                                        For Laufvariable = 1 To Zeilen_pro_Seite
                                            PDF_Linie(PDF_Datei_Energiebedarf, 244, 4033, 1189 + Hohe_Linie * Laufvariable, 1189 + Hohe_Linie * Laufvariable, True, 0)
                                        Next Laufvariable

                                        ' The continuation mark is ticked only when zones remain
                                        ' after this page. For 20 zones, 20 > 0 + 12 + 8 is false,
                                        ' so it stays unticked.
                                        If .Zonen_Anzahl > Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 308, 338, 5459, 5488)
                                        Else
                                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 308, 338, 5459, 5488)
                                        End If

                                        If Variable_Steuerung.Entwurf = True Then
                                            PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                        End If

                                        PDF_Datei_Energiebedarf.EndPage()
                                    End If
                                End With
                            Next


                    End Select

            End Select
            '##############################################################
            If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) AndAlso (Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) Then
                Versatz = 3
                Zeilen_pro_Seite = 50
                ' Passes run 0, 50, ..., 350, which is eight passes. With three records on page 3,
                ' the overflow pages can show records up to number 403.
                For Laufvariable_Seite = 0 To 364 Step Zeilen_pro_Seite
                    With Variable_XML_Import
                        ' A page is added only while records remain past the three on page 3 plus
                        ' the earlier overflow pages.
                        If .Verbrauchserfassung_Anzahl > Laufvariable_Seite + Versatz Then
                            aktuelle_Seite += 1
                            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Ueberlauf_Verbrauch.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                                PDF_Datei_Energiebedarf = Nothing
                                Exit Sub
                            End If
                            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                            PDF_Datei_Energiebedarf.CloseImportFile()

                            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)
                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, aktuelle_Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2128, 2616, 422, 516, 10, False, 100)
                            PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)

                            ' Row height is 3995 / 50 = 79.9. It is set before Zeilen_pro_Seite may be
                            ' lowered for the last page.
                            Hohe_Linie = 3995 / Zeilen_pro_Seite
                            ' The last page is shortened to the remaining records. Example: 70
                            ' records give 50 rows, records 4 to 53, then 70 - 3 - 50 = 17 rows,
                            ' records 54 to 70.
                            If .Verbrauchserfassung_Anzahl < Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                Zeilen_pro_Seite = .Verbrauchserfassung_Anzahl - Versatz - Laufvariable_Seite
                            End If
                            For Laufvariable = 1 To Zeilen_pro_Seite
                                ' Each record's columns are the same as on page 3, shifted to
                                ' start at y 1389 with the smaller row height.
                                PDF_Datum_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Startdatum.Wert, 249, 573, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8)
                                PDF_Datum_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Enddatum.Wert, 577, 902, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8)
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energietraeger_Verbrauch.Wert, 906, 1793, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, 100)
                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Primaerenergiefaktor.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Primaerenergiefaktor.Wert), 1, "", 1797, 2034, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If

                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauch.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauch.Wert), 0, "", 2037, 2393, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If
                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert), 0, "", 2397, 2753, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If
                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauchsanteil_thermisch_erzeugte_Kaelte.Wert), 0, "", 2757, 3113, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If
                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauchsanteil_Heizung.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauchsanteil_Heizung.Wert), 0, "", 3117, 3474, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If
                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Klimafaktor.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Klimafaktor.Wert), 2, "", 3478, 3678, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If
                                If .Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauch_Strom.Wert <> 0 Then
                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Verbrauchserfassung(Laufvariable + Laufvariable_Seite + Versatz).Energieverbrauch_Strom.Wert), 0, "", 3682, 4032, 1389 + Hohe_Linie * (Laufvariable - 1), 1389 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                End If
                            Next
                            For Laufvariable = 1 To Zeilen_pro_Seite
                                PDF_Linie(PDF_Datei_Energiebedarf, 249, 4032, 1389 + Hohe_Linie * Laufvariable, 1389 + Hohe_Linie * Laufvariable, True, 0)
                            Next

                            ' The mark is ticked only when records remain after this page, the
                            ' same test as in the carrier and zone overflow blocks.
                            If .Verbrauchserfassung_Anzahl > Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 300, 330, 5462, 5492)
                            Else
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 300, 330, 5462, 5492)

                            End If

                            If Variable_Steuerung.Entwurf = True Then
                                PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                            End If

                            PDF_Datei_Energiebedarf.EndPage()

                        End If
                    End With
                Next
            End If

            '##############################################################
            Select Case True
                ' Select Case True runs the first case whose expression is True. Together with the
                ' inner case, this is the same two-part condition used for the consumption
                ' sections.
                Case Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True
                    Select Case True
                        Case Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True
                            ' One page at most: it is added only when there are more than three
                            ' usage categories.
                            If Variable_XML_Import.Gebaeudenutzung_Anzahl > 3 Then
                                aktuelle_Seite += 1
                                If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Ueberlauf_Gebaeudenutzung.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                                    PDF_Datei_Energiebedarf = Nothing
                                    Exit Sub
                                End If
                                PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                                PDF_Datei_Energiebedarf.CloseImportFile()

                                PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

                                With Variable_XML_Import

                                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, aktuelle_Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2128, 2616, 422, 516, 10, False, 100)
                                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3049, 3764, 722, 820, 10, False, 90)
                                    ' Up to 50 more categories are placed here. With 4
                                    ' categories, Laufzahl is 4 - 3 = 1. With 53 or more it stays
                                    ' 50, so the 4th to 53rd appear on this page.
                                    Laufzahl = 50
                                    ' Row height 80.02 times 50 rows gives about 4001, so the grid
                                    ' spans 1299 to 5300.
                                    Hohe_Linie = 80.02
                                    If .Gebaeudenutzung_Anzahl < 53 Then
                                        Laufzahl = .Gebaeudenutzung_Anzahl - 3
                                    End If

                                    For Laufvariable = 1 To Laufzahl
                                        ' Categories are read at index Laufvariable + 3, because
                                        ' the first three were shown on page 3.
                                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Nutzung_Gebaeudekategorie(Laufvariable + 3).Gebaeudekategorie.Wert, 249, 2881, 1299 + Hohe_Linie * (Laufvariable - 1), 1299 + Hohe_Linie * Laufvariable, 8, False, 100)

                                        If .Nutzung_Gebaeudekategorie(Laufvariable + 3).Flaechenanteil_Nutzung.Wert <> 0 Then
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Laufvariable + 3).Flaechenanteil_Nutzung.Wert), 1, "", 2884, 3232, 1299 + Hohe_Linie * (Laufvariable - 1), 1299 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                        End If

                                        If .Nutzung_Gebaeudekategorie(Laufvariable + 3).Vergleichswert_Waerme.Wert <> 0 Then
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Laufvariable + 3).Vergleichswert_Waerme.Wert), 1, "", 3226, 3621, 1299 + Hohe_Linie * (Laufvariable - 1), 1299 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                        End If
                                        If .Nutzung_Gebaeudekategorie(Laufvariable + 3).Vergleichswert_Strom.Wert <> 0 Then
                                            PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Nutzung_Gebaeudekategorie(Laufvariable + 3).Vergleichswert_Strom.Wert), 1, "", 3625, 4033, 1299 + Hohe_Linie * (Laufvariable - 1), 1299 + Hohe_Linie * Laufvariable, 8, False, True, 100)
                                        End If

                                    Next
                                    ' All 50 separator lines are drawn, however many categories
                                    ' are filled.
                                    For Laufvariable = 1 To 50
                                        PDF_Linie(PDF_Datei_Energiebedarf, 249, 4033, 1299 + Hohe_Linie * Laufvariable, 1299 + Hohe_Linie * Laufvariable, True, 0)
                                    Next Laufvariable
                                    If Variable_Steuerung.Entwurf = True Then
                                        PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                    End If
                                    PDF_Datei_Energiebedarf.EndPage()
                                End With
                            End If

                    End Select
            End Select


            '##############################################################
            'Seiten Modernisierungsempfehlungen Überlauf

            Versatz = 5
            Zeilen_pro_Seite = 12
            ' The step is fixed at 12 when the loop starts, so passes run 0, 12 and 24: at most
            ' three pages, covering recommendations up to 5 + 36 = 41.
            For Laufvariable_Seite = 0 To 30 Step Zeilen_pro_Seite
                With Variable_XML_Import

                    ' A page is added when recommendations remain past the five on page 4 and any
                    ' earlier overflow pages. Once a short page has been written, the next pass
                    ' fails this test, because the count is now below its page start plus 5.
                    If .Modernisierungsempfehlung_Anzahl > Laufvariable_Seite + Versatz Then
                        aktuelle_Seite += 1
                        If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis + "/pdf/GEG2023_NWB_Ueberlauf_Modernisierung.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                            PDF_Datei_Energiebedarf = Nothing
                            Exit Sub
                        End If
                        PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                        PDF_Datei_Energiebedarf.CloseImportFile()

                        PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, aktuelle_Seite, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2128, 2616, 422, 516, 10, False, 100)
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3053, 3768, 722, 820, 10, False, 90)

                        ' The answer boxes repeat page 4's choice at this page's coordinates. When
                        ' no recommendations are possible, only the header and these two boxes are
                        ' filled.
                        If Not .Energieausweis_Daten.Empfehlungen_moeglich.Wert Then
                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2425, 2471, 1143, 1176)
                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2833, 2880, 1143, 1176)
                        Else
                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2425, 2471, 1143, 1176)
                            PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2833, 2880, 1143, 1176)

                            ' Rows keep page 4's height of 294, so twelve rows span 1882 to 5410.
                            Hohe_Linie = 294
                            ' Example: 20 recommendations. The first page has 20 ≥ 0 + 12 + 5, so
                            ' it shows a full 12 rows, numbers 6 to 17. The next page has 20 < 29,
                            ' so Zeilen_pro_Seite becomes 20 - 5 - 12 = 3, numbers 18 to 20.
                            If .Modernisierungsempfehlung_Anzahl < Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                Zeilen_pro_Seite = .Modernisierungsempfehlung_Anzahl - Versatz - Laufvariable_Seite
                            End If
                            ' Each row shows recommendation Laufvariable + Laufvariable_Seite + 5,
                            ' so the first overflow page starts at 6 and the second at 18.
                            For Laufvariable = 1 To Zeilen_pro_Seite
                                ' Nummer
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Modernisierungsempfehlungen(Laufvariable + Laufvariable_Seite + Versatz).Nummer.Wert), 0, "", 245, 417, 1882 + Hohe_Linie * (Laufvariable - 1), 1882 + Hohe_Linie * Laufvariable, 9, False, True, 100)
                                ' Bauteile
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable + Laufvariable_Seite + Versatz).Bauteil_Anlagenteil.Wert, 442, 925, 1882 + Hohe_Linie * (Laufvariable - 1), 1882 + Hohe_Linie * Laufvariable, 9, False, 100)
                                ' Massnahmen
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable + Laufvariable_Seite + Versatz).Massnahmenbeschreibung.Wert, 951, 2585, 1882 + Hohe_Linie * (Laufvariable - 1), 1882 + Hohe_Linie * Laufvariable, 9, False, 100)
                                ' The combination boxes follow the same two-string rule as page 4.
                                ' The pair sits 40 to 87 units below the row top.
                                Select Case .Modernisierungsempfehlungen(Laufvariable + Laufvariable_Seite + Versatz).Modernisierungskombination.Wert
                                    Case "in Zusammenhang mit größerer Modernisierung"
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2703, 2750, 1922 + Hohe_Linie * (Laufvariable - 1), 1969 + Hohe_Linie * (Laufvariable - 1))
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2951, 2998, 1922 + Hohe_Linie * (Laufvariable - 1), 1969 + Hohe_Linie * (Laufvariable - 1))
                                    Case "als Einzelmaßnahme"
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 2703, 2750, 1922 + Hohe_Linie * (Laufvariable - 1), 1969 + Hohe_Linie * (Laufvariable - 1))
                                        PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 2951, 2998, 1922 + Hohe_Linie * (Laufvariable - 1), 1969 + Hohe_Linie * (Laufvariable - 1))
                                End Select
                                ' Kosten Amortisation
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable + Laufvariable_Seite + Versatz).Amortisation.Wert, 3106, 3412, 1882 + Hohe_Linie * (Laufvariable - 1), 1882 + Hohe_Linie * Laufvariable, 9, False, 100)
                                ' spezifizierte Kosten 
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Laufvariable + Laufvariable_Seite + Versatz).spezifische_Kosten.Wert, 3439, 4032, 1882 + Hohe_Linie * (Laufvariable - 1), 1882 + Hohe_Linie * Laufvariable, 9, False, 100)

                            Next Laufvariable

                            ' The mark is ticked when more recommendations follow. With 20, the
                            ' first page ticks it (20 > 17) and the second does not (20 > 20 is
                            ' false).
                            If .Modernisierungsempfehlung_Anzahl > Laufvariable_Seite + Zeilen_pro_Seite + Versatz Then
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, True, 317, 359, 5459, 5500)
                            Else
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, False, 317, 359, 5459, 5500)
                            End If

                        End If

                        ' Watermark and EndPage run even when recommendations are not possible,
                        ' because the page was already imported once the count test passed.
                        If Variable_Steuerung.Entwurf = True Then
                            PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                        End If

                        PDF_Datei_Energiebedarf.EndPage()

                    End If
                End With
            Next

            '##############################################################
            'Seiten Energiebedarf

            Select Case Variable_Steuerung.Berechnungsart
                ' The demand Aushang page is added only for Bedarfsberechnung-18599. The
                ' Baubeschreibung and Energieverbrauchsausweis cases add nothing here.
                Case "Energiebedarfsausweis"
                    Select Case Variable_XML_Import.Berechnungsverfahren
                        Case "Bedarfsberechnung-18599"
                            '####################################################################

                            aktuelle_Seite += 1
                            If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Bedarf_Aushang.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                                PDF_Datei_Energiebedarf = Nothing
                                Exit Sub
                            End If
                            PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                            PDF_Datei_Energiebedarf.CloseImportFile()

                            PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

                            With Variable_XML_Import

                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2129, 2617, 422, 517, 10, False, 100)
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CStr(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum)), 641, 1339, 718, 818, 10, False, 100)
                                ' On this page the registration number uses a last argument of 100
                                ' and a box further left than on pages 1 to 4.
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 2770, 3489, 722, 820, 10, False, 100)

                                If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1503, 3262, 1065, 1210, 9, False, 100)
                                Else
                                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1503, 3262, 1065, 1210, 9, False, 100)
                                End If
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1503, 3262, 1214, 1358, 9, False, 100)
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1503, 3262, 1362, 1459, 9, False, 100)
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1503, 3262, 1463, 1606, 9, False, 100)
                                ' Building data repeats page 1 at this template's coordinates,
                                ' with the same empty-description fallback for the category.
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert), 2, "m²", 1503, 3262, 1610, 1706, 9, False, True, 100)

                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1503, 4030, 1710, 1806, 9, False, 100)
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1503, 4030, 1810, 1906, 9, False, 100)

                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1528, 1558, 1939, 1970)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1528, 1558, 2010, 2041)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2695, 2724, 1939, 1970)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2695, 2724, 2010, 2041)

                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1528, 1558, 2103, 2134)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1528, 1558, 2174, 2205)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2695, 2724, 2103, 2134)
                                PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2695, 2724, 2174, 2205)

                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1503, 2647, 2238, 2393, 9, False, 100)
                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2671, 4030, 2238, 2393, 9, False, 100)


                                ' Treibhausgasemissionen
                                PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2635, 2937, 2672, 2775, 10, False, True, 100)

                                ' The primary energy arrow uses the building's value and the
                                ' existing-building maximum, with the same arguments as on page 2
                                ' but in the band 3121 to 3456.
                                PDF_Pfeil_NWB(PDF_Datei_Energiebedarf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_NGF.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Bedarfswerte_NWG.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 3, "Primärenergiebedarf dieses Gebäudes", "", 616, 3697, 3121, 3456)

                                ' The energy breakdown diagram is drawn in the box 471 to 2406 by
                                ' 4007 to 4795.
                                PDF_Diagram_NWB_Energieaufteilung(PDF_Datei_Energiebedarf, 471, 2406, 4007, 4795)

                                PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString(), 3545, 3983, 5427, 5522, 9, False, 100)

                                ' Project picture, issuer block and signature are placed lower
                                ' than on page 1, at y 5132, to match this template.
                                PDF_Grafik_Projekt_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Projekt, 3266, 1065, 764, 639)
                                PDF_Grafik_Aussteller_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 271, 5132, 2500, 300)
                                PDF_Grafik_Unterschrift_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Unterschrift, 3000, 5132, 1000, 300)

                                If Variable_Steuerung.Entwurf = True Then
                                    PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                                End If
                                PDF_Datei_Energiebedarf.EndPage()
                            End With
                        Case "Baubeschreibung"
                            '#################################################################################
                    End Select
                Case "Energieverbrauchsausweis"
            End Select

            '##############################################################
            'Seiten Energieverbrauch

            If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) AndAlso (Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung" Or Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) Then
                ' The consumption Aushang page uses the same two-part condition as page 3's
                ' consumption section and the consumption overflow pages.
                aktuelle_Seite += 1
                If PDF_Datei_Energiebedarf.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GEG2023_NWB_Verbrauch_Aushang.pdf", DynaPDF.TPwdType.ptOpen, vbNullString) < 0 Then
                    PDF_Datei_Energiebedarf = Nothing
                    Exit Sub
                End If
                PDF_Datei_Energiebedarf.ImportPDFFile(aktuelle_Seite, 1, 1)
                PDF_Datei_Energiebedarf.CloseImportFile()

                PDF_Datei_Energiebedarf.EditPage(aktuelle_Seite)

                With Variable_XML_Import

                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, Ausstellungsdatum, 2129, 2617, 422, 517, 10, False, 100)
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CStr(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum)), 641, 1339, 718, 818, 10, False, 100)
                    ' Header and building data repeat the demand Aushang page, with the rows
                    ' shifted a few units up to match this template.
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 2770, 3489, 722, 820, 10, False, 100)

                    If .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert = "" Then
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie.Wert, 1503, 3262, 1053, 1198, 9, False, 100)
                    Else
                        PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Nichtwohngebaeude.Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung.Wert, 1503, 3262, 1053, 1198, 9, False, 100)
                    End If
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1503, 3262, 1202, 1346, 9, False, 100)
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1503, 3262, 1350, 1447, 9, False, 100)
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1503, 3262, 1451, 1594, 9, False, 100)
                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligLinks, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Nettogrundflaeche.Wert), 2, "m²", 1503, 3262, 1598, 1694, 9, False, True, 100)

                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1503, 4030, 1698, 1794, 9, False, 100)
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1503, 4030, 1798, 1894, 9, False, 100)

                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1528, 1558, 1933, 1964)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1528, 1558, 2004, 2035)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2695, 2724, 1933, 1964)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2695, 2724, 2004, 2035)

                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1528, 1558, 2097, 2128)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1528, 1558, 2168, 2199)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2695, 2724, 2097, 2128)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2695, 2724, 2168, 2199)

                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1503, 2647, 2227, 2381, 9, False, 100)
                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.MehrzeiligLinksMitte, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2671, 4030, 2227, 2381, 9, False, 100)

                    ' Pfeildiagramme
                    ' Endenergieverbrauch Wärme
                    PDF_Pfeil_NWB(PDF_Datei_Energiebedarf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Waerme_Vergleichswert.Wert, 2, "Endenergieverbrauch Wärme", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 2981, 3316)
                    ' The heat and electricity arrows use the same values and labels as on page 3,
                    ' in the bands 2981 to 3316 and 3917 to 4252.
                    PDF_Pfeil_NWB(PDF_Datei_Energiebedarf, Lage.Oben, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom.Wert, 1, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Endenergieverbrauch_Strom_Vergleichswert.Wert, 2, "Endenergieverbrauch Strom", "[Pflichtangabe in Immobilienanzeigen]", 616, 3697, 3917, 4252)
                    'GEG Nichtwohngebaeude - Verbrauchsberechnung
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Warmwasser_enthalten.Wert, 301, 340, 3389, 3422)
                    ' The hot-water and cooling inclusion boxes repeat page 3 at this template's
                    ' positions.
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Kuehlung_enthalten.Wert, 301, 340, 3470, 3507)

                    ' The six electricity-content boxes share the band y 4617 to 4653, as on page
                    ' 3 but lower down.
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Zusatzheizung.Wert, 309, 344, 4617, 4653)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Warmwasser.Wert, 939, 977, 4617, 4653)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Lueftung.Wert, 1553, 1592, 4617, 4653)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Beleuchtung.Wert, 1997, 2039, 4617, 4653)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Kuehlung.Wert, 2991, 3029, 4617, 4653)
                    PDF_Auswahl_schreiben(PDF_Datei_Energiebedarf, .Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Strom_Daten.Stromverbrauch_enthaelt_Sonstiges.Wert, 3482, 3520, 4617, 4653)

                    ' Primärenergieverbrauch
                    PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG.Primaerenergieverbrauch.Wert), 1, "", 2962, 3668, 4749, 4888, 12, True, True, 100)

                    ' Treibhausgasemissionen
                    If Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = False Then
                        ' The emissions value is chosen the same way as on page 3: the regular
                        ' value without additional consumption data, the additional-data value
                        ' with it.
                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen.Wert), 2, "", 2962, 3668, 4892, 5020, 12, True, True, 100)
                    Else
                        PDF_Zahl_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, CSng(.Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert), 2, "", 2962, 3668, 4892, 5020, 12, True, True, 100)
                    End If

                    PDF_Text_schreiben(PDF_Datei_Energiebedarf, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString(), 3549, 3983, 5488, 5582, 9, False, 100)

                    PDF_Grafik_Projekt_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Projekt, 3262, 1053, 768, 641)
                    PDF_Grafik_Aussteller_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 271, 5193, 2500, 300)
                    PDF_Grafik_Unterschrift_schreiben(PDF_Datei_Energiebedarf, Variable_Steuerung.Bild_Unterschrift, 3000, 5193, 1000, 300)

                    If Variable_Steuerung.Entwurf = True Then
                        PDF_Text_im_Winkel_schreiben(PDF_Datei_Energiebedarf, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
                    End If
                    PDF_Datei_Energiebedarf.EndPage()
                End With

            End If

            '##################################################################################################

            PDF_Datei_Energiebedarf.SetDocInfoA(DynaPDF.TDocumentInfo.diCreator, My.Settings.Creator)
            ' Document properties come from My.Settings and are set after all pages are finished,
            ' just before saving.
            PDF_Datei_Energiebedarf.SetDocInfoA(DynaPDF.TDocumentInfo.diSubject, My.Settings.Subject)
            PDF_Datei_Energiebedarf.SetDocInfoA(DynaPDF.TDocumentInfo.diTitle, My.Settings.Title)
            PDF_Datei_Energiebedarf.SetDocInfoA(DynaPDF.TDocumentInfo.diAuthor, My.Settings.Author)
            PDF_Datei_Energiebedarf.SetDocInfoA(DynaPDF.TDocumentInfo.diProducer, My.Settings.Producer)
            PDF_Datei_Energiebedarf.SetDocInfoA(DynaPDF.TDocumentInfo.diKeywords, My.Settings.Keywords)
            ' Makes PDF viewers show the document title from the properties instead of the file
            ' name.
            PDF_Datei_Energiebedarf.SetViewerPreferences(DynaPDF.TViewerPreference.vpDisplayDocTitle, DynaPDF.TViewPrefAddVal.avNone)

            Aktionlog("Es wird eine PDF erstellt.")

            ' When enabled, the output name gets _Energieausweis_ and the registration number
            ' added before its extension. This changes Variable_Steuerung.Ausgabedatei itself, so
            ' later readers of that field see the new name.
            If Variable_Steuerung.PDF_Registriernummer = True Then
                Dim DateiInfo = New FileInfo(Variable_Steuerung.Ausgabedatei)
                Dim Endung As String = DateiInfo.Extension
                ' Only the file name part is used. Example: Ausweis.pdf has extension .pdf, so
                ' Remove(7, 4) leaves Ausweis, and the result is Ausweis_Energieausweis_ plus the
                ' number plus .pdf. A name without an extension keeps its full text.
                Dim Dateiname As String = DateiInfo.Name.Remove(DateiInfo.Name.Length - Endung.Length, Endung.Length)
                Variable_Steuerung.Ausgabedatei = Dateiname & "_Energieausweis_" & Variable_Steuerung.Registriernummer & Endung
            End If
            ' Saving is tried only while the document is still open. If it is not, nothing is
            ' written and nothing is logged.
            If PDF_Datei_Energiebedarf.HaveOpenDoc() = True Then
                ' The output path is joined with a backslash. Ausgabepfad should therefore not end
                ' with one, or the path gets two.
                Dim PDFDatei_Pfad_Name As String = Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei
                ' OpenOutputFile returns False when the file cannot be opened for writing. That
                ' case is logged with the same message as a failed close.
                If PDF_Datei_Energiebedarf.OpenOutputFile(PDFDatei_Pfad_Name) Then
                    ' Writes and closes the document with an empty first password, PDF_Passwort as
                    ' the second, a 128-bit AES key and the rsModify restriction.
                    If PDF_Datei_Energiebedarf.CloseFileEx("", PDF_Passwort, DynaPDF.TKeyLen.klAES128, DynaPDF.TRestrictions.rsModify) = True Then
                        ' Speicher_freigeben runs only after a successful close.
                        Speicher_freigeben()
                        If PDF_offnen Then
                            Dim proc As New Process
                            proc.StartInfo.FileName = PDFDatei_Pfad_Name
                            ' Starting the PDF file path opens it in its associated program. If a
                            ' process is started, this thread waits in one-second steps until it
                            ' exits, so the method does not return while the viewer is open. When
                            ' Start returns False, there is no wait.
                            If proc.Start() Then
                                While Not proc.WaitForExit(1000)
                                End While
                            End If
                        End If
                    Else
                        Fehlerlog("Klasse_Energieausweis_NWB_2023.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbCrLf & vbCrLf & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
                    End If
                Else
                    Fehlerlog("Klasse_Energieausweis_NWB_2023.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbCrLf & vbCrLf & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
                End If
            End If

        Catch ex As Exception
            ' Any exception from building or saving ends here and is handed to Fehlerfenster.
            ' Pages already built are not saved.
            Fehlerfenster("Klasse_Energieausweis_NWB_2023_PDF", ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the error callback registered at the start. It logs each error and returns 0.
    ''' </summary>
    Private Function PDFError(Data As IntPtr, ErrCode As Integer, ErrMessage As IntPtr, ErrType As Integer) As Integer
        ' The error message pointer is read as a null-terminated ANSI string and logged together
        ' with the error code.
        Fehlerlog("Klasse_Energieausweis_NWB_2023.PDFError", "DynaPDF Fehler " & ErrCode & ": " & System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ErrMessage))
        Return 0
    End Function

End Class
