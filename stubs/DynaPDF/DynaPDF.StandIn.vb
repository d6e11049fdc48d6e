' Stand-in for DynaPDF's native library (stubs/DynaPDF, not the vendor's code): the entry points
' that the program's jobs reach through Modul_DynaPDF, written on PDFsharp 6.2.4 and QRCoder 1.8.1.
' A document lives in memory from CreateNewPDF to CloseFileEx; template pages are imported as pages
' with the template laid underneath (XPdfForm), EditPage/EndPage draw over them, and CloseFileEx
' saves AES-128 encrypted. Helvetica/Arial are drawn as Liberation Sans from Debian's
' fonts-liberation. SetLicenseKey always refuses; nothing else depends on it.
Imports System.IO
Imports System.Runtime.InteropServices
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO
Imports PdfSharp.Pdf.Security
Imports QRCoder

Namespace DynaPDF

Friend Module DynaPDFStandIn

    ''' <summary>
    ''' The state of one document instance, the handle pdfNewPDF returns.
    ''' </summary>
    Private Class TInstance
        Public ErrorProc As TErrorProc
        Public ErrorData As IntPtr
        Public InitProgress As TInitProgress
        Public Progress As TProgress
        Public Document As PdfDocument
        Public Version As TPDFVersion
        Public JPEGQuality As Integer
        Public Resolution As Integer
        Public CompressionFilter As TCompressionFilter
        Public CompressionLevel As TCompressionLevel
        Public ImportFlags As TImportFlags
        Public ImportFile As String
        Public Output As FileStream
        Public Page As PdfPage
        Public Gfx As XGraphics
        Public TopDown As Boolean
        Public Fonts As New List(Of String)
        Public Font As XFont
        Public Leading As Double
        Public TextScaling As Double = 100
        Public FillColor As Integer
        Public StrokeColor As Integer
        Public FillAlpha As Double = 1
        Public LineWidth As Double = 1
        Public Path As XGraphicsPath
        Public PathPos As XPoint
        Public ExtGStates As New List(Of TPDFExtGState)
        Public UseTransparency As Boolean = True
        Public ImageCount As Integer
    End Class

    ''' <summary>
    ''' Maps Helvetica and Arial to Liberation Sans, which has the same metrics.
    ''' </summary>
    Private Class TLiberationFontResolver
        Implements IFontResolver

        Private Const FontDir As String = "/usr/share/fonts/truetype/liberation/"

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Select Case familyName.ToLowerInvariant()
                Case "helvetica", "arial", "liberation sans"
                    Dim Face = "LiberationSans-" & If(bold, "Bold", "") & If(italic, "Italic", "")
                    Return New FontResolverInfo(If(bold Or italic, Face, Face & "Regular"))
            End Select
            Return Nothing
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(FontDir & faceName & ".ttf")
        End Function
    End Class

    Private ReadOnly Instances As New Dictionary(Of IntPtr, TInstance)
    Private LastHandle As Integer
    Private MeasureGfx As XGraphics

    Private Function Inst(IPDF As IntPtr) As TInstance
        Return Instances(IPDF)
    End Function

    ''' <summary>
    ''' Reports an error through the registered error callback and returns 0, the failure result
    ''' of the Boolean entry points; those returning a handle or count give Failed(...) - 1 = -1.
    ''' </summary>
    Private Function Failed(I As TInstance, Message As String) As Integer
        If I.ErrorProc IsNot Nothing Then
            Dim Msg = Marshal.StringToHGlobalAnsi(Message)
            Try
                I.ErrorProc(I.ErrorData, -1, Msg, 1)
            Finally
                Marshal.FreeHGlobal(Msg)
            End Try
        End If
        Return 0
    End Function

    ''' <summary>
    ''' A colour made with RGB(r, g, b): red in the low byte, blue in the third.
    ''' </summary>
    Private Function ToXColor(Color As Integer, Alpha As Double) As XColor
        Return XColor.FromArgb(CInt(Alpha * 255), Color And &HFF, (Color >> 8) And &HFF, (Color >> 16) And &HFF)
    End Function

    Private Function PageSizeOf(I As TInstance) As XSize
        If I.Page Is Nothing Then Return PageSizeConverter.ToSize(PageSize.A4)
        Return New XSize(I.Page.Width.Point, I.Page.Height.Point)
    End Function

    ''' <summary>
    ''' XGraphics counts y from the top. With bottom-up page coordinates, Y is the distance from the
    ''' bottom edge to the upper edge of an object of height H.
    ''' </summary>
    Private Function ToTop(I As TInstance, Y As Double, H As Double) As Double
        If I.TopDown Then Return Y
        Return PageSizeOf(I).Height - Y - H
    End Function

    Private Function LineHeight(I As TInstance) As Double
        If I.Leading > 0 Then Return I.Leading
        Return I.Font.GetHeight()
    End Function

    Private Function TextWidth(I As TInstance, AText As String) As Double
        If MeasureGfx Is Nothing Then MeasureGfx = XGraphics.CreateMeasureContext(PageSizeConverter.ToSize(PageSize.A4), XGraphicsUnit.Point, XPageDirection.Downwards)
        Return MeasureGfx.MeasureString(AText, I.Font).Width * I.TextScaling / 100
    End Function

    ''' <summary>
    ''' Draws one line whose upper edge is at Y, scaled horizontally by the text scaling.
    ''' </summary>
    Private Sub DrawTextLine(I As TInstance, AText As String, X As Double, Y As Double)
        Dim State = I.Gfx.Save()
        I.Gfx.ScaleAtTransform(I.TextScaling / 100, 1, New XPoint(X, Y))
        I.Gfx.DrawString(AText, I.Font, New XSolidBrush(ToXColor(I.FillColor, I.FillAlpha)), X, Y, XStringFormats.TopLeft)
        I.Gfx.Restore(State)
    End Sub

    ''' <summary>
    ''' Breaks the text at its line breaks and, within each paragraph, between words so that each
    ''' line fits into Width. A word wider than Width stays on a line of its own.
    ''' </summary>
    Private Function WrapText(I As TInstance, AText As String, Width As Double) As List(Of String)
        Dim Lines As New List(Of String)
        For Each Para In AText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
            Dim Line = ""
            For Each Word In Para.Split(" "c)
                Dim Test = If(Line = "", Word, Line & " " & Word)
                If Line <> "" AndAlso TextWidth(I, Test) > Width Then
                    Lines.Add(Line)
                    Line = Word
                Else
                    Line = Test
                End If
            Next
            Lines.Add(Line)
        Next
        Return Lines
    End Function

    Public Function pdfNewPDF() As IntPtr
        If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New TLiberationFontResolver()
        LastHandle += 1
        Dim Handle = New IntPtr(LastHandle)
        Instances.Add(Handle, New TInstance())
        Return Handle
    End Function

    Public Function pdfSetOnErrorProc(IPDF As IntPtr, Data As IntPtr, ErrProc As TErrorProc) As Integer
        Inst(IPDF).ErrorProc = ErrProc
        Inst(IPDF).ErrorData = Data
        Return 1
    End Function

    ''' <summary>
    ''' Kept for the instance; the stand-in has no long operations to report.
    ''' </summary>
    Public Function pdfSetProgressProc(IPDF As IntPtr, Data As IntPtr, InitProgress As TInitProgress, Progress As TProgress) As Integer
        Inst(IPDF).InitProgress = InitProgress
        Inst(IPDF).Progress = Progress
        Return 1
    End Function

    ''' <summary>
    ''' No licence key is accepted.
    ''' </summary>
    Public Function pdfSetLicenseKey(IPDF As IntPtr, Value As String) As Integer
        Return Failed(Inst(IPDF), "The licence key is not valid.")
    End Function

    Public Function pdfSetPDFVersion(IPDF As IntPtr, Version As TPDFVersion) As Integer
        Dim I = Inst(IPDF)
        If Version <> TPDFVersion.pvPDF_1_4 Then Return Failed(I, "PDF version " & Version & " is not supported.")
        I.Version = Version
        If I.Document IsNot Nothing Then I.Document.Version = 14
        Return 1
    End Function

    ''' <summary>
    ''' Kept for the instance. PDFsharp embeds JPEG files as they are and does not resample images.
    ''' </summary>
    Public Function pdfSetJPEGQuality(IPDF As IntPtr, Value As Integer) As Integer
        Inst(IPDF).JPEGQuality = Value
        Return 1
    End Function

    Public Function pdfSetResolution(IPDF As IntPtr, Value As Integer) As Integer
        Inst(IPDF).Resolution = Value
        Return 1
    End Function

    Public Function pdfSetCompressionFilter(IPDF As IntPtr, Filter As TCompressionFilter) As Integer
        Dim I = Inst(IPDF)
        I.CompressionFilter = Filter
        If I.Document IsNot Nothing Then I.Document.Options.CompressContentStreams = (Filter = TCompressionFilter.cfFlate)
        Return 1
    End Function

    Public Function pdfSetCompressionLevel(IPDF As IntPtr, Level As TCompressionLevel) As Integer
        Dim I = Inst(IPDF)
        I.CompressionLevel = Level
        If I.Document IsNot Nothing Then I.Document.Options.FlateEncodeMode = PdfFlateEncodeMode.Default
        Return 1
    End Function

    ''' <summary>
    ''' Starts a new document in memory. OutPDF, when given, is opened as the output file.
    ''' </summary>
    Public Function pdfCreateNewPDFW(IPDF As IntPtr, OutPDF As String) As Integer
        Dim I = Inst(IPDF)
        I.Document = New PdfDocument()
        I.Page = Nothing
        I.Gfx = Nothing
        pdfSetPDFVersion(IPDF, I.Version)
        pdfSetCompressionFilter(IPDF, I.CompressionFilter)
        pdfSetCompressionLevel(IPDF, I.CompressionLevel)
        If Not String.IsNullOrEmpty(OutPDF) Then Return pdfOpenOutputFileW(IPDF, OutPDF)
        Return 1
    End Function

    Public Function pdfHaveOpenDoc(IPDF As IntPtr) As Integer
        Return If(Inst(IPDF).Document IsNot Nothing, 1, 0)
    End Function

    Public Function pdfSetPageCoords(IPDF As IntPtr, PageCoords As TPageCoord) As Integer
        Inst(IPDF).TopDown = (PageCoords = TPageCoord.pcTopDown)
        Return 1
    End Function

    Public Function pdfSetImportFlags(IPDF As IntPtr, Flags As TImportFlags) As Integer
        Inst(IPDF).ImportFlags = Flags
        Return 1
    End Function

    ''' <summary>
    ''' Checks that the file is a readable PDF. Returns 0 as the handle of the import file, or -1.
    ''' </summary>
    Public Function pdfOpenImportFileW(IPDF As IntPtr, FileName As String, PwdType As TPwdType, Password As String) As Integer
        Dim I = Inst(IPDF)
        Try
            PdfReader.Open(FileName, If(Password, ""), PdfDocumentOpenMode.Import).Dispose()
        Catch ex As Exception
            Failed(I, ex.Message)
            Return -1
        End Try
        I.ImportFile = FileName
        Return 0
    End Function

    Public Function pdfCloseImportFile(IPDF As IntPtr) As Integer
        Inst(IPDF).ImportFile = Nothing
        Return 1
    End Function

    ''' <summary>
    ''' Imports every page of the import file as a new page from DestPage on: the page gets the
    ''' template's size times ScaleX/ScaleY and the template page is drawn as its content.
    ''' Returns the number of pages imported, or -1.
    ''' </summary>
    Public Function pdfImportPDFFile(IPDF As IntPtr, DestPage As Integer, ScaleX As Double, ScaleY As Double) As Integer
        Dim I = Inst(IPDF)
        If I.Document Is Nothing OrElse I.ImportFile Is Nothing Then Return Failed(I, "No open document or import file.") - 1
        If (I.ImportFlags And TImportFlags.ifImportAsPage) = 0 Then Return Failed(I, "Only the import as page is supported.") - 1
        Using Form = XPdfForm.FromFile(I.ImportFile)
            For n = 1 To Form.PageCount
                Form.PageNumber = n
                Dim Index = Math.Min(DestPage - 1 + n - 1, I.Document.PageCount)
                Dim Page = I.Document.Pages.Insert(Index)
                Page.Width = XUnit.FromPoint(Form.PointWidth * ScaleX)
                Page.Height = XUnit.FromPoint(Form.PointHeight * ScaleY)
                Using Gfx = XGraphics.FromPdfPage(Page)
                    Gfx.DrawImage(Form, 0, 0, Page.Width.Point, Page.Height.Point)
                End Using
            Next
            Return Form.PageCount
        End Using
    End Function

    ''' <summary>
    ''' Opens page PageNum (from 1) for drawing over its content.
    ''' </summary>
    Public Function pdfEditPage(IPDF As IntPtr, PageNum As Integer) As Integer
        Dim I = Inst(IPDF)
        If I.Document Is Nothing OrElse PageNum < 1 OrElse PageNum > I.Document.PageCount Then Return Failed(I, "Page " & PageNum & " does not exist.")
        If I.Gfx IsNot Nothing Then pdfEndPage(IPDF)
        I.Page = I.Document.Pages(PageNum - 1)
        I.Gfx = XGraphics.FromPdfPage(I.Page, XGraphicsPdfPageOptions.Append)
        ' A page the program leaves empty would get an empty content stream, which does not survive
        ' flate and AES; a saved and restored state gives it content.
        I.Gfx.Restore(I.Gfx.Save())
        Return 1
    End Function

    Public Function pdfEndPage(IPDF As IntPtr) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing Then Return Failed(I, "No open page.")
        I.Gfx.Dispose()
        I.Gfx = Nothing
        I.Page = Nothing
        Return 1
    End Function

    Public Function pdfGetPageWidth(IPDF As IntPtr) As Double
        Return PageSizeOf(Inst(IPDF)).Width
    End Function

    Public Function pdfGetPageHeight(IPDF As IntPtr) As Double
        Return PageSizeOf(Inst(IPDF)).Height
    End Function

    ''' <summary>
    ''' Makes the font active and returns its handle, the same for the same name and style.
    ''' Code page 1252 is written with the WinAnsi encoding; the font is embedded as a subset.
    ''' </summary>
    Public Function pdfSetFontW(IPDF As IntPtr, FontName As String, Style As TFStyle, Size As Double, Embed As Integer, CP As TCodepage) As Integer
        Dim I = Inst(IPDF)
        Dim FontStyle = If((Style And TFStyle.fsBold) <> 0, XFontStyleEx.Bold, XFontStyleEx.Regular)
        Try
            I.Font = New XFont(FontName, Size, FontStyle, New XPdfFontOptions(If(CP = TCodepage.cp1252, PdfFontEncoding.WinAnsi, PdfFontEncoding.Unicode)))
        Catch ex As Exception
            Return Failed(I, ex.Message) - 1
        End Try
        Dim Key = FontName.ToLowerInvariant() & "/" & CInt(FontStyle)
        If Not I.Fonts.Contains(Key) Then I.Fonts.Add(Key)
        Return I.Fonts.IndexOf(Key)
    End Function

    Public Function pdfGetFontSize(IPDF As IntPtr) As Double
        Dim I = Inst(IPDF)
        If I.Font Is Nothing Then Return 0
        Return I.Font.Size
    End Function

    ''' <summary>
    ''' The horizontal scaling of text in percent; 100 is unscaled.
    ''' </summary>
    Public Function pdfSetTextScaling(IPDF As IntPtr, Value As Double) As Integer
        Inst(IPDF).TextScaling = Value
        Return 1
    End Function

    ''' <summary>
    ''' The distance between the lines of formatted text; 0 takes the line spacing of the font.
    ''' </summary>
    Public Function pdfSetLeading(IPDF As IntPtr, Value As Double) As Integer
        Inst(IPDF).Leading = Value
        Return 1
    End Function

    Public Function pdfSetFillColor(IPDF As IntPtr, Color As Integer) As Integer
        Inst(IPDF).FillColor = Color
        Return 1
    End Function

    Public Function pdfSetStrokeColor(IPDF As IntPtr, Color As Integer) As Integer
        Inst(IPDF).StrokeColor = Color
        Return 1
    End Function

    Public Function pdfSetLineWidth(IPDF As IntPtr, Value As Double) As Integer
        Inst(IPDF).LineWidth = Value
        Return 1
    End Function

    Public Function pdfGetTextWidthW(IPDF As IntPtr, AText As String) As Double
        Dim I = Inst(IPDF)
        If I.Font Is Nothing Then Return Failed(I, "No active font.")
        Return TextWidth(I, AText)
    End Function

    ''' <summary>
    ''' The height of the text's lines (at its line breaks) in the current font and leading.
    ''' </summary>
    Public Function pdfGetFTextHeightW(IPDF As IntPtr, Align As TTextAlign, AText As String) As Double
        Dim I = Inst(IPDF)
        If I.Font Is Nothing Then Return Failed(I, "No active font.")
        Return AText.Replace(vbCrLf, vbLf).Split(ChrW(10)).Length * LineHeight(I)
    End Function

    ''' <summary>
    ''' Writes one line. With top-down coordinates PosY is the upper edge of the text.
    ''' </summary>
    Public Function pdfWriteTextW(IPDF As IntPtr, PosX As Double, PosY As Double, AText As String) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing OrElse I.Font Is Nothing Then Return Failed(I, "No open page or no active font.")
        DrawTextLine(I, AText, PosX, ToTop(I, PosY, I.Font.GetHeight()))
        Return 1
    End Function

    ''' <summary>
    ''' Writes the text wrapped into the box from its upper edge down, each line aligned to the
    ''' left, the centre or the right of the box. Lines that start below the box are left out; a
    ''' Height below 0 leaves the box open downwards.
    ''' </summary>
    Public Function pdfWriteFTextExW(IPDF As IntPtr, PosX As Double, PosY As Double, Width As Double, Height As Double, Align As TTextAlign, AText As String) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing OrElse I.Font Is Nothing Then Return Failed(I, "No open page or no active font.")
        Dim Top = ToTop(I, PosY, Math.Max(Height, 0))
        Dim Y = Top
        For Each Line In WrapText(I, AText, Width)
            If Y > Top AndAlso Height >= 0 AndAlso Y >= Top + Height Then Exit For
            Dim X = PosX
            If Align = TTextAlign.taCenter Then X += (Width - TextWidth(I, Line)) / 2
            If Align = TTextAlign.taRight Then X += Width - TextWidth(I, Line)
            DrawTextLine(I, Line, X, Y)
            Y += LineHeight(I)
        Next
        Return 1
    End Function

    ''' <summary>
    ''' Writes the text turned by Angle degrees (counter-clockwise) about PosX/PosY. The baseline
    ''' starts Radius points from that point along the angle and lies YOrigin points above it.
    ''' </summary>
    Public Function pdfWriteAngleTextW(IPDF As IntPtr, AText As String, Angle As Double, PosX As Double, PosY As Double, Radius As Double, YOrigin As Double) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing OrElse I.Font Is Nothing Then Return Failed(I, "No open page or no active font.")
        Dim Y = ToTop(I, PosY, 0)
        Dim State = I.Gfx.Save()
        I.Gfx.RotateAtTransform(-Angle, New XPoint(PosX, Y))
        I.Gfx.ScaleAtTransform(I.TextScaling / 100, 1, New XPoint(PosX, Y))
        I.Gfx.DrawString(AText, I.Font, New XSolidBrush(ToXColor(I.FillColor, I.FillAlpha)), PosX + Radius * 100 / I.TextScaling, Y - YOrigin, XStringFormats.BaseLineLeft)
        I.Gfx.Restore(State)
        Return 1
    End Function

    Public Function pdfMoveTo(IPDF As IntPtr, PosX As Double, PosY As Double) As Integer
        Dim I = Inst(IPDF)
        If I.Path Is Nothing Then I.Path = New XGraphicsPath()
        I.Path.StartFigure()
        I.PathPos = New XPoint(PosX, ToTop(I, PosY, 0))
        Return 1
    End Function

    Public Function pdfLineTo(IPDF As IntPtr, PosX As Double, PosY As Double) As Integer
        Dim I = Inst(IPDF)
        If I.Path Is Nothing Then Return Failed(I, "LineTo without MoveTo.")
        Dim Pos = New XPoint(PosX, ToTop(I, PosY, 0))
        I.Path.AddLine(I.PathPos, Pos)
        I.PathPos = Pos
        Return 1
    End Function

    ''' <summary>
    ''' Strokes the path built with MoveTo/LineTo in the stroke colour and line width, then drops
    ''' it.
    ''' </summary>
    Public Function pdfStrokePath(IPDF As IntPtr) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing OrElse I.Path Is Nothing Then Return Failed(I, "No open page or no path.")
        I.Gfx.DrawPath(New XPen(ToXColor(I.StrokeColor, 1), I.LineWidth), I.Path)
        I.Path = Nothing
        Return 1
    End Function

    Public Function pdfRectangle(IPDF As IntPtr, PosX As Double, PosY As Double, Width As Double, Height As Double, FillMode As TPathFillMode) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing Then Return Failed(I, "No open page.")
        If FillMode <> TPathFillMode.fmFillStroke Then Return Failed(I, "Fill mode " & FillMode & " is not supported.")
        If Width < 0 Then PosX += Width : Width = -Width
        If Height < 0 Then PosY += Height : Height = -Height
        I.Gfx.DrawRectangle(New XPen(ToXColor(I.StrokeColor, 1), I.LineWidth), New XSolidBrush(ToXColor(I.FillColor, I.FillAlpha)), PosX, ToTop(I, PosY, Height), Width, Height)
        Return 1
    End Function

    ''' <summary>
    ''' Kept for the instance; PNG transparency is taken over as it is, no colour is keyed out.
    ''' </summary>
    Public Function pdfSetUseTransparency(IPDF As IntPtr, Value As Integer) As Integer
        Inst(IPDF).UseTransparency = (Value <> 0)
        Return 1
    End Function

    ''' <summary>
    ''' Draws the image file (PNG, JPEG) into the box and returns its handle, or -1.
    ''' </summary>
    Public Function pdfInsertImageExW(IPDF As IntPtr, PosX As Double, PosY As Double, ScaleWidth As Double, ScaleHeight As Double, AFile As String, Index As Integer) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing Then Return Failed(I, "No open page.") - 1
        Try
            Using Image = XImage.FromFile(AFile)
                I.Gfx.DrawImage(Image, PosX, ToTop(I, PosY, ScaleHeight), ScaleWidth, ScaleHeight)
            End Using
        Catch ex As Exception
            Return Failed(I, ex.Message) - 1
        End Try
        I.ImageCount += 1
        Return I.ImageCount - 1
    End Function

    Public Sub pdfInitExtGState(ByRef GS As TPDFExtGState)
        GS.FillAlpha = -1
    End Sub

    Public Function pdfCreateExtGState(IPDF As IntPtr, ByRef GS As TPDFExtGState) As Integer
        Dim I = Inst(IPDF)
        I.ExtGStates.Add(GS)
        Return I.ExtGStates.Count - 1
    End Function

    ''' <summary>
    ''' Activates a graphics state: its fill alpha applies to text and fills drawn after it.
    ''' </summary>
    Public Function pdfSetExtGState(IPDF As IntPtr, Handle As Integer) As Integer
        Dim I = Inst(IPDF)
        If Handle < 0 OrElse Handle >= I.ExtGStates.Count Then Return Failed(I, "Graphics state " & Handle & " does not exist.")
        If I.ExtGStates(Handle).FillAlpha >= 0 Then I.FillAlpha = I.ExtGStates(Handle).FillAlpha
        Return 1
    End Function

    Public Sub pdfInitBarcode2(ByRef Barcode As TPDFBarcode2)
        Barcode = New TPDFBarcode2()
    End Sub

    ''' <summary>
    ''' Draws the barcode as a square of black modules as large as the box allows, aligned in the
    ''' box by HAlign and VAlign. Data is encoded as UTF-8 bytes.
    ''' </summary>
    Public Function pdfInsertBarcode(IPDF As IntPtr, PosX As Double, PosY As Double, Width As Double, Height As Double, HAlign As TCellAlign, VAlign As TCellAlign, ByRef Barcode As TPDFBarcode2) As Integer
        Dim I = Inst(IPDF)
        If I.Gfx Is Nothing Then Return Failed(I, "No open page.")
        If Barcode.BarcodeType <> TPDFBarcodeType.bctQRCode Then Return Failed(I, "Barcode type " & Barcode.BarcodeType & " is not supported.")
        Dim Matrix As List(Of BitArray)
        Using Generator As New QRCodeGenerator()
            Matrix = Generator.CreateQrCode(System.Text.Encoding.UTF8.GetBytes(If(Barcode.Data, "")), QRCodeGenerator.ECCLevel.M).ModuleMatrix
        End Using
        Dim Side = Math.Min(Width, Height)
        Dim X = PosX + If(HAlign = TCellAlign.coCenter, (Width - Side) / 2, If(HAlign = TCellAlign.coRight, Width - Side, 0))
        Dim Y = ToTop(I, PosY, Height)
        ' coTop is the upper edge of the box on the page, whichever way y counts.
        Y += If(VAlign = TCellAlign.coCenter, (Height - Side) / 2, If((VAlign = TCellAlign.coBottom) = I.TopDown, Height - Side, 0))
        Dim Cell = Side / Matrix.Count
        For Row = 0 To Matrix.Count - 1
            For Col = 0 To Matrix.Count - 1
                If Matrix(Row)(Col) Then I.Gfx.DrawRectangle(XBrushes.Black, X + Col * Cell, Y + Row * Cell, Cell, Cell)
            Next
        Next
        Return 1
    End Function

    Public Function pdfSetDocInfoA(IPDF As IntPtr, DInfo As TDocumentInfo, Value As String) As Integer
        Dim I = Inst(IPDF)
        If I.Document Is Nothing Then Return Failed(I, "No open document.")
        Select Case DInfo
            Case TDocumentInfo.diAuthor : I.Document.Info.Author = Value
            Case TDocumentInfo.diCreator : I.Document.Info.Creator = Value
            Case TDocumentInfo.diKeywords : I.Document.Info.Keywords = Value
            Case TDocumentInfo.diSubject : I.Document.Info.Subject = Value
            Case TDocumentInfo.diTitle : I.Document.Info.Title = Value
            ' PDFsharp keeps this Producer as "Original: ..." beside its own when it saves.
            Case TDocumentInfo.diProducer : I.Document.Info.Elements.SetString("/Producer", Value)
            Case Else
                Return Failed(I, "Document info " & DInfo & " cannot be set.")
        End Select
        Return 1
    End Function

    Public Function pdfSetViewerPreferences(IPDF As IntPtr, Value As TViewerPreference, AddVal As TViewPrefAddVal) As Integer
        Dim I = Inst(IPDF)
        If I.Document Is Nothing Then Return Failed(I, "No open document.")
        If Value = TViewerPreference.vpDisplayDocTitle Then I.Document.ViewerPreferences.DisplayDocTitle = True
        Return 1
    End Function

    ''' <summary>
    ''' Creates the output file; it stays open until CloseFileEx writes the document into it.
    ''' </summary>
    Public Function pdfOpenOutputFileW(IPDF As IntPtr, OutPDF As String) As Integer
        Dim I = Inst(IPDF)
        Try
            I.Output = New FileStream(OutPDF, FileMode.Create, FileAccess.Write)
        Catch ex As Exception
            Return Failed(I, ex.Message)
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' Closes an open page, saves the document into the output file and closes both. The file is
    ''' encrypted (klAES128: AES with a 128 bit key); an empty OpenPwd opens it without a password,
    ''' and rsModify withholds the right to change it from those without the owner password.
    ''' </summary>
    Public Function pdfCloseFileEx(IPDF As IntPtr, OpenPwd As String, OwnerPwd As String, KeyLen As TKeyLen, Restrict As TRestrictions) As Integer
        Dim I = Inst(IPDF)
        If I.Document Is Nothing OrElse I.Output Is Nothing Then Return Failed(I, "No open document or output file.")
        If I.Gfx IsNot Nothing Then pdfEndPage(IPDF)
        Try
            I.Document.SecuritySettings.UserPassword = If(OpenPwd, "")
            ' Without any password the PDF format lets everyone act as owner, and PDFsharp refuses to
            ' encrypt; a random owner password keeps the file encrypted and the restrictions in force.
            I.Document.SecuritySettings.OwnerPassword = If(String.IsNullOrEmpty(OwnerPwd) AndAlso String.IsNullOrEmpty(OpenPwd), Guid.NewGuid().ToString("N"), If(OwnerPwd, ""))
            If KeyLen = TKeyLen.klAES128 Then I.Document.SecurityHandler.SetEncryption(PdfDefaultEncryption.V4UsingAES)
            I.Document.SecuritySettings.PermitModifyDocument = (Restrict And TRestrictions.rsModify) = 0
            I.Document.Save(I.Output, True)
        Catch ex As Exception
            I.Output.Dispose()
            Return Failed(I, ex.Message)
        Finally
            I.Output = Nothing
            I.Document = Nothing
        End Try
        Return 1
    End Function

End Module

End Namespace
