Imports System.IO

Module Modul_Steuerungsdatei

    ''' <summary>
    ''' Start parameters: TalveLio.exe Steuerungsdatei [Arbeitsverzeichnis]. Without a working
    ''' directory the current directory is used. A missing control file parameter is logged and
    ''' sets Ablauf_Fehler.
    ''' </summary>
    Public Sub Startparameter_auslesen()
        ' Entry 0 is the program itself.
        Dim Parameter() As String = Environment.GetCommandLineArgs()
        Variable_Parameter = New Klasse_Parameter

        If Parameter.Length > 2 Then
            Variable_Parameter.Arbeitsverzeichnis = Parameter(2)
        Else
            Variable_Parameter.Arbeitsverzeichnis = Directory.GetCurrentDirectory()
        End If
        ' The templates are read from Arbeitsverzeichnis & "/pdf/...", so no trailing slash.
        Variable_Parameter.Arbeitsverzeichnis = Path.GetFullPath(Variable_Parameter.Arbeitsverzeichnis).TrimEnd("/"c, "\"c)

        If Parameter.Length > 1 Then
            Variable_Parameter.Steuerungsdatei = Path.GetFullPath(Parameter(1))
        Else
            Call Fehlerlog("Modul_Steuerungsdatei.Startparameter_auslesen", "Es wurde keine Steuerungsdatei angegeben." & vbCrLf & "Aufruf: TalveLio.exe Steuerungsdatei [Arbeitsverzeichnis]")
            Variable_Steuerung.Ablauf_Fehler = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the control file into Variable_Steuerung and PDF_Passwort. Each line holds
    ''' Name=Wert, with the names of the Klasse_Steuerung members; empty lines and lines starting
    ''' with ";" or "#" are skipped. Relative file paths count from the working directory. Dates
    ''' are given as yyyy-MM-dd, switches as True/False.
    ''' </summary>
    Public Sub Steuerungsdatei_lesen()
        If Variable_Steuerung.Ablauf_Fehler = True Then Exit Sub

        If Not File.Exists(Variable_Parameter.Steuerungsdatei) Then
            Call Fehlerlog("Modul_Steuerungsdatei.Steuerungsdatei_lesen", "Die Steuerungsdatei (" & Variable_Parameter.Steuerungsdatei & ") konnte nicht gefunden werden.")
            Variable_Steuerung.Ablauf_Fehler = True
            Exit Sub
        End If

        Variable_Steuerung = New Klasse_Steuerung
        PDF_Passwort = ""
        For Each Zeile As String In File.ReadAllLines(Variable_Parameter.Steuerungsdatei)
            Zeile = Zeile.Trim()
            If Zeile = "" OrElse Zeile.StartsWith(";") OrElse Zeile.StartsWith("#") OrElse Not Zeile.Contains("=") Then Continue For
            Dim Name As String = Zeile.Substring(0, Zeile.IndexOf("=")).Trim()
            Dim Wert As String = Zeile.Substring(Zeile.IndexOf("=") + 1).Trim()

            With Variable_Steuerung
                Select Case Name
                    Case "XML_Datei" : .XML_Datei = Pfad_im_Arbeitsverzeichnis(Wert)
                    Case "Ausgabepfad" : .Ausgabepfad = Pfad_im_Arbeitsverzeichnis(Wert)
                    Case "Ausgabedatei" : .Ausgabedatei = Wert
                    Case "Ausgabequalitaet" : .Ausgabequalitaet = CInt(Wert)
                    Case "Ausstellungsdatum" : .Ausstellungsdatum = CDate(Wert)
                    Case "Registriernummer" : .Registriernummer = Wert
                    Case "Berechnungsart" : .Berechnungsart = Wert
                    Case "Neubau" : .Neubau = CInt(Wert)
                    Case "Entwurf" : .Entwurf = CBool(Wert)
                    Case "PDF_Registriernummer" : .PDF_Registriernummer = CBool(Wert)
                    Case "PDF_offnen" : .PDF_offnen = CBool(Wert)
                    Case "PDF_Passwort" : PDF_Passwort = Wert
                    Case "Bild_Projekt" : .Bild_Projekt = Pfad_im_Arbeitsverzeichnis(Wert)
                    Case "Bild_Aussteller" : .Bild_Aussteller = Pfad_im_Arbeitsverzeichnis(Wert)
                    Case "Bild_Unterschrift" : .Bild_Unterschrift = Pfad_im_Arbeitsverzeichnis(Wert)
                    Case "QR_Code_Bezeichnung" : .QR_Code_Bezeichnung = Wert
                    Case "QR_Code_Link" : .QR_Code_Link = Wert
                End Select
            End With
        Next
    End Sub

    ' An empty entry stays empty (no image, no file).
    Private Function Pfad_im_Arbeitsverzeichnis(ByVal Wert As String) As String
        If Wert = "" Then Return ""
        Return Path.Combine(Variable_Parameter.Arbeitsverzeichnis, Wert)
    End Function

End Module
