' Exposes a native PDF library through instance methods of the partial class: creating actions,
' fields, annotations, patterns and structure trees, deleting objects, drawing shapes, encrypting
' files, enumerating fonts and reading document data. Every call except the rasterizer, barcode,
' colour-space-pointer, DeviceN and version calls passes the shared native handle m_Instance as
' its first argument. Simple wrappers forward their arguments unchanged and turn the native
' integer result into a Boolean by testing for nonzero. Methods that return data copy native
' memory into managed arrays and strings through Marshal. They also copy internal _I records into
' the public types before returning. The font enumerators keep their callback delegates in
' instance fields, and GetBuffer frees the native document once it has copied it.
Imports System.Text
Imports System.Runtime.InteropServices

Namespace DynaPDF
Partial Public Class Modul_DynaPDF


    ''' <summary>
    ''' The returned pointer belongs to the native side and is separate from m_Instance;
    ''' DeleteRasterizer is the wrapper that hands such a pointer back to rasDeleteRasterizer.
    ''' </summary>
    Public Function CreateRasterizerEx(DC As IntPtr, Width As Integer, Height As Integer, PixFmt As TPDFPixFormat) As IntPtr
        Return rasCreateRasterizerEx(m_Instance, DC, Width, Height, PixFmt)
    End Function

    ''' <summary>
    ''' Routes to the W native entry point with the strings as given; the Integer result is returned
    ''' to the caller without any check.
    ''' </summary>
    Public Function CreateRectilinearMeasure(Viewport As Integer, UnitScale As Double, UnitDescription As String, LabelDistance As String, LabelArea As String) As Integer
        Return pdfCreateRectilinearMeasureW(m_Instance, Viewport, UnitScale, UnitDescription, LabelDistance, LabelArea)
    End Function

    Public Function CreateResetAction() As Integer
        Return pdfCreateResetAction(m_Instance)
    End Function
    ''' <summary>
    ''' CInt(Alternate) converts the enum to its underlying integer for the native parameter; Handle
    ''' and Color pass through unchanged.
    ''' </summary>
    Public Function CreateSeparationCS(Colorant As String, Alternate As TExtColorSpace, Handle As Integer, Color As Integer) As Integer
        Return pdfCreateSeparationCS(m_Instance, Colorant, CInt(Alternate), Handle, Color)
    End Function

    ''' <summary>
    ''' Any of the three arrays may be Nothing: its count then keeps the Integer default 0 and
    ''' .Length is never read, so the native call gets a null array with count 0 instead of an
    ''' exception. Example: _On = {3, 5}, Off = Nothing, Toggle = {} gives counts 2, 0, 0.
    ''' </summary>
    Public Function CreateSetOCGStateAction(_On As Integer(), Off As Integer(), Toggle As Integer(), PreserveRB As Boolean) As Integer
        Dim OnCount, OffCount, ToggleCount As Integer
        If Not IsNothing(_On) Then OnCount = _On.Length
        If Not IsNothing(Off) Then OffCount = Off.Length
        If Not IsNothing(Toggle) Then ToggleCount = Toggle.Length
        ' Convert.ToInt32 maps PreserveRB to exactly 1 or 0.
        Return pdfCreateSetOCGStateAction(m_Instance, _On, OnCount, Off, OffCount, Toggle, ToggleCount, Convert.ToInt32(PreserveRB))
    End Function

    ''' <summary>
    ''' Parent, position and size are forwarded unchanged; this wrapper does no range checks.
    ''' </summary>
    Public Function CreateSigField(Name As String, Parent As Integer, PosX As Double, PosY As Double, Width As Double, Height As Double) As Integer
        Return pdfCreateSigField(m_Instance, Name, Parent, PosX, PosY, Width, Height)
    End Function
    Public Function CreateSigFieldAP(SigField As Integer) As Integer
        Return pdfCreateSigFieldAP(m_Instance, SigField)
    End Function

    Public Function CreateSoftMask(TranspGroup As Integer, MaskType As TSoftMaskType, BackColor As Integer) As Integer
        Return pdfCreateSoftMask(m_Instance, TranspGroup, MaskType, BackColor)
    End Function
    Public Function CreateStdPattern(Pattern As TStdPattern, LineWidth As Double, Distance As Double, LineColor As Integer, BackColor As Integer) As Integer
        Return pdfCreateStdPattern(m_Instance, CInt(Pattern), LineWidth, Distance, LineColor, BackColor)
    End Function

    ''' <summary>
    ''' Comparing with 0 means any nonzero native result counts as success, not only 1; the Boolean
    ''' wrappers below use the same test.
    ''' </summary>
    Public Function CreateStructureTree() As Boolean
        Return pdfCreateStructureTree(m_Instance) <> 0
    End Function

    ''' <summary>
    ''' Same as CreateStructureTree, except that RootTag is passed to the Ex entry point.
    ''' </summary>
    Public Function CreateStructureTreeEx(RootTag As TPDFBaseTag) As Boolean
        Return pdfCreateStructureTreeEx(m_Instance, RootTag) <> 0
    End Function

    ''' <summary>
    ''' Flags and URL are forwarded as given; the native result, a handle or error code, comes back
    ''' unchanged.
    ''' </summary>
    Public Function CreateSubmitAction(Flags As TSubmitFlags, URL As String) As Integer
        Return pdfCreateSubmitAction(m_Instance, Flags, URL)
    End Function
    Public Function CreateTextField(Name As String, Parent As Integer, Multiline As Integer, MaxLen As Integer, PosX As Double, PosY As Double, Width As Double, Height As Double) As Integer
        Return pdfCreateTextField(m_Instance, Name, Parent, Multiline, MaxLen, PosX, PosY, Width, Height)
    End Function
    Public Function CreateURIAction(URL As String) As Integer
        Return pdfCreateURIAction(m_Instance, URL)
    End Function
    Public Function CreateViewport(Name As String, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double) As Integer
        Return pdfCreateViewportW(m_Instance, Name, X1, Y1, X2, Y2)
    End Function

    ''' <summary>
    ''' Buffer.Length is read before the call, so Buffer must not be Nothing; the length sent is
    ''' always that of the whole array.
    ''' </summary>
    Public Function CreateXFAStream(Name As String, ByRef Buffer() As Byte) As Integer
        Return pdfCreateXFAStreamA(m_Instance, Name, Buffer, Buffer.Length)
    End Function
    ''' <summary>
    ''' DecryptPDF and DecryptPDFW both call pdfDecryptPDFW and behave identically; only DecryptPDFA
    ''' reaches the A entry point.
    ''' </summary>
    Public Function DecryptPDF(FileName As String, PwdType As TPwdType, Password As String) As Integer
        Return pdfDecryptPDFW(m_Instance, FileName, PwdType, Password)
    End Function

    Public Function DecryptPDFA(FileName As String, PwdType As TPwdType, Password As String) As Integer
        Return pdfDecryptPDFA(m_Instance, FileName, PwdType, Password)
    End Function
    Public Function DecryptPDFW(FileName As String, PwdType As TPwdType, Password As String) As Integer
        Return pdfDecryptPDFW(m_Instance, FileName, PwdType, Password)
    End Function

    Public Sub DeleteAcroForm()
        pdfDeleteAcroForm(m_Instance)
    End Sub

    ''' <summary>
    ''' DeleteActionFromObj identifies the action by handle; DeleteActionFromObjEx identifies it by
    ''' its index on the object.
    ''' </summary>
    Public Function DeleteActionFromObj(ObjType As TObjType, ActHandle As Integer, ObjHandle As Integer) As Boolean
        Return pdfDeleteActionFromObj(m_Instance, ObjType, ActHandle, ObjHandle) <> 0
    End Function

    Public Function DeleteActionFromObjEx(ObjType As TObjType, ObjHandle As Integer, ActIndex As Integer) As Boolean
        Return pdfDeleteActionFromObjEx(m_Instance, ObjType, ObjHandle, ActIndex) <> 0
    End Function

    ''' <summary>
    ''' Friend, so only code in the same assembly can call it.
    ''' </summary>
    Friend Function DeleteAltFontList(Handle As Integer) As Boolean
        Return pdfDeleteAltFontList(m_Instance, Handle) <> 0
    End Function

    Public Function DeleteAnnotation(Handle As Integer) As Boolean
        Return pdfDeleteAnnotation(m_Instance, Handle) <> 0
    End Function

    Public Function DeleteAnnotationFromPage(PageNum As Integer, Handle As Integer) As Boolean
        Return pdfDeleteAnnotationFromPage(m_Instance, PageNum, Handle) <> 0
    End Function

    ''' <summary>
    ''' Convert.ToInt32 sends ApplyEvent as 1 or 0; the native integer result is returned without
    ''' conversion.
    ''' </summary>
    Public Function DeleteAppEvents(ApplyEvent As Boolean, AppEvent As TOCAppEvent) As Integer
        Return pdfDeleteAppEvents(m_Instance, Convert.ToInt32(ApplyEvent), AppEvent)
    End Function

    ''' <summary>
    ''' Returns the native integer as is rather than testing it against 0 like the Boolean delete
    ''' wrappers.
    ''' </summary>
    Public Function DeleteBookmark(ABmk As Integer) As Integer
        Return pdfDeleteBookmark(m_Instance, ABmk)
    End Function

    Public Function DeleteDPartNode(Handle As Integer) As Boolean
        Return pdfDeleteDPartNode(m_Instance, Handle) <> 0
    End Function

    Public Function DeleteEmbeddedFile(Handle As Integer) As Boolean
        Return pdfDeleteEmbeddedFile(m_Instance, Handle) <> 0
    End Function


    ''' <summary>
    ''' DeleteField takes a field handle and DeleteFieldEx takes the field name; both report success
    ''' as nonzero.
    ''' </summary>
    Public Function DeleteField(Field As Integer) As Boolean
        Return pdfDeleteField(m_Instance, Field) <> 0
    End Function
    Public Function DeleteFieldEx(Name As String) As Boolean
        Return pdfDeleteFieldEx(m_Instance, Name) <> 0
    End Function

    ''' <summary>
    ''' In Visual Basic CInt(True) is -1, not the 1 that Convert.ToInt32 gives elsewhere in this
    ''' class, so the native side receives -1 or 0 here.
    ''' </summary>
    Public Sub DeleteJavaScripts(DelJavaScriptActions As Boolean)
        pdfDeleteJavaScripts(m_Instance, CInt(DelJavaScriptActions))
    End Sub
    Public Function DeleteNamedDest(Name As String) As Boolean
        Return pdfDeleteNamedDestW(m_Instance, Name) <> 0
    End Function

    ''' <summary>
    ''' Deletes by position rather than by name, unlike DeleteNamedDest, which routes to the W entry
    ''' point.
    ''' </summary>
    Public Function DeleteNamedDestByIndex(Index As Integer) As Boolean
        Return pdfDeleteNamedDestByIndex(m_Instance, Index) <> 0
    End Function

    ''' <summary>
    ''' DelCategoryOnly is converted with Convert.ToInt32, so it arrives as 1 or 0.
    ''' </summary>
    Public Function DeleteOCGFromAppEvent(Handle As Integer, Events As TOCAppEvent, Categories As TOCGUsageCategory, DelCategoryOnly As Boolean) As Boolean
        Return pdfDeleteOCGFromAppEvent(m_Instance, Handle, Events, Categories, Convert.ToInt32(DelCategoryOnly)) <> 0
    End Function

    Public Function DeleteOCGFromDisplayTree(OCGHandle As Integer, Recursive As Boolean) As Boolean
        Return pdfDeleteOCGFromDisplayTree(m_Instance, OCGHandle, Convert.ToInt32(Recursive)) <> 0
    End Function

    ''' <summary>
    ''' Node is a raw pointer, not an Integer handle like the other delete methods take.
    ''' </summary>
    Public Function DeleteOCUINode(Node As IntPtr) As Boolean
        Return pdfDeleteOCUINode(m_Instance, Node) <> 0
    End Function
    Public Function DeleteOutputIntent(Index As Integer) As Integer
        Return pdfDeleteOutputIntent(m_Instance, Index)
    End Function

    Public Function DeletePage(PageNum As Integer) As Integer
        Return pdfDeletePage(m_Instance, PageNum)
    End Function

    Public Sub DeletePageLabels()
        pdfDeletePageLabels(m_Instance)
    End Sub
    ''' <summary>
    ''' The only delete call without m_Instance; it works on the pointer alone, the one
    ''' CreateRasterizerEx returned.
    ''' </summary>
    Public Sub DeleteRasterizer(ByRef RasPtr As IntPtr)
        rasDeleteRasterizer(RasPtr)
    End Sub

    ''' <summary>
    ''' CInt maps AllPages to -1 for True and 0 for False.
    ''' </summary>
    Public Function DeleteSeparationInfo(AllPages As Boolean) As Boolean
        Return pdfDeleteSeparationInfo(m_Instance, CInt(AllPages)) <> 0
    End Function

    Public Function DeleteTemplate(Handle As Integer) As Boolean
        Return pdfDeleteTemplate(m_Instance, Handle) <> 0
    End Function

    ''' <summary>
    ''' DeleteTemplate identifies the template by handle; DeleteTemplateEx identifies it by index.
    ''' </summary>
    Public Function DeleteTemplateEx(Index As Integer) As Boolean
        Return pdfDeleteTemplateEx(m_Instance, Index) <> 0
    End Function

    Public Function DeleteWatermark(PageNum As Integer, InclAnnots As Integer) As Integer
        Return pdfDeleteWatermark(m_Instance, PageNum, InclAnnots)
    End Function
    Public Sub DeleteXFAForm()
        pdfDeleteXFAForm(m_Instance)
    End Sub

    ''' <summary>
    ''' The drawing wrappers pass coordinates, radii and angles through unchanged; they do no unit
    ''' conversion or validation.
    ''' </summary>
    Public Function DrawArc(PosX As Double, PosY As Double, Radius As Double, StartAngle As Double, EndAngle As Double) As Boolean
        Return pdfDrawArc(m_Instance, PosX, PosY, Radius, StartAngle, EndAngle) <> 0
    End Function

    Public Function DrawArcEx(PosX As Double, PosY As Double, Width As Double, Height As Double, StartAngle As Double, EndAngle As Double) As Boolean
        Return pdfDrawArcEx(m_Instance, PosX, PosY, Width, Height, StartAngle, EndAngle) <> 0
    End Function

    Public Function DrawChord(PosX As Double, PosY As Double, Width As Double, Height As Double, StartAngle As Double, EndAngle As Double, FillMode As TPathFillMode) As Boolean
        Return pdfDrawChord(m_Instance, PosX, PosY, Width, Height, StartAngle, EndAngle, FillMode) <> 0
    End Function

    Public Function DrawCircle(PosX As Double, PosY As Double, Radius As Double, FillMode As TPathFillMode) As Boolean
        Return pdfDrawCircle(m_Instance, PosX, PosY, Radius, FillMode) <> 0
    End Function

    ''' <summary>
    ''' NumSides and Alpha are forwarded unchecked, so this wrapper does not reject side counts
    ''' below three.
    ''' </summary>
    Public Function DrawNGon(PosX As Double, PosY As Double, Radius As Double, Alpha As Double, NumSides As Integer, FillMode As TPathFillMode) As Boolean
        Return pdfDrawNGon(m_Instance, PosX, PosY, Radius, Alpha, NumSides, FillMode) <> 0
    End Function
    Public Function DrawPie(PosX As Double, PosY As Double, Width As Double, Height As Double, StartAngle As Double, EndAngle As Double, FillMode As TPathFillMode) As Boolean
        Return pdfDrawPie(m_Instance, PosX, PosY, Width, Height, StartAngle, EndAngle, FillMode) <> 0
    End Function

    ''' <summary>
    ''' Success is nonzero, as in the other Boolean wrappers; PageNum is forwarded unchanged.
    ''' </summary>
    Public Function EditPage(PageNum As Integer) As Boolean
        Return pdfEditPage(m_Instance, PageNum) <> 0
    End Function

    ''' <summary>
    ''' EditTemplate selects the template by index, and EditTemplate2 selects it by handle.
    ''' </summary>
    Public Function EditTemplate(Index As Integer) As Boolean
        Return pdfEditTemplate(m_Instance, Index) <> 0
    End Function

    Public Function EditTemplate2(Handle As Integer) As Boolean
        Return pdfEditTemplate2(m_Instance, Handle) <> 0
    End Function

    Public Function Ellipse(PosX As Double, PosY As Double, Width As Double, Height As Double, FillMode As TPathFillMode) As Boolean
        Return pdfEllipse(m_Instance, PosX, PosY, Width, Height, FillMode) <> 0
    End Function

    ''' <summary>
    ''' Both limits go to the native call unchanged; the wrapper does not treat zero or negative
    ''' values specially.
    ''' </summary>
    Public Function EnableImageCache(MaxImageCount As Integer, Size As Integer) As Boolean
        Return pdfEnableImageCache(m_Instance, MaxImageCount, Size) <> 0
    End Function
    ''' <summary>
    ''' EncryptPDF and EncryptPDFW both call pdfEncryptPDFW; EncryptPDFA calls the A entry point
    ''' with the same arguments.
    ''' </summary>
    Public Function EncryptPDF(FileName As String, OpenPwd As String, OwnerPwd As String, KeyLen As TKeyLen, Restrict As TRestrictions) As Integer
        Return pdfEncryptPDFW(m_Instance, FileName, OpenPwd, OwnerPwd, KeyLen, Restrict)
    End Function

    Public Function EncryptPDFA(FileName As String, OpenPwd As String, OwnerPwd As String, KeyLen As TKeyLen, Restrict As TRestrictions) As Integer
        Return pdfEncryptPDFA(m_Instance, FileName, OpenPwd, OwnerPwd, KeyLen, Restrict)
    End Function
    Public Function EncryptPDFW(FileName As String, OpenPwd As String, OwnerPwd As String, KeyLen As TKeyLen, Restrict As TRestrictions) As Integer
        Return pdfEncryptPDFW(m_Instance, FileName, OpenPwd, OwnerPwd, KeyLen, Restrict)
    End Function

    Public Function EndContinueText() As Boolean
        Return pdfEndContinueText(m_Instance) <> 0
    End Function

    Public Function EndPage() As Boolean
        Return pdfEndPage(m_Instance) <> 0
    End Function

    ''' <summary>
    ''' Assigns to the function name instead of using Return; the result is the same nonzero test.
    ''' </summary>
    Public Function EndLayer() As Boolean
        EndLayer = pdfEndLayer(m_Instance) <> 0
    End Function

    Public Function EndPattern() As Boolean
        Return pdfEndPattern(m_Instance) <> 0
    End Function

    Public Function EndTemplate() As Boolean
        Return pdfEndTemplate(m_Instance) <> 0
    End Function
    ''' <summary>
    ''' Passes whatever delegate m_AddrEnumDocFonts holds, so the overload taking EnumProc normally
    ''' runs first to set it; later calls reuse that callback.
    ''' </summary>
    Public Function EnumDocFonts() As Integer
        EnumDocFonts = pdfEnumDocFonts(m_Instance, IntPtr.Zero, m_AddrEnumDocFonts)
    End Function

    Public Function EnumDocFonts(EnumProc As TEnumFontsProc2) As Integer
        ' Storing the delegate in an instance field keeps it reachable by the garbage collector
        ' while native code may call through it. A delegate held only in a temporary could be
        ' collected while it is still in use.
        m_AddrEnumDocFonts = EnumProc
        EnumDocFonts = pdfEnumDocFonts(m_Instance, IntPtr.Zero, m_AddrEnumDocFonts)
    End Function

    ''' <summary>
    ''' Reuses the callback stored in m_AddrEnumFonts by the overload below.
    ''' </summary>
    Public Function EnumHostFonts() As Integer
        Return pdfEnumHostFonts(m_Instance, IntPtr.Zero, m_AddrEnumFonts)
    End Function

    Public Function EnumHostFonts(EnumProc As TEnumFontsProc) As Integer
        ' Kept in a field for the same lifetime reason as m_AddrEnumDocFonts.
        m_AddrEnumFonts = EnumProc
        Return pdfEnumHostFonts(m_Instance, IntPtr.Zero, m_AddrEnumFonts)
    End Function

    ''' <summary>
    ''' Reuses the callback last stored in m_AddrEnumFontsEx.
    ''' </summary>
    Public Function EnumHostFontsEx() As Integer
        Return pdfEnumHostFontsEx(m_Instance, IntPtr.Zero, m_AddrEnumFontsEx)
    End Function

    Public Function EnumHostFontsEx(EnumProc As TEnumFontsProcEx) As Integer
        ' The field holds the delegate so it stays alive for as long as native code may call it.
        m_AddrEnumFontsEx = EnumProc
        Return pdfEnumHostFontsEx(m_Instance, IntPtr.Zero, m_AddrEnumFontsEx)
    End Function

    Public Function ExchangeBookmarks(Bmk1 As Integer, Bmk2 As Integer) As Boolean
        Return pdfExchangeBookmarks(m_Instance, Bmk1, Bmk2) <> 0
    End Function

    ''' <summary>
    ''' First and Second are forwarded unchanged; nonzero means the exchange succeeded.
    ''' </summary>
    Public Function ExchangePages(First As Integer, Second As Integer) As Boolean
        Return pdfExchangePages(m_Instance, First, Second) <> 0
    End Function
    ''' <summary>
    ''' On success PtrToStringUni reads exactly Count UTF-16 characters from the native pointer, so
    ''' no terminator is needed. Example: Count = 5 reads 10 bytes. On failure Text is set to
    ''' Nothing and the function returns False.
    ''' </summary>
    Public Function ExtractText(PageNum As Integer, Flags As TTextExtractionFlags, ByRef Area As TFltRect, ByRef Text As String) As Boolean
        Dim _Text As IntPtr
        Dim Count As Integer

        ExtractText = pdfExtractText(m_Instance, PageNum, Flags, Area, _Text, Count) <> 0
        If ExtractText Then
            Text = Marshal.PtrToStringUni(_Text, Count)
        Else
            Text = Nothing
        End If
    End Function
    ''' <summary>
    ''' The unsuffixed and W overloads both call pdfFileAttachAnnotW; CInt sends Compress as -1 or
    ''' 0.
    ''' </summary>
    Public Function FileAttachAnnot(PosX As Double, PosY As Double, Icon As TFileAttachIcon, Author As String, Desc As String, AFile As String, Compress As Boolean) As Integer
        Return pdfFileAttachAnnotW(m_Instance, PosX, PosY, Icon, Author, Desc, AFile, CInt(Compress))
    End Function

    Public Function FileAttachAnnotA(PosX As Double, PosY As Double, Icon As TFileAttachIcon, Author As String, Desc As String, AFile As String, Compress As Boolean) As Integer
        Return pdfFileAttachAnnotA(m_Instance, PosX, PosY, Icon, Author, Desc, AFile, CInt(Compress))
    End Function

    Public Function FileAttachAnnotW(PosX As Double, PosY As Double, Icon As TFileAttachIcon, Author As String, Desc As String, AFile As String, Compress As Boolean) As Integer
        Return pdfFileAttachAnnotW(m_Instance, PosX, PosY, Icon, Author, Desc, AFile, CInt(Compress))
    End Function
    ''' <summary>
    ''' Buffer must not be Nothing, because its Length is read to give the native side the byte
    ''' count of the whole array.
    ''' </summary>
    Public Function FileAttachAnnotEx(PosX As Double, PosY As Double, Icon As TFileAttachIcon, FileName As String, Author As String, Desc As String, ByRef Buffer() As Byte, Compress As Boolean) As Integer
        Return pdfFileAttachAnnotEx(m_Instance, PosX, PosY, Icon, FileName, Author, Desc, Buffer, Buffer.Length, CInt(Compress))
    End Function
    ''' <summary>
    ''' FileLink and FileLinkW share the W entry point, and FileLinkA uses the A entry point.
    ''' </summary>
    Public Function FileLink(PosX As Double, PosY As Double, Width As Double, Height As Double, AFilePath As String) As Integer
        Return pdfFileLinkW(m_Instance, PosX, PosY, Width, Height, AFilePath)
    End Function
    Public Function FileLinkA(PosX As Double, PosY As Double, Width As Double, Height As Double, AFilePath As String) As Integer
        Return pdfFileLinkA(m_Instance, PosX, PosY, Width, Height, AFilePath)
    End Function
    Public Function FileLinkW(PosX As Double, PosY As Double, Width As Double, Height As Double, AFilePath As String) As Integer
        Return pdfFileLinkW(m_Instance, PosX, PosY, Width, Height, AFilePath)
    End Function
    ''' <summary>
    ''' FindBookmark and FindBookmarkW both route to pdfFindBookmarkW.
    ''' </summary>
    Public Function FindBookmark(DestPage As Integer, Title As String) As Integer
        Return pdfFindBookmarkW(m_Instance, DestPage, Title)
    End Function
    Public Function FindBookmarkA(DestPage As Integer, Title As String) As Integer
        Return pdfFindBookmarkA(m_Instance, DestPage, Title)
    End Function
    Public Function FindBookmarkW(DestPage As Integer, Title As String) As Integer
        Return pdfFindBookmarkW(m_Instance, DestPage, Title)
    End Function
    Public Function FindEmbeddedFile(Name As String) As Integer
        Return pdfFindEmbeddedFile(m_Instance, Name)
    End Function
    ''' <summary>
    ''' FindField and FindFieldW both route to pdfFindFieldW; FindFieldA uses the A entry point.
    ''' </summary>
    Public Function FindField(Name As String) As Integer
        Return pdfFindFieldW(m_Instance, Name)
    End Function
    Public Function FindFieldA(Name As String) As Integer
        Return pdfFindFieldA(m_Instance, Name)
    End Function
    Public Function FindFieldW(Name As String) As Integer
        Return pdfFindFieldW(m_Instance, Name)
    End Function
    Public Function FindLinkAnnot(URL As String) As Integer
        Return pdfFindLinkAnnot(m_Instance, URL)
    End Function

    Public Function FindNextBookmark() As Integer
        Return pdfFindNextBookmark(m_Instance)
    End Function

    ''' <summary>
    ''' PKCS7Obj must not be Nothing; its whole length is sent as the size of the signature data.
    ''' </summary>
    Public Function FinishSignature(PKCS7Obj As Byte()) As Boolean
        Return pdfFinishSignature(m_Instance, PKCS7Obj, PKCS7Obj.Length) <> 0
    End Function
    Public Function FlattenAnnotOrField(Index As Integer, Flags As TAnnotFlattenFlags) As Boolean
        Return pdfFlattenAnnotOrField(m_Instance, Index, Flags) <> 0
    End Function
    ''' <summary>
    ''' Returns the native integer unchanged, whereas FlattenAnnotOrField converts its result to
    ''' Boolean.
    ''' </summary>
    Public Function FlattenAnnots(Flags As TAnnotFlattenFlags) As Integer
        Return pdfFlattenAnnots(m_Instance, Flags)
    End Function

    Public Function FlattenForm() As Boolean
        Return pdfFlattenForm(m_Instance) <> 0
    End Function
    Public Function FlushPageContent(ByRef Stack As TPDFStack) As Boolean
        Return pdfFlushPageContent(m_Instance, Stack) <> 0
    End Function
    Public Function FlushPages(Flags As TFlushPageFlags) As Boolean
        Return pdfFlushPages(m_Instance, Flags) <> 0
    End Function
    ''' <summary>
    ''' Like FlushPages, but also forwards LastPage as the extra argument to the Ex entry point.
    ''' </summary>
    Public Function FlushPagesEx(Flags As TFlushPageFlags, LastPage As Integer) As Boolean
        Return pdfFlushPagesEx(m_Instance, Flags, LastPage) <> 0
    End Function

    Public Sub FreeImageBuffer()
        pdfFreeImageBuffer(m_Instance)
    End Sub

    Public Function FreeImageObj(Handle As Integer) As Boolean
        Return pdfFreeImageObj(m_Instance, Handle) <> 0
    End Function
    Public Function FreeImageObjEx(ImagePtr As IntPtr) As Boolean
        Return pdfFreeImageObjEx(m_Instance, ImagePtr) <> 0
    End Function

    ''' <summary>
    ''' GetBuffer makes the same pdfFreePDF call after copying the document bytes.
    ''' </summary>
    Public Function FreePDF() As Boolean
        Return pdfFreePDF(m_Instance) <> 0
    End Function
    ''' <summary>
    ''' FreeTextAnnot and FreeTextAnnotW both call pdfFreeTextAnnotW.
    ''' </summary>
    Public Function FreeTextAnnot(PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, AText As String, Align As TTextAlign) As Integer
        Return pdfFreeTextAnnotW(m_Instance, PosX, PosY, Width, Height, Author, AText, Align)
    End Function
    Public Function FreeTextAnnotA(PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, AText As String, Align As TTextAlign) As Integer
        Return pdfFreeTextAnnotA(m_Instance, PosX, PosY, Width, Height, Author, AText, Align)
    End Function
    Public Function FreeTextAnnotW(PosX As Double, PosY As Double, Width As Double, Height As Double, Author As String, AText As String, Align As TTextAlign) As Integer
        Return pdfFreeTextAnnotW(m_Instance, PosX, PosY, Width, Height, Author, AText, Align)
    End Function
    Public Function FreeUniBuf() As Boolean
        Return pdfFreeUniBuf(m_Instance) <> 0
    End Function

    ''' <summary>
    ''' Both outputs are cleared first, so a failed call leaves Data and SubType as Nothing. A
    ''' successful call with Length 0 still returns True with Data Nothing. With Length 4, ReDim
    ''' Data(3) creates four bytes, and Marshal.Copy fills them from the native pointer.
    ''' </summary>
    Public Function Get3DAnnotStream(Annot As Integer, ByRef Data() As Byte, ByRef SubType As String) As Boolean

        Dim _Data As IntPtr
        Dim Length As Integer

        Data = Nothing
        SubType = Nothing

        If pdfGet3DAnnotStream(m_Instance, Annot, _Data, Length, SubType) <> 0 Then
            If Length > 0 Then
                ReDim Data(Length - 1)
                Marshal.Copy(_Data, Data, 0, Length)
            End If
            Return True
        End If
        Return False
    End Function

    Public Function GetActionCount() As Integer
        Return pdfGetActionCount(m_Instance)
    End Function

    Public Function GetActionHandle(ObjType As TObjType, ObjHandle As Integer, ActIndex As Integer) As Integer
        Return pdfGetActionHandle(m_Instance, ObjType, ObjHandle, ActIndex)
    End Function
    Public Function GetActionType(ActHandle As Integer) As Integer
        Return pdfGetActionType(m_Instance, ActHandle)
    End Function
    Public Function GetActionTypeEx(ObjType As TObjType, ObjHandle As Integer, ActIndex As Integer) As Integer
        Return pdfGetActionTypeEx(m_Instance, ObjType, ObjHandle, ActIndex)
    End Function

    Public Function GetActiveFont() As Integer
        Return pdfGetActiveFont(m_Instance)
    End Function

    Public Function GetAllocBy() As Integer
        Return pdfGetAllocBy(m_Instance)
    End Function

    ''' <summary>
    ''' The native call fills the internal record _Annot, and GetIntAnnot converts it into the
    ''' public TPDFAnnotation. On failure Annot is set to Nothing.
    ''' </summary>
    Public Function GetAnnot(Handle As Integer, ByRef Annot As TPDFAnnotation) As Boolean
        Dim _Annot As TPDFAnnotation_I
        If pdfGetAnnot(m_Instance, Handle, _Annot) = 0 Then
            Annot = Nothing
            Return False
        End If
        GetIntAnnot(_Annot, Annot)
        Return True
    End Function
    Public Function GetAnnotBBox(Handle As Integer, ByRef BBox As TPDFRect) As Boolean
        Return pdfGetAnnotBBox(m_Instance, Handle, BBox) <> 0
    End Function
    Public Function GetAnnotCount() As Integer
        Return pdfGetAnnotCount(m_Instance)
    End Function

    ''' <summary>
    ''' Same pattern as GetAnnot, using the Ex record types and GetIntAnnotEx for the conversion.
    ''' </summary>
    Public Function GetAnnotEx(Handle As Integer, ByRef Annot As TPDFAnnotationEx) As Boolean
        Dim _Annot As TPDFAnnotationEx_I
        If pdfGetAnnotEx(m_Instance, Handle, _Annot) = 0 Then
            Annot = Nothing
            Return False
        End If
        GetIntAnnotEx(_Annot, Annot)
        Return True
    End Function

    Public Function GetAnnotFlags() As Integer
        Return pdfGetAnnotFlags(m_Instance)
    End Function

    ''' <summary>
    ''' The native call returns a pointer, and the class's ToString overload turns it into a managed
    ''' String with the flag False.
    ''' </summary>
    Public Function GetAnnotLink(Handle As Integer) As String
        Dim _Link As IntPtr
        _Link = pdfGetAnnotLink(m_Instance, Handle)
        Return ToString(_Link, False)
    End Function

    ''' <summary>
    ''' Friend, so it is visible only inside the assembly.
    ''' </summary>
    Friend Function GetAnnotTextAlign(Handle As Integer) As Integer
        Return pdfGetAnnotTextAlign(m_Instance, Handle)
    End Function

    Public Function GetAnnotType(Handle As Integer) As Integer
        Return pdfGetAnnotType(m_Instance, Handle)
    End Function

    Public Function GetAscent() As Double
        Return pdfGetAscent(m_Instance)
    End Function

    ''' <summary>
    ''' Works on the IBarcode pointer without m_Instance. StructSize is set from Marshal.SizeOf
    ''' before the call, and GetIntBarcode copies the filled record into Barcode only on success; on
    ''' failure Barcode is left as it was.
    ''' </summary>
    Public Function GetBarcodeDict(IBarcode As IntPtr, ByRef Barcode As TPDFBarcode) As Boolean
        Dim _Barcode As TPDFBarcode_I
        _Barcode.StructSize = Marshal.SizeOf(_Barcode)
        If pdfGetBarcodeDict(IBarcode, _Barcode) = 0 Then Return False
        GetIntBarcode(_Barcode, Barcode)
        Return True
    End Function

    Public Function GetBBox(Boundary As TPageBoundary, ByRef BBox As TPDFRect) As Integer
        Return pdfGetBBox(m_Instance, Boundary, BBox)
    End Function

    Public Function GetBidiMode() As TPDFBidiMode
        Return pdfGetBidiMode(m_Instance)
    End Function

    ''' <summary>
    ''' Copies the internal record field by field: DoOpen becomes True for any nonzero value, and
    ''' Title is built from the pointer using TitleLen and the bUnicode flag. On failure Bmk is set
    ''' to Nothing.
    ''' </summary>
    Public Function GetBookmark(AHandle As Integer, ByRef Bmk As TBookmark) As Boolean
        Dim _Bmk As TBookmark_I
        If pdfGetBookmark(m_Instance, AHandle, _Bmk) = 0 Then
            Bmk = Nothing
            Return False
        Else
            Bmk.Color = _Bmk.Color
            Bmk.DestPage = _Bmk.DestPage
            Bmk.DestPos = _Bmk.DestPos
            Bmk.DestType = _Bmk.DestType
            Bmk.DoOpen = _Bmk.DoOpen <> 0
            Bmk.Parent = _Bmk.Parent
            Bmk.Style = _Bmk.Style
            Bmk.Title = ToString(_Bmk.Title, _Bmk.TitleLen, _Bmk.bUnicode <> 0)
        End If
        Return True
    End Function

    Public Function GetBookmarkCount() As Integer
        Return pdfGetBookmarkCount(m_Instance)
    End Function

    ''' <summary>
    ''' StructSize is filled before the call, as in GetBarcodeDict. Unlike GetBookmark, a failure
    ''' returns False without resetting Bmk. NamedDest and Title are each built from the separate A
    ''' and W pointers by a ToString overload.
    ''' </summary>
    Public Function GetBookmarkEx(Handle As Integer, ByRef Bmk As TPDFBookmark) As Boolean
        Dim _Bmk As TPDFBookmark_I
        _Bmk.StructSize = Marshal.SizeOf(_Bmk)
        If pdfGetBookmarkEx(m_Instance, Handle, _Bmk) = 0 Then
            Return False
        Else
            Bmk.Action = _Bmk.Action
            Bmk.Color = _Bmk.Color
            Bmk.DestPage = _Bmk.DestPage
            Bmk.DestPos = _Bmk.DestPos
            Bmk.DestType = _Bmk.DestType
            Bmk.NamedDest = ToString(_Bmk.NamedDestA, _Bmk.NamedDestW)
            Bmk.DoOpen = _Bmk.DoOpen <> 0
            Bmk.Parent = _Bmk.Parent
            Bmk.StructElem = _Bmk.StructElem
            Bmk.Style = _Bmk.Style
            Bmk.Title = ToString(_Bmk.TitleA, _Bmk.TitleW, _Bmk.TitleLen)
            Return True
        End If

    End Function

    Public Function GetBorderStyle() As Integer
        Return pdfGetBorderStyle(m_Instance)
    End Function
    ''' <summary>
    ''' Returns Nothing when the native length is 0 or the pointer is null; Or evaluates both tests,
    ''' which is harmless here. Example: _Len = 1024 gives ReDim Buf(1023), and Marshal.Copy fills
    ''' all 1024 bytes.
    ''' </summary>
    Public Function GetBuffer() As Byte()
        Dim Buf() As Byte
        Dim _Doc As IntPtr 'Pointer auf das PDF-Dokument
        Dim _Len As Integer    'Größe des PDF-Dokuments

        _Doc = pdfGetBuffer(m_Instance, _Len)

        If (_Len = 0) Or (_Doc.Equals(IntPtr.Zero)) Then Return Nothing

        ReDim Buf(_Len - 1)
        Marshal.Copy(_Doc, Buf, 0, _Len)
        ' The copy must come first: _Doc points into native memory, and this is the same release
        ' call FreePDF makes. After it returns, only the managed Buf holds the document bytes.
        pdfFreePDF(m_Instance)
        Return Buf
    End Function

    Public Function GetCapHeight() As Double
        Return pdfGetCapHeight(m_Instance)
    End Function
    Public Function GetCharacterSpacing() As Double
        Return pdfGetCharacterSpacing(m_Instance)
    End Function
    Public Function GetCheckBoxChar() As Integer
        Return pdfGetCheckBoxChar(m_Instance)
    End Function

    Public Function GetCheckBoxCharEx(Field As Integer) As Integer
        Return pdfGetCheckBoxCharEx(m_Instance, Field)
    End Function

    Public Function GetCheckBoxDefState(Field As Integer) As Integer
        Return pdfGetCheckBoxDefState(m_Instance, Field)
    End Function

    ''' <summary>
    ''' StructSize is written into the caller's own record, which is then passed for the native call
    ''' to fill.
    ''' </summary>
    Public Function GetCMap(Index As Integer, ByRef CMap As TPDFCMap) As Boolean
        CMap.StructSize = Marshal.SizeOf(CMap)
        Return pdfGetCMap(m_Instance, Index, CMap) <> 0
    End Function

    Public Function GetCMapCount() As Integer
        Return pdfGetCMapCount(m_Instance)
    End Function

    ''' <summary>
    ''' Copies the internal record into Value. SortBy goes through ToString with False, and SortDesc
    ''' becomes True for any nonzero value. On failure Value is left unchanged.
    ''' </summary>
    Public Function GetCollectionInfo(ByRef Value As TPDFCollectionInfo) As Boolean
        Dim Info As TPDFCollectionInfo_I
        If pdfGetCollectionInfo(m_Instance, Info) = 0 Then
            Return False
        Else
            Value.InitalFile = Info.InitalFile
            Value.InitalView = Info.InitalView
            Value.SortBy = ToString(Info.SortBy, False)
            Value.SortDesc = Info.SortDesc <> 0
            Value.SplitInfo = Info.SplitInfo
            Value.SplitPos = Info.SplitPos
            Return True
        End If
    End Function

    Public Function GetColorSpace() As Integer
        Return pdfGetColorSpace(m_Instance)
    End Function

    Public Function GetColorSpaceCount() As Integer
        GetColorSpaceCount = pdfGetColorSpaceCount(m_Instance)
    End Function
    ''' <summary>
    ''' The final Boolean comes from GetIntColorSpaceObj, so the method can still return False after
    ''' the native call succeeds if that conversion reports failure.
    ''' </summary>
    Public Function GetColorSpaceObj(Handle As Integer, ByRef cs As TPDFColorSpaceObj) As Boolean
        Dim _cs As New TPDFColorSpaceObj_I
        If pdfGetColorSpaceObj(m_Instance, Handle, _cs) = 0 Then
            GetColorSpaceObj = False
        Else
            GetColorSpaceObj = GetIntColorSpaceObj(_cs, cs)
        End If
    End Function

    ''' <summary>
    ''' Same as GetColorSpaceObj, but reads from the IColorSpace pointer instead of going through
    ''' m_Instance and a handle.
    ''' </summary>
    Public Function GetColorSpaceObjEx(IColorSpace As IntPtr, ByRef cs As TPDFColorSpaceObj) As Boolean
        Dim _cs As New TPDFColorSpaceObj_I
        If pdfGetColorSpaceObjEx(IColorSpace, _cs) = 0 Then
            GetColorSpaceObjEx = False
        Else
            GetColorSpaceObjEx = GetIntColorSpaceObj(_cs, cs)
        End If
    End Function
    Public Function GetCompressionFilter() As Integer
        Return pdfGetCompressionFilter(m_Instance)
    End Function

    Public Function GetCompressionLevel() As Integer
        Return pdfGetCompressionLevel(m_Instance)
    End Function
    ''' <summary>
    ''' The native return value is the byte count, and pBuffer receives the data pointer. A count of
    ''' 0 or less yields Buffer = Nothing and False. Example: 300 gives a 300-byte array copied from
    ''' pBuffer.
    ''' </summary>
    Public Function GetContent(ByRef Buffer() As Byte) As Boolean
        Dim iBufLen As Integer
        Dim pBuffer As IntPtr

        iBufLen = pdfGetContent(m_Instance, pBuffer)

        If iBufLen <= 0 Then
            Buffer = Nothing
            Return False
        End If

        ReDim Buffer(iBufLen - 1)
        Marshal.Copy(pBuffer, Buffer, 0, iBufLen)
        Return True
    End Function

    Public Function GetDefBitsPerPixel() As Integer
        Return pdfGetDefBitsPerPixel(m_Instance)
    End Function

    Public Function GetDescent() As Double
        Return pdfGetDescent(m_Instance)
    End Function

    ''' <summary>
    ''' ProcessColorants arrives as an array of string pointers, each converted through ToString.
    ''' Separations is a single pointer to a pointer table and is walked by hand below.
    ''' </summary>
    Public Function GetDeviceNAttributes(IAttributes As IntPtr, ByRef Attributes As TDeviceNAttributes) As Boolean
        Dim _Attributes As New TDeviceNAttributes_I
        Dim i As Integer
        Dim b() As Byte

        If pdfGetDeviceNAttributes(IAttributes, _Attributes) = 0 Then
            Return False
        End If

        'Kann nie null sein
        Attributes.IProcessColorSpace = _Attributes.IProcessColorSpace

        ' A count of zero yields Nothing rather than an empty array; Separations follows the same
        ' rule.
        If _Attributes.ProcessColorantsCount > 0 Then
            ReDim Attributes.ProcessColorants(_Attributes.ProcessColorantsCount - 1)
            For i = 0 To _Attributes.ProcessColorantsCount - 1
                Attributes.ProcessColorants(i) = ToString(_Attributes.ProcessColorants(i), False)
            Next i
        Else
            Attributes.ProcessColorants = Nothing
        End If

        If _Attributes.SeparationsCount > 0 Then
            ReDim Attributes.Separations(_Attributes.SeparationsCount - 1)
            For i = 0 To _Attributes.SeparationsCount - 1
                ' Entry i of the table sits at byte offset i * IntPtr.Size. Example: i = 2 reads
                ' at offset 16 in a 64-bit process and offset 8 in a 32-bit one.
                Dim p As IntPtr = Marshal.ReadIntPtr(_Attributes.Separations, i * IntPtr.Size)
                Dim n As Integer = 0
                ' Counts bytes up to the zero terminator, so n excludes it. Example: the bytes C,
                ' y, a, n, 0 give n = 4.
                Do While Marshal.ReadByte(p, n) <> 0
                    n += 1
                Loop
                ' When n is 0, ReDim b(-1) creates an empty array, the copy moves nothing, and
                ' GetString returns an empty string.
                ReDim b(n - 1)
                Marshal.Copy(p, b, 0, n)
                ' Decoded as UTF-8 directly instead of through the ToString helper used for
                ' ProcessColorants.
                Attributes.Separations(i) = System.Text.Encoding.UTF8.GetString(b)
            Next i
        Else
            Attributes.Separations = Nothing
        End If

        ' Copied as a raw pointer, like IProcessColorSpace.
        Attributes.IMixingHints = _Attributes.IMixingHints

        Return True
    End Function

    ''' <summary>
    ''' Any native result of 0 or less counts as failure, so a key with an empty value also gives
    ''' False and Value = Nothing.
    ''' </summary>
    Public Function GetDocInfo(DInfo As TDocumentInfo, ByRef Value As String) As Boolean
        Dim p As IntPtr
        If pdfGetDocInfo(m_Instance, DInfo, p) <= 0 Then
            Value = Nothing
            Return False
        End If

        Value = ToString(p, True)
        Return True
    End Function

    Public Function GetDocInfoCount() As Integer
        Return pdfGetDocInfoCount(m_Instance)
    End Function

    ''' <summary>
    ''' Len serves both as the success test and as the length passed to ToString together with
    ''' _bUnicode. Key is converted from Ptr1 with the flag False, and DInfo receives the native key
    ''' type.
    ''' </summary>
    Public Function GetDocInfoEx(Index As Integer, ByRef DInfo As TDocumentInfo, ByRef Key As String, ByRef Value As String) As Boolean
        Dim Val, Ptr1 As IntPtr
        Dim Len, _DInfo, _bUnicode As Integer
        Len = pdfGetDocInfoEx(m_Instance, Index, _DInfo, Ptr1, Val, _bUnicode)
        If Len <= 0 Then
            Key = Nothing
            Value = Nothing
            Return False
        End If

        DInfo = _DInfo
        Key = ToString(Ptr1, False)
        Value = ToString(Val, Len, _bUnicode <> 0)
        Return True
    End Function

    ''' <summary>
    ''' Flags is forwarded unchanged, and a nonzero result becomes True.
    ''' </summary>
    Public Function GetDocUsesTransparency(Flags As Integer) As Boolean
        Return pdfGetDocUsesTransparency(m_Instance, Flags) <> 0
    End Function

    Public Function GetDrawDirection() As Integer
        Return pdfGetDrawDirection(m_Instance)
    End Function

    ''' <summary>
    ''' The only call here with no arguments at all; the native pointer is converted through
    ''' ToString with False.
    ''' </summary>
    Public Function GetDynaPDFVersion() As String
        Return ToString(pdfGetDynaPDFVersion(), False)
    End Function


End Class
End Namespace
