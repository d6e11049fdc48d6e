''' <summary>
''' Text placement used by PDF_Text_schreiben and the number and date writers. Einzeilig cases
''' write one line (and shorten it), Mehrzeilig cases wrap the text inside the box.
''' </summary>
Public Enum Ausrichtung
    EinzeiligLinks
    EinzeiligMitte
    EinzeiligRechts
    MehrzeiligLinksMitte
    MehrzeiligLinksOben
    MehrzeiligRechtsMitte
    MehrzeiligRechtsOben
    MehrzeiligMitteMitte
    MehrzeiligMitteOben
    Links_kein_Abschneiden
    Rechts_kein_Abschneiden
    Mitte_kein_Abschneiden
    Multiline_mit_AbschneidenEx
    Multiline_mit_AbschneidenEx2
End Enum

''' <summary>
''' Side of the energy scale an arrow is drawn on: Oben above the scale, Unten below it.
''' </summary>
Public Enum Lage
    Oben
    Unten
End Enum

''' <summary>
''' The start parameters: the working directory (without a trailing slash, the templates are
''' read from Arbeitsverzeichnis &amp; "/pdf/...") and the control file.
''' </summary>
Public Class Klasse_Parameter
    Public Arbeitsverzeichnis As String = ""
    Public Steuerungsdatei As String = ""
End Class

''' <summary>
''' The entries of the control file. Ablauf_Fehler is set by every step that fails, so the later
''' steps do not run.
''' </summary>
Public Class Klasse_Steuerung
    Public Ablauf_Fehler As Boolean = False
    Public XML_Datei As String = ""
    Public Ausgabepfad As String = ""
    Public Ausgabedatei As String = ""
    ' 0 = 150 DPI, 1 = 300 DPI, 2 = 600 DPI
    Public Ausgabequalitaet As Integer = 1
    Public Ausstellungsdatum As Date = Date.Today
    Public Registriernummer As String = ""
    ' "Energiebedarfsausweis" or "Energieverbrauchsausweis"
    Public Berechnungsart As String = ""
    ' 0 = Höchstwert Bestand, 1 = Höchstwert Neubau
    Public Neubau As Integer = 0
    Public Entwurf As Boolean = False
    Public PDF_Registriernummer As Boolean = False
    Public PDF_offnen As Boolean = False
    Public Bild_Projekt As String = ""
    Public Bild_Aussteller As String = ""
    Public Bild_Unterschrift As String = ""
    Public QR_Code_Bezeichnung As String = ""
    Public QR_Code_Link As String = ""
End Class

Module Modul_Variablen

    Public Variable_Parameter As New Klasse_Parameter
    Public Variable_Steuerung As New Klasse_Steuerung
    Public Variable_XML_Import As New Klasse_XML_Import

#Region "PDF-Einstellungen"
    ' Version, JPEG quality and resolution are set by the certificate classes from
    ' Ausgabequalitaet. Compression and the owner password are the same for every certificate.
    Public PDF_PDFVersion As DynaPDF.TPDFVersion = DynaPDF.TPDFVersion.pvPDF_1_4
    Public PDF_JPEGQuality As Integer = 70
    Public PDF_Resolution As Integer = 300
    Public PDF_CompressionFilter As DynaPDF.TCompressionFilter = DynaPDF.TCompressionFilter.cfFlate
    Public PDF_CompressionLevel As DynaPDF.TCompressionLevel = DynaPDF.TCompressionLevel.clDefault
    ' Owner password of the saved file (entry PDF_Passwort of the control file).
    Public PDF_Passwort As String = ""
#End Region

End Module
