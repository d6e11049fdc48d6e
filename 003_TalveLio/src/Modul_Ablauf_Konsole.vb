Imports System.IO

Module Modul_Ablauf_Konsole

    ''' <summary>
    ''' Reads the GEG-Energieausweis XML named in the control file and prints the certificate:
    ''' Wohngebaeude on the GModG 2026 form, Nichtwohngebaeude on the form of the schema version
    ''' the XML is written in (GEG 2020, GEG 2023, later versions GModG 2026). Nothing runs when an
    ''' earlier step has set Ablauf_Fehler; a missing or unreadable XML is logged and sets it.
    ''' </summary>
    Public Sub Main()
        Try
            If Variable_Steuerung.Ablauf_Fehler = True Then Exit Sub

            If Not File.Exists(Variable_Steuerung.XML_Datei) Then
                Call Fehlerlog("Modul_Ablauf_Konsole.Main", "Die XML Datei (" & Variable_Steuerung.XML_Datei & ") des Energieausweises konnte nicht gefunden werden.")
                Variable_Steuerung.Ablauf_Fehler = True
                Exit Sub
            End If

            Call Aktionlog("Die XML Datei (" & Variable_Steuerung.XML_Datei & ") wird eingelesen.")
            Dim Dokument As XDocument = XDocument.Load(Variable_Steuerung.XML_Datei)

            Select Case XML_Import_lesen(Dokument)
                Case "Wohngebaeude"
                    Call New Klasse_Energieausweis_WB_2026().Energieausweis_PDF_erzeugen(Variable_Steuerung.PDF_offnen)
                Case "Nichtwohngebaeude"
                    ' The namespace names the schema, e.g. ".../Kontrollsystem-GEG-2023_V1_0.xsd".
                    If Dokument.Root.Name.NamespaceName.Contains("GEG-2020") Then
                        Call New Klasse_Energieausweis_NWB_2020().Energieausweis_PDF_erzeugen(Variable_Steuerung.PDF_offnen)
                    ElseIf Dokument.Root.Name.NamespaceName.Contains("GEG-2023") Then
                        Call New Klasse_Energieausweis_NWB_2023().Energieausweis_PDF_erzeugen(Variable_Steuerung.PDF_offnen)
                    Else
                        Call New Klasse_Energieausweis_NWB_2026().Energieausweis_PDF_erzeugen(Variable_Steuerung.PDF_offnen)
                    End If
                Case Else
                    Call Fehlerlog("Modul_Ablauf_Konsole.Main", "Die XML Datei (" & Variable_Steuerung.XML_Datei & ") enthält keine Energieausweis-Daten eines Wohngebäudes oder Nichtwohngebäudes.")
                    Variable_Steuerung.Ablauf_Fehler = True
            End Select
        Catch ex As Exception
            Variable_Steuerung.Ablauf_Fehler = True
            Call Fehlerfenster("Modul_Ablauf_Konsole.Main", ex)
        End Try
    End Sub

End Module
