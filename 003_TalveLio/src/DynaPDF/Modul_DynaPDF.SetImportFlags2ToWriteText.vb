' Exposes a native PDF library's functions as instance methods of this class. Most methods pass
' the shared instance handle m_Instance and their arguments to a matching native function, and
' they turn its integer status into a Boolean that is True for any nonzero value. Methods that
' create annotations or links return the native Integer unchanged. Each unsuffixed text method
' calls the same wide-character native entry as its W twin, and each A twin calls the ANSI entry.
' A few methods work on a page, image, font or rasterizer pointer from the caller instead of
' m_Instance, and the private helpers at the end copy header/footer, file-spec and float data from
' native-layout records into managed ones and back.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace DynaPDF
Partial Public Class Modul_DynaPDF

  ''' <summary>
  ''' As with the other Boolean setters here, a zero from the native side becomes False and any
  ''' other value becomes True.
  ''' </summary>
  Public Function SetImportFlags2(Flags As TImportFlags2) As Boolean
    Return (pdfSetImportFlags2(m_Instance, Flags) <> 0)
  End Function

  Public Function SetItalicAngle(Angle As Double) As Boolean
    Return (pdfSetItalicAngle(m_Instance, Angle) <> 0)
  End Function

  Public Function SetJPEGQuality(Value As Integer) As Boolean
    Return (pdfSetJPEGQuality(m_Instance, Value) <> 0)
  End Function

  Public Function SetLanguage(ISOTag As String) As Boolean
    Return (pdfSetLanguage(m_Instance, ISOTag) <> 0)
  End Function

  Public Function SetLeading(Value As Double) As Boolean
    Return (pdfSetLeading(m_Instance, Value) <> 0)
  End Function

  Public Function SetLicenseKey(Value As String) As Boolean
    Return (pdfSetLicenseKey(m_Instance, Value) <> 0)
  End Function

  ''' <summary>
  ''' StructSize is set to Marshal.SizeOf of the instance just before the call, so callers never
  ''' fill it themselves; a Nothing Parms skips this and is forwarded unchanged.
  ''' </summary>
  Public Function SetLineAnnotParms(Handle As Integer, FontHandle As Integer, FontSize As Double, Parms As TLineAnnotParms) As Boolean
    If (Parms IsNot Nothing) Then
      Parms.StructSize = Marshal.SizeOf(Parms)
    End If
    Return (pdfSetLineAnnotParms(m_Instance, Handle, FontHandle, FontSize, Parms) <> 0)
  End Function

  Public Function SetLineAnnotPoints(Handle As Integer, ByRef P1 As TFltPoint, ByRef P2 As TFltPoint) As Boolean
    Dim Res As Boolean = (pdfSetLineAnnotPoints(m_Instance, Handle, P1, P2) <> 0)
    Return Res
  End Function

  Public Function SetLineCapStyle(Style As TLineCapStyle) As Boolean
    Return (pdfSetLineCapStyle(m_Instance, Style) <> 0)
  End Function

  ''' <summary>
  ''' Takes the pattern as a string with an Integer phase, whereas SetLineDashPattern2 takes Single
  ''' lengths and a Single phase.
  ''' </summary>
  Public Function SetLineDashPattern(Dash As String, Phase As Integer) As Boolean
    Return (pdfSetLineDashPattern(m_Instance, Dash, Phase) <> 0)
  End Function

  ''' <summary>
  ''' The element count sent is Dash.Length, so the whole array is used; a Nothing array throws
  ''' NullReferenceException before the native call.
  ''' </summary>
  Public Function SetLineDashPattern2(ByRef Dash() As Single, Phase As Single) As Boolean
    Return (pdfSetLineDashPattern2(m_Instance, Dash, Dash.Length, Phase) <> 0)
  End Function

  ''' <summary>
  ''' NumValues is forwarded as given and is not checked against Dash.Length, so it must not exceed
  ''' the array's size.
  ''' </summary>
  Public Function SetLineDashPatternEx(ByRef Dash() As Double, NumValues As Integer, Phase As Integer) As Boolean
    Return (pdfSetLineDashPatternEx(m_Instance, Dash, NumValues, Phase) <> 0)
  End Function

  Public Function SetLineJoinStyle(Style As TLineJoinStyle) As Boolean
    Return (pdfSetLineJoinStyle(m_Instance, Style) <> 0)
  End Function

  Public Function SetLineWidth(Value As Double) As Boolean
    Return (pdfSetLineWidth(m_Instance, Value) <> 0)
  End Function

  Public Function SetLinkHighlightMode(Mode As THighlightMode) As Boolean
    Return (pdfSetLinkHighlightMode(m_Instance, Mode) <> 0)
  End Function

  Public Function SetListFont(Handle As Integer) As Boolean
    Return (pdfSetListFont(m_Instance, Handle) <> 0)
  End Function

  Public Function SetMatrix(ByRef Matrix As TCTM) As Boolean
    Return (pdfSetMatrix(m_Instance, Matrix) <> 0)
  End Function

  ''' <summary>
  ''' Unlike the setters around it this returns nothing, and no status is read from the native call.
  ''' </summary>
  Sub SetMaxErrLogMsgCount(Value As Integer)
    pdfSetMaxErrLogMsgCount(m_Instance, Value)
  End Sub

  Public Function SetMaxFieldLen(TxtField As Integer, MaxLen As Integer) As Boolean
    Return (pdfSetMaxFieldLen(m_Instance, TxtField, MaxLen) <> 0)
  End Function

  Public Function SetMetaConvFlags(Flags As TMetaFlags) As Boolean
    Return (pdfSetMetaConvFlags(m_Instance, Flags) <> 0)
  End Function

  ''' <summary>
  ''' The length comes from Buffer.Length, so the full byte array is sent; an empty array sends a
  ''' count of 0 and a Nothing array throws at .Length.
  ''' </summary>
  Public Function SetMetadata(ObjType As TMetadataObj, Handle As Integer, ByRef Buffer() As Byte) As Boolean
    Return (pdfSetMetadata(m_Instance, ObjType, Handle, Buffer, Buffer.Length) <> 0)
  End Function

  ''' <summary>
  ''' Works on a rasterizer pointer supplied by the caller, not on m_Instance.
  ''' </summary>
  Public Sub SetMinLineWidth2(RasPtr As IntPtr, Value As Single)
    rasSetMinLineWidth2(RasPtr, Value)
  End Sub

  ''' <summary>
  ''' Like SetMinLineWidth2, the value goes to the given rasterizer pointer and no status comes
  ''' back.
  ''' </summary>
  Sub SetScreenRes(RasPtr As IntPtr, Value As Integer)
    rasSetScreenRes(RasPtr, Value)
  End Sub

  Public Function SetMiterLimit(Value As Double) As Boolean
    Return (pdfSetMiterLimit(m_Instance, Value) <> 0)
  End Function

  ''' <summary>
  ''' CInt on a Boolean in VB gives -1 for True and 0 for False, so the native side receives -1
  ''' rather than 1; every Boolean argument passed straight to a native call in this file uses this
  ''' conversion.
  ''' </summary>
  Public Function SetNeedAppearance(Value As Boolean) As Boolean
    Return (pdfSetNeedAppearance(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetNumberFormat(TxtField As Integer, Sep As TDecSeparator, DecPlaces As Integer, NegStyle As TNegativeStyle, CurrStr As String, Prepend As Integer) As Boolean
    Return (pdfSetNumberFormat(m_Instance, TxtField, Sep, DecPlaces, NegStyle, CurrStr, Prepend) <> 0)
  End Function

  ''' <summary>
  ''' Value is ByRef, so StructSize is written into the caller's own record and stays set after the
  ''' call returns.
  ''' </summary>
  Public Function SetOCGContUsage(Handle As Integer, ByRef Value As TPDFOCGContUsage) As Boolean
    Value.StructSize = Marshal.SizeOf(Value)
    Return (pdfSetOCGContUsage(m_Instance, Handle, Value) <> 0)
  End Function

  Public Function SetOCGState(Handle As Integer, Visible As Boolean, SaveState As Boolean) As Boolean
    Return (pdfSetOCGState(m_Instance, Handle, CInt(Visible), CInt(SaveState)) <> 0)
  End Function

  ''' <summary>
  ''' The delegate is stored in m_AddrErrorProc before it is registered, so a managed reference to
  ''' it exists for as long as this object lives and the garbage collector can't reclaim a delegate
  ''' whose function pointer the native side holds. IntPtr.Zero fills the pointer argument between
  ''' the instance and the callback.
  ''' </summary>
  Public Function SetOnErrorProc(ErrProc As TErrorProc) As Boolean
    m_AddrErrorProc = ErrProc
    Return (pdfSetOnErrorProc(m_Instance, IntPtr.Zero, m_AddrErrorProc) <> 0)
  End Function

  ''' <summary>
  ''' Same order as SetOnErrorProc: assign the field first, then register. A second call overwrites
  ''' the field, so the earlier delegate is no longer referenced from here.
  ''' </summary>
  Public Function SetOnPageBreakProc(PageBreakProc As TOnPageBreakProc) As Boolean
    m_AddrOnPageBreak = PageBreakProc
    Return (pdfSetOnPageBreakProc(m_Instance, IntPtr.Zero, m_AddrOnPageBreak) <> 0)
  End Function

  Public Function SetOpacity(Value As Double) As Boolean
    Return (pdfSetOpacity(m_Instance, Value) <> 0)
  End Function

  Public Function SetOrientation(Value As Integer) As Boolean
    Return (pdfSetOrientation(m_Instance, Value) <> 0)
  End Function

  Public Function SetOrientationEx(Value As Integer) As Boolean
    Return (pdfSetOrientationEx(m_Instance, Value) <> 0)
  End Function

  ''' <summary>
  ''' Targets the page given by PagePtr directly; m_Instance is not passed.
  ''' </summary>
  Public Function SetPageBBox(PagePtr As IntPtr, Boundary As TPageBoundary, ByRef BBox As TFltRect) As Boolean
    Dim Res As Boolean = (pdfSetPageBBox(PagePtr, Boundary, BBox) <> 0)
    Return Res
  End Function

  Public Function SetPageCoords(PageCoords As TPageCoord) As Boolean
    Return (pdfSetPageCoords(m_Instance, PageCoords) <> 0)
  End Function

  Public Function SetPageFormat(Value As TPageFormat) As Boolean
    Return (pdfSetPageFormat(m_Instance, Value) <> 0)
  End Function

  Public Function SetPageHeight(Value As Double) As Boolean
    Return (pdfSetPageHeight(m_Instance, Value) <> 0)
  End Function

  Public Function SetPageLayout(Layout As TPageLayout) As Boolean
    Return (pdfSetPageLayout(m_Instance, Layout) <> 0)
  End Function

  Public Function SetPageMode(Mode As TPageMode) As Boolean
    Return (pdfSetPageMode(m_Instance, Mode) <> 0)
  End Function

  ''' <summary>
  ''' Friend, so only code in the same assembly can call it; unlike SetPageBBox it passes both
  ''' m_Instance and the page pointer.
  ''' </summary>
  Friend Function SetPageOrientation(PagePtr As IntPtr, Value As Integer) As Boolean
    Return (pdfSetPageOrientation(m_Instance, PagePtr, Value) <> 0)
  End Function

  Public Function SetPageWidth(Value As Double) As Boolean
    Return (pdfSetPageWidth(m_Instance, Value) <> 0)
  End Function

  Public Function SetPDFVersion(Version As TPDFVersion) As Boolean
    Return (pdfSetPDFVersion(m_Instance, Version) <> 0)
  End Function

  ''' <summary>
  ''' PrintRanges holds pairs of integers, and the pair count sent is half the array length: 6
  ''' entries give CInt(6 / 2) = 3 ranges. "/" divides as Double and CInt converts the result back;
  ''' a Nothing array throws at .Length.
  ''' </summary>
  Public Function SetPrintSettings(Mode As TDuplexMode, PickTrayByPDFSize As Integer, NumCopies As Integer, PrintScaling As TPrintScaling, ByRef PrintRanges() As Integer) As Boolean
    Return (pdfSetPrintSettings(m_Instance, Mode, PickTrayByPDFSize, NumCopies, PrintScaling, PrintRanges, CInt(PrintRanges.Length / 2)) <> 0)
  End Function

  ''' <summary>
  ''' Both delegates are kept in fields before registration for the same garbage-collection reason
  ''' as SetOnErrorProc. Unlike most setters, the raw Integer from the native call is returned
  ''' instead of a Boolean.
  ''' </summary>
  Public Function SetProgressProc(InitProc As TInitProgress, ProgressProc As TProgress) As Integer
    m_AddrInitProgress = InitProc
    m_AddrProgress = ProgressProc
    Return pdfSetProgressProc(m_Instance, IntPtr.Zero, m_AddrInitProgress, m_AddrProgress)
  End Function

  Friend Function SetRenderingIntent(ImgHandle As Integer, Value As TRenderingIntent) As Boolean
    Return (pdfSetRenderingIntent(m_Instance, ImgHandle, Value) <> 0)
  End Function

  Public Function SetResolution(Value As Integer) As Boolean
    Return (pdfSetResolution(m_Instance, Value) <> 0)
  End Function

  Public Function SetSaveNewImageFormat(Value As Boolean) As Boolean
    Return (pdfSetSaveNewImageFormat(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetSeparationInfo(Handle As Integer) As Boolean
    Return (pdfSetSeparationInfo(m_Instance, Handle) <> 0)
  End Function

  Public Function SetSpaceWidthFactor(Value As Double) As Boolean
    Return (pdfSetSpaceWidthFactor(m_Instance, Value) <> 0)
  End Function

  Public Function SetStrokeColor(Color As Integer) As Boolean
    Return (pdfSetStrokeColor(m_Instance, Color) <> 0)
  End Function

  ''' <summary>
  ''' NumComponents is forwarded unchecked, so Color must hold at least that many bytes;
  ''' SetStrokeColorF follows the same rule with Single values.
  ''' </summary>
  Public Function SetStrokeColorEx(Color() As Byte, NumComponents As Integer) As Boolean
    Return (pdfSetStrokeColorEx(m_Instance, Color, NumComponents) <> 0)
  End Function

  Public Function SetStrokeColorF(Color() As Single, NumComponents As Integer) As Boolean
    Return (pdfSetStrokeColorF(m_Instance, Color, NumComponents) <> 0)
  End Function

  Public Function SetTabLen(TabLen As Integer) As Boolean
    Return (pdfSetTabLen(m_Instance, TabLen) <> 0)
  End Function

  Public Function SetTemplBBox(Handle As Integer, Boundary As TPageBoundary, ByRef BBox As TPDFRect) As Boolean
    Return (pdfSetTemplBBox(m_Instance, Handle, Boundary, BBox) <> 0)
  End Function

  Public Function SetTextDrawMode(Mode As TDrawMode) As Boolean
    Return (pdfSetTextDrawMode(m_Instance, Mode) <> 0)
  End Function

  ''' <summary>
  ''' The unsuffixed name calls the wide entry, exactly as SetTextFieldValueW does, so the two
  ''' behave the same.
  ''' </summary>
  Public Function SetTextFieldValue(Field As Integer, Value As String, DefValue As String, Align As TTextAlign) As Boolean
    Return (pdfSetTextFieldValueW(m_Instance, Field, Value, DefValue, Align) <> 0)
  End Function

  Public Function SetTextFieldValueA(Field As Integer, Value As String, DefValue As String, Align As TTextAlign) As Boolean
    Return (pdfSetTextFieldValueA(m_Instance, Field, Value, DefValue, Align) <> 0)
  End Function

  Public Function SetTextFieldValueW(Field As Integer, Value As String, DefValue As String, Align As TTextAlign) As Boolean
    Return (pdfSetTextFieldValueW(m_Instance, Field, Value, DefValue, Align) <> 0)
  End Function

  Public Function SetTextFieldValueEx(Field As Integer, Value As String) As Boolean
    Return (pdfSetTextFieldValueExW(m_Instance, Field, Value) <> 0)
  End Function

  Public Function SetTextFieldValueExA(Field As Integer, Value As String) As Boolean
    Return (pdfSetTextFieldValueExA(m_Instance, Field, Value) <> 0)
  End Function

  Public Function SetTextFieldValueExW(Field As Integer, Value As String) As Boolean
    Return (pdfSetTextFieldValueExW(m_Instance, Field, Value) <> 0)
  End Function

  Public Function SetTextRect(PosX As Double, PosY As Double, Width As Double, Height As Double) As Boolean
    Return (pdfSetTextRect(m_Instance, PosX, PosY, Width, Height) <> 0)
  End Function

  Public Function SetTextRise(Value As Double) As Boolean
    Return (pdfSetTextRise(m_Instance, Value) <> 0)
  End Function

  Public Function SetTextScaling(Value As Double) As Boolean
    Return (pdfSetTextScaling(m_Instance, Value) <> 0)
  End Function

  Public Function SetTransparentColor(AColor As Integer) As Boolean
    Return (pdfSetTransparentColor(m_Instance, AColor) <> 0)
  End Function

  ''' <summary>
  ''' No status is returned; any result of the native call is not read.
  ''' </summary>
  Public Sub SetTrapped(Value As Boolean)
    pdfSetTrapped(m_Instance, CInt(Value))
  End Sub

  Public Function SetUseExactPwd(Value As Boolean) As Boolean
    Return (pdfSetUseExactPwd(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetUseGlobalImpFiles(Value As Boolean) As Boolean
    Return (pdfSetUseGlobalImpFiles(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetUseImageInterpolation(Handle As Integer, Value As Boolean) As Boolean
    Return (pdfSetUseImageInterpolation(m_Instance, Handle, CInt(Value)) <> 0)
  End Function

  ''' <summary>
  ''' Acts on an image pointer from the caller rather than on m_Instance.
  ''' </summary>
  Public Function SetUseImageInterpolationEx(Image As IntPtr, Value As Boolean) As Boolean
    Return (pdfSetUseImageInterpolationEx(Image, CInt(Value)) <> 0)
  End Function

  Public Function SetUserUnit(Value As Single) As Boolean
    Return (pdfSetUserUnit(m_Instance, Value) <> 0)
  End Function

  Public Function SetUseStdFonts(Value As Boolean) As Boolean
    Return (pdfSetUseStdFonts(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetUseSwapFile(SwapContents As Boolean, SwapLimit As Integer) As Boolean
    Return (pdfSetUseSwapFile(m_Instance, CInt(SwapContents), SwapLimit) <> 0)
  End Function

  ''' <summary>
  ''' Same as SetUseSwapFile, plus a directory string passed through unchanged.
  ''' </summary>
  Public Function SetUseSwapFileEx(SwapContents As Boolean, SwapLimit As Integer, SwapDir As String) As Boolean
    Return (pdfSetUseSwapFileEx(m_Instance, CInt(SwapContents), SwapLimit, SwapDir) <> 0)
  End Function

  Public Function SetUseSystemFonts(Value As Boolean) As Boolean
    Return (pdfSetUseSystemFonts(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetUseTransparency(Value As Boolean) As Boolean
    Return (pdfSetUseTransparency(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetUseVisibleCoords(Value As Boolean) As Boolean
    Return (pdfSetUseVisibleCoords(m_Instance, CInt(Value)) <> 0)
  End Function

  Public Function SetViewerPreferences(Value As TViewerPreference, AddVal As TViewPrefAddVal) As Boolean
    Return (pdfSetViewerPreferences(m_Instance, Value, AddVal) <> 0)
  End Function

  Public Function SetWMFDefExtent(Width As Integer, Height As Integer) As Boolean
    Return (pdfSetWMFDefExtent(m_Instance, Width, Height) <> 0)
  End Function

  Public Function SetWMFPixelPerInch(Value As Integer) As Boolean
    Return (pdfSetWMFPixelPerInch(m_Instance, Value) <> 0)
  End Function

  Public Function SetWordSpacing(Value As Double) As Boolean
    Return (pdfSetWordSpacing(m_Instance, Value) <> 0)
  End Function

  ''' <summary>
  ''' The byte count comes from Buffer.Length, as in SetMetadata.
  ''' </summary>
  Public Function SetXFAStream(Index As Integer, ByRef Buffer() As Byte) As Boolean
    Return (pdfSetXFAStream(m_Instance, Index, Buffer, Buffer.Length) <> 0)
  End Function

  Public Function SkewCoords(alpha As Double, beta As Double, OriginX As Double, OriginY As Double) As Boolean
    Return (pdfSkewCoords(m_Instance, alpha, beta, OriginX, OriginY) <> 0)
  End Function

  Public Function SortFieldsByIndex() As Boolean
    Return (pdfSortFieldsByIndex(m_Instance) <> 0)
  End Function

  Public Function SortFieldsByName() As Boolean
    Return (pdfSortFieldsByName(m_Instance) <> 0)
  End Function

  ''' <summary>
  ''' The native Integer is returned as is, with no mapping to Boolean; the unsuffixed name uses the
  ''' wide entry like SquareAnnotW.
  ''' </summary>
  Public Function SquareAnnot(PosX As Double, PosY As Double, Width As Double, Height As Double, LineWidth As Double, FillColor As Integer, StrokeColor As Integer, CS As TPDFColorSpace, Author As String, Subject As String, Comment As String) As Integer
    Return (pdfSquareAnnotW(m_Instance, PosX, PosY, Width, Height, LineWidth, FillColor, StrokeColor, CS, Author, Subject, Comment))
  End Function

  Public Function SquareAnnotA(PosX As Double, PosY As Double, Width As Double, Height As Double, LineWidth As Double, FillColor As Integer, StrokeColor As Integer, CS As TPDFColorSpace, Author As String, Subject As String, Comment As String) As Integer
    Return (pdfSquareAnnotA(m_Instance, PosX, PosY, Width, Height, LineWidth, FillColor, StrokeColor, CS, Author, Subject, Comment))
  End Function

  Public Function SquareAnnotW(PosX As Double, PosY As Double, Width As Double, Height As Double, LineWidth As Double, FillColor As Integer, StrokeColor As Integer, CS As TPDFColorSpace, Author As String, Subject As String, Comment As String) As Integer
    Return (pdfSquareAnnotW(m_Instance, PosX, PosY, Width, Height, LineWidth, FillColor, StrokeColor, CS, Author, Subject, Comment))
  End Function

  Public Function StampAnnot(SubType As TRubberStamp, PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, Subject As String, Comment As String) As Integer
    Return (pdfStampAnnotW(m_Instance, SubType, PosX, PosY, Width, Height, Author, Subject, Comment))
  End Function

  Public Function StampAnnotA(SubType As TRubberStamp, PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, Subject As String, Comment As String) As Integer
    Return (pdfStampAnnotA(m_Instance, SubType, PosX, PosY, Width, Height, Author, Subject, Comment))
  End Function

  Public Function StampAnnotW(SubType As TRubberStamp, PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, Subject As String, Comment As String) As Integer
    Return (pdfStampAnnotW(m_Instance, SubType, PosX, PosY, Width, Height, Author, Subject, Comment))
  End Function

  Public Function StrokePath() As Boolean
    Return (pdfStrokePath(m_Instance) <> 0)
  End Function

  ''' <summary>
  ''' The whole string is tested, with Text.Length UTF-16 units as the count; a Nothing Text throws
  ''' at .Length.
  ''' </summary>
  Public Function TestGlyphs(FontHandle As Integer, Text As String) As Integer
    Return pdfTestGlyphsEx(m_Instance, FontHandle, Text, Text.Length)
  End Function

  Public Function TestGlyphs(FontHandle As Integer, Text As String, Length As Integer) As Integer
    ' A Length larger than the string is clamped to it, e.g. Text "abc" with Length 10 sends 3;
    ' smaller values, including negative ones, pass through unchanged.
    If (Text.Length < Length) Then
      Length = Text.Length
    End If
    Return pdfTestGlyphsEx(m_Instance, FontHandle, Text, Length)
  End Function

  ''' <summary>
  ''' Reads the current graphics-state flags, runs the password test with a temporary flag value,
  ''' then writes the saved flags back, so the caller's flags are the same before and after the
  ''' test.
  ''' </summary>
  Public Function TestPassword(PwdType As TPwdType, Value As String) As Boolean
    Dim Tmp As Integer
    Dim Pwd() As Byte
    Dim Res As Boolean

    Tmp = pdfGetGStateFlags(m_Instance)
    ' The password reaches native code as UTF-8 bytes, not as a string, so any non-ASCII character
    ' becomes several bytes.
    Pwd = Encoding.UTF8.GetBytes(Value)
    ' Flag value 32 with a second argument of 0 is in effect only for the duration of
    ' pdfTestPassword; the restore below passes the saved value with a second argument of 1.
    pdfSetGStateFlags(m_Instance, 32, 0)
    Res = (pdfTestPassword(m_Instance, PwdType, Pwd) <> 0)
    pdfSetGStateFlags(m_Instance, Tmp, 1)
    Return Res
  End Function

  ''' <summary>
  ''' DoOpen goes through CInt, so True arrives as -1.
  ''' </summary>
  Public Function TextAnnot(PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, Text As String, Icon As TAnnotIcon, DoOpen As Boolean) As Integer
    Return (pdfTextAnnotW(m_Instance, PosX, PosY, Width, Height, Author, Text, Icon, CInt(DoOpen)))
  End Function

  Public Function TextAnnotA(PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, Text As String, Icon As TAnnotIcon, DoOpen As Boolean) As Integer
    Return (pdfTextAnnotA(m_Instance, PosX, PosY, Width, Height, Author, Text, Icon, CInt(DoOpen)))
  End Function

  Public Function TextAnnotW(PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, Text As String, Icon As TAnnotIcon, DoOpen As Boolean) As Integer
    Return (pdfTextAnnotW(m_Instance, PosX, PosY, Width, Height, Author, Text, Icon, CInt(DoOpen)))
  End Function

  Public Function TranslateCoords(OriginX As Double, OriginY As Double) As Boolean
    Return (pdfTranslateCoords(m_Instance, OriginX, OriginY) <> 0)
  End Function

  ''' <summary>
  ''' Works on a font pointer and a raw text pointer from the caller rather than on m_Instance;
  ''' Width, OutText, OutLen and Decoded are handed on ByRef, and the native Integer is returned
  ''' unchanged.
  ''' </summary>
  Public Function TranslateRawCode(IFont As IntPtr, Text As IntPtr, Len As Integer, ByRef Width As Double, ByRef OutText() As Byte, ByRef OutLen As Integer, ByRef Decoded As Integer, CharSpacing As Single, WordSpacing As Single, TextScale As Single) As Integer
    Dim Res As Integer = (fntTranslateRawCode(IFont, Text, Len, Width, OutText, OutLen, Decoded, CharSpacing, WordSpacing, TextScale))
    Return Res
  End Function

  Public Function TranslateString(ByRef Stack As TPDFStack, ByRef OutText As String, Flags As Integer) As Integer
    ' Sizes a byte buffer for UTF-16 output at 1.6 times the input length plus slack: TextLen 100
    ' gives CInt(160) * 2 + 64 = 384, and because VB array bounds are inclusive the array has 385
    ' bytes.
    Dim OutBuffer(CInt(Stack.TextLen * 16 / 10) * 2 + 64) As Byte
    Dim OutLen As Integer
    Dim Ret As Integer

    ' The capacity in UTF-16 units is half the byte count: 385 / 2 = 192.5, which CInt rounds to
    ' the even value 192.
    OutLen = CInt(OutBuffer.Length / 2)
    Ret = fntTranslateString(Stack, OutBuffer, OutLen, Flags)
    ' Ret is taken as the number of UTF-16 units written, so Ret * 2 bytes are decoded; e.g. Ret
    ' 50 decodes bytes 0 to 99.
    OutText = Encoding.Unicode.GetString(OutBuffer, 0, Ret * 2)
    Return Ret
  End Function

  Public Function TranslateString2(IFont As IntPtr, Text As IntPtr, Len As Integer, ByRef OutText As String, Flags As Integer) As Integer
    ' Same sizing as TranslateString but driven by Len: Len 10 gives CInt(16) * 2 + 64 = 96, an
    ' array of 97 bytes, and a capacity of CInt(48.5) = 48 units.
    Dim OutBuffer(CInt(Len * 16 / 10) * 2 + 64) As Byte
    Dim OutLen As Integer
    Dim Ret As Integer

    OutLen = CInt(OutBuffer.Length / 2)
    Ret = fntTranslateString2(IFont, Text, Len, OutBuffer, OutLen, Flags)
    OutText = Encoding.Unicode.GetString(OutBuffer, 0, Ret * 2)
    Return Ret
  End Function

  Public Function Triangle(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double, FillMode As TPathFillMode) As Boolean
    Return (pdfTriangle(m_Instance, x1, y1, x2, y2, x3, y3, FillMode) <> 0)
  End Function

  Public Function UnLockLayer(Layer As Integer) As Boolean
    Return (pdfUnLockLayer(m_Instance, Layer) <> 0)
  End Function

  ''' <summary>
  ''' Returns the native Integer unchanged.
  ''' </summary>
  Public Function WatermarkAnnot(PosX As Double, PosY As Double, Width As Double, Height As Double) As Integer
    Return (pdfWatermarkAnnot(m_Instance, PosX, PosY, Width, Height))
  End Function

  ''' <summary>
  ''' Unsuffixed WebLink uses the wide entry; WebLinkA passes URL to the ANSI entry instead.
  ''' </summary>
  Public Function WebLink(PosX As Double, PosY As Double, Width As Double, Height As Double, URL As String) As Integer
    Return (pdfWebLinkW(m_Instance, PosX, PosY, Width, Height, URL))
  End Function

  Public Function WebLinkA(PosX As Double, PosY As Double, Width As Double, Height As Double, URL As String) As Integer
    Return (pdfWebLinkA(m_Instance, PosX, PosY, Width, Height, URL))
  End Function

  Public Function WebLinkW(PosX As Double, PosY As Double, Width As Double, Height As Double, URL As String) As Integer
    Return (pdfWebLinkW(m_Instance, PosX, PosY, Width, Height, URL))
  End Function

  ''' <summary>
  ''' The weight sits in bits 20 to 31 of the style. Masking with &amp;HFFF00000 clears the other
  ''' fields and the shift by 20 moves it down, so a style built by WeightToStyle(700) holds
  ''' 734003200 and yields 700 again.
  ''' </summary>
  Public Function WeightFromStyle(Style As TFStyle) As Integer
    Return (Style And &HFFF00000) >> 20
  End Function

  ''' <summary>
  ''' Returns only the weight field in bits 20 to 31 with every other bit zero; to keep other style
  ''' flags, combine the result with them using Or.
  ''' </summary>
  Public Function WeightToStyle(Weight As Integer) As TFStyle
    Return (Weight << 20)
  End Function

  ''' <summary>
  ''' The width occupies bits 8 to 11: style &amp;H500 gives (&amp;H500 And &amp;HF00) &gt;&gt; 8 =
  ''' 5.
  ''' </summary>
  Public Function WidthFromStyle(Style As TFStyle) As Integer
    Return (Style And &HF00) >> 8
  End Function

  ''' <summary>
  ''' Shifts Width into bits 8 to 11, so WidthToStyle(5) is &amp;H500. A Width above 15 spills into
  ''' higher bits, e.g. 16 gives &amp;H1000, which WidthFromStyle reads back as 0.
  ''' </summary>
  Public Function WidthToStyle(Width As Integer) As TFStyle
    Return (Width << 8)
  End Function

  Public Function WriteAngleText(AText As String, Angle As Double, PosX As Double, PosY As Double, Radius As Double, YOrigin As Double) As Boolean
    Return (pdfWriteAngleTextW(m_Instance, AText, Angle, PosX, PosY, Radius, YOrigin) <> 0)
  End Function

  Public Function WriteAngleTextA(AText As String, Angle As Double, PosX As Double, PosY As Double, Radius As Double, YOrigin As Double) As Boolean
    Return (pdfWriteAngleTextA(m_Instance, AText, Angle, PosX, PosY, Radius, YOrigin) <> 0)
  End Function

  Public Function WriteAngleTextW(AText As String, Angle As Double, PosX As Double, PosY As Double, Radius As Double, YOrigin As Double) As Boolean
    Return (pdfWriteAngleTextW(m_Instance, AText, Angle, PosX, PosY, Radius, YOrigin) <> 0)
  End Function

  Public Function WriteFText(Align As TTextAlign, AText As String) As Boolean
    Return (pdfWriteFTextW(m_Instance, Align, AText) <> 0)
  End Function

  Public Function WriteFTextA(Align As TTextAlign, AText As String) As Boolean
    Return (pdfWriteFTextA(m_Instance, Align, AText) <> 0)
  End Function

  Public Function WriteFTextW(Align As TTextAlign, AText As String) As Boolean
    Return (pdfWriteFTextW(m_Instance, Align, AText) <> 0)
  End Function

  Public Function WriteFTextEx(PosX As Double, PosY As Double, Width As Double, Height As Double, Align As TTextAlign, AText As String) As Boolean
    Return (pdfWriteFTextExW(m_Instance, PosX, PosY, Width, Height, Align, AText) <> 0)
  End Function

  Public Function WriteFTextExA(PosX As Double, PosY As Double, Width As Double, Height As Double, Align As TTextAlign, AText As String) As Boolean
    Return (pdfWriteFTextExA(m_Instance, PosX, PosY, Width, Height, Align, AText) <> 0)
  End Function

  Public Function WriteFTextExW(PosX As Double, PosY As Double, Width As Double, Height As Double, Align As TTextAlign, AText As String) As Boolean
    Return (pdfWriteFTextExW(m_Instance, PosX, PosY, Width, Height, Align, AText) <> 0)
  End Function

  Public Function WriteText(PosX As Double, PosY As Double, AText As String) As Boolean
    Return (pdfWriteTextW(m_Instance, PosX, PosY, AText) <> 0)
  End Function

  Public Function WriteTextA(PosX As Double, PosY As Double, AText As String) As Boolean
    Return (pdfWriteTextA(m_Instance, PosX, PosY, AText) <> 0)
  End Function

  Public Function WriteTextW(PosX As Double, PosY As Double, AText As String) As Boolean
    Return (pdfWriteTextW(m_Instance, PosX, PosY, AText) <> 0)
  End Function

  ''' <summary>
  ''' Len is forwarded without comparison to AText.Length, unlike TestGlyphs, which clamps it.
  ''' </summary>
  Public Function WriteTextEx(PosX As Double, PosY As Double, AText As String, Len As Integer) As Boolean
    Return (pdfWriteTextExW(m_Instance, PosX, PosY, AText, Len) <> 0)
  End Function

  Public Function WriteTextExA(PosX As Double, PosY As Double, AText As String, Len As Integer) As Boolean
    Return (pdfWriteTextExA(m_Instance, PosX, PosY, AText, Len) <> 0)
  End Function

  Public Function WriteTextExW(PosX As Double, PosY As Double, AText As String, Len As Integer) As Boolean
    Return (pdfWriteTextExW(m_Instance, PosX, PosY, AText, Len) <> 0)
  End Function

  ''' <summary>
  ''' The matrix and text go to the wide entry; the A and Ex variants below differ only in the
  ''' native entry and in taking an explicit Len.
  ''' </summary>
  Public Function WriteTextMatrix(ByRef Matrix As TCTM, AText As String) As Boolean
    Return (pdfWriteTextMatrixW(m_Instance, Matrix, AText) <> 0)
  End Function

  Public Function WriteTextMatrixA(ByRef Matrix As TCTM, AText As String) As Boolean
    Return (pdfWriteTextMatrixA(m_Instance, Matrix, AText) <> 0)
  End Function

  Public Function WriteTextMatrixW(ByRef Matrix As TCTM, AText As String) As Boolean
    Return (pdfWriteTextMatrixW(m_Instance, Matrix, AText) <> 0)
  End Function

  Public Function WriteTextMatrixEx(ByRef Matrix As TCTM, AText As String, Len As Integer) As Boolean
    Return (pdfWriteTextMatrixExW(m_Instance, Matrix, AText, Len) <> 0)
  End Function

  Public Function WriteTextMatrixExA(ByRef Matrix As TCTM, AText As String, Len As Integer) As Boolean
    Return (pdfWriteTextMatrixExA(m_Instance, Matrix, AText, Len) <> 0)
  End Function

  Public Function WriteTextMatrixExW(ByRef Matrix As TCTM, AText As String, Len As Integer) As Boolean
    Return (pdfWriteTextMatrixExW(m_Instance, Matrix, AText, Len) <> 0)
  End Function

  ''' <summary>
  ''' Copies a native-layout header/footer record into the managed TPDFHdrFtr. For the font name the
  ''' ANSI pointer is used whenever it is non-zero, and the wide pointer is read otherwise; integer
  ''' flags become Booleans by testing for nonzero.
  ''' </summary>
  Private Sub ConvertToHdrFtr(ByRef Source As TPDFHdrFtr_I, ByRef Dest As TPDFHdrFtr)
    Dest.Codepage = Source.Codepage
    Dest.Color = Source.Color
    Dest.CS = Source.CS
    Dest.CSHandle = Source.CSHandle
    Dest.Embed = (Source.Embed <> 0)
    If (Source.FontA <> IntPtr.Zero) Then
      Dest.Font = Marshal.PtrToStringAnsi(Source.FontA)
    Else
      Dest.Font = Marshal.PtrToStringUni(Source.FontW)
    End If
    Dest.FontSize = Source.Fontsize
    ' FontType is always read as ANSI; the record has no wide pointer for it.
    Dest.FontType = Marshal.PtrToStringAnsi(Source.FontType)
    Dest.IsHeader = (Source.IsHeader <> 0)
    Dest.Position = Source.Position
    Dest.ShiftX = Source.ShiftX
    Dest.ShiftY = Source.ShiftY
    ' Text is copied only when TextLen is positive, reading exactly TextLen characters from
    ' whichever pointer is set; with TextLen 0 Dest.Text keeps whatever it held before.
    If (Source.TextLen > 0) Then
      If (Source.TextA <> IntPtr.Zero) Then
        Dest.Text = Marshal.PtrToStringAnsi(Source.TextA, Source.TextLen)
      Else
        Dest.Text = Marshal.PtrToStringUni(Source.TextW, Source.TextLen)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the native-layout record from the managed one, setting only the wide pointers. Font and
  ''' Text are copied into unmanaged memory by StringToHGlobalUni and are not released here, so
  ''' whoever uses Dest must free FontW and TextW with Marshal.FreeHGlobal afterwards.
  ''' </summary>
  Private Sub ConvertToHdrFtr_I(ByRef Source As TPDFHdrFtr, ByRef Dest As TPDFHdrFtr_I)
    Dest.Codepage = Source.Codepage
    Dest.Color = Source.Color
    Dest.CS = Source.CS
    Dest.CSHandle = Source.CSHandle
    ' Convert.ToInt32 maps True to 1, whereas the CInt calls in the setters above give -1.
    Dest.Embed = Convert.ToInt32(Source.Embed)
    Dest.FontW = Marshal.StringToHGlobalUni(Source.Font)
    Dest.Fontsize = Source.FontSize
    Dest.IsHeader = Convert.ToInt32(Source.IsHeader)
    Dest.Position = Source.Position
    Dest.ShiftX = Source.ShiftX
    Dest.ShiftY = Source.ShiftY
    Dest.TextW = Marshal.StringToHGlobalUni(Source.Text)
    ' VB's <> treats Nothing and an empty string as equal, so TextLen is set only for non-empty
    ' text and otherwise keeps its previous value.
    If (Source.Text <> Nothing) Then
      Dest.TextLen = Source.Text.Length
    End If
  End Sub

  ''' <summary>
  ''' Fills OutVal field by field from the native-layout InVal. It prefers ANSI over wide pointers
  ''' for the initial font and the page format in the same way as ConvertToHdrFtr, and then converts
  ''' each header/footer entry.
  ''' </summary>
  Private Sub ConvertHeaderFooter(ByRef OutVal As TPDFHeaderFooter, ByRef OutArray() As TPDFHdrFtr, ByRef InVal As TPDFHeaderFooter_I, ByRef InArray() As TPDFHdrFtr_I)
    Dim i As Integer

    OutVal.FirstPage = InVal.FirstPage
    OutVal.Flags = InVal.Flags
    OutVal.InitCodepage = InVal.InitCodepage
    OutVal.InitColor = InVal.InitColor
    OutVal.InitCS = InVal.InitCS
    OutVal.InitCSHandle = InVal.InitCSHandle
    OutVal.InitDate = Marshal.PtrToStringAnsi(InVal.InitDate)
    OutVal.InitEmbed = (InVal.InitEmbed <> 0)
    If (InVal.InitFontA <> IntPtr.Zero) Then
      OutVal.InitFont = Marshal.PtrToStringAnsi(InVal.InitFontA)
    Else
      OutVal.InitFont = Marshal.PtrToStringUni(InVal.InitFontW)
    End If
    OutVal.InitFontSize = InVal.InitFontSize
    OutVal.InitFontType = Marshal.PtrToStringAnsi(InVal.InitFontType)
    If (InVal.InitPageFormatA <> IntPtr.Zero) Then
      OutVal.InitPageFormat = Marshal.PtrToStringAnsi(InVal.InitPageFormatA)
    Else
      OutVal.InitPageFormat = Marshal.PtrToStringUni(InVal.InitPageFormatW)
    End If
    OutVal.LastPage = InVal.LastPage
    OutVal.Margin = InVal.Margin
    ' The loop runs over OutArray's bounds, so OutArray must already be allocated and InArray must
    ' have at least as many elements; an empty OutArray (UBound -1) converts nothing, and a
    ' Nothing one throws.
    For i = 0 To UBound(OutArray)
      ConvertToHdrFtr(InArray(i), OutArray(i))
    Next
  End Sub

  ''' <summary>
  ''' Copies a native file-spec record into the managed one; string fields go through the class's
  ''' ToString helpers, and integer flags become Booleans by testing for nonzero.
  ''' </summary>
  Private Sub CopyFileSpecEx(ByRef Src As TPDFFileSpecEx_I, ByRef Dst As TPDFFileSpecEx)
    Dst.AFRelationship = ToString(Src.AFRelationship, False)
    Dst.ColItem = Src.ColItem
    Dst.Description = ToString(Src.DescriptionA, Src.DescriptionW)
    Dst.DOS = ToString(Src.DOS, False)
    Dst.EmbFileNode = Src.EmbFileNode
    Dst.FileName = ToString(Src.FileName, False)
    Dst.FileNameIsURL = (Src.FileNameIsURL <> 0)
    ' Each ID byte block is copied only when its length is positive: ID1Len 16 allocates indices 0
    ' to 15 and copies 16 bytes from the native pointer, while a length of 0 or less sets the
    ' field to Nothing rather than an empty array.
    If (Src.ID1Len > 0) Then
      ReDim Dst.ID1(Src.ID1Len - 1)
      Marshal.Copy(Src.ID1, Dst.ID1, 0, Src.ID1Len)
    Else
      Dst.ID1 = Nothing
    End If
    If (Src.ID2Len > 0) Then
      ReDim Dst.ID2(Src.ID2Len - 1)
      Marshal.Copy(Src.ID2, Dst.ID2, 0, Src.ID2Len)
    Else
      Dst.ID2 = Nothing
    End If
    Dst.IsVolatile = (Src.IsVolatile <> 0)
    Dst.Mac = ToString(Src.Mac, False)
    Dst.Unix = ToString(Src.Unix, False)
    Dst.RelFileNode = Src.RelFileNode
    Dst.Thumb = Src.Thumb
    Dst.UFileName = ToString(Src.UFileNameA, Src.UFileNameW)
  End Sub

  ''' <summary>
  ''' Copies Count floats from a native pointer into a new managed array, e.g. Count 3 gives indices
  ''' 0 to 2. A Count below 1 returns Nothing, not an empty array, so callers must check for
  ''' Nothing.
  ''' </summary>
  Private Function CopyFloatArray(Source As IntPtr, Count As Integer) As Single()
    Dim Result() As Single

    If (Count < 1) Then
      Result = Nothing
    Else
      Dim Values(Count - 1) As Single
      Marshal.Copy(Source, Values, 0, Count)
      Result = Values
    End If
    Return Result
  End Function

End Class
End Namespace
