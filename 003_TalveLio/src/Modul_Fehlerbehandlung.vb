''' <summary>
''' Writes timestamped console entries: errors in red, with either an exception's message and stack
''' trace or a given text, and plain action notes in the default color; it also forces a garbage
''' collection.
''' </summary>
Module Modul_Fehlerbehandlung


    Public Sub Fehlerfenster(ByVal Funktion As String, ByVal ex As Exception)

        ' Text in Rot ausgeben
        Console.ForegroundColor = ConsoleColor.Red
        ' The trailing NewLine plus WriteLine's own line break leaves a blank line after each
        ' entry.
        Console.WriteLine($"{DateTime.Now}: {Funktion}{Environment.NewLine}{ex.Message}{Environment.NewLine}{ex.StackTrace}{Environment.NewLine}")
        ' Farbe zurücksetzen
        Console.ResetColor()
    End Sub

    Public Sub Fehlerlog(ByVal Funktion As String, ByVal Fehler As String)
        ' Text in Rot ausgeben
        Console.ForegroundColor = ConsoleColor.Red
        Console.WriteLine($"{DateTime.Now}: {Funktion}{Environment.NewLine}{Fehler}{Environment.NewLine}")
        ' Farbe zurücksetzen
        Console.ResetColor()
    End Sub

    Public Sub Aktionlog(ByVal Aktion As String)
        Console.WriteLine($"{DateTime.Now}: {Aktion}{Environment.NewLine}")
    End Sub


    Public Sub Speicher_freigeben()
        GC.Collect()
        ' Blocks until finalizers queued by the collection above have run.
        GC.WaitForPendingFinalizers()
    End Sub

End Module
