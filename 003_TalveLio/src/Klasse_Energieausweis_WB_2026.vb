' Fills a multi-page energy certificate PDF from DynaPDF page templates, taking its data from the
' shared objects Variable_XML_Import and Variable_Steuerung, and adds overflow pages when
' consumption records or modernisation recommendations exceed the rows the fixed pages hold. Each
' page follows the same cycle: open a template from the pdf folder under Arbeitsverzeichnis,
' import it as page SeitenCnt, edit it, draw text, numbers, tick boxes and lines through the PDF_*
' helper routines, then EndPage. The page counter and the row variables are shared by all
' sections, so their order matters; for example, page 4 stores Modernisierungsempfehlung_Anzahl,
' which the later overflow loop reads. At the end the document properties are set, the file name
' may get the registration number, and the file is written encrypted and can be opened in a viewer
' while the call waits. A template that cannot be opened ends the run without saving, and any
' exception goes to Fehlerfenster.
Option Explicit On
Imports System.IO
Imports TalveLio.DynaPDF

''' <summary>
''' Holds only the PDF builder and its error callback; all input data come from shared objects
''' outside the class.
''' </summary>
Public Class Klasse_Energieausweis_WB_2026

	''' <summary>
	''' Entry point for the whole document. PDF_offnen only affects the end: when it is True and the
	''' save succeeds, the saved file is started and this call does not return until that process
	''' exits. Failures are either logged through Fehlerlog or end in Fehlerfenster, and nothing is
	''' returned to tell the caller whether a file was written.
	''' </summary>
	Sub Energieausweis_PDF_erzeugen(ByVal PDF_offnen As Boolean)
		Try


#Region "Variablen"
			' Fixed string written into the top box of every page, the overflow pages included; it
			' is not derived from Ausstellungsdatum.
			Dim Gueltigkeitsdatum As String = "23.07.2026"
			' Zaehler, Versatz, Max_Zeilen, Zeilen_pro_Seite, Anzahl_Zeilen and Zeilenhoehe are
			' reused by several table sections below, so each section sets the ones it needs
			' before its loop instead of relying on earlier values.
			Dim Zaehler As Integer
			Dim Versatz As Integer
			Dim Max_Zeilen As Integer
			' Counts the pages already created; every section increments it before importing, so
			' it always holds the number of the page being filled.
			Dim SeitenCnt As Integer = 0
			Dim Zeilen_pro_Seite As Integer
			Dim Anzahl_Zeilen As Integer
			Dim Zeilenhoehe As Single
#End Region

#Region "PDF-Dokument anlegen"
			' One DynaPDF instance holds the whole document from here until CloseFileEx writes it
			' out; the license key comes from the application settings.
			Dim PDF_1 As New TalveLio.DynaPDF.Modul_DynaPDF
			PDF_1.SetLicenseKey(My.Settings.PDF_Key)
			PDF_1.CreateNewPDF(Nothing)
			' Errors raised inside the library go to PDFError, which only logs them, so each call
			' that can fail is also checked through its return value.
			PDF_1.SetOnErrorProc(AddressOf PDFError)

			' All quality levels use PDF 1.4 and JPEG quality 70; only the resolution differs: 0
			' gives 150, 1 gives 300, 2 gives 600, and any other value falls back to 300. The
			' results go into shared PDF_* variables that are applied right after, together with a
			' compression filter and level that are not set here.
			Select Case Variable_Steuerung.Ausgabequalitaet
				Case 0
					PDF_PDFVersion = TPDFVersion.pvPDF_1_4
					PDF_JPEGQuality = 70
					PDF_Resolution = 150
				Case 1
					PDF_PDFVersion = TPDFVersion.pvPDF_1_4
					PDF_JPEGQuality = 70
					PDF_Resolution = 300
				Case 2
					PDF_PDFVersion = TPDFVersion.pvPDF_1_4
					PDF_JPEGQuality = 70
					PDF_Resolution = 600
				Case Else
					PDF_PDFVersion = TPDFVersion.pvPDF_1_4
					PDF_JPEGQuality = 70
					PDF_Resolution = 300
			End Select

				PDF_1.SetPDFVersion(PDF_PDFVersion)
				PDF_1.SetJPEGQuality(PDF_JPEGQuality)
				PDF_1.SetResolution(PDF_Resolution)
				PDF_1.SetCompressionFilter(PDF_CompressionFilter)
				PDF_1.SetCompressionLevel(PDF_CompressionLevel)

			PDF_1.CreateNewPDF(Nothing)
			' With top-down coordinates the y values passed below grow downwards from the top of
			' the page, so a box from 422 to 516 lies above one from 722 to 822.
			PDF_1.SetPageCoords(TPageCoord.pcTopDown)
			' ifImportAsPage makes ImportPDFFile turn the template into a page of this document,
			' and ifImportAll brings over everything the template contains.
			PDF_1.SetImportFlags(TImportFlags.ifImportAll Or TImportFlags.ifImportAsPage)
#End Region

#Region "Seite 1"
			' Page 1 brings the counter to 1. The same import block repeats for every page: a
			' negative OpenImportFile result means the template could not be opened, and the Sub
			' then drops the document and returns without saving anything, including the pages
			' already built.
			SeitenCnt += 1

			If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Seite_1.pdf", TPwdType.ptOpen, Nothing) < 0) Then
				PDF_1 = Nothing
				Exit Sub
			End If
			' Imports the template as page SeitenCnt at scale 1, then EditPage reopens that page
			' so the helper calls draw on it; EndPage must close it before the next template is
			' opened.
			PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
			PDF_1.CloseImportFile()
			PDF_1.EditPage(SeitenCnt)

			' Inside this With block a leading dot refers to Variable_XML_Import, while
			' Variable_Steuerung is always named in full.
			With Variable_XML_Import
#Region "Ausstellungsdatum"
				' Top box: the fixed Gueltigkeitsdatum string, centred in its box without
				' clipping.
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
#End Region
#Region "Registriernummer"
				' Writes the issue date moved forward by ten years with DateAdd; CStr converts it,
				' so its format follows the current culture.
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, CStr(DateAdd(DateInterval.Year, 10, Variable_Steuerung.Ausstellungsdatum)), 619, 2079, 722, 820, 10, False, 100)
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)
#End Region
#Region "Berechnungsgrundlage"
				' The building type line depends on both the certificate kind and the procedure:
				' each demand procedure reads the Anbaugrad from its own data block and joins it
				' with a comma, the consumption procedure prints the type alone, and a procedure
				' not listed leaves the box empty.
				Select Case Variable_Steuerung.Berechnungsart
					Case "Energiebedarfsausweis"
						Select Case .Berechnungsverfahren
							Case "Bedarfsberechnung-4108-4701"
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Wohngebaeude.Gebaeudetyp.Wert & ", " & .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_4108_4701.Wohngebaeude_Anbaugrad.Wert, 1484, 3241, 1065, 1250, 9, False, 100)
							Case "Bedarfsberechnung-18599"
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Wohngebaeude.Gebaeudetyp.Wert & ", " & .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Wohngebaeude_Anbaugrad.Wert, 1484, 3241, 1065, 1250, 9, False, 100)
							Case "Bedarfsberechnung-easy"
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Wohngebaeude.Gebaeudetyp.Wert & ", " & .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_easy.Wohngebaeude_Anbaugrad.Wert, 1484, 3241, 1065, 1250, 9, False, 100)
						End Select
					Case "Energieverbrauchsausweis"
						Select Case .Berechnungsverfahren
							Case "Verbrauchsberechnung"
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksOben, .Energieausweis_Daten.Wohngebaeude.Gebaeudetyp.Wert, 1484, 3241, 1065, 1250, 9, False, 100)
						End Select
				End Select
#End Region
#Region "Gebaeudeadresse"
				' Written as street and number, a comma, then postcode, a space and town.
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Gebaeudeadresse_Strasse_Nr.Wert & ", " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Postleitzahl.Wert & " " & .Gebaeudebezogene_Daten.Gebaeudeadresse_Ort.Wert, 1484, 3241, 1254, 1441, 9, False, 100)
#End Region
#Region "Gebäudeteil"
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Gebaeudeteil.Wert, 1484, 3241, 1445, 1542, 9, False, 100)
#End Region
#Region "Baujahr Gebäude"
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Gebaeude.Wert, 1484, 3241, 1546, 1643, 9, False, 100)
#End Region
#Region "Baujahr Wärmeerzeuger"
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Baujahr_Waermeerzeuger.Wert, 1484, 3241, 1647, 1832, 9, False, 100)
#End Region
#Region "Anzahl Wohneinheiten"
				Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Wohngebaeude.Anzahl_Wohneinheiten.Wert, 0, "", 1484, 1897, 1836, 1932, 9, False, True, 100)
#End Region
#Region "Gebäudenutzfläche"
				' Only consumption certificates also mark whether the floor area was derived from
				' living space; demand certificates leave that box untouched.
				Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Gebaeudenutzflaeche.Wert, 2, "m²", 1484, 1897, 1938, 2034, 9, False, True, 100)
				Select Case Variable_Steuerung.Berechnungsart
					Case "Energieverbrauchsausweis"
						Select Case .Berechnungsverfahren
							Case "Verbrauchsberechnung"
								Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Wohngebaeude.Verbrauchswerte.Flaechenermittlung_AN_aus_Wohnflaeche.Wert, 1947, 1977, 1973, 2003)
						End Select
				End Select
#End Region
#Region "Heizung"
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Heizung.Wert, 1484, 4031, 2038, 2132, 9, False, 100)
#End Region
#Region "Warmwasser"
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Energieausweis_Daten.wesentliche_Energietraeger_Warmwasser.Wert, 1484, 4031, 2136, 2230, 9, False, 100)
#End Region
#Region "Erneuerbare Energien"
				' Renewable energy type and use share one row split into two boxes at different x
				' ranges; each text gets its label prefixed before it is written.
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.Multiline_mit_AbschneidenEx2, "Art: " & .Energieausweis_Daten.Erneuerbare_Art.Wert, 1484, 2483, 2234, 2420, 9, False, 100)
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.Multiline_mit_AbschneidenEx2, "Verwendung: " & .Energieausweis_Daten.Erneuerbare_Verwendung.Wert, 2509, 4031, 2234, 2420, 9, False, 100)
#End Region
#Region "Fensterlüftung"
				' Each ventilation and cooling box takes its Boolean straight from the data, so
				' several can be ticked at once; nothing here limits them to a single choice.
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Lueftungsart_Fensterlueftung.Wert, 1509, 1539, 2472, 2502)
#End Region
#Region "Schachtlüftung durch Gebäudeschacht"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Lueftungsart_Schachtlueftung.Wert, 1509, 1539, 2550, 2579)
#End Region
#Region "Anlage mit Wärmerückgewinnung"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Lueftungsart_Anlage_m_WRG.Wert, 2511, 2541, 2472, 2502)
#End Region
#Region "Anlage ohne Wärmerückgewinnung"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Lueftungsart_Anlage_o_WRG.Wert, 2511, 2541, 2550, 2579)
#End Region
#Region "passive Kühlung"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Kuehlungsart_passive_Kuehlung.Wert, 1509, 1539, 2674, 2704)
#End Region
#Region "gelieferte Kaelte"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Kuehlungsart_gelieferte_Kaelte.Wert, 1509, 1539, 2752, 2781)
#End Region
#Region "Kuehlung mit Strom erzeugt"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Kuehlungsart_Strom.Wert, 2511, 2541, 2674, 2704)
#End Region
#Region "Kuehlung mit Waerme erzeugt"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Kuehlungsart_Waerme.Wert, 2511, 2541, 2752, 2781)
#End Region
#Region "Klimaanlage"
				' Count and inspection due date are printed only when the system is not marked as
				' exempt and at least one unit is recorded; otherwise both boxes stay empty. The
				' due date uses the short date format of the current culture.
				If .Energieausweis_Daten.Keine_inspektionspflichtige_Anlage.Wert = False And .Energieausweis_Daten.Anzahl_Klimanlagen.Wert > 0 Then
					Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, .Energieausweis_Daten.Anzahl_Klimanlagen.Wert, 0, "Stck.", 1703, 2109, 2845, 2926, 9, False, True, 100)
					Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, FormatDateTime(.Energieausweis_Daten.Faelligkeitsdatum_Inspektion.Wert, DateFormat.ShortDate), 3226, 4031, 2845, 2926, 9, False, 100)
				End If
#End Region
#Region "Historie"
				' For the issue reason exactly one of the four boxes is passed True and the other
				' three False; a value outside the four listed cases draws none of them.
				Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
					Case "Neubau"
						Call PDF_Auswahl_schreiben(pdf_1, True, 1509, 1539, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, False, 2437, 2466, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, False, 1509, 1539, 3056, 3089)
						Call PDF_Auswahl_schreiben(pdf_1, False, 3292, 3331, 2978, 3007)
					Case "Modernisierung-Erweiterung"
						Call PDF_Auswahl_schreiben(pdf_1, False, 1509, 1539, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, True, 2437, 2466, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, False, 1509, 1539, 3056, 3089)
						Call PDF_Auswahl_schreiben(pdf_1, False, 3292, 3331, 2978, 3007)
					Case "Vermietung-Verkauf"
						Call PDF_Auswahl_schreiben(pdf_1, False, 1509, 1539, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, False, 2437, 2466, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, True, 1509, 1539, 3056, 3089)
						Call PDF_Auswahl_schreiben(pdf_1, False, 3292, 3331, 2978, 3007)
					Case "Sonstiges"
						Call PDF_Auswahl_schreiben(pdf_1, False, 1509, 1539, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, False, 2437, 2466, 2978, 3007)
						Call PDF_Auswahl_schreiben(pdf_1, False, 1509, 1539, 3056, 3089)
						Call PDF_Auswahl_schreiben(pdf_1, True, 3292, 3331, 2978, 3007)
				End Select
#End Region
#Region "Berechnungsart"
				' The demand and consumption boxes are set as a pair; an unknown Berechnungsart
				' draws neither.
				Select Case Variable_Steuerung.Berechnungsart
					Case "Energiebedarfsausweis"
						Call PDF_Auswahl_schreiben(pdf_1, True, 319, 349, 3771, 3800)
						Call PDF_Auswahl_schreiben(pdf_1, False, 319, 349, 3971, 4000)
					Case "Energieverbrauchsausweis"
						Call PDF_Auswahl_schreiben(pdf_1, False, 319, 349, 3771, 3800)
						Call PDF_Auswahl_schreiben(pdf_1, True, 319, 349, 3971, 4000)
				End Select
#End Region
#Region "Datenerhebung"
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Datenerhebung_Eigentuemer.Wert, 2118, 2148, 4176, 4206)
				Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Datenerhebung_Aussteller.Wert, 3177, 3207, 4176, 4206)
#End Region
#Region "Zusätzliche Informationen"
				Call PDF_Auswahl_schreiben(pdf_1, .Gebaeudebezogene_Daten.Zusatzinfos_beigefuegt.Wert, 317, 347, 4292, 4323)
#End Region
#Region "Ort, Datum"
				' The place-and-date field receives only the issue date in short date form.
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, FormatDateTime(Variable_Steuerung.Ausstellungsdatum, DateFormat.ShortDate).ToString, 3545, 3983, 5364, 5458, 9, False, 100)
#End Region
				' Project picture, issuer block, signature and QR code are drawn by helpers that
				' take an image or text from Variable_Steuerung and a position; the issuer block
				' also receives the name and address fields from the import.
				Call PDF_Grafik_Projekt_schreiben(pdf_1, Variable_Steuerung.Bild_Projekt, 3241, 1065, 790, 973)
#Region "Ort, Datum und Aussteller"
				Call PDF_Grafik_Aussteller_schreiben(pdf_1, Variable_Steuerung.Bild_Aussteller, .Gebaeudebezogene_Daten.Aussteller_Bezeichnung.Wert, .Gebaeudebezogene_Daten.Ausstellervorname.Wert, .Gebaeudebezogene_Daten.Ausstellername.Wert, .Gebaeudebezogene_Daten.Aussteller_Strasse_Nr.Wert, .Gebaeudebezogene_Daten.Aussteller_PLZ.Wert, .Gebaeudebezogene_Daten.Aussteller_Ort.Wert, 300, 5071, 2500, 300)
#End Region
#Region "Unterschrift"
				Call PDF_Grafik_Unterschrift_schreiben(pdf_1, Variable_Steuerung.Bild_Unterschrift, 3000, 5060, 1000, 300)
#End Region
				Call PDF_Grafik_QR_Code_schreiben(PDF_1, Variable_Steuerung.QR_Code_Bezeichnung, Variable_Steuerung.QR_Code_Link)
			End With
#Region "Entwurf"
				' Draft pages get the word ENTWURF at -45 degrees across the box 0 to 2100 by 0 to
				' 2970; it is drawn after the page content, and the same block repeats on every
				' page below.
				If Variable_Steuerung.Entwurf = True Then
					Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
				End If
#End Region
				PDF_1.EndPage()
#End Region
#Region "Seite 2"
				' Page 2 is imported for every certificate, but it is filled only for demand
				' certificates using the 18599 procedure; the other procedures get the bare
				' template, plus the watermark if set.
				SeitenCnt += 1
				If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Seite_2.pdf", TPwdType.ptOpen, Nothing) < 0) Then
					PDF_1 = Nothing
					Exit Sub
				End If
				PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
				PDF_1.CloseImportFile()
				PDF_1.EditPage(SeitenCnt)

				With Variable_XML_Import
					Select Case Variable_Steuerung.Berechnungsart
						Case "Energiebedarfsausweis"
#Region "Ausstellungsdatum"
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
#End Region
#Region "Registriernummer"
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)
#End Region
							Select Case .Berechnungsverfahren
								Case "Bedarfsberechnung-18599"
#Region "Emissionswert"
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Treibhausgasemissionen.Wert, 2, "", 2622, 3025, 1124, 1226, 10, False, True, 100)
#End Region
#Region "Energiebedarf"
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Endenergiebedarf_Gesamt.Wert, 1, "", 3103, 3643, 3013, 3184, 12, True, True, 100)
#End Region
#Region "_Wohngebäude Neubau"
									' The comparison block is filled only for new buildings and
									' extensions. Variable_Steuerung.Neubau then picks which
									' maximum value is printed: 0 takes the existing-building
									' value, 1 the new-building value, and any other value prints
									' none.
									Select Case .Energieausweis_Daten.Ausstellungsanlass.Wert
										Case "Neubau", "Modernisierung-Erweiterung"
#Region "Woh-1"
											Select Case Variable_Steuerung.Neubau
												Case 0
													Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Primaerenergiebedarf_Hoechstwert_Bestand.Wert, 1, "", 1657, 1880, 2416, 2518, 9, False, True, 100)
												Case 1
													Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Primaerenergiebedarf_Hoechstwert_Neubau.Wert, 1, "", 1657, 1880, 2416, 2518, 9, False, True, 100)
											End Select
#End Region
#Region "Woh-3a"
											Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.spezifischer_Transmissionswaermetransferkoeffizient_Ist.Wert, 2, "", 531, 753, 2668, 2771, 9, False, True, 100)
#End Region
#Region "Woh-3c"
											Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.spezifischer_Transmissionswaermetransferkoeffizient_Hoechstwert.Wert, 2, "", 1657, 1880, 2668, 2771, 9, False, True, 100)
#End Region
#Region "Woh-4a"
											Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Primaerenergiebedarf_AN.Wert, 1, "", 531, 753, 2416, 2518, 9, False, True, 100)
#End Region
#Region "Woh-4d"
											Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Sommerlicher_Waermeschutz.Wert, 1387, 1417, 2863, 2893)
#End Region
									End Select
#End Region
#Region "_Aufdruck Art des Verfahrens"
									' The procedure boxes are partly fixed: the first is always
									' ticked and the second cleared, and only the third follows
									' Vereinfachte_Datenaufnahme.
									Call PDF_Auswahl_schreiben(pdf_1, True, 2346, 2376, 2311, 2341)
									Call PDF_Auswahl_schreiben(pdf_1, False, 2346, 2376, 2396, 2426)
									Call PDF_Auswahl_schreiben(pdf_1, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Vereinfachte_Datenaufnahme.Wert, 2346, 2376, 2480, 2510)
#End Region
#Region "Pfeil"
									' Both arrows share the scale area 543 to 3623 by 1535 to
									' 1874; Lage.Oben and Lage.Unten select the side for each, and
									' each carries its label and a value with one decimal.
									Call PDF_Pfeil_WB(pdf_1, Lage.Oben, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Endenergiebedarf_Gesamt.Wert, 1, "Endenergiebedarf dieses Gebäudes", 543, 3623, 1535, 1874)
									Call PDF_Pfeil_WB(pdf_1, Lage.Unten, .Energieausweis_Daten.Wohngebaeude.Bedarfswerte_18599.Primaerenergiebedarf_AN.Wert, 1, "Primärenergiebedarf dieses Gebäudes", 543, 3623, 1535, 1874)
#End Region
							End Select
					End Select
				End With

#Region "_Wasserzeichen Entwurf"
				If Variable_Steuerung.Entwurf = True Then
					Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
				End If
#End Region
				PDF_1.EndPage()
#End Region
#Region "Seite 3"
				' Page 3 is always added, but it receives data only for consumption certificates
				' or when additional consumption data exist.
				SeitenCnt += 1
				If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Seite_3.pdf", TPwdType.ptOpen, Nothing) < 0) Then
					PDF_1 = Nothing
					Exit Sub
				End If
				PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
				PDF_1.CloseImportFile()
				PDF_1.EditPage(SeitenCnt)

				With Variable_XML_Import

					' The inner test also requires the consumption procedure unless
					' Zusaetzliche_Verbrauchsberechnung is set, so that flag alone is enough to
					' pass both tests.
					If (Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis") Or (Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) Then
#Region "Ausstellungsdatum"
						Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
#End Region
#Region "Registriernummer"
						Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)
#End Region
						If (.Berechnungsverfahren = "Verbrauchsberechnung") Or (Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True) Then
#Region "Emissionswert"
							' With additional consumption data, the emission value comes from a
							' separate field for that data instead of the main one.
							If Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = False Then
								Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Treibhausgasemissionen.Wert, 2, "", 2649, 2952, 1105, 1198, 10, False, True, 100)
							Else
								Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert, 2, "", 2649, 2952, 1105, 1198, 10, False, True, 100)
							End If
#End Region
#Region "Pfeil"
							Call PDF_Pfeil_WB(pdf_1, Lage.Oben, .Energieausweis_Daten.Wohngebaeude.Verbrauchswerte.Mittlerer_Endenergieverbrauch.Wert, 1, "Endenergieverbrauch dieses Gebäudes", 550, 3630, 1517, 1856)
							Call PDF_Pfeil_WB(pdf_1, Lage.Unten, .Energieausweis_Daten.Wohngebaeude.Verbrauchswerte.Mittlerer_Primaerenergieverbrauch.Wert, 1, "Primärenergieverbrauch dieses Gebäudes", 550, 3630, 1517, 1856)
#End Region
#Region "EEV-1a"
							Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Energieausweis_Daten.Wohngebaeude.Verbrauchswerte.Mittlerer_Endenergieverbrauch.Wert, 1, "", 3159, 3661, 2195, 2357, 12, False, True, 100)
#End Region
#Region "Verbrauchstabelle"
							' Zusammenstellung_WB_Verbrauchserfassung runs before
							' Verbrauchserfassung_Anzahl and the entries are read, so the table
							' shows whatever that call leaves there.
							Call Zusammenstellung_WB_Verbrauchserfassung()
							' Page 3 holds at most six records in a 599-unit band starting at
							' 2815, so each row is 599 / 6 = 99.83 units tall; row 2, for example,
							' spans about 2914.8 to 3014.7. With fewer than six records only those
							' rows are written, and with none the loop body never runs.
							Anzahl_Zeilen = 6
							Zeilenhoehe = 599 / 6
							If .Verbrauchserfassung_Anzahl < 6 Then
								Anzahl_Zeilen = .Verbrauchserfassung_Anzahl
							End If
							' Records are read from index 1; the two non-breaking spaces indent
							' the energy carrier text inside its cell. Consumption, hot-water
							' share, heating share and climate factor are skipped when zero, which
							' leaves the cell blank instead of showing 0.
							For Zaehler = 1 To Anzahl_Zeilen
								Call PDF_Datum_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Startdatum.Wert, 245, 572, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8)
								Call PDF_Datum_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Enddatum.Wert, 576, 902, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8)
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Verbrauchserfassung(Zaehler).Energietraeger_Verbrauch.Wert, 906, 2469, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8, False, 100)
								Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Primaerenergiefaktor.Wert, 1, "", 2473, 2709, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8, False, True, 100)
								If .Verbrauchserfassung(Zaehler).Energieverbrauch.Wert <> 0 Then
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Energieverbrauch.Wert, 0, "", 2713, 3069, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8, False, True, 100)
								End If
								If .Verbrauchserfassung(Zaehler).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Energieverbrauchsanteil_Warmwasser_zentral.Wert, 0, "", 3073, 3429, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8, False, True, 100)
								End If
								If .Verbrauchserfassung(Zaehler).Energieverbrauchsanteil_Heizung.Wert <> 0 Then
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Energieverbrauchsanteil_Heizung.Wert, 0, "", 3433, 3789, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8, False, True, 100)
								End If
								If .Verbrauchserfassung(Zaehler).Klimafaktor.Wert <> 0 Then
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Zaehler).Klimafaktor.Wert, 2, "", 3793, 4032, 2815 + Zeilenhoehe * (Zaehler - 1), 2815 + Zeilenhoehe * (Zaehler), 8, False, True, 100)
								End If
							Next
							' All six separator lines are drawn even when fewer records exist,
							' each 5 units above a row's lower edge; the first, for example, lies
							' at 2810 + 99.83 = 2909.8.
							For Zaehler = 1 To 6
								Call PDF_Linie(PDF_1, 245, 4032, 2810 + Zeilenhoehe * (Zaehler), 2810 + Zeilenhoehe * (Zaehler), True, 0)
							Next
							' The box at the table foot is ticked when more than six records
							' exist, which is exactly when the overflow section adds consumption
							' pages.
							If .Verbrauchserfassung_Anzahl > 6 Then
								Call PDF_Auswahl_schreiben(pdf_1, True, 300, 330, 3462, 3492)
							Else
								Call PDF_Auswahl_schreiben(pdf_1, False, 300, 330, 3462, 3492)
							End If
#End Region
						End If
					End If

				End With

#Region "_Wasserzeichen Entwurf"
				If Variable_Steuerung.Entwurf = True Then
					Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
				End If
#End Region
				PDF_1.EndPage()
#End Region
#Region "Seite 4"
				SeitenCnt += 1
				If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Seite_4.pdf", TPwdType.ptOpen, Nothing) < 0) Then
					PDF_1 = Nothing
					Exit Sub
				End If
				PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
				PDF_1.CloseImportFile()
				PDF_1.EditPage(SeitenCnt)

				With Variable_XML_Import
#Region "Ausstellungsdatum"
					Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
#End Region
#Region "Registriernummer"
					Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3042, 3758, 722, 822, 10, False, 90)
#End Region
					' Stores the recommendation count on Variable_XML_Import; the modernisation
					' overflow section later reads it from there, so this page must be built
					' before that section runs.
					.Modernisierungsempfehlung_Anzahl = Anzahl_Modernisierungsempfehlung()
					' Empfehlungen_moeglich picks which of the two boxes is ticked; rows are
					' written only when recommendations are possible.
					If .Energieausweis_Daten.Empfehlungen_moeglich.Wert = False Then
						Call PDF_Auswahl_schreiben(pdf_1, False, 2425, 2472, 1134, 1180)
						Call PDF_Auswahl_schreiben(pdf_1, True, 2833, 2879, 1134, 1180)
					Else
						Call PDF_Auswahl_schreiben(pdf_1, True, 2425, 2472, 1134, 1180)
						Call PDF_Auswahl_schreiben(pdf_1, False, 2833, 2879, 1134, 1180)
#Region "Vorschläge"
						' Up to five recommendations fit on this page in rows of 294 units
						' starting at 1882, so row 5 ends at 1882 + 5 × 294 = 3352, just above the
						' continuation box at 3381.
						Anzahl_Zeilen = 5
						Zeilenhoehe = 294
						If .Modernisierungsempfehlung_Anzahl < 5 Then
							Anzahl_Zeilen = .Modernisierungsempfehlung_Anzahl
						End If
						For Zaehler = 1 To Anzahl_Zeilen
							Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Modernisierungsempfehlungen(Zaehler).Nummer.Wert, 0, "", 245, 416, 1882 + Zeilenhoehe * (Zaehler - 1), 1882 + Zeilenhoehe * (Zaehler), 9, False, True, 100)
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zaehler).Bauteil_Anlagenteil.Wert, 442, 925, 1882 + Zeilenhoehe * (Zaehler - 1), 1882 + Zeilenhoehe * (Zaehler), 9, False, 100)
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zaehler).Massnahmenbeschreibung.Wert, 951, 2585, 1882 + Zeilenhoehe * (Zaehler - 1), 1882 + Zeilenhoehe * (Zaehler), 9, False, 100)
							' The two combination boxes sit 40 units below each row top and are 47
							' units high, for example 1922 to 1969 for row 1; a text not listed
							' leaves both as the template shows them.
							Select Case .Modernisierungsempfehlungen(Zaehler).Modernisierungskombination.Wert
								Case "in Zusammenhang mit größerer Modernisierung"
									Call PDF_Auswahl_schreiben(pdf_1, True, 2704, 2750, 1922 + Zeilenhoehe * (Zaehler - 1), 1969 + Zeilenhoehe * (Zaehler - 1))
									Call PDF_Auswahl_schreiben(pdf_1, False, 2951, 2998, 1922 + Zeilenhoehe * (Zaehler - 1), 1969 + Zeilenhoehe * (Zaehler - 1))
								Case "als Einzelmaßnahme"
									Call PDF_Auswahl_schreiben(pdf_1, False, 2704, 2750, 1922 + Zeilenhoehe * (Zaehler - 1), 1969 + Zeilenhoehe * (Zaehler - 1))
									Call PDF_Auswahl_schreiben(pdf_1, True, 2951, 2998, 1922 + Zeilenhoehe * (Zaehler - 1), 1969 + Zeilenhoehe * (Zaehler - 1))
							End Select
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zaehler).Amortisation.Wert, 3106, 3412, 1882 + Zeilenhoehe * (Zaehler - 1), 1882 + Zeilenhoehe * (Zaehler), 9, False, 100)
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Zaehler).spezifische_Kosten.Wert, 3438, 4032, 1882 + Zeilenhoehe * (Zaehler - 1), 1882 + Zeilenhoehe * (Zaehler), 9, False, 100)
						Next
						' Ticked when more than five recommendations exist, the same condition
						' that creates the first modernisation overflow page.
						If .Modernisierungsempfehlung_Anzahl > 5 Then
							Call PDF_Auswahl_schreiben(pdf_1, True, 317, 359, 3381, 3423)
						Else
							Call PDF_Auswahl_schreiben(pdf_1, False, 317, 359, 3381, 3423)
						End If
#End Region
					End If
#Region "weitere Informationen "
					Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Gebaeudebezogene_Daten.Angaben_erhaeltlich.Wert, 1692, 4032, 3637, 3884, 9, False, 100)
#End Region
#Region "Ergänzende Erläuterungen"
					Call PDF_Text_schreiben(pdf_1, Ausrichtung.Multiline_mit_AbschneidenEx, .Gebaeudebezogene_Daten.Ergaenzdende_Erlaeuterungen.Wert, 265, 4032, 4165, 5569, 9, False, 100)
#End Region
#Region "Wasserzeichen Entwurf"
					If Variable_Steuerung.Entwurf = True Then
						Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
					End If
#End Region
				End With
				PDF_1.EndPage()
#End Region
#Region "Seite 5"
				' Page 5 receives only the top-box string and the watermark; no import data are
				' written to it.
				SeitenCnt += 1
				If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Seite_5.pdf", TPwdType.ptOpen, Nothing) < 0) Then
					PDF_1 = Nothing
					Exit Sub
				End If
				PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
				PDF_1.CloseImportFile()
				PDF_1.EditPage(SeitenCnt)

				With Variable_XML_Import
				End With
#Region "Ausstellungsdatum"
				Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
#End Region
#Region "Wasserzeichen Entwurf"
				If Variable_Steuerung.Entwurf = True Then
					Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
				End If
#End Region
				PDF_1.EndPage()
#End Region
#Region "Verbrauchserfassung Überlauf"
				' This is the page 3 condition with both tests combined, so consumption overflow
				' pages appear only when the consumption table was printed there.
				If ((Variable_Steuerung.Berechnungsart = "Energieverbrauchsausweis") Or (Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True)) AndAlso ((Variable_XML_Import.Berechnungsverfahren = "Verbrauchsberechnung") Or (Variable_XML_Import.Zusaetzliche_Verbrauchsberechnung = True)) Then

					' Versatz 6 skips the records already on page 3. Zaehler runs 0, 50, … 300,
					' because the next step, 350, exceeds Max_Zeilen 324, so the overflow pages
					' reach record 6 + 300 + 50 = 356 at most. A page is made only while records
					' remain past Zaehler + 6: with exactly six records no page appears, and with
					' seven a single page holds record 7 alone.
					Versatz = 6
					Max_Zeilen = 324
					Zeilen_pro_Seite = 50
					For Zaehler = 0 To Max_Zeilen Step Zeilen_pro_Seite
						With Variable_XML_Import
							If .Verbrauchserfassung_Anzahl > Zaehler + Versatz Then
								SeitenCnt += 1
								If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Ueberlauf_Verbrauch.pdf", TPwdType.ptOpen, Nothing) < 0) Then
									PDF_1 = Nothing
									Exit Sub
								End If
								PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
								PDF_1.CloseImportFile()
								PDF_1.EditPage(SeitenCnt)
#Region "Seitenzahl"
								' Overflow pages print their own page number; the first one after
								' the five fixed pages shows 6.
								Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, SeitenCnt, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
#End Region
#Region "Ausstellungsdatum"
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
#End Region
#Region "Registriernummer"
								Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3053, 3768, 722, 820, 10, False, 90)
#End Region
								' Zeilenhoehe is worked out while Zeilen_pro_Seite still holds the full
								' page size of 50, so every overflow page uses rows of 3876 / 50 =
								' 77.52 units, including a shorter last page. Moving this line
								' below the shrink that follows would stretch the rows of the last
								' page.
								Zeilenhoehe = 3876 / Zeilen_pro_Seite
								If .Verbrauchserfassung_Anzahl < Zaehler + Zeilen_pro_Seite + Versatz Then
									' This shrinks Zeilen_pro_Seite only on the last needed page. The
									' For statement read its Step once at the start, so the step
									' stays 50. For example, 60 records give a page for records 7
									' to 56, then a page with Zeilen_pro_Seite = 60 - 6 - 50 = 4 for
									' records 57 to 60.
									Zeilen_pro_Seite = .Verbrauchserfassung_Anzahl - Versatz - Zaehler
								End If
								' The record index is Verbrauchscnt + Zaehler + Versatz, so on the
								' page with Zaehler 50 the first row shows record 57. Rows start
								' at 1366, and zero values are left blank as on page 3.
								For Verbrauchscnt = 1 To Zeilen_pro_Seite
									Call PDF_Datum_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Startdatum.Wert, 245, 572, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8)
									Call PDF_Datum_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Enddatum.Wert, 576, 902, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8)
									Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligLinks, ChrW(160) & ChrW(160) & .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energietraeger_Verbrauch.Wert, 906, 2469, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8, False, 100)
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Primaerenergiefaktor.Wert, 1, "", 2473, 2709, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8, False, True, 100)
									If .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energieverbrauch.Wert <> 0 Then
										Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energieverbrauch.Wert, 0, "", 2713, 3069, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8, False, True, 100)
									End If
									If .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert <> 0 Then
										Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energieverbrauchsanteil_Warmwasser_zentral.Wert, 0, "", 3073, 3429, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8, False, True, 100)
									End If
									If .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energieverbrauchsanteil_Heizung.Wert <> 0 Then
										Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Energieverbrauchsanteil_Heizung.Wert, 0, "", 3433, 3789, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8, False, True, 100)
									End If
									If .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Klimafaktor.Wert <> 0 Then
										Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Verbrauchserfassung(Verbrauchscnt + Zaehler + Versatz).Klimafaktor.Wert, 2, "", 3793, 4032, 1366 + Zeilenhoehe * (Verbrauchscnt - 1), 1366 + Zeilenhoehe * (Verbrauchscnt), 8, False, True, 100)
									End If
								Next
								' Unlike page 3, separator lines are drawn only for the rows
								' actually used on this page.
								For Verbrauchscnt = 1 To Zeilen_pro_Seite
									Call PDF_Linie(PDF_1, 245, 4032, 1366 + Zeilenhoehe * (Verbrauchscnt), 1366 + Zeilenhoehe * (Verbrauchscnt), True, 0)
								Next
								' Ticked while records remain beyond this page. On the shortened
								' last page Zaehler + Zeilen_pro_Seite + Versatz equals the record
								' count, so the test is false and the box stays unset.
								If .Verbrauchserfassung_Anzahl > Zaehler + Zeilen_pro_Seite + Versatz Then
									Call PDF_Auswahl_schreiben(pdf_1, True, 300, 330, 5312, 5342)
								End If
#Region "Wasserzeichen Entwurf"
								If Variable_Steuerung.Entwurf = True Then
									Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
								End If
#End Region
								PDF_1.EndPage()

							End If
						End With
					Next

				End If
#End Region
#Region "Modernisierungstabelle Überlauf"

				' Versatz, Max_Zeilen and Zeilen_pro_Seite are reset here because the consumption
				' overflow may have shrunk Zeilen_pro_Seite. Zaehler runs 0, 12, 24, so the pages
				' cover records 6 to 41 at most. For example, 20 recommendations give one page
				' with records 6 to 17 and a second page with 20 - 5 - 12 = 3 rows for records 18
				' to 20.
				Versatz = 5
				Max_Zeilen = 30
				Zeilen_pro_Seite = 12
				For Zaehler = 0 To Max_Zeilen Step Zeilen_pro_Seite
					With Variable_XML_Import
						' Pages are added from the count alone, even when Empfehlungen_moeglich is
						' False; such a page then only gets its box ticked and no rows.
						If .Modernisierungsempfehlung_Anzahl > Zaehler + Versatz Then
							SeitenCnt += 1
							If (PDF_1.OpenImportFile(Variable_Parameter.Arbeitsverzeichnis & "/pdf/GModG2026_WB_Ueberlauf_Modernisierung.pdf", TPwdType.ptOpen, Nothing) < 0) Then
								PDF_1 = Nothing
								Exit Sub
							End If
							PDF_1.ImportPDFFile(SeitenCnt, 1.0#, 1.0#)
							PDF_1.CloseImportFile()
							PDF_1.EditPage(SeitenCnt)
#Region "Seitenzahl"
							Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, SeitenCnt, 0, "", 3893, 4040, 688, 840, 14, True, True, 100)
#End Region
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, Gueltigkeitsdatum, 2478, 2966, 422, 516, 10, False, 100)
							Call PDF_Text_schreiben(pdf_1, Ausrichtung.Mitte_kein_Abschneiden, Variable_Steuerung.Registriernummer, 3053, 3768, 722, 820, 10, False, 90)
							' Only the matching box is drawn as True; the other one stays as the
							' template shows it.
							If .Energieausweis_Daten.Empfehlungen_moeglich.Wert = False Then
								Call PDF_Auswahl_schreiben(pdf_1, True, 2833, 2880, 1143, 1176)
							Else
								Call PDF_Auswahl_schreiben(pdf_1, True, 2425, 2471, 1143, 1176)

#Region "Vorschläge"
								' The rows are the same 294-unit rows from 1882 as on page 4, with
								' up to 12 per page.
								Zeilenhoehe = 294
								If .Modernisierungsempfehlung_Anzahl < Zaehler + Zeilen_pro_Seite + Versatz Then
									' This shrinks Zeilen_pro_Seite only on the last needed page, while
									' the Step stays 12. Rows keep their fixed 294 height, so a
									' short page just ends higher.
									Zeilen_pro_Seite = .Modernisierungsempfehlung_Anzahl - Versatz - Zaehler
								End If
								For Modernisierungscnt = 1 To Zeilen_pro_Seite
									Call PDF_Zahl_schreiben(pdf_1, Ausrichtung.EinzeiligMitte, .Modernisierungsempfehlungen(Modernisierungscnt + Zaehler + Versatz).Nummer.Wert, 0, "", 245, 417, 1882 + Zeilenhoehe * (Modernisierungscnt - 1), 1882 + Zeilenhoehe * (Modernisierungscnt), 9, False, True, 100)
									Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Modernisierungscnt + Zaehler + Versatz).Bauteil_Anlagenteil.Wert, 442, 925, 1882 + Zeilenhoehe * (Modernisierungscnt - 1), 1882 + Zeilenhoehe * (Modernisierungscnt), 9, False, 100)
									Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Modernisierungscnt + Zaehler + Versatz).Massnahmenbeschreibung.Wert, 951, 2585, 1882 + Zeilenhoehe * (Modernisierungscnt - 1), 1882 + Zeilenhoehe * (Modernisierungscnt), 9, False, 100)
									Select Case .Modernisierungsempfehlungen(Modernisierungscnt + Zaehler + Versatz).Modernisierungskombination.Wert
										Case "in Zusammenhang mit größerer Modernisierung"
											Call PDF_Auswahl_schreiben(pdf_1, True, 2703, 2750, 1922 + Zeilenhoehe * (Modernisierungscnt - 1), 1969 + Zeilenhoehe * (Modernisierungscnt - 1))
										Case "als Einzelmaßnahme"
											Call PDF_Auswahl_schreiben(pdf_1, True, 2951, 2998, 1922 + Zeilenhoehe * (Modernisierungscnt - 1), 1969 + Zeilenhoehe * (Modernisierungscnt - 1))
									End Select
									Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Modernisierungscnt + Zaehler + Versatz).Amortisation.Wert, 3106, 3412, 1882 + Zeilenhoehe * (Modernisierungscnt - 1), 1882 + Zeilenhoehe * (Modernisierungscnt), 9, False, 100)
									Call PDF_Text_schreiben(pdf_1, Ausrichtung.MehrzeiligLinksMitte, .Modernisierungsempfehlungen(Modernisierungscnt + Zaehler + Versatz).spezifische_Kosten.Wert, 3439, 4032, 1882 + Zeilenhoehe * (Modernisierungscnt - 1), 1882 + Zeilenhoehe * (Modernisierungscnt), 9, False, 100)
								Next
								' The continuation box at the page foot is set while more
								' recommendations follow; on the shortened last page it stays
								' unset.
								If .Modernisierungsempfehlung_Anzahl > Zaehler + Zeilen_pro_Seite + Versatz Then
									Call PDF_Auswahl_schreiben(pdf_1, True, 317, 359, 5459, 5500)
								End If
#End Region
							End If

#Region "Wasserzeichen Entwurf"
							If Variable_Steuerung.Entwurf = True Then
								Call PDF_Text_im_Winkel_schreiben(PDF_1, -45, "ENTWURF", 0, 2100, 0, 2970, 100)
							End If
#End Region
							PDF_1.EndPage()

						End If
					End With
				Next
#End Region

#Region "_Dokumenteinstellungen"
				' Document properties come from the application settings; vpDisplayDocTitle asks
				' viewers to show the title instead of the file name.
				PDF_1.SetDocInfoA(TDocumentInfo.diCreator, My.Settings.Creator)
				PDF_1.SetDocInfoA(TDocumentInfo.diSubject, My.Settings.Subject)
				PDF_1.SetDocInfoA(TDocumentInfo.diTitle, My.Settings.Title)
				PDF_1.SetDocInfoA(TDocumentInfo.diAuthor, My.Settings.Author)
				PDF_1.SetDocInfoA(TDocumentInfo.diProducer, My.Settings.Producer)
				PDF_1.SetDocInfoA(TDocumentInfo.diKeywords, My.Settings.Keywords)
				PDF_1.SetViewerPreferences(TViewerPreference.vpDisplayDocTitle, TViewPrefAddVal.avNone)
#End Region

#Region "Speicherort um Registriernummer ergänzen"
				Call Aktionlog("Es wird eine PDF erstellt.")
				' With PDF_Registriernummer set, "_Energieausweis_" and the registration number
				' are inserted before the extension, so Haus.pdf becomes Haus_Energieausweis_
				' followed by the number and .pdf. FileInfo.Name drops any folder part of
				' Ausgabedatei, and a name without an extension gets nothing removed. The result
				' is written back into Variable_Steuerung.Ausgabedatei, so a later call starts
				' from the extended name.
				If Variable_Steuerung.PDF_Registriernummer = True Then
					Dim objDateiInfo As FileInfo
					Dim strDateiEndung, strDateiName As String
					objDateiInfo = New FileInfo(Variable_Steuerung.Ausgabedatei)
					strDateiEndung = objDateiInfo.Extension
					strDateiName = objDateiInfo.Name.Remove(objDateiInfo.Name.Length - strDateiEndung.Length, strDateiEndung.Length)
					Variable_Steuerung.Ausgabedatei = strDateiName & "_Energieausweis_" & Variable_Steuerung.Registriernummer & strDateiEndung
				End If
#End Region

#Region "Speicherort"
				' The save runs only when a document is open; the path is Ausgabepfad and the file
				' name joined with a backslash.
				If PDF_1.HaveOpenDoc = True Then
					Dim Pfad As String
					Pfad = Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei
					If (PDF_1.OpenOutputFile(Pfad) = True) Then
						' CloseFileEx writes and closes the document in one step, with an empty
						' first password, PDF_Passwort as the second, 128-bit AES and the rsModify
						' restriction. Speicher_freigeben runs only after this call succeeds.
						If (PDF_1.CloseFileEx("", PDF_Passwort, TKeyLen.klAES128, TRestrictions.rsModify) = True) Then
							Call Speicher_freigeben()
							' Starts the saved file as a process. Start returns True only when a
							' new process was started, and then the loop waits in one-second steps
							' until it exits, which blocks this call; if no new process is
							' reported, the method returns at once.
							If PDF_offnen = True Then
								Dim Betrachter As New Process()
								Betrachter.StartInfo.FileName = Pfad
								If Betrachter.Start() = True Then
									Do
									Loop Until Betrachter.WaitForExit(1000) = True
								End If
							End If
						Else
							' Both failure paths, opening the output file and closing it, log the
							' same message with the full path.
							Call Fehlerlog("Klasse_Energieausweis_WB_2026.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbCrLf & vbCrLf & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
						End If
					Else
						Call Fehlerlog("Klasse_Energieausweis_WB_2026.PDF_2026_erzeugen", "Die PDF Datei (" & Variable_Steuerung.Ausgabepfad & "\" & Variable_Steuerung.Ausgabedatei & ") des Energieausweises konnte nicht gespeichert werden." & vbCrLf & vbCrLf & "Haben Sie eine PDF Datei mit dem gleichen Dateinamen geöffnet?")
					End If
				End If
#End Region
		Catch ex As Exception
			' Any exception from this method or its helpers ends here, and no file is saved from
			' that run.
			Call Fehlerfenster("Klasse_Energieausweis_WB_2026_PDF", ex)
		End Try

	End Sub
	''' <summary>
	''' DynaPDF calls this for every library error. It logs the error and returns 0, which lets
	''' processing continue; the failing call's return value, such as OpenImportFile &lt; 0 or
	''' CloseFileEx = False, then decides.
	''' </summary>
	Private Function PDFError(ByVal Data As IntPtr, ByVal ErrCode As Integer, ByVal ErrMessage As IntPtr, ByVal ErrType As Integer) As Integer
		' ErrMessage is an unmanaged pointer to the message text, which is read as an ANSI string
		' for the log entry.
		Call Fehlerlog("Klasse_Energieausweis_WB_2026.PDFError", "DynaPDF Fehler " & ErrCode & ": " & System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ErrMessage))
		Return 0
	End Function

End Class
