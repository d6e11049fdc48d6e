Module Modul_PDF

    ''' <summary>
    ''' Writes Text into the box X1..X2 / Y1..Y2, given in layout-grid units. Ausrichtung picks one
    ''' of three kinds of output: a single line placed left, centre or right, either cut to fit with
    ''' "..." or left uncut; a block wrapped by the library; or a block that is first shortened to
    ''' the lines that fit, with a marker line or an ellipsis at the end. Fontsize, Bold and Scaling
    ''' apply to this call, and the font stays active after it returns.
    ''' </summary>
    Public Sub PDF_Text_schreiben(ByVal pdf As DynaPDF.Modul_DynaPDF, ByVal Ausrichtung As Ausrichtung, ByVal Text As String,
                                  ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single,
                                  ByVal Fontsize As Integer, Optional ByVal Bold As Boolean = False, Optional ByVal Scaling As Integer = 100)

        ' Any exception goes to Fehlerfenster; text already written stays on the page, and the
        ' text scaling is then not reset to 100.
        Try


            ' The factors map the 4200 × 5940 grid onto 595 × 842 page units: X 2100 becomes 297.5
            ' and Y 5940 becomes 842. The coordinates are ByVal, so the caller's values are not
            ' changed.
            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940

            X1 = X1 * Umrechnung_X
            X2 = X2 * Umrechnung_X
            Y1 = Y1 * Umrechnung_Y
            Y2 = Y2 * Umrechnung_Y

            ' Assigning to Integer rounds 10 × 0.14175 = 1.4175 down to 1, so the wrapped blocks
            ' start 1 page unit inside Y1.
            Dim Zeilenabstand As Integer = 10 * Umrechnung_Y
            ' Helvetica with code page 1252 is set on every call. It remains the document's
            ' current font afterwards, so later text measurement and writing that does not set its
            ' own font uses these settings.
            If Bold = True Then
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsBold, Fontsize, False, DynaPDF.TCodepage.cp1252)
            Else
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsRegular, Fontsize, False, DynaPDF.TCodepage.cp1252)
            End If
            ' Horizontal text scaling in percent. It is reset to 100 after drawing so the next
            ' call does not inherit a compressed or stretched font.
            pdf.SetTextScaling(Scaling)
            pdf.SetFillColor(RGB(0, 0, 0))

            ' With empty text nothing is drawn, but the font, scaling and black fill colour have
            ' still been set.
            If Not Text = "" Then
                Select Case Ausrichtung
                    Case Ausrichtung.EinzeiligLinks
                        Dim Punkt As PointF
                        Punkt.X = X1
                        ' Vertical placement: the box midpoint minus 0.65 times the measured text
                        ' height. For Y1 = 100 and Y2 = 120 (page units) and a measured height of
                        ' 10, the text is written at Y = 110 − 6.5 = 103.5. The height is measured
                        ' on the full Text, not on the shortened one.
                        Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Text) * 0.65
                        ' The width budget is the box width minus 10 page units. A grid width of
                        ' 1000 becomes 141.7 units, which leaves 131.7 for the text before
                        ' PDFTextAbschneiden cuts it and adds "...".
                        Dim gekürzter_Text As String = PDFTextAbschneiden(pdf, Text, X2 - X1 - 10)
                        pdf.WriteText(Punkt.X, Punkt.Y, gekürzter_Text)
                    Case Ausrichtung.EinzeiligMitte
                        Dim Punkt As PointF
                        Dim gekürzter_Text As String = PDFTextAbschneiden(pdf, Text, X2 - X1 - 10)
                        ' Centring uses the width of the shortened string, so the visible text
                        ' including its "..." is centred in the box.
                        Punkt.X = X1 + (X2 - X1) / 2 - pdf.GetTextWidth(gekürzter_Text) * 0.5
                        Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Text) * 0.65
                        pdf.WriteText(Punkt.X, Punkt.Y, gekürzter_Text)
                    Case Ausrichtung.EinzeiligRechts
                        Dim Punkt As PointF
                        Dim gekürzter_Text As String = PDFTextAbschneiden(pdf, Text, X2 - X1 - 10)
                        ' The right edge of the text sits exactly on X2. The 10-unit margin only
                        ' limits how long the text may be; it does not offset its position.
                        Punkt.X = X2 - pdf.GetTextWidth(gekürzter_Text)
                        Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Text) * 0.65
                        pdf.WriteText(Punkt.X, Punkt.Y, gekürzter_Text)
                    Case Ausrichtung.MehrzeiligLinksMitte
                        ' Library-wrapped block: it starts Zeilenabstand (1 unit) inside Y1 and
                        ' loses the same amount of height. The …Mitte and …Oben variants of each
                        ' side pass identical arguments, so within each pair only taLeft, taRight
                        ' or taCenter makes a difference.
                        pdf.WriteFTextEx(X1, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taLeft, Text)
                    Case Ausrichtung.MehrzeiligLinksOben
                        pdf.WriteFTextEx(X1, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taLeft, Text)
                    Case Ausrichtung.MehrzeiligRechtsMitte
                        pdf.WriteFTextEx(X1, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taRight, Text)
                    Case Ausrichtung.MehrzeiligRechtsOben
                        pdf.WriteFTextEx(X1, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taRight, Text)
                    Case Ausrichtung.MehrzeiligMitteMitte
                        pdf.WriteFTextEx(X1, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taCenter, Text)
                    Case Ausrichtung.MehrzeiligMitteOben
                        pdf.WriteFTextEx(X1, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taCenter, Text)
                    ' The three kein_Abschneiden cases place text like the single-line cases but
                    ' write the full string, which can run past the box. Callers such as the arrow
                    ' routines pass X1 = X2 and Y1 = Y2 to anchor text at one point.
                    Case Ausrichtung.Links_kein_Abschneiden
                        Dim Punkt As PointF
                        Punkt.X = X1
                        Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Text) * 0.65
                        pdf.WriteText(Punkt.X, Punkt.Y, Text)
                    Case Ausrichtung.Rechts_kein_Abschneiden
                        Dim Punkt As PointF
                        Punkt.X = X2 - pdf.GetTextWidth(Text)
                        Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Text) * 0.65
                        pdf.WriteText(Punkt.X, Punkt.Y, Text)
                    Case Ausrichtung.Mitte_kein_Abschneiden
                        Dim Punkt As PointF
                        Punkt.X = X1 + (X2 - X1) / 2 - pdf.GetTextWidth(Text) * 0.5
                        Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Text) * 0.65
                        pdf.WriteText(Punkt.X, Punkt.Y, Text)
                    Case Ausrichtung.Multiline_mit_AbschneidenEx
                        ' The leading is set to 1.4 × font size so that WriteFTextEx spaces the
                        ' lines the same way the line count below assumes.
                        pdf.SetLeading(pdf.GetFontSize() * 1.4)

                        Dim lineHeight As Double = pdf.GetFontSize() * 1.4
                        ' Line budget: the box height minus Zeilenabstand and 10, divided by the
                        ' line height, rounded down. A grid height of 700 gives 99.22 page units,
                        ' then 99.22 − 1 − 10 = 88.22; at font size 10 the line height is 14, and
                        ' Floor(6.3) = 6 lines.
                        Dim maxLines As Integer = Math.Floor((Y2 - Y1 - Zeilenabstand - 10) / lineHeight)

                        ' Reduziert den Text so, dass er maximal 'maxLines' Zeilen umfasst.
                        Dim gekürzter_Text As String = LimitWrappedLines(pdf, Text, maxLines, X2 - X1 - 10)

                        pdf.WriteFTextEx(X1 + 5, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taLeft, gekürzter_Text)

                        ' The leading goes back to 0 so this case's line spacing does not carry
                        ' over into later text output.
                        pdf.SetLeading(0.0)
                    Case Ausrichtung.Multiline_mit_AbschneidenEx2

                        ' Same approach as the case above, with 1.2 × font size and without the
                        ' extra 10 subtracted. The 700-unit example gives 98.22 / 12 = 8.18, so 8
                        ' lines. Overflow is marked with "..." by LimitWrappedLinesWithEllipsis
                        ' instead of a marker line.
                        pdf.SetLeading(pdf.GetFontSize() * 1.2)

                        Dim lineHeight As Double = pdf.GetFontSize() * 1.2
                        Dim maxLines As Integer = Math.Floor((Y2 - Y1 - Zeilenabstand) / lineHeight)

                        Dim gekürzter_Text As String = LimitWrappedLinesWithEllipsis(pdf, Text, maxLines, X2 - X1 - 10)

                        pdf.WriteFTextEx(X1 + 5, Y1 + Zeilenabstand, X2 - X1, Y2 - Y1 - Zeilenabstand, DynaPDF.TTextAlign.taLeft, gekürzter_Text)

                        pdf.SetLeading(0.0)
                End Select

            End If

            ' Restores the default scaling; this line is reached even when Text was empty.
            pdf.SetTextScaling(100)

        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Text_schreiben", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes Text once as a watermark: bold Helvetica, translucent light red, rotated 45 degrees
    ''' and placed from the page size rather than from the box. Empty text draws nothing and leaves
    ''' the graphics state untouched.
    ''' </summary>
    Public Sub PDF_Text_im_Winkel_schreiben(pdf As DynaPDF.Modul_DynaPDF, Winkel As Integer, Text As String, X1 As Single, X2 As Single, Y1 As Single, Y2 As Single, Fontsize As Integer)

        Try

            If Not Text = "" Then
                Dim Umrechnung_X As Double = 595 / 4200
                Dim Umrechnung_Y As Double = 842 / 5940

                X1 = X1 * Umrechnung_X
                X2 = X2 * Umrechnung_X
                Y1 = Y1 * Umrechnung_Y
                Y2 = Y2 * Umrechnung_Y

                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsBold, Fontsize, True, DynaPDF.TCodepage.cp1252)
                Dim gs As DynaPDF.TPDFExtGState

                gs = Nothing
                ' gs = Nothing resets the structure, and InitExtGState fills in the library
                ' defaults, so only FillAlpha differs from a neutral state.
                pdf.InitExtGState(gs)

                ' Fill alpha 0.35 makes the watermark fill 35 % opaque.
                gs.FillAlpha = 0.35F
                Dim Grafikzustand_transparent As Integer = pdf.CreateExtGState(gs)
                pdf.SetExtGState(Grafikzustand_transparent)

                ' This light red fill stays the current fill colour after the call, until another
                ' routine sets its own.
                pdf.SetFillColor(RGB(255, 180, 180))
                'Wasserzeichen schreiben
                Call pdf.WriteAngleText(Text, 45, (pdf.GetPageWidth() / 2 - 30), pdf.GetPageHeight() / 2, -pdf.GetTextWidth(Text) / 2, 0)

                ' A second state with alpha 1.0 is created and selected. Without it, everything
                ' filled on the page after the watermark would stay translucent.
                gs.FillAlpha = 1.0
                Dim Grafikzustand_deckend As Integer = pdf.CreateExtGState(gs)
                pdf.SetExtGState(Grafikzustand_deckend)

            End If

        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Text_im_Winkel_schreiben", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Creates a link area over the converted box, with Text as the link target. The routine itself
    ''' calls no text-drawing method, so any visible label has to be written separately.
    ''' </summary>
    Public Sub PDF_Hyperlink_schreiben(pdf As DynaPDF.Modul_DynaPDF, Winkel As Integer, Text As String, X1 As Single, X2 As Single, Y1 As Single, Y2 As Single, Fontsize As Integer)

        Try

            If Not Text = "" Then
                Dim Umrechnung_X As Double = 595 / 4200
                Dim Umrechnung_Y As Double = 842 / 5940

                X1 = X1 * Umrechnung_X
                X2 = X2 * Umrechnung_X
                Y1 = Y1 * Umrechnung_Y
                Y2 = Y2 * Umrechnung_Y

                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsBold, Fontsize, True, DynaPDF.TCodepage.cp1252)

                ' The grey fill set here remains current for later fills on the page.
                pdf.SetFillColor(RGB(200, 200, 200))
                ' The link rectangle is given as position plus width and height, so X2 − X1 and Y2
                ' − Y1 must be positive for a usable area.
                pdf.WebLink(X1, Y1, X2 - X1, Y2 - Y1, Text)

            End If

        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Text_im_Winkel_schreiben", ex)
        End Try
    End Sub

    ' Gibt den Text zurück, der in die angegebene Breite (maxWidth) passt – ignoriert Umbrüche.
    Public Function PDFTextAbschneiden(ByVal pdf As DynaPDF.Modul_DynaPDF, ByVal text As String, ByVal maxWidth As Double) As String
        ' If the text already fits, it is returned unchanged. Otherwise one character at a time is
        ' removed from the end and "..." is appended until the result fits. For "Hausnummer" the
        ' candidates are "Hausnumme...", "Hausnumm..." and so on. Each removed character costs one
        ' width measurement in the current font.
        Try


            Dim result As String = text
            If pdf.GetTextWidth(result) <= maxWidth Then
                Return result
            End If

            ' The last pass tests "..." on its own. If even that is too wide, the loop ends and an
            ' empty string is returned.
            While result.Length > 0
                result = result.Substring(0, result.Length - 1)
                Dim gekürzt As String = result & "..."
                If pdf.GetTextWidth(gekürzt) <= maxWidth Then
                    Return gekürzt
                End If
            End While

            Return ""

        Catch ex As Exception
            ' After an error has been reported, the function falls through and returns Nothing.
            Call Fehlerfenster("Modul_PDF.PDFTextAbschneiden", ex)
        End Try
    End Function

    ' Schneidet einen Text (mit Zeilenumbrüchen) so ab, dass höchstens maxLines Zeilen im fertig umgebrochenen Zustand erscheinen.
    ' Ist eine Zeile zu lang, wird ein Wort nach dem anderen hinzugefügt, bis eine neue Zeile erreicht wird.
    ' Wird beim Umbruch die vorgegebene Zeilenanzahl überschritten, bricht der weitere Text ab.
    Public Function LimitWrappedLines(ByVal pdf As DynaPDF.Modul_DynaPDF, ByVal text As String, ByVal maxLines As Integer, ByVal fieldWidth As Double) As String
        ' Each paragraph is wrapped greedily, word by word, using the current font's width. As
        ' soon as maxLines lines have been collected while text is still left, a marker line is
        ' appended, so a cut result has maxLines + 1 lines.
        Try


            ' Nothing and "" come back as they are.
            If String.IsNullOrEmpty(text) Then Return text
            Dim resultLines As New List(Of String)
            ' CRLF is turned into LF before splitting, so both Windows and Unix line ends start a
            ' new paragraph. A lone CR does not.
            Dim paragraphs As String() = text.Replace(vbCrLf, vbLf).Split(ChrW(10))
            Dim paraNr As Integer = 0
            For Each para In paragraphs
                paraNr += 1
                ' Splitting on single spaces keeps empty entries, so runs of spaces add empty
                ' words and the spaces survive in the output.
                Dim words As String() = para.Split(New Char() {" "c})
                Dim currentLine As New System.Text.StringBuilder()
                For Each word In words
                    Dim testLine As String = If(currentLine.Length = 0, word, currentLine.ToString() & " " & word)
                    ' The word is appended while the joined test line still fits the field width.
                    If pdf.GetTextWidth(testLine) <= fieldWidth Then
                        If currentLine.Length > 0 Then currentLine.Append(" ")
                        currentLine.Append(word)
                    Else
                        ' When the word does not fit, the current line is closed. If the very
                        ' first word of a paragraph is already too wide, an empty line is closed
                        ' here and the word then stands alone on the next line. Words are never
                        ' split, so an over-wide word can still overflow.
                        resultLines.Add(currentLine.ToString())
                        ' The limit is checked after each closed line. With maxLines = 2 and words
                        ' that each fill a line, "aaa bbb ccc" gives "aaa", then "bbb", then the
                        ' marker, and "ccc" is dropped.
                        If resultLines.Count >= maxLines Then
                            resultLines.Add("[Originaltext wurde gekürzt]")
                            Return String.Join(vbCrLf, resultLines)
                        End If
                        ' The word that did not fit starts the next line.
                        currentLine.Clear()
                        currentLine.Append(word)
                    End If
                Next
                ' An empty paragraph adds a line containing only a no-break space (ChrW 160)
                ' rather than an empty string. This line is not checked against the limit.
                If currentLine.Length = 0 Then
                    resultLines.Add("" & ChrW(160))
                End If
                If currentLine.Length > 0 Then
                    resultLines.Add(currentLine.ToString())
                    ' The last line of a paragraph triggers the marker only when more paragraphs
                    ' follow. Text that ends exactly at the limit is therefore not marked.
                    If resultLines.Count >= maxLines AndAlso paraNr < paragraphs.Length Then
                        resultLines.Add("[Originaltext wurde gekürzt]")
                        Return String.Join(vbCrLf, resultLines)
                    End If
                End If
            Next
            ' Reached when no limit was hit; the lines are joined with CRLF.
            Return String.Join(vbCrLf, resultLines)
        Catch ex As Exception
            ' After a reported error the function returns Nothing.
            Call Fehlerfenster("Modul_PDF.LimitWrappedLines", ex)
        End Try
    End Function


    ''' <summary>
    ''' Begrenzt den umgebrochenen Text (resultLines) auf maxLines Zeilen.
    ''' Falls mehr Zeilen vorhanden sind, wird die maxLinesZeile um "..." ergänzt und die Ausgabe beendet.
    ''' </summary>
    Public Function LimitWrappedLinesWithEllipsis(ByVal pdf As DynaPDF.Modul_DynaPDF _
                                          , ByVal Text As String _
                                          , ByVal MaxZeilen As Integer _
                                          , ByVal MaxBreite As Double) As String
        ' Unlike LimitWrappedLines, paragraph breaks are dropped and the text flows as one run of
        ' words. A cut is marked by "..." at the end of the last kept line, not by an extra line.
        Try

            ' Blank or whitespace-only text gives "", never Nothing.
            If String.IsNullOrWhiteSpace(Text) Then Return ""

            ' A limit of zero or less gives "" without any width measurements.
            If MaxZeilen <= 0 Then Return ""

            ' Zuerst alle Zeilenumbrüche durch Leerzeichen ersetzen,
            ' damit ein kontinuierlicher Text entsteht.
            Dim contText As String = Text.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")

            ' Teile den Text anhand von Leerzeichen in einzelne Wörter.
            Dim words As String() = contText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

            ' Collects finished lines. The count is checked after every addition, so it never
            ' exceeds MaxZeilen.
            Dim outputLines As New List(Of String)()
            ' "" means no line is open, either at the start or right after an over-wide word was
            ' placed on its own line.
            Dim currentLine As String = ""

            For Each word As String In words
                ' Prüfen, ob das aktuelle Wort zur momentanen Zeile passt.
                Dim testLine As String = If(currentLine = "", word, currentLine & " " & word)
                ' Greedy fill: the word joins the open line while the current font's width of the
                ' test line stays within MaxBreite.
                If pdf.GetTextWidth(testLine) <= MaxBreite Then
                    ' Das Wort passt in die aktuelle Zeile.
                    currentLine = testLine
                Else
                    ' Das Wort passt nicht in die aktuelle Zeile.
                    ' Füge die aktuelle Zeile der Ausgabeliste hinzu (falls sie nicht leer ist).
                    If currentLine <> "" Then
                        ' The full line is stored and the word opens the next one.
                        outputLines.Add(currentLine)
                        ' Beginne eine neue Zeile mit dem aktuellen Wort.
                        currentLine = word
                    Else
                        ' Falls currentLine leer ist, adde das Wort direkt als neue Zeile.
                        outputLines.Add(word)
                        ' An over-wide word becomes a line of its own and no line is left open.
                        ' Then the count is checked: with MaxZeilen = 1 and two words that each
                        ' fill a line, the first word is stored, the limit is reached, and "w1..."
                        ' is returned. The appended "..." may make the last line wider than
                        ' MaxBreite.
                        currentLine = ""
                    End If

                    ' Prüfe, ob bereits maxZeile Zeilen erreicht sind.
                    If outputLines.Count >= MaxZeilen Then
                        ' Ergänze "..." an der letzten Zeile und gib das Ergebnis zurück.
                        Return String.Join(vbCrLf, outputLines).TrimEnd() & "..."
                    End If
                End If
            Next

            ' Falls noch nicht alle Wörter verarbeitet wurden, füge das letzte Zeilenstück hinzu.
            If currentLine <> "" Then
                ' The open line is kept when room remains. In the normal path this is the case,
                ' because every earlier addition already returned once the limit was reached.
                If outputLines.Count < MaxZeilen Then
                    outputLines.Add(currentLine)
                Else
                    ' Überschreiten wir bereits maxZeile Zeilen, ergänze "..."
                    Return String.Join(vbCrLf, outputLines).TrimEnd() & "..."
                End If
            End If

            ' Gebe den zusammengefügten Text zurück (ohne abschließende Ellipsen, da Umbrüche normal ausgegeben werden).
            Return String.Join(vbCrLf, outputLines)
        Catch ex As Exception
            ' After a reported error the function returns Nothing.
            Call Fehlerfenster("Modul_PDF.LimitWrappedLinesWithEllipsis", ex)
        End Try
    End Function


    ''' <summary>
    ''' Writes Zahl, formatted with Kommastelle decimals and followed by an optional unit, as one
    ''' line in the box. Coordinates are converted only when XY_Umrechnen is True (the default). The
    ''' number is never shortened.
    ''' </summary>
    Public Sub PDF_Zahl_schreiben(ByVal pdf As DynaPDF.Modul_DynaPDF _
                                  , ByVal Ausrichtung As Ausrichtung _
                                  , ByVal Zahl As Single _
                                  , ByVal Kommastelle As Integer _
                                  , ByVal Einheit As String _
                                  , ByVal X1 As Single, ByVal X2 As Single _
                                  , ByVal Y1 As Single, ByVal Y2 As Single _
                                  , ByVal Fontsize As Integer _
                                  , Optional ByVal Bold As Boolean = False _
                                  , Optional ByVal XY_Umrechnen As Boolean = True _
                                  , Optional ByVal Scaling As Integer = 100)
        Try


            Dim Umrechnung_X As Double, Umrechnung_Y As Double
            ' When XY_Umrechnen is False, X1..Y2 are taken as page units and the conversion
            ' factors stay 0.
            If XY_Umrechnen = True Then
                Umrechnung_X = 595 / 4200
                Umrechnung_Y = 842 / 5940

                X1 = X1 * Umrechnung_X
                X2 = X2 * Umrechnung_X
                Y1 = Y1 * Umrechnung_Y
                Y2 = Y2 * Umrechnung_Y
            End If

            Dim Zeilenabstand As Integer = 10 * Umrechnung_Y
            If Bold = True Then
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsBold, Fontsize, False, DynaPDF.TCodepage.cp1252)
            Else
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsRegular, Fontsize, False, DynaPDF.TCodepage.cp1252)
            End If
            ' Scaling affects only this call; it is reset to 100 at the end.
            pdf.SetTextScaling(Scaling)
            pdf.SetFillColor(RGB(0, 0, 0))

            ' The unit is joined with a leading space, so Zahl 3.5, Kommastelle 2 and Einheit "m²"
            ' give "3.50 m²", with the decimal sign of the current culture.
            If Not Einheit = "" Then
                Einheit = " " & Einheit
            End If

            ' The cut and uncut single-line values are treated alike, because numbers are never
            ' shortened. Any other Ausrichtung draws nothing.
            Select Case Ausrichtung
                Case Ausrichtung.EinzeiligLinks, Ausrichtung.Links_kein_Abschneiden
                    Dim Punkt As PointF
                    Punkt.X = X1
                    ' FormatNumber rounds to Kommastelle places and uses the current culture's
                    ' decimal and grouping symbols. The same string is rebuilt for measuring and
                    ' for writing, so it must stay identical in both places.
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, FormatNumber(Zahl, Kommastelle) & Einheit)
                Case Ausrichtung.EinzeiligMitte, Ausrichtung.Mitte_kein_Abschneiden
                    Dim Punkt As PointF
                    Punkt.X = (X1 + (X2 - X1) / 2 - pdf.GetTextWidth(FormatNumber(Zahl, Kommastelle) & Einheit) * 0.5)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, FormatNumber(Zahl, Kommastelle) & Einheit)
                Case Ausrichtung.EinzeiligRechts, Ausrichtung.Rechts_kein_Abschneiden
                    Dim Punkt As PointF
                    Punkt.X = X2 - pdf.GetTextWidth(FormatNumber(Zahl, Kommastelle) & Einheit)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, FormatNumber(Zahl, Kommastelle) & Einheit)
            End Select
            ' Restores the default text scaling.
            pdf.SetTextScaling(100)
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Zahl_schreiben", ex)
        End Try
    End Sub ' wird vor allem für Rechenergebnisse benötigt.
    ''' <summary>
    ''' Variant with an Attribut text placed directly before the number; for example "&gt;" and 220
    ''' give "&gt;220". It has no Scaling parameter and does not touch text scaling, so the current
    ''' scaling applies. Only the three Einzeilig values draw anything.
    ''' </summary>
    Public Sub PDF_Zahl_schreiben(ByVal pdf As DynaPDF.Modul_DynaPDF _
                                  , ByVal Ausrichtung As Ausrichtung _
                                  , ByVal Zahl As Single _
                                  , ByVal Kommastelle As Integer _
                                  , ByVal Attribut As String _
                                  , ByVal Einheit As String _
                                  , ByVal X1 As Single, ByVal X2 As Single _
                                  , ByVal Y1 As Single, ByVal Y2 As Single _
                                  , ByVal Fontsize As Integer _
                                  , Optional ByVal Bold As Boolean = False _
                                  , Optional ByVal XY_Umrechnen As Boolean = True)

        Try


            Dim Umrechnung_X As Double, Umrechnung_Y As Double
            ' Same conversion rule as the other overload: page units when XY_Umrechnen is False.
            If XY_Umrechnen = True Then
                Umrechnung_X = 595 / 4200
                Umrechnung_Y = 842 / 5940

                X1 = X1 * Umrechnung_X
                X2 = X2 * Umrechnung_X
                Y1 = Y1 * Umrechnung_Y
                Y2 = Y2 * Umrechnung_Y
            End If

            Dim Zeilenabstand As Integer = 10 * Umrechnung_Y
            If Bold = True Then
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsBold, Fontsize, False, DynaPDF.TCodepage.cp1252)
            Else
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsRegular, Fontsize, False, DynaPDF.TCodepage.cp1252)
            End If
            pdf.SetFillColor(RGB(0, 0, 0))

            If Not Einheit = "" Then
                Einheit = " " & Einheit
            End If

            Select Case Ausrichtung
                Case Ausrichtung.EinzeiligLinks
                    Dim Punkt As PointF
                    Punkt.X = X1
                    ' The full string is Attribut, then the formatted number, then the
                    ' space-prefixed unit, and it is measured and written as one piece.
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
                Case Ausrichtung.EinzeiligMitte
                    Dim Punkt As PointF
                    Punkt.X = (X1 + (X2 - X1) / 2 - pdf.GetTextWidth(Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.5)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
                Case Ausrichtung.EinzeiligRechts
                    Dim Punkt As PointF
                    Punkt.X = X2 - pdf.GetTextWidth(Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
            End Select
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Zahl_schreiben", ex)
        End Try
    End Sub ' wird vor allem für Rechenergebnisse benötigt.
    ''' <summary>
    ''' Like the Attribut variant of PDF_Zahl_schreiben, but without any coordinate conversion, so
    ''' X1..Y2 must already be page units. The diagram routine below passes converted scale
    ''' positions here.
    ''' </summary>
    Public Sub PDF_Zahl_Skala_schreiben(ByVal pdf As DynaPDF.Modul_DynaPDF _
                                  , ByVal Ausrichtung As Ausrichtung _
                                  , ByVal Zahl As Single _
                                  , ByVal Kommastelle As Integer _
                                  , ByVal Attribut As String _
                                  , ByVal Einheit As String _
                                  , ByVal X1 As Single, ByVal X2 As Single _
                                  , ByVal Y1 As Single, ByVal Y2 As Single _
                                  , ByVal Fontsize As Integer _
                                  , Optional ByVal Bold As Boolean = False)

        Try


            If Bold = True Then
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsBold, Fontsize, False, DynaPDF.TCodepage.cp1252)
            Else
                pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsRegular, Fontsize, False, DynaPDF.TCodepage.cp1252)
            End If

            pdf.SetFillColor(RGB(0, 0, 0))


            ' A non-empty unit gets a separating space, as in the other number writers.
            If Not Einheit = "" Then
                Einheit = " " & Einheit
            End If

            Select Case Ausrichtung
                Case Ausrichtung.EinzeiligLinks
                    Dim Punkt As PointF
                    Punkt.X = X1
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
                Case Ausrichtung.EinzeiligMitte
                    Dim Punkt As PointF
                    Punkt.X = (X1 + (X2 - X1) / 2 - pdf.GetTextWidth(Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.5)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
                Case Ausrichtung.EinzeiligRechts
                    Dim Punkt As PointF
                    Punkt.X = X2 - pdf.GetTextWidth(Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, Attribut & FormatNumber(Zahl, Kommastelle) & Einheit)
            End Select
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Zahl_Skala_schreiben", ex)
        End Try
    End Sub ' wird vor allem für Rechenergebnisse benötigt.

    ''' <summary>
    ''' Writes Datum as a short date in the regional format, in regular Helvetica, always converting
    ''' the box from grid units. Only the three Einzeilig values draw anything.
    ''' </summary>
    Public Sub PDF_Datum_schreiben(ByVal pdf As DynaPDF.Modul_DynaPDF _
                                   , ByVal Ausrichtung As Ausrichtung _
                                   , ByVal Datum As Date _
                                   , ByVal X1 As Single _
                                   , ByVal X2 As Single _
                                   , ByVal Y1 As Single, ByVal Y2 As Single _
                                   , ByVal Fontsize As Integer)

        Try
            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940

            X1 = X1 * Umrechnung_X
            X2 = X2 * Umrechnung_X
            Y1 = Y1 * Umrechnung_Y
            Y2 = Y2 * Umrechnung_Y

            pdf.SetFont("Helvetica", DynaPDF.TFStyle.fsRegular, Fontsize, False, DynaPDF.TCodepage.cp1252)
            pdf.SetFillColor(RGB(0, 0, 0))


            Select Case Ausrichtung
                Case Ausrichtung.EinzeiligLinks
                    Dim Punkt As PointF
                    Punkt.X = X1
                    ' Placement follows the same midpoint-minus-0.65-height rule as the text
                    ' writer.
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, FormatDateTime(Datum, DateFormat.ShortDate).ToString) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, FormatDateTime(Datum, DateFormat.ShortDate).ToString)
                Case Ausrichtung.EinzeiligMitte
                    Dim Punkt As PointF
                    Punkt.X = X1 + (X2 - X1) / 2 - pdf.GetTextWidth(FormatDateTime(Datum, DateFormat.ShortDate).ToString) * 0.5
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, FormatDateTime(Datum, DateFormat.ShortDate).ToString) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, FormatDateTime(Datum, DateFormat.ShortDate).ToString)
                Case Ausrichtung.EinzeiligRechts
                    Dim Punkt As PointF
                    Punkt.X = X2 - pdf.GetTextWidth(FormatDateTime(Datum, DateFormat.ShortDate).ToString)
                    Punkt.Y = Y1 + (Y2 - Y1) / 2 - pdf.GetFTextHeight(DynaPDF.TTextAlign.taCenter, FormatDateTime(Datum, DateFormat.ShortDate).ToString) * 0.65
                    pdf.WriteText(Punkt.X, Punkt.Y, FormatDateTime(Datum, DateFormat.ShortDate).ToString)
            End Select
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Datum_schreiben", ex)
        End Try
    End Sub

    ''' <summary>
    ''' When Auswahl is True, draws an X from corner to corner of the converted box; when it is
    ''' False, nothing is drawn.
    ''' </summary>
    Public Sub PDF_Auswahl_schreiben(ByVal pdf As DynaPDF.Modul_DynaPDF, ByVal Auswahl As Boolean,
                                     ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single)
        Try
            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940

            X1 = X1 * Umrechnung_X
            X2 = X2 * Umrechnung_X
            Y1 = Y1 * Umrechnung_Y
            Y2 = Y2 * Umrechnung_Y

            ' 10 grid units become 1.417 page units, which the Integer rounds to 1.
            Dim Abstand As Integer = 10 * Umrechnung_X

            ' Fixed to 1, so the cross extends Abstand beyond every corner. Case 0 would draw it
            ' exactly corner to corner.
            Dim kreuz As Integer = 1
            If Auswahl = True Then
                Select Case kreuz
                    Case 0
                        Call PDF_Linie(pdf, X1, X2, Y1, Y2)
                        Call PDF_Linie(pdf, X2, X1, Y1, Y2)
                    Case 1
                        ' The coordinates are already converted, so PDF_Linie is called without
                        ' its conversion flag, and each diagonal is drawn 1 unit wide in black.
                        Call PDF_Linie(pdf, X1 - Abstand, X2 + Abstand, Y1 - Abstand, Y2 + Abstand)
                        Call PDF_Linie(pdf, X2 + Abstand, X1 - Abstand, Y1 - Abstand, Y2 + Abstand)
                End Select

            End If
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Auswahl_schreiben", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Places an image file inside the box, scaled to fit with its aspect ratio kept and centred
    ''' along the axis that has room to spare. An empty path is ignored, and a missing file is
    ''' logged.
    ''' </summary>
    Public Sub PDF_Grafik_Projekt_schreiben(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Bilddatei As String, ByVal Zeichenflaeche_X As Integer, ByVal Zeichenflaeche_Y As Integer, ByVal Zeichenflaeche_Width As Integer, ByVal Zeichenflaeche_Height As Integer)

        Try


            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940

            ' The parameters are Integers, so each converted value is rounded: 1000 × 0.14167 =
            ' 141.67 becomes 142.
            Zeichenflaeche_X = Zeichenflaeche_X * Umrechnung_X
            Zeichenflaeche_Width = Zeichenflaeche_Width * Umrechnung_X
            Zeichenflaeche_Y = Zeichenflaeche_Y * Umrechnung_Y
            Zeichenflaeche_Height = Zeichenflaeche_Height * Umrechnung_Y


            If Not Bilddatei = "" Then
                If System.IO.File.Exists(Bilddatei) = True Then
                    ' Transparency handling is switched off for this one insertion and switched
                    ' back on afterwards.
                    PDF.SetUseTransparency(False)
                    Dim img_src As Image
                    ' The image is opened only to read its pixel size; InsertImageEx loads the
                    ' file from the path itself. Disposing the Image afterwards releases the file.
                    img_src = Image.FromFile(Bilddatei)
                    ' If the box is relatively wider than the image, the image is fitted to the
                    ' box width and centred vertically. A 200 × 100 box with a 400 × 100 image
                    ' gives ratios 2 < 4, so the image is placed at width 200 and height 50,
                    ' offset (100 − 50) / 2 = 25 from the top edge.
                    If Zeichenflaeche_Width / Zeichenflaeche_Height < img_src.Width / img_src.Height Then
                        PDF.InsertImageEx(Zeichenflaeche_X, Zeichenflaeche_Y + CInt((Zeichenflaeche_Height - Zeichenflaeche_Width / img_src.Width * img_src.Height) / 2), Zeichenflaeche_Width, CInt(Zeichenflaeche_Width / img_src.Width * img_src.Height), Bilddatei, 1)
                    Else
                        ' Otherwise the image is fitted to the box height and centred
                        ' horizontally, with an offset of half the unused width.
                        PDF.InsertImageEx(Zeichenflaeche_X + CInt((Zeichenflaeche_Width - Zeichenflaeche_Height / img_src.Height * img_src.Width) / 2), Zeichenflaeche_Y, CInt(Zeichenflaeche_Height / img_src.Height * img_src.Width), Zeichenflaeche_Height, Bilddatei, 1)
                    End If
                    PDF.SetUseTransparency(True)
                    img_src.Dispose()
                Else
                    ' A missing file goes to Fehlerlog instead of the error window, and drawing
                    ' carries on.
                    Call Fehlerlog("Modul_PDF.PDF_Grafik_Projekt_schreiben", "Die angegebene Bilddatei (" & Bilddatei & ") konnte nicht gefunden werden.")
                End If
            End If
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Grafik_Projekt_schreiben", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same fit-and-centre placement as PDF_Grafik_Projekt_schreiben, but the transparency setting
    ''' is left unchanged during insertion.
    ''' </summary>
    Public Sub PDF_Grafik_Unterschrift_schreiben(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Bilddatei As String, ByVal Zeichenflaeche_X As Integer, ByVal Zeichenflaeche_Y As Integer, ByVal Zeichenflaeche_Width As Integer, ByVal Zeichenflaeche_Height As Integer)

        Try


            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940


            Zeichenflaeche_X = Zeichenflaeche_X * Umrechnung_X
            Zeichenflaeche_Width = Zeichenflaeche_Width * Umrechnung_X
            Zeichenflaeche_Y = Zeichenflaeche_Y * Umrechnung_Y
            Zeichenflaeche_Height = Zeichenflaeche_Height * Umrechnung_Y


            If Not Bilddatei = "" Then
                If System.IO.File.Exists(Bilddatei) = True Then
                    Dim img_src As Image
                    img_src = Image.FromFile(Bilddatei)
                    If Zeichenflaeche_Width / Zeichenflaeche_Height < img_src.Width / img_src.Height Then
                        PDF.InsertImageEx(Zeichenflaeche_X, Zeichenflaeche_Y + CInt((Zeichenflaeche_Height - Zeichenflaeche_Width / img_src.Width * img_src.Height) / 2), Zeichenflaeche_Width, CInt(Zeichenflaeche_Width / img_src.Width * img_src.Height), Bilddatei, 1)
                    Else
                        PDF.InsertImageEx(Zeichenflaeche_X + CInt((Zeichenflaeche_Width - Zeichenflaeche_Height / img_src.Height * img_src.Width) / 2), Zeichenflaeche_Y, CInt(Zeichenflaeche_Height / img_src.Height * img_src.Width), Zeichenflaeche_Height, Bilddatei, 1)
                    End If

                    img_src.Dispose()
                Else
                    Call Fehlerlog("Modul_PDF.PDF_Grafik_Unterschrift_schreiben", "Die angegebene Bilddatei (" & Bilddatei & ") konnte nicht gefunden werden.")
                End If
            End If
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Grafik_Unterschrift_schreiben", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes a sender address block across the whole box and places an optional logo image in the
    ''' right quarter of the same box.
    ''' </summary>
    Public Sub PDF_Grafik_Aussteller_schreiben(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Bilddatei As String, ByVal Aussteller_Bezeichnung As String, ByVal Ausstellervorname As String, ByVal Ausstellername As String, ByVal Aussteller_Strasse_Nr As String, ByVal Aussteller_PLZ As String, ByVal Aussteller_Ort As String, ByVal Zeichenflaeche_X As Integer, ByVal Zeichenflaeche_Y As Integer, ByVal Zeichenflaeche_Width As Integer, ByVal Zeichenflaeche_Height As Integer)

        Try


            ' Builds the address line by line. For example "Firma", "Anna", "Muster", "Weg 1",
            ' "12345", "Ort" become "Firma", "Anna Muster", "Weg 1" and "12345 Ort" on four
            ' CRLF-separated lines. The designation line and the first name are left out when
            ' empty.
            Dim Aussteller_Text As String = ""
            If Not Aussteller_Bezeichnung = "" Then
                Aussteller_Text = Aussteller_Text & Aussteller_Bezeichnung & vbCrLf
            End If
            If Not Ausstellervorname = "" Then
                Aussteller_Text = Aussteller_Text & Ausstellervorname & " "
            End If
            Aussteller_Text = Aussteller_Text & Ausstellername & vbCrLf
            Aussteller_Text = Aussteller_Text & Aussteller_Strasse_Nr & vbCrLf
            Aussteller_Text = Aussteller_Text & Aussteller_PLZ & " " & Aussteller_Ort

            ' Written in grid units because PDF_Text_schreiben converts the box itself. This call
            ' has to come before the conversion below, or the box would be scaled twice.
            Call PDF_Text_schreiben(PDF, Ausrichtung.MehrzeiligLinksOben, Aussteller_Text, Zeichenflaeche_X, Zeichenflaeche_X + Zeichenflaeche_Width, Zeichenflaeche_Y, Zeichenflaeche_Y + Zeichenflaeche_Height, 9)

            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940

            ' From here the box is in page units and rounded to whole numbers because the
            ' parameters are Integers.
            Zeichenflaeche_X = Zeichenflaeche_X * Umrechnung_X
            Zeichenflaeche_Width = Zeichenflaeche_Width * Umrechnung_X
            Zeichenflaeche_Y = Zeichenflaeche_Y * Umrechnung_Y
            Zeichenflaeche_Height = Zeichenflaeche_Height * Umrechnung_Y
            ' The logo gets the last quarter of the width. A grid box at X = 2000 with width 1600
            ' converts to X 283 and width 227, the width becomes 57 (56.75 rounded), and X moves
            ' to 283 + 171 = 454.
            Zeichenflaeche_Width = Zeichenflaeche_Width / 4
            Zeichenflaeche_X = Zeichenflaeche_X + (Zeichenflaeche_Width * 3)


            If Not Bilddatei = "" Then
                If System.IO.File.Exists(Bilddatei) = True Then
                    PDF.SetUseTransparency(False)
                    Dim img_src As Image
                    img_src = Image.FromFile(Bilddatei)
                    If Zeichenflaeche_Width / Zeichenflaeche_Height < img_src.Width / img_src.Height Then
                        PDF.InsertImageEx(Zeichenflaeche_X, Zeichenflaeche_Y + CInt((Zeichenflaeche_Height - Zeichenflaeche_Width / img_src.Width * img_src.Height) / 2), Zeichenflaeche_Width, CInt(Zeichenflaeche_Width / img_src.Width * img_src.Height), Bilddatei, 1)
                    Else
                        PDF.InsertImageEx(Zeichenflaeche_X + CInt((Zeichenflaeche_Width - Zeichenflaeche_Height / img_src.Height * img_src.Width) / 2), Zeichenflaeche_Y, CInt(Zeichenflaeche_Height / img_src.Height * img_src.Width), Zeichenflaeche_Height, Bilddatei, 1)
                    End If
                    PDF.SetUseTransparency(True)
                    img_src.Dispose()
                Else
                    Call Fehlerlog("Modul_PDF.PDF_Grafik_Aussteller_schreiben", "Die angegebene Bilddatei (" & Bilddatei & ") konnte nicht gefunden werden.")
                End If
            End If
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Grafik_Aussteller_schreiben", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a QR code holding Name and Homepage, separated by ", ", at a fixed place on the page.
    ''' Nothing is added unless both strings are non-empty.
    ''' </summary>
    Public Sub PDF_Grafik_QR_Code_schreiben(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Name As String, ByVal Homepage As String)

        Try

            ' And evaluates both comparisons; both must be true for the barcode to be drawn.
            If Not Name = "" And Not Homepage = "" Then
                Dim barcode As DynaPDF.TPDFBarcode2
                barcode = Nothing
                ' InitBarcode2 fills the structure with defaults so that only the fields set below
                ' differ.
                PDF.InitBarcode2(barcode)
                barcode.Options = DynaPDF.TPDFBarcodeOptions.bcoUseActiveFont
                barcode.BarcodeType = DynaPDF.TPDFBarcodeType.bctQRCode
                barcode.Data = Name & ", " & Homepage
                barcode.DataType = DynaPDF.TPDFBarcodeDataType.bcdtBinary
                ' The position 515, 780 and size 55 × 55 are passed as page units without
                ' conversion, so the code always lands at the same spot regardless of any layout
                ' box.
                barcode.Primary = ""

                ' undefined=0, left=1, right=2, top=4, bottom=8, center=16 (only valid for barcode without alternate text)
                Call PDF.InsertBarcode(515, 780, 55, 55, DynaPDF.TCellAlign.coCenter, DynaPDF.TCellAlign.coCenter, barcode)
            End If
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Grafik_QR_Code_schreiben", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Strokes a black straight line from (X1, Y1) to (X2, Y2). Coordinates are page units unless
    ''' XY_Umrechnen is True. LineWidth 0 draws the thinnest line the output device can show, as the
    ''' PDF format defines. The stroke colour and width stay set afterwards, and PDF_Rechteck uses
    ''' them for its outline.
    ''' </summary>
    Public Sub PDF_Linie(pdf As DynaPDF.Modul_DynaPDF, X1 As Single, X2 As Single, Y1 As Single, Y2 As Single, Optional ByVal XY_Umrechnen As Boolean = False, Optional ByVal LineWidth As Integer = 1)

        Try
            If XY_Umrechnen = True Then
                Dim Umrechnung_X As Double = 595 / 4200
                Dim Umrechnung_Y As Double = 842 / 5940

                X1 = X1 * Umrechnung_X
                X2 = X2 * Umrechnung_X
                Y1 = Y1 * Umrechnung_Y
                Y2 = Y2 * Umrechnung_Y
            End If
            pdf.SetLineWidth(LineWidth)
            pdf.SetStrokeColor(RGB(0, 0, 0))
            ' The path is built and stroked in one go, so each call produces a separate line
            ' segment.
            pdf.MoveTo(X1, Y1)
            pdf.LineTo(X2, Y2)
            pdf.StrokePath()
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Linie", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Draws a rectangle between two corners given in page units, filled with R, G, B (white by
    ''' default) and outlined with whatever stroke colour and line width are current. Width and
    ''' height are X2 − X1 and Y2 − Y1.
    ''' </summary>
    Public Sub PDF_Rechteck(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single, Optional ByRef R As Integer = 255, Optional ByRef G As Integer = 255, Optional ByRef B As Integer = 255)
        Try
            'Rechteck schreiben
            PDF.SetFillColor(RGB(R, G, B))
            ' Fill and outline are painted in one operation, with the fill colour set just before.
            PDF.Rectangle(X1, Y1, X2 - X1, Y2 - Y1, DynaPDF.TPathFillMode.fmFillStroke)

        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.PDF_Rechteck", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the result arrow on the residential energy scale spanning X1..X2, given in grid units,
    ''' together with a label and the value in kWh/(m²·a). In the Oben layout it also writes the
    ''' class letters A+ to H and highlights the class of Wert.
    ''' </summary>
    Public Sub PDF_Pfeil_WB(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Lage As Lage, ByVal Wert As Decimal, ByVal Kommastelle As Integer _
                            , ByVal Beschriftung As String, ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single)

        Try


            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940
            Dim Pfeilposition As Single
            ' The arrow position is in grid units (X1 plus the scale offset); it is converted only
            ' where the arrow image is inserted.
            Pfeilposition = Berechnung_XWert_WB(Wert, X1, X2)

            Dim Energieklasse_Hgw As String
            Dim textposition As Single


            ' The class is computed once here, because Pfeilposition is reused further down for
            ' the letter positions.
            Energieklasse_Hgw = Berechnung_Energieklasse_WB(Wert)



            Select Case Lage
                ' The arrow image is 25 × 35 page units and is centred on the position by
                ' subtracting 12.5. Its Y is the converted Y1 minus the image height, so the image
                ' ends at Y1.
                Case Lage.Oben

                    'Pfeil anzeigen
                    PDF.InsertImageEx((Pfeilposition * Umrechnung_X - 12.5), Y1 * Umrechnung_Y - 35, 25, 35, Variable_Parameter.Arbeitsverzeichnis & "/Image/pfeil_runter.png", 1)

                    'Hinweistext anzeigen
                    Select Case Wert
                        ' Up to 130 the labels are left-aligned starting 100 grid units to the
                        ' right of the arrow; above 130 they are right-aligned ending 100 to the
                        ' left. A value of exactly 130 takes the first case, and a negative value
                        ' gets no label.
                        Case 0 To 130
                            ' X1 = X2 and Y1 = Y2 anchor each label at a single point. The two
                            ' rows are 100 grid units (about 14 page units) apart.
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, Beschriftung, Pfeilposition + 100, Pfeilposition + 100, Y1 - 225, Y1 - 225, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition + 100, Pfeilposition + 100, Y1 - 125, Y1 - 125, 12, True)

                        Case Is > 130
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, Beschriftung, Pfeilposition - 100, Pfeilposition - 100, Y1 - 225, Y1 - 225, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition - 100, Pfeilposition - 100, Y1 - 125, Y1 - 125, 12, True)
                    End Select

                    'Energieklassen anzeigen
                    textposition = Y1 + 65
                    ' From here Pfeilposition no longer holds the arrow. It holds the centre of
                    ' each class letter, computed from a value inside that class's band: 17 gives
                    ' X1 + 320 / 30 × 17 = X1 + 181.3.
                    Pfeilposition = Berechnung_XWert_WB(17, X1, X2)
                    ' Only the class that Wert falls into is written at size 14 in bold; the
                    ' others are size 12 and regular.
                    If Energieklasse_Hgw = "A+" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "A+", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "A+", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    Pfeilposition = Berechnung_XWert_WB(39.5, X1, X2)
                    If Energieklasse_Hgw = "A" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "A", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "A", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    Pfeilposition = Berechnung_XWert_WB(62.5, X1, X2)
                    If Energieklasse_Hgw = "B" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "B", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "B", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    Pfeilposition = Berechnung_XWert_WB(86.5, X1, X2)
                    If Energieklasse_Hgw = "C" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "C", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "C", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    Pfeilposition = Berechnung_XWert_WB(114, X1, X2)
                    If Energieklasse_Hgw = "D" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "D", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "D", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    Pfeilposition = Berechnung_XWert_WB(144.5, X1, X2)
                    If Energieklasse_Hgw = "E" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "E", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "E", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    ' 180.5 lies in the 160–200 band, which is the F class in
                    ' Berechnung_Energieklasse_WB.
                    Pfeilposition = Berechnung_XWert_WB(180.5, X1, X2)
                    If Energieklasse_Hgw = "F" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "F", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "F", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    Pfeilposition = Berechnung_XWert_WB(225, X1, X2)
                    If Energieklasse_Hgw = "G" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "G", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "G", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                    ' 262.5 lies beyond 250 and maps to 2887 + 7.88 × 12.5 = 2985.5 grid units
                    ' from X1.
                    Pfeilposition = Berechnung_XWert_WB(262.5, X1, X2)
                    If Energieklasse_Hgw = "H" Then
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "H", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 14, True)
                    Else
                        Call PDF_Text_schreiben(PDF, Ausrichtung.EinzeiligMitte, "H", Pfeilposition - 100, Pfeilposition + 100, textposition, textposition, 12)
                    End If

                ' The Unten layout places the arrow image starting at the converted Y2 and puts
                ' the labels 120 and 220 grid units past Y2. It draws no class letters.
                Case Lage.Unten

                    'Pfeil anzeigen
                    PDF.InsertImageEx((Pfeilposition * Umrechnung_X - 12.5), Y2 * Umrechnung_Y, 25, 35, Variable_Parameter.Arbeitsverzeichnis & "/Image/pfeil_hoch.png", 1)

                    'Hinweistext anzeigen
                    Select Case Wert
                        ' Same side choice as the Oben layout: up to 130 the labels go to the
                        ' right of the arrow.
                        Case 0 To 130
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, Beschriftung, Pfeilposition + 100, Pfeilposition + 100, Y2 + 120, Y2 + 120, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition + 100, Pfeilposition + 100, Y2 + 220, Y2 + 220, 12, True)
                        Case Is > 130
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, Beschriftung, Pfeilposition - 100, Pfeilposition - 100, Y2 + 120, Y2 + 120, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition - 100, Pfeilposition - 100, Y2 + 220, Y2 + 220, 12, True)
                    End Select

            End Select




        Catch ex As Exception
            Call Fehlerfenster("Modul_Image.Image_Pfeil_WB", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Draws the arrow and labels for the non-residential scale. It first calls
    ''' Berechnung_Skala_XWert_NWB, which writes the axis numbers into the same box and returns the
    ''' arrow position in grid units. A second label line is added when Beschriftung_Zeile_2 is
    ''' non-empty.
    ''' </summary>
    Public Sub PDF_Pfeil_NWB(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Lage As Lage, ByVal Wert As Decimal, ByVal Kommastelle As Integer, ByVal Vergleichswert As Decimal, ByVal Faktor As Decimal _
                            , ByVal Beschriftung As String, ByVal Beschriftung_Zeile_2 As String, ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single)

        Try


            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940
            ' Receives the value from Berechnung_Skala_XWert_NWB. That call draws the axis numbers
            ' as a side effect, so calling it again would draw them twice.
            Dim Pfeilposition As Single

            'Achse skalieren und Pfeilposition berechnen
            Pfeilposition = Berechnung_Skala_XWert_NWB(PDF, Wert, Vergleichswert, Faktor, X1, X2, Y1, Y2)

            ' Oben picks the label side from the arrow position. Unten picks it from the raw
            ' value, with a threshold of 500.
            Select Case Lage
                ' The arrow image is centred the same way as in PDF_Pfeil_WB and ends at the
                ' converted Y1.
                Case Lage.Oben

                    'Pfeil anzeigen
                    PDF.InsertImageEx((Pfeilposition * Umrechnung_X - 12.5), Y1 * Umrechnung_Y - 35, 25, 35, Variable_Parameter.Arbeitsverzeichnis & "/Image/pfeil_runter.png", 1)

                    'Hinweistext anzeigen
                    ' === Ausrichtung je nach Pfeilposition ===
                    Dim relativePosition As Single = Pfeilposition - X1  ' Abstand vom linken Rand des Balkens

                    ' Schwellenwert in der Mitte; z. B. (X2 - X1)/2, wobei der Balken durch X1 und X2 definiert wird.
                    If relativePosition <= (X2 - X1) / 2 Then
                        ' Untere Hälfte: Pfeil liegt links von der Mitte
                        ' Nebenstehende Beschriftung nach rechts versetzen:
                        If Beschriftung_Zeile_2 = "" Then
                            ' With one label line, the rows are 200 and 100 grid units before Y1;
                            ' with two label lines they are 270, 170 and 70, keeping the same
                            ' 100-unit spacing.
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, Beschriftung, Pfeilposition + 100, Pfeilposition + 100, Y1 - 200, Y1 - 200, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition + 100, Pfeilposition + 100, Y1 - 100, Y1 - 100, 12, True)
                        Else
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, Beschriftung, Pfeilposition + 100, Pfeilposition + 100, Y1 - 270, Y1 - 270, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, Beschriftung_Zeile_2, Pfeilposition + 100, Pfeilposition + 100, Y1 - 170, Y1 - 170, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition + 100, Pfeilposition + 100, Y1 - 70, Y1 - 70, 12, True)
                        End If
                    ElseIf relativePosition > (X2 - X1) / 2 Then
                        ' Obere Hälfte: Pfeil liegt rechts von der Mitte
                        ' Nebenstehende Beschriftung nach links versetzen:
                        If Beschriftung_Zeile_2 = "" Then
                            ' The arrow lies past the middle of the bar, so the labels are
                            ' right-aligned and end 100 grid units to the left of it.
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, Beschriftung, Pfeilposition - 100, Pfeilposition - 100, Y1 - 200, Y1 - 200, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition - 100, Pfeilposition - 100, Y1 - 100, Y1 - 100, 12, True)
                        Else
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, Beschriftung, Pfeilposition - 100, Pfeilposition - 100, Y1 - 270, Y1 - 270, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, Beschriftung_Zeile_2, Pfeilposition - 100, Pfeilposition - 100, Y1 - 170, Y1 - 170, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition - 100, Pfeilposition - 100, Y1 - 70, Y1 - 70, 12, True)
                        End If
                    End If

                ' The arrow image starts at the converted Y2, and the labels sit 100 and 200 grid
                ' units past Y2.
                Case Lage.Unten

                    'Pfeil anzeigen
                    PDF.InsertImageEx((Pfeilposition * Umrechnung_X - 12.5), Y2 * Umrechnung_Y, 25, 35, Variable_Parameter.Arbeitsverzeichnis & "/Image/pfeil_hoch.png", 1)

                    'Hinweistext anzeigen
                    Select Case Wert
                        ' Up to 500 the labels go to the right of the arrow; above 500 to the
                        ' left. A negative value gets no label.
                        Case 0 To 500
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, Beschriftung, Pfeilposition + 100, Pfeilposition + 100, Y2 + 100, Y2 + 100, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Links_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition + 100, Pfeilposition + 100, Y2 + 200, Y2 + 200, 12, True)
                        Case Is > 500
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, Beschriftung, Pfeilposition - 100, Pfeilposition - 100, Y2 + 100, Y2 + 100, 12, True)
                            Call PDF_Text_schreiben(PDF, Ausrichtung.Rechts_kein_Abschneiden, FormatNumber(Wert, Kommastelle) & " kWh/(m²·a)", Pfeilposition - 100, Pfeilposition - 100, Y2 + 200, Y2 + 200, 12, True)
                    End Select

            End Select




        Catch ex As Exception
            Call Fehlerfenster("Modul_Image.Image_Pfeil_NWB", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps Wert (kWh/(m²·a)) to a horizontal position on the residential scale, as grid units from
    ''' X1. It interpolates linearly within nine bands whose edges come from the Skala_X table. The
    ''' return type is not declared, so the result is an Object.
    ''' </summary>
    Public Function Berechnung_XWert_WB(ByVal Wert As Decimal, ByVal X1 As Single, ByVal X2 As Single)
        Try


            Dim Rest As Single = 0
            ' Skala_X holds the grid offsets of the class boundaries from left to right. Each
            ' entry has to be larger than the one before it for the mapping to run left to right.
            Dim Skala_X(9) As Integer

            'Variablen zuweisen
            Skala_X(0) = 0 'A+ links
            Skala_X(1) = 320 'A+ Rechts
            Skala_X(2) = 571 'A Rechts
            Skala_X(3) = 851 'B rechts
            Skala_X(4) = 1154 'C rechts
            Skala_X(5) = 1537 'D rechts
            Skala_X(6) = 1952 'E rechts
            Skala_X(7) = 2396 'F rechts
            Skala_X(8) = 2887 'G rechts
            Skala_X(9) = 3084 'H rechts

            ' Neighbouring bands share their end values, and the first matching Case wins; both
            ' bands give the same position at a shared edge, so the mapping has no jumps. Example:
            ' 90 falls in 75–100, giving 851 + (1154 − 851) / 25 × 15 = 851 + 181.8 = 1032.8.
            Select Case Wert
                Case 0 To 30
                    Rest = Skala_X(0) + (Skala_X(1) - Skala_X(0)) / (30 - 0) * (Wert - 0)
                Case 30 To 50
                    Rest = Skala_X(1) + (Skala_X(2) - Skala_X(1)) / (50 - 30) * (Wert - 30)
                Case 50 To 75
                    Rest = Skala_X(2) + (Skala_X(3) - Skala_X(2)) / (75 - 50) * (Wert - 50)
                Case 75 To 100
                    Rest = Skala_X(3) + (Skala_X(4) - Skala_X(3)) / (100 - 75) * (Wert - 75)
                Case 100 To 130
                    Rest = Skala_X(4) + (Skala_X(5) - Skala_X(4)) / (130 - 100) * (Wert - 100)
                Case 130 To 160
                    Rest = Skala_X(5) + (Skala_X(6) - Skala_X(5)) / (160 - 130) * (Wert - 130)
                Case 160 To 200
                    Rest = Skala_X(6) + (Skala_X(7) - Skala_X(6)) / (200 - 160) * (Wert - 160)
                Case 200 To 250
                    Rest = Skala_X(7) + (Skala_X(8) - Skala_X(7)) / (250 - 200) * (Wert - 200)
                ' Above 250 the last band continues at 7.88 grid units per kWh and is capped at
                ' 3084, which is reached at 275.
                Case Is > 250
                    Rest = Skala_X(8) + (Skala_X(9) - Skala_X(8)) / (275 - 250) * (Wert - 250)
                    If Rest > Skala_X(9) Then
                        Rest = Skala_X(9)
                    End If
            End Select

            ' A negative Wert matches no Case, Rest stays 0, and the result is X1. After an error
            ' the function returns Nothing.
            Berechnung_XWert_WB = X1 + Rest
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.Berechnung_XWert_WB", ex)
        End Try
    End Function
    ''' <summary>
    ''' Assigns the letter of the band Wert falls into, using the same band edges as
    ''' Berechnung_XWert_WB.
    ''' </summary>
    Public Function Berechnung_Energieklasse_WB(ByVal Wert As Decimal) As String
        Try


            ' Edge values go to the lower band: 30 gives "A+", 50 gives "A", 250 gives "G". A
            ' negative value matches nothing and Nothing is returned.
            Select Case Wert
                Case 0 To 30
                    Berechnung_Energieklasse_WB = "A+"
                Case 30 To 50
                    Berechnung_Energieklasse_WB = "A"
                Case 50 To 75
                    Berechnung_Energieklasse_WB = "B"
                Case 75 To 100
                    Berechnung_Energieklasse_WB = "C"
                Case 100 To 130
                    Berechnung_Energieklasse_WB = "D"
                Case 130 To 160
                    Berechnung_Energieklasse_WB = "E"
                Case 160 To 200
                    Berechnung_Energieklasse_WB = "F"
                Case 200 To 250
                    Berechnung_Energieklasse_WB = "G"
                Case Is > 250
                    Berechnung_Energieklasse_WB = "H"
            End Select
        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.Berechnung_Energieklasse_WB", ex)
        End Try
    End Function


    ''' <summary>
    ''' Builds a linear axis from 0 to the comparison value times Faktor, rounded to tens. It writes
    ''' the axis numbers into the box X1..X2 / Y1..Y2 in grid units and returns the grid X of Wert
    ''' on that axis.
    ''' </summary>
    Public Function Berechnung_Skala_XWert_NWB(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal Wert As Decimal, ByVal Vergleichswert As Decimal, ByVal Faktor As Decimal, X1 As Single, X2 As Single, Y1 As Single, Y2 As Single) As Single
        ' 0 is the result if an exception occurs before the final assignment.
        Berechnung_Skala_XWert_NWB = 0
        Try

            ' The axis starts 70 grid units right of X1 and ends 120 grid units left of X2.
            Dim Startposition_Achsbeschriftung As Single = 70
            Dim Startposition_Achse_Rechtes_ende As Single = 120
            Dim Rest As Single = 0

            Dim Balkenabstand As Single = 5 'Werte auf Achse werden zuerst abgeschnitten (immer auf 10) zugerechnet, der Wert 13 gibt vor, das bis zum wert 13 immer 10 eingetragen werden (+3), ab 14 bis 23 ein neuer Balken.

            ' Usable axis width: (X2 − 120) − (X1 + 70). For X1 = 0 and X2 = 3000 this is 2810
            ' grid units.
            Dim Verfügbare_Skalierungs_Breite As Single = X2 - Startposition_Achse_Rechtes_ende - (X1 + Startposition_Achsbeschriftung)
            Dim Wert_abrunden As Integer

            ' Math.Round on a Decimal rounds halves to the even neighbour. Vergleichswert 150 with
            ' Faktor 1.5 gives 225 / 10 = 22.5, which rounds to 22, so the axis maximum is 220.
            Wert_abrunden = CInt(Math.Round(Vergleichswert * Faktor / 10, 0) * 10)

            ' The tick spacing grows with the axis maximum. Since the maximum is a multiple of
            ' ten, every positive value falls into one of the bands; a maximum below 10 leaves the
            ' spacing at 5.
            Select Case Wert_abrunden
                Case 10 To 70
                    Balkenabstand = 5
                Case 80 To 100
                    Balkenabstand = 10
                Case 110 To 230
                    Balkenabstand = 20
                Case 240 To 350
                    Balkenabstand = 30
                Case 360 To 590
                    Balkenabstand = 50
                Case 600 To 1050
                    Balkenabstand = 100
                Case 1060 To 1900
                    Balkenabstand = 200
                Case 1910 To 4760
                    Balkenabstand = 500
                Case 4770 To 9520
                    Balkenabstand = 1000
                Case 9530 To 10000
                    Balkenabstand = 2000
                Case Is > 10000
                    Balkenabstand = 3000
            End Select
            ' Writes "0" at the axis start, centred in a 100-unit box. The next line writes ">"
            ' and the maximum at the axis end. Both calls use PDF_Zahl_schreiben with its default
            ' grid conversion.
            Call PDF_Zahl_schreiben(PDF, Ausrichtung.EinzeiligMitte, 0, 0, "", X1 + Startposition_Achsbeschriftung - 50, X1 + Startposition_Achsbeschriftung + 50, Y1, Y2, 11, True)
            Call PDF_Zahl_schreiben(PDF, Ausrichtung.EinzeiligMitte, Wert_abrunden, 0, ">", "", X2 - Startposition_Achse_Rechtes_ende - 50, X2 - Startposition_Achse_Rechtes_ende + 50, Y1, Y2, 11, True)

            ' The ticks are written at n × spacing along the axis until the next tick would pass
            ' 90 % of the maximum.
            Dim Suchvariable As Single = 0, n As Integer = 1, Anzahl_Achsabschnitte As Integer = 0
            Do
                Suchvariable = n * Balkenabstand
                n += 1
                Rest = X1 + Startposition_Achsbeschriftung + Verfügbare_Skalierungs_Breite / Wert_abrunden * Suchvariable
                ' The 90 % cut-off keeps ticks from crowding the end label. With a maximum of 220
                ' and spacing 20, ticks 20 to 180 are written, and 200 (> 198) stops the loop.
                If Suchvariable > Wert_abrunden * 0.9 Then
                    Exit Do
                End If
                Call PDF_Zahl_schreiben(PDF, Ausrichtung.EinzeiligMitte, Suchvariable, 0, "", Rest - 50, Rest + 50, Y1, Y2, 11, True)

                ' The counter limits the axis to at most 21 ticks, even if the spacing is small
                ' compared with the maximum.
                Anzahl_Achsabschnitte += 1
            Loop Until Anzahl_Achsabschnitte > 20

            ' The arrow offset uses the same scale as the ticks: with width 2810, maximum 220 and
            ' Wert 110, the offset is 1405, the middle of the axis.
            Rest = Verfügbare_Skalierungs_Breite / Wert_abrunden * Wert
            Berechnung_Skala_XWert_NWB = X1 + Startposition_Achsbeschriftung + Rest

            ' Values beyond the maximum are clamped to the axis end. Negative values are not
            ' clamped and land left of the axis start.
            If Berechnung_Skala_XWert_NWB > X2 - Startposition_Achse_Rechtes_ende Then
                Berechnung_Skala_XWert_NWB = X2 - Startposition_Achse_Rechtes_ende
            End If

        Catch ex As Exception
            Call Fehlerfenster("Modul_PDF.Berechnung_Skala_XWert_NWB", ex)
        End Try
    End Function

    ''' <summary>
    ''' Draws three stacked bars in the converted box for the building's useful, final and primary
    ''' energy figures. Each bar is made of segments for heating, hot water, lighting, ventilation
    ''' and cooling, read from Variable_XML_Import, over five labelled grid lines.
    ''' </summary>
    Public Sub PDF_Diagram_NWB_Energieaufteilung(ByVal PDF As DynaPDF.Modul_DynaPDF, ByVal X1 As Single, X2 As Single, Y1 As Single, Y2 As Single)
        Try
            Dim Umrechnung_X As Double = 595 / 4200
            Dim Umrechnung_Y As Double = 842 / 5940

            X1 = X1 * Umrechnung_X
            X2 = X2 * Umrechnung_X
            Y1 = Y1 * Umrechnung_Y
            Y2 = Y2 * Umrechnung_Y

            'Berechnung der X-Koordinate der Energieaufteilung
            Dim Gesamtbreite As Decimal = X2 - X1
            ' The bar centres lie at fixed fractions of the box width. For a width of 400 page
            ' units they are 96.9, 220.7 and 342.8 units from X1.
            Dim PositionX_1_Balken As Decimal = X1 + Gesamtbreite * 0.24217118997912318
            Dim PositionX_2_Balken As Decimal = X1 + Gesamtbreite * 0.5516701461377871
            Dim PositionX_3_Balken As Decimal = X1 + Gesamtbreite * 0.8569937369519833

            ' Every bar is 200 grid units, or 28.33 page units, wide.
            Dim Balkenbreite As Decimal = 200 * Umrechnung_X

            'Berechnung der Balkenhöhe
            'Maximal darstellbare Energie
            Dim Max_Energiebedarf As Integer = Berechnung_des_maximal_Energiebedarf()
            ' The largest value the diagram can show and the value step per grid line come from
            ' Berechnung_des_maximal_Energiebedarf and Berechnung_der_Skalenteilung_Energiebedarf.
            Dim Skalenteilung_Energiebedarf As Integer = Berechnung_der_Skalenteilung_Energiebedarf(Max_Energiebedarf)
            ' The bar area starts 50 grid units (7.09 page units) inside Y1 and ends at Y2.
            Dim Balken_oben As Decimal = Y1 + 50 * Umrechnung_Y
            Dim Balken_unten As Decimal = Y2
            Dim Max_balkengroesse As Decimal = 5 'Balken 5x in sich aufteilbar
            Dim Gesamt_Balkenhöhe As Decimal = Balken_unten - Balken_oben
            ' The bar area is split into five equal steps, one per grid line.
            Dim Faktor_Teilung As Decimal = Gesamt_Balkenhöhe / Max_balkengroesse
            Dim altewerte_balkenhöhe As Decimal
            Dim Balken_unten_aktuell As Decimal

            '5 Skalenlinien mit Beschriftung setzen
            For n = 1 To 5
                ' Grid line n sits n steps from Balken_unten and is drawn with line width 0, the
                ' thinnest possible.
                Call PDF_Linie(PDF, X1, X2, Balken_unten - (Faktor_Teilung * n), Balken_unten - (Faktor_Teilung * n), False, 0)
                ' The labels show n × Skalenteilung, right-aligned between X1 − 100 and X1 − 20
                ' grid units. They are converted here because PDF_Zahl_Skala_schreiben does not
                ' convert.
                Call PDF_Zahl_Skala_schreiben(PDF, Ausrichtung.EinzeiligRechts, n * Skalenteilung_Energiebedarf, 0, "", "", X1 - 100 * Umrechnung_X, X1 - 20 * Umrechnung_X, Balken_unten - (Faktor_Teilung * n), Balken_unten - (Faktor_Teilung * n), 7, False)
            Next

            '' Balken zeichnen im NWG
            Dim balkenwert As Decimal = Gesamt_Balkenhöhe / Max_Energiebedarf

            ' balkenwert, set on the line above, is page units per energy unit: a bar area 100
            ' units high with Max_Energiebedarf 200 gives 0.5. If Max_Energiebedarf is 0, the
            ' Decimal division throws DivideByZeroException, the handler reports it, and only the
            ' grid is drawn.
            With Variable_XML_Import.Gebaeudebezogene_Daten.NWG_Aushang_Daten

                ' Each bar starts at the bottom of the bar area; segments are stacked towards
                ' smaller Y.
                altewerte_balkenhöhe = Balken_unten
                'erster Balken
                If .Nutzenergiebedarf_Heizung_Diagramm.Wert > 0 Then
                    ' The lower edge of the new segment is the upper edge of the previous one.
                    ' Values of zero or less add no segment, so the next segment sits directly on
                    ' the last one drawn.
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    ' Example: heating 60 with balkenwert 0.5 fills 30 units from Balken_unten.
                    ' Hot water 20 then adds a 10-unit segment on top of it.
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Nutzenergiebedarf_Heizung_Diagramm.Wert * balkenwert
                    ' Each energy use keeps the same fill colour in all three bars, so segments
                    ' can be compared across bars.
                    Call PDF_Rechteck(PDF, PositionX_1_Balken - Balkenbreite / 2, PositionX_1_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 238, 57, 35)
                End If
                'zweiter Balken
                If .Nutzenergiebedarf_Trinkwarmwasser_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Nutzenergiebedarf_Trinkwarmwasser_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_1_Balken - Balkenbreite / 2, PositionX_1_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 191, 192, 225)
                End If
                'dritter Balken
                If .Nutzenergiebedarf_Beleuchtung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Nutzenergiebedarf_Beleuchtung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_1_Balken - Balkenbreite / 2, PositionX_1_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 243, 236, 25)
                End If
                'vierjer Balken
                If .Nutzenergiebedarf_Lueftung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Nutzenergiebedarf_Lueftung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_1_Balken - Balkenbreite / 2, PositionX_1_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 182, 182, 182)
                End If
                'fünfter Balken
                If .Nutzenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Nutzenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_1_Balken - Balkenbreite / 2, PositionX_1_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 52, 198, 244)
                End If



                'Balken zeichnen im NWG

                altewerte_balkenhöhe = Balken_unten
                'erster Balken
                If .Endenergiebedarf_Heizung_Diagramm.Wert > 0 Then
                    ' The final-energy bar repeats the same five segments in the same order and
                    ' colours, at the second centre.
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Endenergiebedarf_Heizung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_2_Balken - Balkenbreite / 2, PositionX_2_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 238, 57, 35)
                End If
                'zweiter Balken
                If .Endenergiebedarf_Trinkwarmwasser_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Endenergiebedarf_Trinkwarmwasser_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_2_Balken - Balkenbreite / 2, PositionX_2_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 191, 192, 225)
                End If
                'dritter Balken
                If .Endenergiebedarf_Beleuchtung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Endenergiebedarf_Beleuchtung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_2_Balken - Balkenbreite / 2, PositionX_2_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 243, 236, 25)
                End If
                'vierjer Balken
                If .Endenergiebedarf_Lueftung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Endenergiebedarf_Lueftung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_2_Balken - Balkenbreite / 2, PositionX_2_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 182, 182, 182)
                End If
                'fünfter Balken
                If .Endenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Endenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_2_Balken - Balkenbreite / 2, PositionX_2_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 52, 198, 244)
                End If


                ' Reset to the bottom again for the primary-energy bar at the third centre.
                altewerte_balkenhöhe = Balken_unten
                'erster Balken
                If .Primaerenergiebedarf_Heizung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Primaerenergiebedarf_Heizung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_3_Balken - Balkenbreite / 2, PositionX_3_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 238, 57, 35)
                End If
                'zweiter Balken
                If .Primaerenergiebedarf_Trinkwarmwasser_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Primaerenergiebedarf_Trinkwarmwasser_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_3_Balken - Balkenbreite / 2, PositionX_3_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 191, 192, 225)
                End If
                'dritter Balken
                If .Primaerenergiebedarf_Beleuchtung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Primaerenergiebedarf_Beleuchtung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_3_Balken - Balkenbreite / 2, PositionX_3_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 243, 236, 25)
                End If
                'vierjer Balken
                If .Primaerenergiebedarf_Lueftung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Primaerenergiebedarf_Lueftung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_3_Balken - Balkenbreite / 2, PositionX_3_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 182, 182, 182)
                End If
                'fünfter Balken
                If .Primaerenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert > 0 Then
                    Balken_unten_aktuell = altewerte_balkenhöhe
                    altewerte_balkenhöhe = Balken_unten_aktuell - .Primaerenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert * balkenwert
                    Call PDF_Rechteck(PDF, PositionX_3_Balken - Balkenbreite / 2, PositionX_3_Balken + Balkenbreite / 2, altewerte_balkenhöhe, Balken_unten_aktuell, 52, 198, 244)
                End If
            End With




        Catch ex As Exception
            ' An error partway through leaves the grid and any bars already drawn on the page.
            Call Fehlerfenster("Modul_Image.Image_Diagram_NWB_Energieaufteilung", ex)
        End Try
    End Sub


End Module
