''' <summary>
''' Resets the error flag, reads start parameters and the control file, runs the console flow, and
''' passes any exception to Fehlerfenster.
''' </summary>
Module Modul_Start
    <STAThread>
    Public Sub Main()
        Variable_Steuerung.Ablauf_Fehler = False
        Try
            Startparameter_auslesen()
            Steuerungsdatei_lesen()
            Modul_Ablauf_Konsole.Main()
        Catch ex As Exception
            Fehlerfenster("Modul_Start.Main", ex)
        End Try
    End Sub
End Module
