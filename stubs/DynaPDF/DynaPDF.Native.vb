' Stand-in for DynaPDF's native library (stubs/DynaPDF, not the vendor's code): the entry points
' that no job of this program reaches, declared against the vendor's native library "dynapdf" as
' the wrapper class Modul_DynaPDF calls them (signatures read off its calls). That library is not
' shipped here, so calling any of them fails with DllNotFoundException. The entry points the jobs
' reach are written on PDFsharp in DynaPDF.StandIn.vb.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace DynaPDF

''' <summary>
''' Each Declare is resolved only when that function is first called, so the module loads and the
''' rest of the program runs as long as none of these entry points is invoked. The Ansi or Unicode
''' keyword sets how String arguments are marshalled for the whole declaration, and it matches the A
''' and W suffixes of the paired entry points. The four Ex2 bookmark declarations override it per
''' parameter with MarshalAs, so the title and the named destination can differ in width. ByRef
''' structure and IntPtr parameters pass the address of the caller's variable, so results can be
''' written back into it. pdfAddMaskImage is overloaded to take either a managed byte array or an
''' unmanaged buffer pointer.
''' </summary>
Friend Module DynaPDFNative

    Declare Ansi Function fntBuildFamilyNameAndStyle Lib "dynapdf" (ByVal IFont As IntPtr, ByVal Name As StringBuilder, ByVal Style As TFStyle) As Integer
    Declare Ansi Function fntGetSpaceWidth Lib "dynapdf" (ByVal IFont As IntPtr, ByVal FontSize As Double) As Double
    Declare Ansi Function fntTranslateRawCode Lib "dynapdf" (ByVal IFont As IntPtr, ByVal Text As IntPtr, ByVal Len As Integer, ByRef Width As Double, ByVal OutText() As Byte, ByRef OutLen As Integer, ByRef Decoded As Integer, ByVal CharSpacing As Single, ByVal WordSpacing As Single, ByVal TextScale As Single) As Integer
    Declare Ansi Function fntTranslateString Lib "dynapdf" (ByRef Stack As TPDFStack, ByVal OutBuffer() As Byte, ByVal OutLen As Integer, ByVal Flags As Integer) As Integer
    Declare Ansi Function fntTranslateString2 Lib "dynapdf" (ByVal IFont As IntPtr, ByVal Text As IntPtr, ByVal Len As Integer, ByVal OutBuffer() As Byte, ByVal OutLen As Integer, ByVal Flags As Integer) As Integer
    Declare Ansi Function pdfActivateAltFontList Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal EnableSysFonts As Integer) As Integer
    Declare Ansi Function pdfAddActionToObj Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ObjEvent As TObjEvent, ByVal ActHandle As Integer, ByVal ObjHandle As Integer) As Integer
    Declare Ansi Function pdfAddAnnotToPage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PageNum As Integer, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfAddArticle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfAddBookmarkA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Title As String, ByVal Parent As Integer, ByVal DestPage As Integer, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfAddBookmarkEx2AA Lib "dynapdf" (ByVal IPDF As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal Title As String, ByVal Parent As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal NamedDest As String, ByVal Unicode As Integer, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfAddBookmarkEx2AW Lib "dynapdf" (ByVal IPDF As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal Title As String, ByVal Parent As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal NamedDest As String, ByVal Unicode As Integer, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfAddBookmarkEx2WA Lib "dynapdf" (ByVal IPDF As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal Title As String, ByVal Parent As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal NamedDest As String, ByVal Unicode As Integer, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfAddBookmarkEx2WW Lib "dynapdf" (ByVal IPDF As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal Title As String, ByVal Parent As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal NamedDest As String, ByVal Unicode As Integer, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfAddBookmarkExA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Title As String, ByVal Parent As Integer, ByVal NamedDest As Integer, ByVal DoOpen As Integer) As Integer
    Declare Unicode Function pdfAddBookmarkExW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Title As String, ByVal Parent As Integer, ByVal NamedDest As Integer, ByVal DoOpen As Integer) As Integer
    Declare Unicode Function pdfAddBookmarkW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Title As String, ByVal Parent As Integer, ByVal DestPage As Integer, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfAddButtonImage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal BtnHandle As Integer, ByVal State As TButtonState, ByVal Caption As String, ByVal ImgFile As String) As Integer
    Declare Ansi Function pdfAddButtonImageEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal BtnHandle As Integer, ByVal State As TButtonState, ByVal Caption As String, ByVal hBitmap As IntPtr) As Integer
    Declare Ansi Function pdfAddButtonImageEx2 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal BtnHandle As Integer, ByVal State As TButtonState, ByVal Caption As String, ByVal Buffer() As Byte, ByVal BufferLen As Integer) As Integer
    Declare Ansi Function pdfAddButtonImageEx2I Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal BtnHandle As Integer, ByVal State As TButtonState, ByVal Caption As String, ByVal Buffer As IntPtr, ByVal Length As Integer) As Integer
    Declare Ansi Function pdfAddContinueTextA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AText As String) As Integer
    Declare Unicode Function pdfAddContinueTextW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AText As String) As Integer
    Declare Ansi Function pdfAddDeviceNProcessColorants Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DeviceNCS As Integer, ByVal Colorants() As String, ByVal NumColorants As Integer, ByVal ProcessCS As TExtColorSpace, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfAddDeviceNSeparations Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DeviceNCS As Integer, ByVal Colorants() As String, ByVal SeparationCS() As Integer, ByVal NumColorants As Integer) As Integer
    Declare Ansi Function pdfAddDPartNode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Parent As Integer, ByVal FirstPage As Integer, ByVal LastPage As Integer, ByVal DPM As String) As Integer
    Declare Ansi Function pdfAddFieldToFormAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Action As Integer, ByVal Field As Integer, ByVal DoInclude As Boolean) As Integer
    Declare Ansi Function pdfAddFieldToHideAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal HideAct As Integer, ByVal Field As Integer) As Integer
    Declare Ansi Function pdfAddFileCommentA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AText As String) As Integer
    Declare Unicode Function pdfAddFileCommentW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AText As String) As Integer
    Declare Ansi Function pdfAddFontSearchPathA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal APath As String, ByVal Recursive As Integer) As Integer
    Declare Unicode Function pdfAddFontSearchPathW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal APath As String, ByVal Recursive As Integer) As Integer
    Declare Ansi Function pdfAddHeaderFooter Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef HF As TPDFHeaderFooter_I, ByVal Arr() As TPDFHdrFtr_I, ByVal ArrLen As Integer) As Integer
    Declare Ansi Function pdfAddImage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Filter As TCompressionFilter, ByVal Flags As TImageConversionFlags, ByRef Image As TPDFImage) As Integer
    Declare Ansi Function pdfAddInkList Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal InkAnnot As Integer, ByVal Points() As TFltPoint, ByVal PointsLen As Integer) As Integer
    Declare Ansi Function pdfAddJavaScriptA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal Script As String) As Integer
    Declare Unicode Function pdfAddJavaScriptW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal Script As String) As Integer
    Declare Ansi Function pdfAddLayerToDisplTreeA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Parent As IntPtr, ByVal Layer As Integer, ByVal Title As String) As IntPtr
    Declare Unicode Function pdfAddLayerToDisplTreeW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Parent As IntPtr, ByVal Layer As Integer, ByVal Title As String) As IntPtr
    Declare Ansi Function pdfAddMaskImage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal BaseImage As Integer, ByVal Buffer() As Byte, ByVal BufSize As Integer, ByVal Stride As Integer, ByVal BitsPerPixel As Integer, ByVal Width As Integer, ByVal Height As Integer) As Integer
    Declare Ansi Function pdfAddMaskImage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal BaseImage As Integer, ByVal Buffer As IntPtr, ByVal BufSize As Integer, ByVal Stride As Integer, ByVal BitsPerPixel As Integer, ByVal Width As Integer, ByVal Height As Integer) As Integer
    Declare Ansi Function pdfAddObjectToLayer Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal OCG As Integer, ByVal ObjType As TOCObject, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfAddOCGToAppEvent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal Events As TOCAppEvent, ByVal Categories As TOCGUsageCategory) As Integer
    Declare Ansi Function pdfAddOutputIntentA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ICCFile As String) As Integer
    Declare Ansi Function pdfAddOutputIntentEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Buffer() As Byte, ByVal BufferLen As Integer) As Integer
    Declare Unicode Function pdfAddOutputIntentW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ICCFile As String) As Integer
    Declare Ansi Function pdfAddPageLabelA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal StartRange As Integer, ByVal Format As TPageLabelFormat, ByVal Prefix As String, ByVal AddNum As Integer) As Integer
    Declare Unicode Function pdfAddPageLabelW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal StartRange As Integer, ByVal Format As TPageLabelFormat, ByVal Prefix As String, ByVal AddNum As Integer) As Integer
    Declare Ansi Function pdfAddRasImage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal RasPtr As IntPtr, ByVal Filter As TCompressionFilter) As Integer
    Declare Ansi Function pdfAddRenderingIntentA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ICCFile As String) As Integer
    Declare Ansi Function pdfAddRenderingIntentEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Buffer() As Byte, ByVal BufferLen As Integer) As Integer
    Declare Unicode Function pdfAddRenderingIntentW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ICCFile As String) As Integer
    Declare Ansi Function pdfAddValToChoiceFieldA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer, ByVal ExpValue As String, ByVal Value As String, ByVal Selected As Boolean) As Integer
    Declare Unicode Function pdfAddValToChoiceFieldW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer, ByVal ExpValue As String, ByVal Value As String, ByVal Selected As Boolean) As Integer
    Declare Ansi Function pdfAppend Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfApplyAppEvent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AppEvent As TOCAppEvent, ByVal SaveResult As Integer) As Integer
    Declare Ansi Function pdfApplyPattern Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PattHandle As Integer, ByVal ColorMode As TColorMode, ByVal Color As Integer) As Integer
    Declare Ansi Function pdfApplyShading Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ShadHandle As Integer) As Integer
    Declare Ansi Function pdfAssociateEmbFile Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DestObject As TAFDestObject, ByVal DestHandle As Integer, ByVal Relationship As TAFRelationship, ByVal EmbFile As Integer) As Integer
    Declare Ansi Function pdfAttachFileA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FilePath As String, ByVal Description As String, ByVal Compress As Integer) As Integer
    Declare Ansi Function pdfAttachFileExA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Buffer() As Byte, ByVal BufferLen As Integer, ByVal FileName As String, ByVal Description As String, ByVal Compress As Integer) As Integer
    Declare Unicode Function pdfAttachFileExW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Buffer() As Byte, ByVal BufferLen As Integer, ByVal FileName As String, ByVal Description As String, ByVal Compress As Integer) As Integer
    Declare Unicode Function pdfAttachFileW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FilePath As String, ByVal Description As String, ByVal Compress As Integer) As Integer
    Declare Ansi Function pdfAutoTemplate Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Templ As Integer, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfBeginContinueText Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double) As Integer
    Declare Ansi Function pdfBeginLayer Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal OCG As Integer) As Integer
    Declare Ansi Function pdfBeginPageTemplate Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal UseAutoTemplates As Integer) As Integer
    Declare Ansi Function pdfBeginPattern Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PatternType As TPatternType, ByVal TilingType As TTilingType, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfBeginTemplate Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfBeginTransparencyGroup Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal Isolated As Integer, ByVal Knockout As Integer, ByVal CS As TExtColorSpace, ByVal CSHandle As Integer) As Integer
    Declare Ansi Function pdfBezier_1_2_3 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double) As Integer
    Declare Ansi Function pdfBezier_1_3 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal x1 As Double, ByVal y1 As Double, ByVal x3 As Double, ByVal y3 As Double) As Integer
    Declare Ansi Function pdfBezier_2_3 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double) As Integer
    Declare Ansi Function pdfCalcWidthHeight Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal OrgWidth As Double, ByVal OrgHeight As Double, ByVal ScaledWidth As Double, ByVal ScaledHeight As Double) As Double
    Declare Ansi Sub pdfCopyMemUInt Lib "dynapdf" (ByVal ptr As IntPtr, ByVal Arr() As UInt32, ByVal Size As Integer)
    Declare Unicode Function pdfCreateRectilinearMeasureW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Viewport As Integer, ByVal UnitScale As Double, ByVal UnitDescription As String, ByVal LabelDistance As String, ByVal LabelArea As String) As Integer
    Declare Ansi Function pdfCreateResetAction Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfCreateSeparationCS Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Colorant As String, ByVal Alternate As Integer, ByVal Handle As Integer, ByVal Color As Integer) As Integer
    Declare Ansi Function pdfCreateSetOCGStateAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal _On() As Integer, ByRef OnCount As Integer, ByVal Off() As Integer, ByRef OffCount As Integer, ByVal Toggle() As Integer, ByRef ToggleCount As Integer, ByVal PreserveRB As Integer) As Integer
    Declare Ansi Function pdfCreateSigField Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal Parent As Integer, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfCreateSigFieldAP Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal SigField As Integer) As Integer
    Declare Ansi Function pdfCreateSoftMask Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal TranspGroup As Integer, ByVal MaskType As TSoftMaskType, ByVal BackColor As Integer) As Integer
    Declare Ansi Function pdfCreateStdPattern Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Pattern As Integer, ByVal LineWidth As Double, ByVal Distance As Double, ByVal LineColor As Integer, ByVal BackColor As Integer) As Integer
    Declare Ansi Function pdfCreateStructureTree Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfCreateStructureTreeEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal RootTag As TPDFBaseTag) As Integer
    Declare Ansi Function pdfCreateSubmitAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As TSubmitFlags, ByVal URL As String) As Integer
    Declare Ansi Function pdfCreateTextField Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal Parent As Integer, ByVal Multiline As Integer, ByVal MaxLen As Integer, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfCreateURIAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal URL As String) As Integer
    Declare Unicode Function pdfCreateViewportW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer
    Declare Ansi Function pdfCreateXFAStreamA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByVal Buffer() As Byte, ByVal BufferLen As Integer) As Integer
    Declare Ansi Function pdfDecryptPDFA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FileName As String, ByVal PwdType As TPwdType, ByVal Password As String) As Integer
    Declare Unicode Function pdfDecryptPDFW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FileName As String, ByVal PwdType As TPwdType, ByVal Password As String) As Integer
    Declare Ansi Sub pdfDeleteAcroForm Lib "dynapdf" (ByVal IPDF As IntPtr)
    Declare Ansi Function pdfDeleteActionFromObj Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ActHandle As Integer, ByVal ObjHandle As Integer) As Integer
    Declare Ansi Function pdfDeleteActionFromObjEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ObjHandle As Integer, ByVal ActIndex As Integer) As Integer
    Declare Ansi Function pdfDeleteAltFontList Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfDeleteAnnotation Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfDeleteAnnotationFromPage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PageNum As Integer, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfDeleteAppEvents Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ApplyEvent As Integer, ByVal AppEvent As TOCAppEvent) As Integer
    Declare Ansi Function pdfDeleteBookmark Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ABmk As Integer) As Integer
    Declare Ansi Function pdfDeleteDPartNode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfDeleteEmbeddedFile Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfDeleteField Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer) As Integer
    Declare Ansi Function pdfDeleteFieldEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String) As Integer
    Declare Ansi Sub pdfDeleteJavaScripts Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DelJavaScriptActions As Integer)
    Declare Ansi Function pdfDeleteNamedDestByIndex Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer) As Integer
    Declare Unicode Function pdfDeleteNamedDestW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String) As Integer
    Declare Ansi Function pdfDeleteOCGFromAppEvent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal Events As TOCAppEvent, ByVal Categories As TOCGUsageCategory, ByVal DelCategoryOnly As Integer) As Integer
    Declare Ansi Function pdfDeleteOCGFromDisplayTree Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal OCGHandle As Integer, ByVal Recursive As Integer) As Integer
    Declare Ansi Function pdfDeleteOCUINode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Node As IntPtr) As Integer
    Declare Ansi Function pdfDeleteOutputIntent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer) As Integer
    Declare Ansi Function pdfDeletePage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PageNum As Integer) As Integer
    Declare Ansi Sub pdfDeletePageLabels Lib "dynapdf" (ByVal IPDF As IntPtr)
    Declare Ansi Function pdfDeleteSeparationInfo Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AllPages As Integer) As Integer
    Declare Ansi Function pdfDeleteTemplate Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfDeleteTemplateEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer) As Integer
    Declare Ansi Function pdfDeleteWatermark Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PageNum As Integer, ByVal InclAnnots As Integer) As Integer
    Declare Ansi Sub pdfDeleteXFAForm Lib "dynapdf" (ByVal IPDF As IntPtr)
    Declare Ansi Function pdfDrawArc Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Radius As Double, ByVal StartAngle As Double, ByVal EndAngle As Double) As Integer
    Declare Ansi Function pdfDrawArcEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal StartAngle As Double, ByVal EndAngle As Double) As Integer
    Declare Ansi Function pdfDrawChord Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal StartAngle As Double, ByVal EndAngle As Double, ByVal FillMode As TPathFillMode) As Integer
    Declare Ansi Function pdfDrawCircle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Radius As Double, ByVal FillMode As TPathFillMode) As Integer
    Declare Ansi Function pdfDrawNGon Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Radius As Double, ByVal Alpha As Double, ByVal NumSides As Integer, ByVal FillMode As TPathFillMode) As Integer
    Declare Ansi Function pdfDrawPie Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal StartAngle As Double, ByVal EndAngle As Double, ByVal FillMode As TPathFillMode) As Integer
    Declare Ansi Function pdfEditTemplate Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer) As Integer
    Declare Ansi Function pdfEditTemplate2 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfEllipse Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal FillMode As TPathFillMode) As Integer
    Declare Ansi Function pdfEnableImageCache Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal MaxImageCount As Integer, ByVal Size As Integer) As Integer
    Declare Ansi Function pdfEncryptPDFA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FileName As String, ByVal OpenPwd As String, ByVal OwnerPwd As String, ByVal KeyLen As TKeyLen, ByVal Restrict As TRestrictions) As Integer
    Declare Unicode Function pdfEncryptPDFW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FileName As String, ByVal OpenPwd As String, ByVal OwnerPwd As String, ByVal KeyLen As TKeyLen, ByVal Restrict As TRestrictions) As Integer
    Declare Ansi Function pdfEndContinueText Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfEndLayer Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfEndPattern Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfEndTemplate Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfEnumDocFonts Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Data As IntPtr, ByVal Callback As TEnumFontsProc2) As Integer
    Declare Ansi Function pdfEnumHostFonts Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Data As IntPtr, ByVal Callback As TEnumFontsProc) As Integer
    Declare Ansi Function pdfEnumHostFontsEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Data As IntPtr, ByVal Callback As TEnumFontsProcEx) As Integer
    Declare Ansi Function pdfExchangeBookmarks Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Bmk1 As Integer, ByVal Bmk2 As Integer) As Integer
    Declare Ansi Function pdfExchangePages Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal First As Integer, ByVal Second As Integer) As Integer
    Declare Ansi Function pdfExtractText Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PageNum As Integer, ByVal Flags As TTextExtractionFlags, ByRef Area As TFltRect, ByRef _Text As IntPtr, ByRef Count As Integer) As Integer
    Declare Ansi Function pdfFileAttachAnnotA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Icon As TFileAttachIcon, ByVal Author As String, ByVal Desc As String, ByVal AFile As String, ByVal Compress As Integer) As Integer
    Declare Ansi Function pdfFileAttachAnnotEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Icon As TFileAttachIcon, ByVal FileName As String, ByVal Author As String, ByVal Desc As String, ByVal Buffer() As Byte, ByVal BufferLen As Integer, ByVal Compress As Integer) As Integer
    Declare Unicode Function pdfFileAttachAnnotW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Icon As TFileAttachIcon, ByVal Author As String, ByVal Desc As String, ByVal AFile As String, ByVal Compress As Integer) As Integer
    Declare Ansi Function pdfFileLinkA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal AFilePath As String) As Integer
    Declare Unicode Function pdfFileLinkW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal AFilePath As String) As Integer
    Declare Ansi Function pdfFindBookmarkA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DestPage As Integer, ByVal Title As String) As Integer
    Declare Unicode Function pdfFindBookmarkW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DestPage As Integer, ByVal Title As String) As Integer
    Declare Ansi Function pdfFindEmbeddedFile Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String) As Integer
    Declare Ansi Function pdfFindFieldA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String) As Integer
    Declare Unicode Function pdfFindFieldW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String) As Integer
    Declare Ansi Function pdfFindLinkAnnot Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal URL As String) As Integer
    Declare Ansi Function pdfFindNextBookmark Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfFinishSignature Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PKCS7Obj() As Byte, ByVal PKCS7ObjLen As Integer) As Integer
    Declare Ansi Function pdfFlattenAnnotOrField Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByVal Flags As TAnnotFlattenFlags) As Integer
    Declare Ansi Function pdfFlattenAnnots Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As TAnnotFlattenFlags) As Integer
    Declare Ansi Function pdfFlattenForm Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfFlushPageContent Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Stack As TPDFStack) As Integer
    Declare Ansi Function pdfFlushPages Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As TFlushPageFlags) As Integer
    Declare Ansi Function pdfFlushPagesEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As TFlushPageFlags, ByVal LastPage As Integer) As Integer
    Declare Ansi Sub pdfFreeImageBuffer Lib "dynapdf" (ByVal IPDF As IntPtr)
    Declare Ansi Function pdfFreeImageObj Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfFreeImageObjEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ImagePtr As IntPtr) As Integer
    Declare Ansi Function pdfFreePDF Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfFreeTextAnnotA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Author As String, ByVal AText As String, ByVal Align As TTextAlign) As Integer
    Declare Unicode Function pdfFreeTextAnnotW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Author As String, ByVal AText As String, ByVal Align As TTextAlign) As Integer
    Declare Ansi Function pdfFreeUniBuf Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGet3DAnnotStream Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Annot As Integer, ByRef _Data As IntPtr, ByRef Length As Integer, ByRef SubType As String) As Integer
    Declare Ansi Function pdfGetActionCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetActionHandle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ObjHandle As Integer, ByVal ActIndex As Integer) As Integer
    Declare Ansi Function pdfGetActionType Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ActHandle As Integer) As Integer
    Declare Ansi Function pdfGetActionTypeEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ObjHandle As Integer, ByVal ActIndex As Integer) As Integer
    Declare Ansi Function pdfGetActiveFont Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetAllocBy Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetAnnot Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef _Annot As TPDFAnnotation_I) As Integer
    Declare Ansi Function pdfGetAnnotBBox Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef BBox As TPDFRect) As Integer
    Declare Ansi Function pdfGetAnnotCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetAnnotEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef _Annot As TPDFAnnotationEx_I) As Integer
    Declare Ansi Function pdfGetAnnotFlags Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetAnnotLink Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As IntPtr
    Declare Ansi Function pdfGetAnnotTextAlign Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfGetAnnotType Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfGetAscent Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetBarcodeDict Lib "dynapdf" (ByVal IBarcode As IntPtr, ByRef _Barcode As TPDFBarcode_I) As Integer
    Declare Ansi Function pdfGetBBox Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Boundary As TPageBoundary, ByRef BBox As TPDFRect) As Integer
    Declare Ansi Function pdfGetBidiMode Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetBookmark Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AHandle As Integer, ByRef _Bmk As TBookmark_I) As Integer
    Declare Ansi Function pdfGetBookmarkCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetBookmarkEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef _Bmk As TPDFBookmark_I) As Integer
    Declare Ansi Function pdfGetBorderStyle Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetBuffer Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef _Len As Integer) As IntPtr
    Declare Ansi Function pdfGetCapHeight Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetCharacterSpacing Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetCheckBoxChar Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetCheckBoxCharEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer) As Integer
    Declare Ansi Function pdfGetCheckBoxDefState Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer) As Integer
    Declare Ansi Function pdfGetCMap Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef CMap As TPDFCMap) As Integer
    Declare Ansi Function pdfGetCMapCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetCollectionInfo Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Info As TPDFCollectionInfo_I) As Integer
    Declare Ansi Function pdfGetColorSpace Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetColorSpaceCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetColorSpaceObj Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef _cs As TPDFColorSpaceObj_I) As Integer
    Declare Ansi Function pdfGetColorSpaceObjEx Lib "dynapdf" (ByVal IColorSpace As IntPtr, ByRef _cs As TPDFColorSpaceObj_I) As Integer
    Declare Ansi Function pdfGetCompressionFilter Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetCompressionLevel Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetContent Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef pBuffer As IntPtr) As Integer
    Declare Ansi Function pdfGetDefBitsPerPixel Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetDescent Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetDeviceNAttributes Lib "dynapdf" (ByVal IAttributes As IntPtr, ByRef _Attributes As TDeviceNAttributes_I) As Integer
    Declare Ansi Function pdfGetDocInfo Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DInfo As TDocumentInfo, ByRef p As IntPtr) As Integer
    Declare Ansi Function pdfGetDocInfoCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetDocInfoEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef _DInfo As Integer, ByRef Ptr1 As IntPtr, ByRef Val As IntPtr, ByRef _bUnicode As Integer) As Integer
    Declare Ansi Function pdfGetDocUsesTransparency Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As Integer) As Integer
    Declare Ansi Function pdfGetDrawDirection Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetDynaPDFVersion Lib "dynapdf" () As IntPtr
    Declare Ansi Function pdfGetGStateFlags Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetJavaScriptEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Name As String, ByRef u As Integer, ByRef Ret As Integer) As IntPtr
    Declare Ansi Function pdfGetJavaScriptName Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef u As Integer, ByRef p As Integer) As IntPtr
    Declare Ansi Function pdfGetJPEGQuality Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetLanguage Lib "dynapdf" (ByVal IPDF As IntPtr) As IntPtr
    Declare Ansi Function pdfGetLastTextPosX Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetLastTextPosXAbs Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetLastTextPosY Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetLastTextPosYAbs Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetLaunchAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef u As TPDFLaunchAction_I) As Integer
    Declare Ansi Function pdfGetLayerConfig Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFOCLayerConfig_I) As Integer
    Declare Ansi Function pdfGetLayerConfigCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetLeading Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetLineCapStyle Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetLineJoinStyle Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetLineWidth Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetLinkHighlightMode Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetLogMetafileSize Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FileName As String, ByRef ARect As TRectL) As Integer
    Declare Ansi Function pdfGetLogMetafileSizeEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Buffer() As Byte, ByVal BufferLen As Integer, ByRef ARect As TRectL) As Integer
    Declare Ansi Function pdfGetMatrix Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Matrix As TCTM) As Integer
    Declare Ansi Function pdfGetMaxFieldLen Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal TxtField As Integer) As Integer
    Declare Ansi Function pdfGetMeasureObj Lib "dynapdf" (ByVal MeasurePtr As IntPtr, ByRef Data As TPDFMeasure_I) As Integer
    Declare Ansi Function pdfGetMetaConvFlags Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetMetadata Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TMetadataObj, ByVal Handle As Integer, ByRef Ptr As IntPtr, ByRef BufSize As Integer) As Integer
    Declare Ansi Function pdfGetMissingGlyphs Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Cnt As Integer) As IntPtr
    Declare Ansi Function pdfGetMiterLimit Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetMovieAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef A As TPDFMovieAction_I) As Integer
    Declare Ansi Function pdfGetNamedAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef u As TPDFNamedAction_I) As Integer
    Declare Ansi Function pdfGetNamedDest Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFNamedDest_I) As Integer
    Declare Ansi Function pdfGetNamedDestCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetNeedAppearance Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetNumberFormatObj Lib "dynapdf" (ByVal NumFmtPtr As IntPtr, ByRef Data As TPDFNumberFormat_I) As Integer
    Declare Ansi Function pdfGetObjActionCount Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ObjHandle As Integer) As Integer
    Declare Ansi Function pdfGetObjActions Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TObjType, ByVal ObjHandle As Integer, ByRef Actions As TPDFObjActions) As Integer
    Declare Ansi Function pdfGetObjEvent Lib "dynapdf" (ByVal IEvent As IntPtr, ByRef ObjEvent As TPDFObjEvent) As Integer
    Declare Ansi Function pdfGetOCG Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef Value As TPDFOCG) As Integer
    Declare Ansi Function pdfGetOCGContUsage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef Value As TPDFOCGContUsage) As Integer
    Declare Ansi Function pdfGetOCGCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetOCGUsageUserName Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal Index As Integer, ByRef ptr As IntPtr, ByRef cp1 As IntPtr) As Integer
    Declare Ansi Function pdfGetOCHandle Lib "dynapdf" (ByVal OC As IntPtr) As Integer
    Declare Ansi Function pdfGetOCUINode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Node As IntPtr, ByRef u As TPDFOCUINode_I) As IntPtr
    Declare Ansi Function pdfGetOpacity Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Function pdfGetOrientation Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetOutputIntent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef A As TPDFOutputIntent_I) As Integer
    Declare Ansi Function pdfGetOutputIntentCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageAnnot Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFAnnotation_I) As Integer
    Declare Ansi Function pdfGetPageAnnotCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageAnnotEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFAnnotationEx_I) As Integer
    Declare Ansi Function pdfGetPageBBox Lib "dynapdf" (ByVal PagePtr As IntPtr, ByVal Boundary As TPageBoundary, ByRef BBox As TFltRect) As Integer
    Declare Ansi Function pdfGetPageCoords Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageField Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFField_I) As Integer
    Declare Ansi Function pdfGetPageFieldCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageFieldEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFFieldEx_I) As Integer
    Declare Ansi Function pdfGetPageLabel Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByRef u As TPDFPageLabel_I) As Integer
    Declare Ansi Function pdfGetPageLabelCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageLayout Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageMode Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageNum Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPageObject Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PageNum As Integer) As IntPtr
    Declare Ansi Function pdfGetPageOrientation Lib "dynapdf" (ByVal PagePtr As IntPtr) As Integer
    Declare Ansi Function pdfGetPageText Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Stack As TPDFStack) As Integer
    Declare Ansi Function pdfGetPDFVersion Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetPDFVersionEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef u As TPDFVersionInfo_I) As Integer
    Declare Ansi Function pdfGetPrintSettings Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef u As TPDFPrintSettings_I) As Integer
    Declare Ansi Function pdfGetPtDataArray Lib "dynapdf" (ByVal PtData As IntPtr, ByVal Index As Integer, ByRef u As IntPtr, ByRef d As IntPtr, ByRef Float As Integer) As Integer
    Declare Ansi Function pdfGetPtDataObj Lib "dynapdf" (ByVal PtData As IntPtr, ByRef p As IntPtr, ByRef NumArrays As Integer) As Integer
    Declare Ansi Function pdfGetRelFileNode Lib "dynapdf" (ByVal IRF As IntPtr, ByRef u As TPDFRelFileNode_I, ByVal Decompress As Integer) As Integer
    Declare Ansi Function pdfGetResetAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef u As TPDFResetFormAction_I) As Integer
    Declare Ansi Function pdfGetResolution Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetSaveNewImageFormat Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetSeparationInfo Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef u As IntPtr, ByRef CS As TExtColorSpace) As Integer
    Declare Ansi Function pdfGetSigDict Lib "dynapdf" (ByVal ISignature As IntPtr, ByRef u As TPDFSigDict_I) As Integer
    Declare Ansi Function pdfGetStrokeColor Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetSubmitAction Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef u As TPDFSubmitFormAction_I) As Integer
    Declare Ansi Function pdfGetSysFontInfo Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef u As TPDFSysFont_I) As Integer
    Declare Ansi Function pdfGetTabLen Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetTemplCount Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetTemplHandle Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetTemplHeight Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Double
    Declare Ansi Function pdfGetTemplWidth Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Double
    Declare Unicode Function pdfGetTextBBoxW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Text As String, ByVal TextLen As Integer, ByRef BBox As TBBox) As Integer
    Declare Ansi Function pdfGetTextDrawMode Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfGetTextFieldValue Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AField As Integer, ByRef ptr1 As IntPtr, ByRef len1 As Integer, ByRef ptr2 As IntPtr, ByRef len2 As Integer) As Integer
    Declare Ansi Function pdfGetTextRect Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef PosX As Double, ByRef PosY As Double, ByRef Width As Double, ByRef Height As Double) As Integer
    Declare Ansi Function pdfGetTextRise Lib "dynapdf" (ByVal IPDF As IntPtr) As Double
    Declare Ansi Sub pdfSetGStateFlags Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As Integer, ByVal Reset As Integer)
    Declare Ansi Function pdfSetImportFlags2 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As TImportFlags2) As Integer
    Declare Ansi Function pdfSetItalicAngle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Angle As Double) As Integer
    Declare Ansi Function pdfSetLanguage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ISOTag As String) As Integer
    Declare Ansi Function pdfSetLineAnnotParms Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal FontHandle As Integer, ByVal FontSize As Double, ByVal Parms As TLineAnnotParms) As Integer
    Declare Ansi Function pdfSetLineAnnotPoints Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef P1 As TFltPoint, ByRef P2 As TFltPoint) As Integer
    Declare Ansi Function pdfSetLineCapStyle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Style As TLineCapStyle) As Integer
    Declare Ansi Function pdfSetLineDashPattern Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Dash As String, ByVal Phase As Integer) As Integer
    Declare Ansi Function pdfSetLineDashPattern2 Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Dash() As Single, ByVal DashLen As Integer, ByVal Phase As Single) As Integer
    Declare Ansi Function pdfSetLineDashPatternEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Dash() As Double, ByVal NumValues As Integer, ByVal Phase As Integer) As Integer
    Declare Ansi Function pdfSetLineJoinStyle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Style As TLineJoinStyle) As Integer
    Declare Ansi Function pdfSetLinkHighlightMode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Mode As THighlightMode) As Integer
    Declare Ansi Function pdfSetListFont Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfSetMatrix Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Matrix As TCTM) As Integer
    Declare Ansi Sub pdfSetMaxErrLogMsgCount Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer)
    Declare Ansi Function pdfSetMaxFieldLen Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal TxtField As Integer, ByVal MaxLen As Integer) As Integer
    Declare Ansi Function pdfSetMetaConvFlags Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Flags As TMetaFlags) As Integer
    Declare Ansi Function pdfSetMetadata Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ObjType As TMetadataObj, ByVal Handle As Integer, ByVal Buffer() As Byte, ByVal BufferLen As Integer) As Integer
    Declare Ansi Function pdfSetMiterLimit Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetNeedAppearance Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetNumberFormat Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal TxtField As Integer, ByVal Sep As TDecSeparator, ByVal DecPlaces As Integer, ByVal NegStyle As TNegativeStyle, ByVal CurrStr As String, ByVal Prepend As Integer) As Integer
    Declare Ansi Function pdfSetOCGContUsage Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByRef Value As TPDFOCGContUsage) As Integer
    Declare Ansi Function pdfSetOCGState Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal Visible As Integer, ByVal SaveState As Integer) As Integer
    Declare Ansi Function pdfSetOnPageBreakProc Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Data As IntPtr, ByVal Callback As TOnPageBreakProc) As Integer
    Declare Ansi Function pdfSetOpacity Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetOrientation Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetOrientationEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetPageBBox Lib "dynapdf" (ByVal PagePtr As IntPtr, ByVal Boundary As TPageBoundary, ByRef BBox As TFltRect) As Integer
    Declare Ansi Function pdfSetPageFormat Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As TPageFormat) As Integer
    Declare Ansi Function pdfSetPageHeight Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetPageLayout Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Layout As TPageLayout) As Integer
    Declare Ansi Function pdfSetPageMode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Mode As TPageMode) As Integer
    Declare Ansi Function pdfSetPageOrientation Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PagePtr As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetPageWidth Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetPrintSettings Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Mode As TDuplexMode, ByVal PickTrayByPDFSize As Integer, ByVal NumCopies As Integer, ByVal PrintScaling As TPrintScaling, ByVal PrintRanges() As Integer, ByVal PrintRangesCount As Integer) As Integer
    Declare Ansi Function pdfSetRenderingIntent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal ImgHandle As Integer, ByVal Value As TRenderingIntent) As Integer
    Declare Ansi Function pdfSetSaveNewImageFormat Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetSeparationInfo Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer) As Integer
    Declare Ansi Function pdfSetSpaceWidthFactor Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetStrokeColorEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Color() As Byte, ByVal NumComponents As Integer) As Integer
    Declare Ansi Function pdfSetStrokeColorF Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Color() As Single, ByVal NumComponents As Integer) As Integer
    Declare Ansi Function pdfSetTabLen Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal TabLen As Integer) As Integer
    Declare Ansi Function pdfSetTemplBBox Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal Boundary As TPageBoundary, ByRef BBox As TPDFRect) As Integer
    Declare Ansi Function pdfSetTextDrawMode Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Mode As TDrawMode) As Integer
    Declare Ansi Function pdfSetTextFieldValueA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer, ByVal Value As String, ByVal DefValue As String, ByVal Align As TTextAlign) As Integer
    Declare Ansi Function pdfSetTextFieldValueExA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer, ByVal Value As String) As Integer
    Declare Unicode Function pdfSetTextFieldValueExW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer, ByVal Value As String) As Integer
    Declare Unicode Function pdfSetTextFieldValueW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Field As Integer, ByVal Value As String, ByVal DefValue As String, ByVal Align As TTextAlign) As Integer
    Declare Ansi Function pdfSetTextRect Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfSetTextRise Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetTransparentColor Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AColor As Integer) As Integer
    Declare Ansi Sub pdfSetTrapped Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer)
    Declare Ansi Function pdfSetUseExactPwd Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetUseGlobalImpFiles Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetUseImageInterpolation Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Handle As Integer, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetUseImageInterpolationEx Lib "dynapdf" (ByVal Image As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetUserUnit Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Single) As Integer
    Declare Ansi Function pdfSetUseStdFonts Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetUseSwapFile Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal SwapContents As Integer, ByVal SwapLimit As Integer) As Integer
    Declare Ansi Function pdfSetUseSwapFileEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal SwapContents As Integer, ByVal SwapLimit As Integer, ByVal SwapDir As String) As Integer
    Declare Ansi Function pdfSetUseSystemFonts Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetUseVisibleCoords Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetWMFDefExtent Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Width As Integer, ByVal Height As Integer) As Integer
    Declare Ansi Function pdfSetWMFPixelPerInch Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Integer) As Integer
    Declare Ansi Function pdfSetWordSpacing Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Value As Double) As Integer
    Declare Ansi Function pdfSetXFAStream Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Index As Integer, ByVal Buffer() As Byte, ByVal BufferLen As Integer) As Integer
    Declare Ansi Function pdfSkewCoords Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal alpha As Double, ByVal beta As Double, ByVal OriginX As Double, ByVal OriginY As Double) As Integer
    Declare Ansi Function pdfSortFieldsByIndex Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfSortFieldsByName Lib "dynapdf" (ByVal IPDF As IntPtr) As Integer
    Declare Ansi Function pdfSquareAnnotA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal LineWidth As Double, ByVal FillColor As Integer, ByVal StrokeColor As Integer, ByVal CS As TPDFColorSpace, ByVal Author As String, ByVal Subject As String, ByVal Comment As String) As Integer
    Declare Unicode Function pdfSquareAnnotW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal LineWidth As Double, ByVal FillColor As Integer, ByVal StrokeColor As Integer, ByVal CS As TPDFColorSpace, ByVal Author As String, ByVal Subject As String, ByVal Comment As String) As Integer
    Declare Ansi Function pdfStampAnnotA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal SubType As TRubberStamp, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Author As String, ByVal Subject As String, ByVal Comment As String) As Integer
    Declare Unicode Function pdfStampAnnotW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal SubType As TRubberStamp, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Author As String, ByVal Subject As String, ByVal Comment As String) As Integer
    Declare Ansi Function pdfTestGlyphsEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal FontHandle As Integer, ByVal Text As String, ByVal TextLen As Integer) As Integer
    Declare Ansi Function pdfTestPassword Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PwdType As TPwdType, ByVal Pwd() As Byte) As Integer
    Declare Ansi Function pdfTextAnnotA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Author As String, ByVal Text As String, ByVal Icon As TAnnotIcon, ByVal DoOpen As Integer) As Integer
    Declare Unicode Function pdfTextAnnotW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Author As String, ByVal Text As String, ByVal Icon As TAnnotIcon, ByVal DoOpen As Integer) As Integer
    Declare Ansi Function pdfTranslateCoords Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal OriginX As Double, ByVal OriginY As Double) As Integer
    Declare Ansi Function pdfTriangle Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal FillMode As TPathFillMode) As Integer
    Declare Ansi Function pdfUnLockLayer Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Layer As Integer) As Integer
    Declare Ansi Function pdfWatermarkAnnot Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    Declare Ansi Function pdfWebLinkA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal URL As String) As Integer
    Declare Unicode Function pdfWebLinkW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal URL As String) As Integer
    Declare Ansi Function pdfWriteAngleTextA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal AText As String, ByVal Angle As Double, ByVal PosX As Double, ByVal PosY As Double, ByVal Radius As Double, ByVal YOrigin As Double) As Integer
    Declare Ansi Function pdfWriteFTextA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Align As TTextAlign, ByVal AText As String) As Integer
    Declare Ansi Function pdfWriteFTextExA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal Width As Double, ByVal Height As Double, ByVal Align As TTextAlign, ByVal AText As String) As Integer
    Declare Unicode Function pdfWriteFTextW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal Align As TTextAlign, ByVal AText As String) As Integer
    Declare Ansi Function pdfWriteTextA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal AText As String) As Integer
    Declare Ansi Function pdfWriteTextExA Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal AText As String, ByVal Len As Integer) As Integer
    Declare Unicode Function pdfWriteTextExW Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal PosX As Double, ByVal PosY As Double, ByVal AText As String, ByVal Len As Integer) As Integer
    Declare Ansi Function pdfWriteTextMatrixA Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Matrix As TCTM, ByVal AText As String) As Integer
    Declare Ansi Function pdfWriteTextMatrixExA Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Matrix As TCTM, ByVal AText As String, ByVal Len As Integer) As Integer
    Declare Unicode Function pdfWriteTextMatrixExW Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Matrix As TCTM, ByVal AText As String, ByVal Len As Integer) As Integer
    Declare Unicode Function pdfWriteTextMatrixW Lib "dynapdf" (ByVal IPDF As IntPtr, ByRef Matrix As TCTM, ByVal AText As String) As Integer
    Declare Ansi Sub rasAbort Lib "dynapdf" (ByVal RasPtr As IntPtr)
    Declare Ansi Function rasAttachImageBuffer Lib "dynapdf" (ByVal RasPtr As IntPtr, ByVal Rows As IntPtr, ByVal Buffer As IntPtr, ByVal Width As Integer, ByVal Height As Integer, ByVal ScanlineLen As Integer) As Integer
    Declare Ansi Sub rasCalcPagePixelSize Lib "dynapdf" (ByVal PagePtr As IntPtr, ByVal DefScale As TPDFPageScale, ByVal ScaleFactor As Single, ByVal FrameWidth As Integer, ByVal FrameHeight As Integer, ByVal Flags As TRasterFlags, ByRef Width As Integer, ByRef Height As Integer)
    Declare Ansi Function rasCreateRasterizerEx Lib "dynapdf" (ByVal IPDF As IntPtr, ByVal DC As IntPtr, ByVal Width As Integer, ByVal Height As Integer, ByVal PixFmt As TPDFPixFormat) As IntPtr
    Declare Ansi Sub rasDeleteRasterizer Lib "dynapdf" (ByRef RasPtr As IntPtr)
    Declare Ansi Sub rasSetMinLineWidth2 Lib "dynapdf" (ByVal RasPtr As IntPtr, ByVal Value As Single)
    Declare Ansi Sub rasSetScreenRes Lib "dynapdf" (ByVal RasPtr As IntPtr, ByVal Value As Integer)

End Module

End Namespace
