Imports System.Runtime.InteropServices

Namespace DynaPDF
Partial Public Class Modul_DynaPDF

    ''' <summary>
    ''' The colour maroon as an RGB value (128, 0, 0). BuildFamilyNameAndStyle also uses it as the
    ''' minimum capacity of a font name buffer.
    ''' </summary>
    Public Const PDF_MAROON As Integer = &H80

    ' The native document instance created in New. Every wrapper method passes it on.
    Private m_Instance As IntPtr

    ' The delegates handed to the library. They are kept here so that they live as long as this
    ' object and are not collected while the library still holds their function pointers.
    Private m_AddrEnumFonts As TEnumFontsProc
    Private m_AddrEnumFontsEx As TEnumFontsProcEx
    Private m_AddrEnumDocFonts As TEnumFontsProc2
    Private m_AddrErrorProc As TErrorProc
    Private m_AddrInitProgress As TInitProgress
    Private m_AddrProgress As TProgress
    Private m_AddrOnPageBreak As TOnPageBreakProc

    ''' <summary>
    ''' Forwards a library error to PDFError. ErrType becomes the log level. Returns -1 when a
    ''' handler set Cancel, otherwise 0.
    ''' </summary>
    Private Function pdf_ErrorProc(Data As IntPtr, ErrCode As Integer, ErrMessage As IntPtr, ErrType As Integer) As Integer

        Dim Cancel = False

        RaiseEvent PDFError(ToString(ErrMessage, False), ErrType, Cancel)

        Return CInt(Cancel)

    End Function

    ''' <summary>
    ''' Forwards the start of a long operation to PDFInitProgress.
    ''' </summary>
    Private Function pdf_InitProgress(Data As IntPtr, ProgressInfo As Integer, Exceeded As Integer) As Integer

        Dim Cancel = False

        RaiseEvent PDFInitProgress(ProgressInfo, Exceeded, Cancel)

        Return CInt(Cancel)

    End Function

    ''' <summary>
    ''' Forwards the progress of a long operation to PDFProgress.
    ''' </summary>
    Private Function pdf_Progress(Data As IntPtr, ProgressInfo As Integer, Cur As Integer, Max As Integer, PageNum As Integer) As Integer

        Dim Cancel = False

        RaiseEvent PDFProgress(ProgressInfo, Cur, Max, PageNum, Cancel)

        Return CInt(Cancel)

    End Function

    ''' <summary>
    ''' Forwards a page break to PDFPageBreak. Returns -1 when a handler set Modified.
    ''' </summary>
    Private Function pdf_OnPageBreakProc(Data As IntPtr, X As Double, Y As Double, PageNum As Integer) As Integer

        Dim Modified = False

        RaiseEvent PDFPageBreak(X, Y, PageNum, Modified)

        Return CInt(Modified)

    End Function

    ''' <summary>
    ''' Forwards one font from the font enumeration to PDFEnumFont. FamilyName is read as Unicode,
    ''' PostScriptName and FilePath as single byte strings.
    ''' </summary>
    Private Function pdf_EnumFontsProc(Data As IntPtr,
                                       FamilyName As IntPtr,
                                       PostScriptName As IntPtr,
                                       Style As Integer,
                                       BaseType As TFontBaseType,
                                       Embeddable As Integer,
                                       FilePath As IntPtr) As Integer

        Dim Cancel = False

        RaiseEvent PDFEnumFont(ToString(FamilyName, True), ToString(PostScriptName, False), Style, BaseType, CBool(Embeddable), ToString(FilePath, False), Cancel)

        Return CInt(Cancel)

    End Function

    ''' <summary>
    ''' Reads a zero terminated string. A zero pointer gives Nothing.
    ''' </summary>
    Private Overloads Function ToString(Value As IntPtr, Unicode As Boolean) As String
        If IntPtr.Zero.Equals(Value) Then Return Nothing
        If Unicode Then Return Marshal.PtrToStringUni(Value)
        Return Marshal.PtrToStringAnsi(Value)
    End Function

    ''' <summary>
    ''' Reads Len characters. A zero pointer gives Nothing, a Len of 0 or less an empty string.
    ''' </summary>
    Private Overloads Function ToString(Value As IntPtr, Len As Integer, Unicode As Boolean) As String
        If IntPtr.Zero.Equals(Value) Then Return Nothing
        If Len <= 0 Then Return ""
        If Unicode Then Return Marshal.PtrToStringUni(Value, Len)
        Return Marshal.PtrToStringAnsi(Value, Len)
    End Function

    ''' <summary>
    ''' The library sets either the single byte or the Unicode pointer; the single byte one is read
    ''' when it is set.
    ''' </summary>
    Private Overloads Function ToString(ValueA As IntPtr, ValueW As IntPtr) As String
        If Not IntPtr.Zero.Equals(ValueA) Then Return ToString(ValueA, False)
        Return ToString(ValueW, True)
    End Function

    Private Overloads Function ToString(ValueA As IntPtr, ValueW As IntPtr, Len As Integer) As String
        If Not IntPtr.Zero.Equals(ValueA) Then Return ToString(ValueA, Len, False)
        Return ToString(ValueW, Len, True)
    End Function

    ''' <summary>
    ''' Copies Count pointers from native memory into a new array. A Count below 1 returns Nothing.
    ''' </summary>
    Private Function CopyIntPtrArray(Source As IntPtr, Count As Integer) As IntPtr()
        If Count < 1 Then Return Nothing
        Dim Values(Count - 1) As IntPtr
        Marshal.Copy(Source, Values, 0, Count)
        Return Values
    End Function

    Private Sub GetIntAnnot(ByRef Source As TPDFAnnotation_I, ByRef Dest As TPDFAnnotation)
        Dest.Type = Source.Type
        Dest.BBox = Source.BBox
        Dest.Flags = Source.Flags
    End Sub

    Private Sub GetIntAnnotEx(ByRef Source As TPDFAnnotationEx_I, ByRef Dest As TPDFAnnotationEx)
        Dest.Type = Source.Type
        Dest.BBox = Source.BBox
        Dest.Flags = Source.Flags
    End Sub

    Private Sub GetIntBarcode(ByRef Source As TPDFBarcode_I, ByRef Dest As TPDFBarcode)
        Dest.BarcodeType = Source.BarcodeType
        Dest.Data = ToString(Source.Data, False)
    End Sub

    ''' <summary>
    ''' Returns False when the library reported no colour space object.
    ''' </summary>
    Private Function GetIntColorSpaceObj(ByRef Source As TPDFColorSpaceObj_I, ByRef Dest As TPDFColorSpaceObj) As Boolean
        Dest.Type = Source.Type
        Dest.IAlternate = Source.IAlternate
        Return True
    End Function

    Private Sub GetIntField(ByRef Source As TPDFField_I, ByRef Dest As TPDFField)
        Dest.Name = ToString(Source.NameA, Source.NameW, Source.NameLen)
        Dest.BBox = Source.BBox
    End Sub

    Private Sub GetIntFieldEx(ByRef Source As TPDFFieldEx_I, ByRef Dest As TPDFFieldEx)
        Dest.Name = ToString(Source.NameA, Source.NameW, Source.NameLen)
        Dest.BBox = Source.BBox
    End Sub

    Private Sub GetIntOutputIntent(ByRef Source As TPDFOutputIntent_I, ByRef Dest As TPDFOutputIntent)
        Dest.Info = ToString(Source.Info, False)
    End Sub

    Private Sub GetIntSigDict(ByRef Source As TPDFSigDict_I, ByRef Dest As TPDFSigDict)
        Dest.Name = ToString(Source.Name, False)
    End Sub

    ''' <summary>
    ''' Schließt die Importdatei, die mit OpenImportFile geöffnet wurde
    ''' </summary>
    Public Function CloseImportFile() As Boolean
        Return pdfCloseImportFile(m_Instance) <> 0
    End Function

    ''' <summary>
    ''' Speichert das Dokument in die mit OpenOutputFile geöffnete Datei und verschlüsselt es
    ''' </summary>
    ''' <param name="OpenPwd">Kennwort zum Öffnen; leer = ohne Kennwort zu öffnen</param>
    ''' <param name="OwnerPwd">Besitzerkennwort, das die Einschränkungen schützt</param>
    ''' <param name="KeyLen">Verschlüsselung</param>
    ''' <param name="Restrict">Rechte, die ohne Besitzerkennwort verweigert werden</param>
    ''' <returns>True, wenn die Datei geschrieben wurde</returns>
    Public Function CloseFileEx(OpenPwd As String, OwnerPwd As String, KeyLen As TKeyLen, Restrict As TRestrictions) As Boolean
        Return pdfCloseFileEx(m_Instance, OpenPwd, OwnerPwd, KeyLen, Restrict) <> 0
    End Function

    ''' <summary>
    ''' Erzeugt ein neues, leeres Dokument im Speicher
    ''' </summary>
    ''' <param name="OutPDF">Ausgabedatei oder Nothing; dann wird sie später mit OpenOutputFile angegeben</param>
    Public Function CreateNewPDF(OutPDF As String) As Boolean
        Return pdfCreateNewPDFW(m_Instance, OutPDF) <> 0
    End Function

    ''' <summary>
    ''' Legt einen erweiterten Grafikzustand an, den SetExtGState aktiviert
    ''' </summary>
    ''' <returns>Handle des Grafikzustands, -1 bei einem Fehler</returns>
    Public Function CreateExtGState(ByRef GS As TPDFExtGState) As Integer
        Return pdfCreateExtGState(m_Instance, GS)
    End Function

    ''' <summary>
    ''' Höhe eines formatierten Textes in der aktuellen Schrift und dem aktuellen Zeilenabstand
    ''' </summary>
    Public Function GetFTextHeight(Align As TTextAlign, AText As String) As Double
        Return pdfGetFTextHeightW(m_Instance, Align, AText)
    End Function

    ''' <summary>
    ''' Größe der aktiven Schrift
    ''' </summary>
    Public Function GetFontSize() As Double
        Return pdfGetFontSize(m_Instance)
    End Function

    ''' <summary>
    ''' Breite eines Textes in der aktiven Schrift
    ''' </summary>
    Public Function GetTextWidth(AText As String) As Double
        Return pdfGetTextWidthW(m_Instance, AText)
    End Function

    ''' <summary>
    ''' True, wenn ein Dokument geöffnet ist
    ''' </summary>
    Public Function HaveOpenDoc() As Boolean
        Return pdfHaveOpenDoc(m_Instance) <> 0
    End Function

    ''' <summary>
    ''' Importiert alle Seiten der Importdatei ab der Seite DestPage
    ''' </summary>
    ''' <returns>Anzahl der importierten Seiten, negativ bei einem Fehler</returns>
    Public Function ImportPDFFile(DestPage As Integer, ScaleX As Double, ScaleY As Double) As Integer
        Return pdfImportPDFFile(m_Instance, DestPage, ScaleX, ScaleY)
    End Function

    ''' <summary>
    ''' Setzt alle Felder des Barcodes auf ihre Vorgaben
    ''' </summary>
    Public Sub InitBarcode2(ByRef Barcode As TPDFBarcode2)
        pdfInitBarcode2(Barcode)
    End Sub

    ''' <summary>
    ''' Setzt alle Felder des Grafikzustands auf "nicht gesetzt"
    ''' </summary>
    Public Sub InitExtGState(ByRef GS As TPDFExtGState)
        pdfInitExtGState(GS)
    End Sub

    ''' <summary>
    ''' Zeichnet einen Barcode in das Rechteck und richtet ihn darin aus
    ''' </summary>
    Public Function InsertBarcode(PosX As Double, PosY As Double, Width As Double, Height As Double, HAlign As TCellAlign, VAlign As TCellAlign, ByRef Barcode As TPDFBarcode2) As Integer
        Return pdfInsertBarcode(m_Instance, PosX, PosY, Width, Height, HAlign, VAlign, Barcode)
    End Function

    ''' <summary>
    ''' Fügt ein Bild aus einer Datei in das Rechteck ein
    ''' </summary>
    ''' <param name="Index">Bildnummer in der Datei, 1 = erstes Bild</param>
    ''' <returns>Handle des Bildes, negativ bei einem Fehler</returns>
    Public Function InsertImageEx(PosX As Double, PosY As Double, ScaleWidth As Double, ScaleHeight As Double, AFile As String, Index As Integer) As Integer
        Return pdfInsertImageExW(m_Instance, PosX, PosY, ScaleWidth, ScaleHeight, AFile, Index)
    End Function

    Public Function LineTo(PosX As Double, PosY As Double) As Boolean
        Return pdfLineTo(m_Instance, PosX, PosY) <> 0
    End Function

    Public Function MoveTo(PosX As Double, PosY As Double) As Boolean
        Return pdfMoveTo(m_Instance, PosX, PosY) <> 0
    End Function

    ''' <summary>
    ''' Öffnet eine PDF-Datei für den Import
    ''' </summary>
    ''' <returns>Handle der Importdatei, negativ bei einem Fehler</returns>
    Public Function OpenImportFile(FileName As String, PwdType As TPwdType, Password As String) As Integer
        Return pdfOpenImportFileW(m_Instance, FileName, PwdType, Password)
    End Function

    ''' <summary>
    ''' Legt die Ausgabedatei an, in die CloseFileEx schreibt
    ''' </summary>
    Public Function OpenOutputFile(OutPDF As String) As Boolean
        Return pdfOpenOutputFileW(m_Instance, OutPDF) <> 0
    End Function

    Public Function Rectangle(PosX As Double, PosY As Double, Width As Double, Height As Double, FillMode As TPathFillMode) As Boolean
        Return pdfRectangle(m_Instance, PosX, PosY, Width, Height, FillMode) <> 0
    End Function

    Public Function SetCompressionFilter(Filter As TCompressionFilter) As Boolean
        Return pdfSetCompressionFilter(m_Instance, Filter) <> 0
    End Function

    Public Function SetCompressionLevel(Level As TCompressionLevel) As Boolean
        Return pdfSetCompressionLevel(m_Instance, Level) <> 0
    End Function

    ''' <summary>
    ''' Setzt einen Eintrag der Dokumenteigenschaften. Singlebyte Kodierung.
    ''' </summary>
    Public Function SetDocInfoA(DInfo As TDocumentInfo, Value As String) As Boolean
        Return pdfSetDocInfoA(m_Instance, DInfo, Value) <> 0
    End Function

    Public Function SetExtGState(Handle As Integer) As Boolean
        Return pdfSetExtGState(m_Instance, Handle) <> 0
    End Function

    Public Function SetFillColor(Color As Integer) As Boolean
        Return pdfSetFillColor(m_Instance, Color) <> 0
    End Function

    ''' <summary>
    ''' Wählt eine Schrift als aktive Schrift
    ''' </summary>
    ''' <returns>Handle der Schrift, negativ bei einem Fehler</returns>
    Public Function SetFont(Name As String, Style As TFStyle, Size As Double, Embed As Boolean, CP As TCodepage) As Integer
        ' Convert.ToInt32 sends 1 or 0.
        Return pdfSetFontW(m_Instance, Name, Style, Size, Convert.ToInt32(Embed), CP)
    End Function

    Public Function SetImportFlags(Flags As TImportFlags) As Boolean
        Return pdfSetImportFlags(m_Instance, Flags) <> 0
    End Function

End Class
End Namespace
