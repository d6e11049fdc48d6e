Imports System.Runtime.InteropServices

Namespace DynaPDF

#Region "Types"

#Region "Enumerations"

''' <summary>
''' The code page of a font. Only the Western code page is used by this program.
''' </summary>
Public Enum TCodepage As Integer
	''' <summary>
	''' As the only member and equal to 0, cp1252 is what any unassigned TCodepage holds, such as
	''' TPDFHdrFtr.Codepage or TPDFHeaderFooter.InitCodepage; SetFont hands CP to the library as
	''' this integer.
	''' </summary>
	cp1252 = 0
End Enum

Public Enum TColorMode As Integer
	''' <summary>
	''' cmFill is 0, so a TColorMode variable that is never assigned means fill rather than stroke.
	''' </summary>
	cmFill = 0
	cmStroke = 1
End Enum

''' <summary>
''' cfFlate is 0, so an unassigned compression filter compresses with Flate.
''' </summary>
Public Enum TCompressionFilter As Integer
	''' <summary>
	''' SetCompressionFilter passes the value on as the plain integer 0; the library sees no name.
	''' </summary>
	cfFlate = 0
End Enum

''' <summary>
''' clDefault is 0, the library's default compression level.
''' </summary>
Public Enum TCompressionLevel As Integer
	''' <summary>
	''' SetCompressionLevel sends this 0 unchanged and returns True only when the library answers
	''' non-zero.
	''' </summary>
	clDefault = 0
End Enum

Public Enum TDecSeparator As Integer
	''' <summary>
	''' dsPoint is 0, so an unassigned TDecSeparator selects it.
	''' </summary>
	dsPoint = 0
End Enum

Public Enum TDestType As Integer
	''' <summary>
	''' dtXYZ is 0, so the DestType of a fresh TPDFBookmark, TPDFNamedDest or TBookmark_I is dtXYZ
	''' until it is set.
	''' </summary>
	dtXYZ = 0
End Enum

''' <summary>
''' The keys of the document information dictionary.
''' </summary>
Public Enum TDocumentInfo As Integer
	''' <summary>
	''' SetDocInfoA sends these keys as the integers 0 to 5, so they must match the library's
	''' numbering; a member inserted in the middle would shift every key after it, making diTitle
	''' write the subject, for example.
	''' </summary>
	diAuthor = 0
	diCreator = 1
	diKeywords = 2
	diProducer = 3
	diSubject = 4
	diTitle = 5
End Enum

Public Enum TDrawMode As Integer
	''' <summary>
	''' dmNormal is 0, the value of any unassigned TDrawMode.
	''' </summary>
	dmNormal = 0
End Enum

Public Enum TDuplexMode As Integer
	''' <summary>
	''' TPDFPrintSettings.DuplexMode starts as dpmNone because its value is 0.
	''' </summary>
	dpmNone = 0
End Enum

''' <summary>
''' Bit flags of the EnumHostFontsEx callback.
''' </summary>
Public Enum TEnumFontProcFlags As Integer
	''' <summary>
	''' Test a bit with And: Flags = 3 gives (3 And efpEmbeddable) = 1 and (3 And efpUnicodePath) =
	''' 2, so both are set; Flags = 2 means the font is not embeddable but its path is Unicode.
	''' </summary>
	efpEmbeddable = 1
	efpUnicodePath = 2
End Enum

Public Enum TExtColorSpace As Integer
	''' <summary>
	''' The eight values run from 0 to 7; GetIntColorSpaceObj copies Type without checking it, so an
	''' integer outside this range passes through unnamed.
	''' </summary>
	csDeviceRGB = 0
	csDeviceCMYK = 1
	csDeviceGray = 2
	csCIEXYZ = 3
	csCIELAB = 4
	csICCBased = 5
	''' <summary>
	''' csDeviceRGB also exists in TPDFColorSpace with the same value 0; both are reached through
	''' their enum name, so the two do not clash.
	''' </summary>
	csCalRGB = 6
	csCalGray = 7
End Enum

Public Enum TFileAttachIcon As Integer
	''' <summary>
	''' faiPushPin is 0, the value of an unassigned TFileAttachIcon.
	''' </summary>
	faiPushPin = 0
End Enum

Public Enum TFlushPageFlags As Integer
	''' <summary>
	''' fpfDefault is 0, so no flag bit is set.
	''' </summary>
	fpfDefault = 0
End Enum

Public Enum TFontBaseType As Integer
	''' <summary>
	''' pdf_EnumFontsProc forwards BaseType to PDFEnumFont as received, so a type the library
	''' reports beyond fbtTrueType arrives as an unnamed integer.
	''' </summary>
	fbtTrueType = 0
End Enum

''' <summary>
''' Font style bits. fsRegular is 0, so an unassigned style is regular.
''' </summary>
Public Enum TFStyle As Integer
	fsRegular = 0
	''' <summary>
	''' Styles combine with Or: fsRegular Or fsBold gives 1, the same as fsBold alone, because
	''' regular adds no bit; SetFont sends the result as an integer.
	''' </summary>
	fsBold = 1
End Enum

Public Enum THighlightMode As Integer
	''' <summary>
	''' hmInvert is 0, the value of an unassigned THighlightMode.
	''' </summary>
	hmInvert = 0
End Enum

Public Enum TImageConversionFlags As Integer
	''' <summary>
	''' icNone is 0, meaning no conversion bit is set.
	''' </summary>
	icNone = 0
End Enum

''' <summary>
''' Bit flags, combined with Or. ifImportAsPage imports each page of the import file as a page of
''' the document instead of as a template.
''' </summary>
Public Enum TImportFlags As Integer
	''' <summary>
	''' The flags combine with Or: ifImportAll Or ifImportAsPage gives 3, and SetImportFlags passes
	''' that integer to the library unchanged.
	''' </summary>
	ifImportAll = 1
	ifImportAsPage = 2
End Enum

Public Enum TImportFlags2 As Integer
	''' <summary>
	''' if2Default is 0, so no bit of this second flag set is on.
	''' </summary>
	if2Default = 0
End Enum

''' <summary>
''' The encryption of the saved file.
''' </summary>
Public Enum TKeyLen As Integer
	''' <summary>
	''' klAES128 is 0, so a TKeyLen left unassigned and passed to CloseFileEx selects it.
	''' </summary>
	klAES128 = 0
End Enum

Public Enum TLineCapStyle As Integer
	''' <summary>
	''' csButtCap is 0, the value of any unassigned TLineCapStyle.
	''' </summary>
	csButtCap = 0
End Enum

Public Enum TLineJoinStyle As Integer
	''' <summary>
	''' jsMiterJoin is 0, the value of any unassigned TLineJoinStyle.
	''' </summary>
	jsMiterJoin = 0
End Enum

Public Enum TMetadataObj As Integer
	''' <summary>
	''' mdoCatalog is 0, the value of any unassigned TMetadataObj.
	''' </summary>
	mdoCatalog = 0
End Enum

Public Enum TMetaFlags As Integer
	''' <summary>
	''' mfDefault is 0, so no metadata flag bit is set.
	''' </summary>
	mfDefault = 0
End Enum

Public Enum TNegativeStyle As Integer
	''' <summary>
	''' nsMinus is 0, the value of any unassigned TNegativeStyle.
	''' </summary>
	nsMinus = 0
End Enum

Public Enum TOCAppEvent As Integer
	''' <summary>
	''' aeView is 0, the value of any unassigned TOCAppEvent.
	''' </summary>
	aeView = 0
End Enum

Public Enum TOCGUsageCategory As Integer
	''' <summary>
	''' oucNone is 0, so no usage category is chosen by default.
	''' </summary>
	oucNone = 0
End Enum

Public Enum TOCObject As Integer
	''' <summary>
	''' ooAnnotation is 0, the value of any unassigned TOCObject.
	''' </summary>
	ooAnnotation = 0
End Enum

Public Enum TObjEvent As Integer
	''' <summary>
	''' oeOnOpen is 0, the value of any unassigned TObjEvent.
	''' </summary>
	oeOnOpen = 0
End Enum

Public Enum TObjType As Integer
	''' <summary>
	''' The four object kinds run from 0 to 3; oaText is what any unassigned TObjType holds.
	''' </summary>
	oaText = 0
	oaPage = 1
	oaField = 2
	oaBtnImage = 3
End Enum

Public Enum TPageBoundary As Integer
	pbMediaBox = 0
End Enum

''' <summary>
''' pcTopDown is 1, so an unassigned value keeps the PDF default: y grows upward from the bottom
''' edge.
''' </summary>
Public Enum TPageCoord As Integer
	''' <summary>
	''' pcTopDown is the only named value; a TPageCoord variable left unassigned holds 0, which has
	''' no name in this enum.
	''' </summary>
	pcTopDown = 1
End Enum

Public Enum TPageFormat As Integer
	''' <summary>
	''' pfA4 is 0, the value of any unassigned TPageFormat.
	''' </summary>
	pfA4 = 0
End Enum

Public Enum TPageLabelFormat As Integer
	''' <summary>
	''' plfDecimal is 0, so TPDFPageLabel.Format starts as decimal numbering.
	''' </summary>
	plfDecimal = 0
End Enum

Public Enum TPageLayout As Integer
	''' <summary>
	''' plSinglePage is 0, the value of any unassigned TPageLayout.
	''' </summary>
	plSinglePage = 0
End Enum

Public Enum TPageMode As Integer
	''' <summary>
	''' pmUseNone is 0, the value of any unassigned TPageMode.
	''' </summary>
	pmUseNone = 0
End Enum

''' <summary>
''' fmFillStroke fills the path with the fill colour and strokes its outline with the stroke
''' colour.
''' </summary>
Public Enum TPathFillMode As Integer
	''' <summary>
	''' Rectangle passes FillMode as this integer; since it is 0, an unassigned TPathFillMode also
	''' fills and strokes.
	''' </summary>
	fmFillStroke = 0
End Enum

Public Enum TPatternType As Integer
	''' <summary>
	''' ptColored is 0, the value of any unassigned TPatternType.
	''' </summary>
	ptColored = 0
End Enum

Public Enum TPDFBarcodeDataType As Integer
	''' <summary>
	''' bcdtBinary is 0, so TPDFBarcode2.DataType is binary until it is set or InitBarcode2 changes
	''' it.
	''' </summary>
	bcdtBinary = 0
End Enum

''' <summary>
''' Bit flags. bcoUseActiveFont draws a human-readable text with the font currently set.
''' </summary>
Public Enum TPDFBarcodeOptions As Integer
	''' <summary>
	''' Options is 0 in a fresh TPDFBarcode2, so no bit is set; Options Or bcoUseActiveFont gives 1.
	''' </summary>
	bcoUseActiveFont = 1
End Enum

Public Enum TPDFBarcodeType As Integer
	''' <summary>
	''' bctQRCode is 0, so both TPDFBarcode and TPDFBarcode2 start as a QR code; GetIntBarcode
	''' copies BarcodeType unchanged.
	''' </summary>
	bctQRCode = 0
End Enum

Public Enum TPDFBaseTag As Integer
	''' <summary>
	''' btDocument is 0, the value of any unassigned TPDFBaseTag.
	''' </summary>
	btDocument = 0
End Enum

Public Enum TPDFBidiMode As Integer
	''' <summary>
	''' bmLeftToRight is 0, the value of any unassigned TPDFBidiMode.
	''' </summary>
	bmLeftToRight = 0
End Enum

Public Enum TPDFColorSpace As Integer
	''' <summary>
	''' Only csDeviceRGB is named; TExtColorSpace carries the wider set used by the colour space
	''' structures.
	''' </summary>
	csDeviceRGB = 0
End Enum

Public Enum TPDFMarkedContentType As Integer
	''' <summary>
	''' mctGeneric is 0, the value of any unassigned TPDFMarkedContentType.
	''' </summary>
	mctGeneric = 0
End Enum

Public Enum TPDFPageScale As Integer
	''' <summary>
	''' psNone is 0, the value of any unassigned TPDFPageScale.
	''' </summary>
	psNone = 0
End Enum

Public Enum TPDFPixFormat As Integer
	''' <summary>
	''' pxfRGB is 0, the value of any unassigned TPDFPixFormat.
	''' </summary>
	pxfRGB = 0
End Enum

Public Enum TPDFVersion As Integer
	''' <summary>
	''' pvPDF_1_4 is 0, the value of any unassigned TPDFVersion.
	''' </summary>
	pvPDF_1_4 = 0
End Enum

Public Enum TPrintScaling As Integer
	''' <summary>
	''' psAppDefault is 0, so TPDFPrintSettings.PrintScaling starts with it.
	''' </summary>
	psAppDefault = 0
End Enum

Public Enum TPwdType As Integer
	''' <summary>
	''' OpenImportFile sends PwdType as this integer together with the password string.
	''' </summary>
	ptOpen = 0
End Enum

Public Enum TRasterFlags As Integer
	''' <summary>
	''' rfDefault is 0, so no raster flag bit is set.
	''' </summary>
	rfDefault = 0
End Enum

Public Enum TRenderingIntent As Integer
	''' <summary>
	''' riPerceptual is 0, the value of any unassigned TRenderingIntent.
	''' </summary>
	riPerceptual = 0
End Enum

''' <summary>
''' Bit flags of the rights withheld from a user who opens the file without the owner password.
''' </summary>
Public Enum TRestrictions As Integer
	''' <summary>
	''' Restrict = 0 sets no bit, while rsModify sets bit 1; CloseFileEx passes the combined integer
	''' on unchanged.
	''' </summary>
	rsModify = 1
End Enum

Public Enum TRubberStamp As Integer
	''' <summary>
	''' rsApproved is 0, the value of any unassigned TRubberStamp.
	''' </summary>
	rsApproved = 0
End Enum

Public Enum TSoftMaskType As Integer
	''' <summary>
	''' smtAlpha is 0, the value of any unassigned TSoftMaskType.
	''' </summary>
	smtAlpha = 0
End Enum

Public Enum TStdPattern As Integer
	''' <summary>
	''' spHorizontal is 0, the value of any unassigned TStdPattern.
	''' </summary>
	spHorizontal = 0
End Enum

Public Enum TSubmitFlags As Integer
	''' <summary>
	''' sfNone is 0, so TPDFSubmitFormAction.Flags starts with no bit set.
	''' </summary>
	sfNone = 0
End Enum

''' <summary>
''' The alignment of formatted text inside its box.
''' </summary>
Public Enum TTextAlign As Integer
	''' <summary>
	''' GetFTextHeight passes Align as 0, 1 or 2; taLeft is what an unassigned TTextAlign holds.
	''' </summary>
	taLeft = 0
	taCenter = 1
	taRight = 2
End Enum

Public Enum TTextExtractionFlags As Integer
	''' <summary>
	''' tefDefault is 0, so no extraction flag bit is set.
	''' </summary>
	tefDefault = 0
End Enum

Public Enum TTilingType As Integer
	''' <summary>
	''' ttConstSpacing is 0, the value of any unassigned TTilingType.
	''' </summary>
	ttConstSpacing = 0
End Enum

Public Enum TViewerPreference As Integer
	''' <summary>
	''' vpDisplayDocTitle is 1, not 0, so an unassigned TViewerPreference names no preference.
	''' </summary>
	vpDisplayDocTitle = 1
End Enum

Public Enum TViewPrefAddVal As Integer
	''' <summary>
	''' avNone is 0, the value of any unassigned TViewPrefAddVal.
	''' </summary>
	avNone = 0
End Enum

#End Region ' Enumerations


#Region "Structures"
''' <summary>
''' The *_I structures are the native layouts the library fills; strings arrive there as pointers
''' (A = single byte, W = Unicode) and flags as integers. The wrapper copies them into the managed
''' structure of the same name without _I.
''' </summary>
Public Structure TBookmark_I
	Public Color As Integer
	Public DestPage As Integer
	Public DestPos As TPDFRect
	Public DestType As TDestType
	''' <summary>
	''' DoOpen and bUnicode are integers in this native layout, where the managed TPDFBookmark holds
	''' DoOpen as a Boolean.
	''' </summary>
	Public DoOpen As Integer
	Public Parent As Integer
	Public Style As TBmkStyle
	''' <summary>
	''' Title is a raw pointer counted by TitleLen; ToString(Value, Len, Unicode) returns "" for a
	''' length of 0 or less and Nothing for a zero pointer.
	''' </summary>
	Public Title As IntPtr
	Public TitleLen As Integer
	Public bUnicode As Integer
End Structure
Public Structure TDeviceNAttributes
	Public IProcessColorSpace As IntPtr
	Public ProcessColorants() As String
	Public Separations() As IntPtr
	Public IMixingHints As IntPtr
End Structure
Public Structure TDeviceNAttributes_I
	Public IProcessColorSpace As IntPtr
	''' <summary>
	''' Unlike the managed form, this layout keeps ProcessColorants as pointers, with their number
	''' in ProcessColorantsCount.
	''' </summary>
	Public ProcessColorants() As IntPtr
	Public ProcessColorantsCount As Integer
	''' <summary>
	''' Separations is a native pointer counted by SeparationsCount, the shape CopyIntPtrArray
	''' takes; a count of 0 gives Nothing, not an empty array.
	''' </summary>
	Public Separations As IntPtr
	Public SeparationsCount As Integer
	Public IMixingHints As IntPtr
End Structure
Public Structure TFltPoint
	Public x As Single
	Public y As Single
End Structure
''' <summary>
''' Same corner order as TPDFRect, Left, Bottom, Right, Top, but in Single precision.
''' </summary>
Public Structure TFltRect
	Public Left As Single
	Public Bottom As Single
	Public Right As Single
	Public Top As Single
End Structure
Public Structure TPDFAnnotation
	Public Type As TAnnotType
	Public BBox As TPDFRect
	Public Flags As TAnnotFlags
End Structure
''' <summary>
''' GetIntAnnot copies Type, BBox and Flags one by one, which is every field here; a field added to
''' this or the managed structure must also be copied there.
''' </summary>
Public Structure TPDFAnnotation_I
	Public Type As TAnnotType
	Public BBox As TPDFRect
	Public Flags As TAnnotFlags
End Structure
Public Structure TPDFAnnotationEx
	Public Type As TAnnotType
	Public BBox As TPDFRect
	Public Flags As TAnnotFlags
End Structure
''' <summary>
''' GetIntAnnotEx copies these three fields one by one, so this structure and TPDFAnnotationEx must
''' keep the same set of fields.
''' </summary>
Public Structure TPDFAnnotationEx_I
	Public Type As TAnnotType
	Public BBox As TPDFRect
	Public Flags As TAnnotFlags
End Structure
Public Structure TPDFBarcode
	Public BarcodeType As TPDFBarcodeType
	Public Data As String
End Structure
Public Structure TPDFBarcode_I
	''' <summary>
	''' StructSize has no counterpart in TPDFBarcode, so GetIntBarcode never copies it.
	''' </summary>
	Public StructSize As Integer
	Public BarcodeType As TPDFBarcodeType
	''' <summary>
	''' GetIntBarcode reads Data as a single-byte string up to its terminator; a zero pointer leaves
	''' TPDFBarcode.Data as Nothing.
	''' </summary>
	Public Data As IntPtr
End Structure
''' <summary>
''' The barcode of InsertBarcode. Data holds the encoded content, Primary an optional primary
''' message; both are passed as single-byte strings.
''' </summary>
Public Structure TPDFBarcode2
	Public BarcodeType As TPDFBarcodeType
	Public Options As TPDFBarcodeOptions
	Public DataType As TPDFBarcodeDataType
	Public Data As String
	Public Primary As String
End Structure
Public Structure TPDFBookmark
	Public Action As Integer
	Public Color As Integer
	Public DestPage As Integer
	Public DestPos As TPDFRect
	Public DestType As TDestType
	''' <summary>
	''' DoOpen is a Boolean here but an Integer in TPDFBookmark_I, where any non-zero value means
	''' True.
	''' </summary>
	Public DoOpen As Boolean
	Public NamedDest As String
	Public Parent As Integer
	Public StructElem As Integer
	Public Style As TBmkStyle
	Public Title As String
End Structure
Public Structure TPDFBookmark_I
	Public StructSize As Integer
	Public Action As Integer
	Public Color As Integer
	Public DestPage As Integer
	Public DestPos As TPDFRect
	Public DestType As TDestType
	Public DoOpen As Integer
	''' <summary>
	''' Read through ToString(ValueA, ValueW), NamedDestA wins whenever it is non-zero; NamedDestW
	''' is read as Unicode only when NamedDestA is zero.
	''' </summary>
	Public NamedDestA As IntPtr
	Public NamedDestW As IntPtr
	Public Parent As Integer
	Public StructElem As Integer
	Public Style As TBmkStyle
	''' <summary>
	''' Read through ToString(ValueA, ValueW, Len), TitleA with TitleLen 6 yields six single-byte
	''' characters; if TitleA is zero, six Unicode characters come from TitleW, and with both zero
	''' the result is Nothing.
	''' </summary>
	Public TitleA As IntPtr
	Public TitleW As IntPtr
	Public TitleLen As Integer
End Structure
Public Structure TPDFCMap
	Public StructSize As Integer
End Structure
Public Structure TPDFCollectionInfo
	Public InitalFile As Integer
	Public InitalView As Integer
	Public SortBy As String
	Public SortDesc As Boolean
	Public SplitInfo As Integer
	Public SplitPos As Single
End Structure
Public Structure TPDFCollectionInfo_I
	Public InitalFile As Integer
	Public InitalView As Integer
	Public SortBy As IntPtr
	''' <summary>
	''' SortDesc is an Integer in this native layout; TPDFCollectionInfo holds it as a Boolean.
	''' </summary>
	Public SortDesc As Integer
	Public SplitInfo As Integer
	Public SplitPos As Single
End Structure
Public Structure TPDFColorSpaceObj
	Public Type As TExtColorSpace
	''' <summary>
	''' GetIntColorSpaceObj copies IAlternate as the same pointer value, so it still refers to
	''' native memory and is not a managed copy.
	''' </summary>
	Public IAlternate As IntPtr
End Structure
Public Structure TPDFColorSpaceObj_I
	Public Type As TExtColorSpace
	Public IAlternate As IntPtr
End Structure
Public Structure TPDFEmbFile
	''' <summary>
	''' Buffer is a managed byte array here, while TPDFEmbFile_I gives a pointer plus BufSize.
	''' </summary>
	Public Buffer() As Byte
	Public CheckSum() As Byte
	Public ColItem As Integer
	Public Compressed As Boolean
	Public CreateDate As String
	Public Desc As String
	Public FileName As String
	Public FileSize As Integer
	Public IsURL As Boolean
	Public MIMEType As String
	Public ModDate As String
	Public Name As String
	Public UF As String
End Structure
Public Structure TPDFEmbFile_I
	''' <summary>
	''' Buffer and BufSize are a pointer and a byte count; Marshal.Copy with BufSize would fill
	''' TPDFEmbFile.Buffer.
	''' </summary>
	Public Buffer As IntPtr
	Public BufSize As Integer
	Public CheckSum As IntPtr
	Public ColItem As Integer
	Public Compressed As Integer
	Public CreateDate As IntPtr
	Public Desc As IntPtr
	''' <summary>
	''' DescUnicode, NameUnicode and UFUnicode each pair with the pointer before them, the shape
	''' ToString(Value, Unicode) expects: a pointer and a flag for which encoding to read.
	''' </summary>
	Public DescUnicode As Integer
	Public FileName As IntPtr
	Public FileSize As Integer
	Public IsURL As Integer
	Public MIMEType As IntPtr
	Public ModDate As IntPtr
	Public Name As IntPtr
	Public NameUnicode As Integer
	Public UF As IntPtr
	Public UFUnicode As Integer
End Structure
''' <summary>
''' A fill alpha below 0 means "not set": CreateExtGState then leaves the fill opacity as it is.
''' </summary>
Public Structure TPDFExtGState
	''' <summary>
	''' FillAlpha is a Single, so a value such as 0.5 reaches the library with Single precision.
	''' </summary>
	Public FillAlpha As Single
End Structure
Public Structure TPDFField
	Public Name As String
	Public BBox As TPDFRect
End Structure
Public Structure TPDFField_I
	''' <summary>
	''' GetIntField reads the name through ToString(NameA, NameW, NameLen): NameA zero, NameW set
	''' and NameLen 5 yields five Unicode characters; both pointers zero yields Nothing.
	''' </summary>
	Public NameA As IntPtr
	Public NameW As IntPtr
	Public NameLen As Integer
	Public BBox As TPDFRect
End Structure
Public Structure TPDFFieldEx
	Public Name As String
	Public BBox As TPDFRect
End Structure
Public Structure TPDFFieldEx_I
	''' <summary>
	''' GetIntFieldEx skips StructSize and copies only the name and BBox into TPDFFieldEx.
	''' </summary>
	Public StructSize As Integer
	Public NameA As IntPtr
	Public NameW As IntPtr
	Public NameLen As Integer
	Public BBox As TPDFRect
End Structure
Public Structure TPDFFileSpecEx
	Public AFRelationship As String
	Public ColItem As Integer
	Public Description As String
	Public DOS As String
	Public EmbFileNode As IntPtr
	Public FileName As String
	Public FileNameIsURL As Boolean
	Public ID1() As Byte
	Public ID2() As Byte
	Public IsVolatile As Boolean
	Public Mac As String
	Public RelFileNode As IntPtr
	Public Thumb As IntPtr
	Public UFileName As String
	Public Unix As String
End Structure
Public Structure TPDFFileSpecEx_I
	Public AFRelationship As IntPtr
	Public ColItem As Integer
	''' <summary>
	''' DescriptionA and DescriptionW form an either-or pair with no length field, matching
	''' ToString(ValueA, ValueW), which reads to the terminator.
	''' </summary>
	Public DescriptionA As IntPtr
	Public DescriptionW As IntPtr
	Public DOS As IntPtr
	Public EmbFileNode As IntPtr
	Public FileName As IntPtr
	Public FileNameIsURL As Integer
	''' <summary>
	''' ID1 and ID2 come with ID1Len and ID2Len because they are byte data that cannot be read up to
	''' a terminator.
	''' </summary>
	Public ID1 As IntPtr
	Public ID1Len As Integer
	Public ID2 As IntPtr
	Public ID2Len As Integer
	Public IsVolatile As Integer
	Public Mac As IntPtr
	Public RelFileNode As IntPtr
	Public Thumb As IntPtr
	Public UFileNameA As IntPtr
	Public UFileNameW As IntPtr
	Public Unix As IntPtr
End Structure
Public Structure TPDFHdrFtr
	Public Codepage As TCodepage
	Public Color As Integer
	Public CS As TExtColorSpace
	Public CSHandle As Integer
	Public Embed As Boolean
	Public Font As String
	Public FontSize As Single
	Public FontType As String
	Public IsHeader As Boolean
	Public Position As Integer
	Public ShiftX As Single
	Public ShiftY As Single
	Public Text As String
End Structure
Public Structure TPDFHdrFtr_I
	Public Codepage As TCodepage
	Public Color As Integer
	Public CS As TExtColorSpace
	Public CSHandle As Integer
	Public Embed As Integer
	''' <summary>
	''' FontA and FontW have no length, whereas TextA and TextW below are bounded by TextLen.
	''' </summary>
	Public FontA As IntPtr
	Public FontW As IntPtr
	Public FontSize As Single
	Public FontType As IntPtr
	Public IsHeader As Integer
	Public Position As Integer
	Public ShiftX As Single
	Public ShiftY As Single
	Public TextA As IntPtr
	Public TextW As IntPtr
	''' <summary>
	''' TextLen counts characters of whichever text pointer is set; a TextLen of 0 or less yields ""
	''' from the length overloads of ToString.
	''' </summary>
	Public TextLen As Integer
End Structure
Public Structure TPDFHeaderFooter
	Public FirstPage As Integer
	Public Flags As Integer
	Public InitCodepage As TCodepage
	Public InitColor As Integer
	Public InitCS As TExtColorSpace
	Public InitCSHandle As Integer
	Public InitDate As String
	Public InitEmbed As Boolean
	Public InitFont As String
	Public InitFontSize As Single
	Public InitFontType As String
	Public InitPageFormat As String
	Public LastPage As Integer
	Public Margin As TPDFRect
End Structure
Public Structure TPDFHeaderFooter_I
	Public StructSize As Integer
	Public FirstPage As Integer
	Public Flags As Integer
	Public InitCodepage As TCodepage
	Public InitColor As Integer
	Public InitCS As TExtColorSpace
	Public InitCSHandle As Integer
	Public InitDate As IntPtr
	Public InitEmbed As Integer
	Public InitFontA As IntPtr
	Public InitFontW As IntPtr
	Public InitFontSize As Single
	Public InitFontType As IntPtr
	''' <summary>
	''' InitPageFormatA and InitPageFormatW follow the same A-before-W rule as the other pointer
	''' pairs.
	''' </summary>
	Public InitPageFormatA As IntPtr
	Public InitPageFormatW As IntPtr
	Public LastPage As Integer
	Public Margin As TPDFRect
End Structure
Public Structure TPDFImage
	''' <summary>
	''' Buffer stays a native pointer here; Width and Height give its dimensions in pixels.
	''' </summary>
	Public Buffer As IntPtr
	Public Width As Integer
	Public Height As Integer
End Structure
Public Structure TPDFLaunchAction
	Public AppName As String
	Public DefDir As String
	''' <summary>
	''' File is a pointer in both the managed and the native form, so it is passed through without
	''' conversion.
	''' </summary>
	Public File As IntPtr
	Public NewWindow As Integer
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public Operation As String
	Public Parameter As String
End Structure
Public Structure TPDFLaunchAction_I
	Public StructSize As Integer
	Public AppName As IntPtr
	Public DefDir As IntPtr
	Public File As IntPtr
	Public NewWindow As Integer
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public Operation As IntPtr
	Public Parameter As IntPtr
End Structure
''' <summary>
''' Angles, Area, Distance, Slope, x and y hold number format objects (see GetNumberFormatObj).
''' </summary>
Public Structure TPDFMeasure
	Public IsRectilinear As Boolean
	''' <summary>
	''' Each pointer array here corresponds to a pointer and count in TPDFMeasure_I, such as Angles
	''' and AnglesCount.
	''' </summary>
	Public Angles() As IntPtr
	Public Area() As IntPtr
	Public CXY As Single
	Public Distance() As IntPtr
	Public OriginX As Single
	Public OriginY As Single
	Public R As String
	Public Slope() As IntPtr
	Public x() As IntPtr
	Public y() As IntPtr
	''' <summary>
	''' Bounds, GPTS and LPTS are Single arrays; CopyIntPtrArray copies pointers only, so they need
	''' Marshal.Copy's Single overload.
	''' </summary>
	Public Bounds() As Single
	Public DCS_IsSet As Boolean
	Public DCS_Projected As Boolean
	Public DCS_EPSG As Integer
	Public DCS_WKT As String
	Public GCS_Projected As Boolean
	Public GCS_EPSG As Integer
	Public GCS_WKT As String
	Public GPTS() As Single
	Public LPTS() As Single
	Public PDU1 As String
	Public PDU2 As String
	Public PDU3 As String
End Structure
Public Structure TPDFMeasure_I
	Public StructSize As Integer
	Public IsRectilinear As Integer
	''' <summary>
	''' An AnglesCount of 0 makes CopyIntPtrArray return Nothing, so TPDFMeasure.Angles is Nothing,
	''' not an empty array.
	''' </summary>
	Public Angles As IntPtr
	Public AnglesCount As Integer
	Public Area As IntPtr
	Public AreaCount As Integer
	Public CXY As Single
	Public Distance As IntPtr
	Public DistanceCount As Integer
	Public OriginX As Single
	Public OriginY As Single
	''' <summary>
	''' RA and RW form an A/W pair with no length, so they map to ToString(ValueA, ValueW) and the
	''' single string R.
	''' </summary>
	Public RA As IntPtr
	Public RW As IntPtr
	Public Slope As IntPtr
	Public SlopeCount As Integer
	Public x As IntPtr
	Public XCount As Integer
	Public y As IntPtr
	Public YCount As Integer
	Public Bounds As IntPtr
	Public BoundCount As Integer
	Public DCS_IsSet As Integer
	Public DCS_Projected As Integer
	Public DCS_EPSG As Integer
	Public DCS_WKT As IntPtr
	Public GCS_Projected As Integer
	Public GCS_EPSG As Integer
	Public GCS_WKT As IntPtr
	Public GPTS As IntPtr
	Public GPTSCount As Integer
	Public LPTS As IntPtr
	Public LPTSCount As Integer
	Public PDU1 As IntPtr
	Public PDU2 As IntPtr
	Public PDU3 As IntPtr
End Structure
''' <summary>
''' FWPosition and FWScale hold two values each; the caller allocates both arrays.
''' </summary>
Public Structure TPDFMovieAction
	Public Annot As Integer
	Public FWPosition() As Single
	Public FWScale() As Integer
	Public Mode As String
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public Operation As String
	Public Rate As Single
	Public ShowControls As Boolean
	Public Synchronous As Boolean
	Public Title As String
	Public Volume As Single
End Structure
Public Structure TPDFMovieAction_I
	Public StructSize As Integer
	Public Annot As Integer
	''' <summary>
	''' ByValArray with SizeConst 2 makes the marshaller lay out two Singles inline in the structure
	''' rather than a pointer, as the native layout expects.
	''' </summary>
	<MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public FWPosition() As Single
	''' <summary>
	''' FWScale is likewise two inline Integers, matching the two-element FWScale of
	''' TPDFMovieAction.
	''' </summary>
	<MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public FWScale() As Integer
	Public Mode As IntPtr
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public Operation As IntPtr
	Public Rate As Single
	Public ShowControls As Integer
	Public Synchronous As Integer
	''' <summary>
	''' TitleA and TitleW have no length field, unlike the title of TPDFBookmark_I.
	''' </summary>
	Public TitleA As IntPtr
	Public TitleW As IntPtr
	Public Volume As Single
End Structure
Public Structure TPDFNamedAction
	Public Name As String
	Public NewWindow As Integer
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public Type As Integer
End Structure
Public Structure TPDFNamedAction_I
	Public StructSize As Integer
	''' <summary>
	''' Name is a single pointer with no W partner, so it has only one encoding.
	''' </summary>
	Public Name As IntPtr
	Public NewWindow As Integer
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public Type As Integer
End Structure
Public Structure TPDFNamedDest
	Public Name As String
	Public DestFile As String
	Public DestPage As Integer
	Public DestPos As TPDFRect
	Public DestType As TDestType
End Structure
Public Structure TPDFNamedDest_I
	''' <summary>
	''' Name and DestFile each come as an A pointer, a W pointer and a length, the shape
	''' ToString(ValueA, ValueW, Len) reads.
	''' </summary>
	Public NameA As IntPtr
	Public NameW As IntPtr
	Public NameLen As Integer
	Public DestFileA As IntPtr
	Public DestFileW As IntPtr
	Public DestFileLen As Integer
	Public DestPage As Integer
	Public DestPos As TPDFRect
	Public DestType As TDestType
End Structure
Public Structure TPDFNumberFormat
	Public C As Single
	Public D As Integer
	Public f As Integer
	Public FD As Boolean
	Public O As Integer
	Public PS As String
	Public RD As String
	Public RT As String
	Public SS As String
	Public U As String
End Structure
Public Structure TPDFNumberFormat_I
	Public StructSize As Integer
	Public C As Single
	Public D As Integer
	Public f As Integer
	''' <summary>
	''' FD is an Integer here and a Boolean in TPDFNumberFormat.
	''' </summary>
	Public FD As Integer
	Public O As Integer
	''' <summary>
	''' Each of PS, RD, RT, SS and U arrives as an A/W pair and becomes one String in the managed
	''' structure.
	''' </summary>
	Public PSA As IntPtr
	Public PSW As IntPtr
	Public RDA As IntPtr
	Public RDW As IntPtr
	Public RTA As IntPtr
	Public RTW As IntPtr
	Public SSA As IntPtr
	Public SSW As IntPtr
	Public UA As IntPtr
	Public UW As IntPtr
End Structure
Public Structure TPDFObjActions
	''' <summary>
	''' These structures carry only StructSize here, so no other member can be read from them.
	''' </summary>
	Public StructSize As Integer
End Structure
Public Structure TPDFObjEvent
	Public StructSize As Integer
End Structure
Public Structure TPDFOCG
	Public StructSize As Integer
End Structure
Public Structure TPDFOCGContUsage
	Public StructSize As Integer
End Structure
Public Structure TPDFOCLayerConfig
	Public Intent As Integer
	Public IsDefault As Boolean
	Public Name As String
End Structure
Public Structure TPDFOCLayerConfig_I
	Public StructSize As Integer
	Public Intent As Integer
	Public IsDefault As Integer
	''' <summary>
	''' NameLen bounds whichever of NameA or NameW is set.
	''' </summary>
	Public NameA As IntPtr
	Public NameW As IntPtr
	Public NameLen As Integer
End Structure
Public Structure TPDFOCUINode
	Public Label As String
	Public NewNode As Boolean
	''' <summary>
	''' NextChild is a raw pointer to the next node, so walking the tree means reading one node
	''' after another from native memory.
	''' </summary>
	Public NextChild As IntPtr
	Public OCG As Integer
End Structure
Public Structure TPDFOCUINode_I
	Public StructSize As Integer
	Public LabelA As IntPtr
	Public LabelW As IntPtr
	''' <summary>
	''' LabelLength plays the role that NameLen plays elsewhere and bounds LabelA or LabelW.
	''' </summary>
	Public LabelLength As Integer
	Public NewNode As Integer
	Public NextChild As IntPtr
	Public OCG As Integer
End Structure
Public Structure TPDFOutputIntent
	Public Info As String
End Structure
Public Structure TPDFOutputIntent_I
	Public StructSize As Integer
	''' <summary>
	''' GetIntOutputIntent reads Info as a single-byte string; a zero pointer gives Nothing, and
	''' StructSize is not copied.
	''' </summary>
	Public Info As IntPtr
End Structure
Public Structure TPDFPageLabel
	Public StartRange As Integer
	Public Format As TPageLabelFormat
	Public FirstPageNum As Integer
	Public Prefix As String
End Structure
Public Structure TPDFPageLabel_I
	Public StartRange As Integer
	Public Format As TPageLabelFormat
	Public FirstPageNum As Integer
	''' <summary>
	''' Prefix, PrefixLen and PrefixUni fit ToString(Value, Len, Unicode): a non-zero PrefixUni
	''' reads PrefixLen Unicode characters.
	''' </summary>
	Public Prefix As IntPtr
	Public PrefixLen As Integer
	Public PrefixUni As Integer
End Structure
Public Structure TPDFPrintSettings
	Public DuplexMode As TDuplexMode
	Public NumCopies As Integer
	Public PickTrayByPDFSize As Integer
	''' <summary>
	''' PrintRanges is a managed Integer array; the native form uses the pointer PrintRanges with
	''' PrintRangesCount.
	''' </summary>
	Public PrintRanges() As Integer
	Public PrintScaling As TPrintScaling
End Structure
Public Structure TPDFPrintSettings_I
	Public DuplexMode As TDuplexMode
	Public NumCopies As Integer
	Public PickTrayByPDFSize As Integer
	Public PrintRanges As IntPtr
	Public PrintRangesCount As Integer
	Public PrintScaling As TPrintScaling
End Structure
''' <summary>
''' A rectangle in PDF units: Left and Bottom are the lower corner, Right and Top the upper one.
''' </summary>
Public Structure TPDFRect
	''' <summary>
	''' Fields are Double, unlike TFltRect's Single; every BBox and DestPos in this file uses this
	''' type.
	''' </summary>
	Public Left As Double
	Public Bottom As Double
	Public Right As Double
	Public Top As Double
End Structure
Public Structure TPDFRelFileNode
	Public EF As TPDFEmbFile
	Public Name As String
	Public NextNode As IntPtr
End Structure
Public Structure TPDFRelFileNode_I
	Public StructSize As Integer
	''' <summary>
	''' EF is embedded by value, so the whole TPDFEmbFile_I layout sits inside this structure, not
	''' as a pointer.
	''' </summary>
	Public EF As TPDFEmbFile_I
	Public NameA As IntPtr
	Public NameW As IntPtr
	''' <summary>
	''' NextNode links to the next node in native memory; a zero pointer can only be a missing
	''' successor, never a node.
	''' </summary>
	Public NextNode As IntPtr
End Structure
Public Structure TPDFResetFormAction
	Public Fields() As IntPtr
	Public Include As Boolean
	Public NextAction As Integer
	Public NextActionType As TActionType
End Structure
Public Structure TPDFResetFormAction_I
	Public StructSize As Integer
	''' <summary>
	''' Fields and FieldsCount give a pointer and a count that CopyIntPtrArray turns into the
	''' managed Fields array.
	''' </summary>
	Public Fields As IntPtr
	Public FieldsCount As Integer
	Public Include As Integer
	Public NextAction As Integer
	Public NextActionType As TActionType
End Structure
Public Structure TPDFSigDict
	Public Name As String
End Structure
Public Structure TPDFSigDict_I
	Public StructSize As Integer
	''' <summary>
	''' GetIntSigDict reads Name as a single-byte string and leaves StructSize behind.
	''' </summary>
	Public Name As IntPtr
End Structure
Public Structure TPDFStack
	Public TextLen As Integer
End Structure
Public Structure TPDFSubmitFormAction
	Public CharSet As String
	Public Fields() As IntPtr
	Public Flags As TSubmitFlags
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public URL As String
End Structure
Public Structure TPDFSubmitFormAction_I
	Public StructSize As Integer
	Public CharSet As IntPtr
	''' <summary>
	''' As with the reset action, Fields and FieldsCount become a managed pointer array through
	''' CopyIntPtrArray.
	''' </summary>
	Public Fields As IntPtr
	Public FieldsCount As Integer
	Public Flags As TSubmitFlags
	Public NextAction As Integer
	Public NextActionType As TActionType
	Public URL As IntPtr
End Structure
Public Structure TPDFSysFont
	Public BaseType As TFontBaseType
	Public CIDOrdering As String
	Public CIDRegistry As String
	Public CIDSupplement As Integer
	Public DataOffset As Integer
	Public FamilyName As String
	Public FilePath As String
	Public FileSize As Integer
	Public Flags As Integer
	Public FullName As String
	Public Index As Integer
	Public IsFixedPitch As Boolean
	Public Length1 As Integer
	Public Length2 As Integer
	Public PostScriptName As String
	Public Style As TFStyle
	Public UnicodeRange1 As Integer
	Public UnicodeRange2 As Integer
	Public UnicodeRange3 As Integer
	Public UnicodeRange4 As Integer
End Structure
Public Structure TPDFSysFont_I
	Public StructSize As Integer
	Public BaseType As TFontBaseType
	Public CIDOrdering As IntPtr
	Public CIDRegistry As IntPtr
	Public CIDSupplement As Integer
	Public DataOffset As Integer
	''' <summary>
	''' FamilyName has no A/W pair, while FilePath and PostScriptName below do.
	''' </summary>
	Public FamilyName As IntPtr
	Public FilePathA As IntPtr
	Public FilePathW As IntPtr
	Public FileSize As Integer
	Public Flags As Integer
	Public FullName As IntPtr
	Public Index As Integer
	''' <summary>
	''' IsFixedPitch is an Integer here and a Boolean in TPDFSysFont.
	''' </summary>
	Public IsFixedPitch As Integer
	Public Length1 As Integer
	Public Length2 As Integer
	Public PostScriptNameA As IntPtr
	Public PostScriptNameW As IntPtr
	Public Style As TFStyle
	Public UnicodeRange1 As Integer
	Public UnicodeRange2 As Integer
	Public UnicodeRange3 As Integer
	Public UnicodeRange4 As Integer
End Structure
Public Structure TPDFVersionInfo
	Public Major As Integer
	Public Minor As Integer
	Public MainVer As String
	Public SubVer As String
	Public PDFAConformance As String
	Public PDFAVersion As Integer
	Public PDFEVersion As String
	Public PDFVTModDate As String
	Public PDFVTVersion As String
	Public PDFXConformance As String
	Public PDFXVersion As String
	Public FXConfLevel As String
	Public FXDocName As String
	Public FXDocType As String
	Public FXVersion As String
	Public VersionConst As Integer
End Structure
Public Structure TPDFVersionInfo_I
	Public StructSize As Integer
	Public Major As Integer
	Public Minor As Integer
	''' <summary>
	''' The version strings are single pointers, each of which becomes one String in
	''' TPDFVersionInfo.
	''' </summary>
	Public MainVer As IntPtr
	Public SubVer As IntPtr
	Public PDFAConformance As IntPtr
	Public PDFAVersion As Integer
	Public PDFEVersion As IntPtr
	Public PDFVTModDate As IntPtr
	Public PDFVTVersion As IntPtr
	Public PDFXConformance As IntPtr
	Public PDFXVersion As IntPtr
	Public FXConfLevel As IntPtr
	Public FXDocName As IntPtr
	Public FXDocType As IntPtr
	Public FXVersion As IntPtr
	Public VersionConst As Integer
End Structure
Public Structure TRectL
	Public Left As Integer
	''' <summary>
	''' Unlike TPDFRect and TFltRect, Top comes second here, so copying field by field between them
	''' by position would swap Top and Bottom.
	''' </summary>
	Public Top As Integer
	Public Right As Integer
	Public Bottom As Integer
End Structure
#End Region ' Structures


#Region "Classes"
''' <summary>
''' Passed by reference to the library, so it may also be Nothing.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Class TLineAnnotParms
	''' <summary>
	''' Being a class with sequential layout, it travels as a reference; the marshaller lays out its
	''' fields in declared order.
	''' </summary>
	Public StructSize As Integer
End Class
''' <summary>
''' The managed optimisation parameters; GetOptimizeParams turns them into TOptimizeParams_I.
''' </summary>
Public Class TOptimizeParams
	''' <summary>
	''' Class fields start at 0 or Nothing, so a fresh TOptimizeParams has ExcludeCS as Nothing and
	''' every filter as cfFlate.
	''' </summary>
	Public ExcludeCS() As Integer
	Public Filter1Bit As TCompressionFilter
	Public FilterColor As TCompressionFilter
	Public FilterGray As TCompressionFilter
	Public Flags2 As Integer
	Public Flags3 As Integer
	Public Flags4 As Integer
	Public JP2KQuality As Integer
	Public JPEGQuality As Integer
	Public Min1BitRes As Integer
	Public MinColorRes As Integer
	Public MinGrayRes As Integer
	Public MinLineWidth As Single
	Public Res1BitImages As Integer
	Public ResColorImages As Integer
	Public ResGrayImages As Integer
End Class
Public Structure TOptimizeParams_I
	Public StructSize As Integer
	''' <summary>
	''' ExcludeCS and ExcludeCSCount carry the managed ExcludeCS array as a native pointer and its
	''' length.
	''' </summary>
	Public ExcludeCS As IntPtr
	Public ExcludeCSCount As Integer
	Public Filter1Bit As TCompressionFilter
	Public FilterColor As TCompressionFilter
	Public FilterGray As TCompressionFilter
	Public Flags2 As Integer
	Public Flags3 As Integer
	Public Flags4 As Integer
	Public JP2KQuality As Integer
	Public JPEGQuality As Integer
	Public Min1BitRes As Integer
	Public MinColorRes As Integer
	Public MinGrayRes As Integer
	Public MinLineWidth As Single
	Public Res1BitImages As Integer
	Public ResColorImages As Integer
	Public ResGrayImages As Integer
End Structure
#End Region ' Classes


#Region "Delegates"
''' <summary>
''' The native callbacks. Data is the user pointer given when the callback was registered; strings
''' arrive as pointers. A non-zero result asks the library to stop.
''' </summary>
Public Delegate Function TEnumFontsProc(
    ByVal Data As System.IntPtr,
    ByVal FamilyName As System.IntPtr,
    ByVal PostScriptName As System.IntPtr,
    ByVal Style As Integer,
    ByVal BaseType As TFontBaseType,
    ByVal Embeddable As Integer,
    ByVal FilePath As System.IntPtr
    ) As Integer

''' <summary>
''' Embedded and IsFormFont arrive as integers here; PDFEnumDocFontEventHandler receives them as
''' Booleans, and m_AddrEnumDocFonts keeps an instance of this delegate alive.
''' </summary>
Public Delegate Function TEnumFontsProc2(
    ByVal Data As System.IntPtr,
    ByVal PDFFont As System.IntPtr,
    ByVal FontType As Integer,
    ByVal BaseFont As System.IntPtr,
    ByVal FontName As System.IntPtr,
    ByVal Embedded As Integer,
    ByVal IsFormFont As Integer,
    ByVal Flags As Integer
    ) As Integer

''' <summary>
''' Where TEnumFontsProc passes Embeddable as its own integer, this form gives a TEnumFontProcFlags
''' value, which is tested by bit with efpEmbeddable and efpUnicodePath.
''' </summary>
Public Delegate Function TEnumFontsProcEx(
    ByVal Data As System.IntPtr,
    ByVal FamilyName As System.IntPtr,
    ByVal PostScriptName As System.IntPtr,
    ByVal Style As Integer,
    ByVal BaseType As TFontBaseType,
    ByVal Flags As TEnumFontProcFlags,
    ByVal FilePath As System.IntPtr
    ) As Integer

''' <summary>
''' ErrMessage points to a single-byte string that is valid only during the call.
''' </summary>
Public Delegate Function TErrorProc(
    ByVal Data As System.IntPtr,
    ByVal ErrCode As Integer,
    ByVal ErrMessage As System.IntPtr,
    ByVal ErrType As Integer
    ) As Integer

''' <summary>
''' pdf_InitProgress returns CInt(Cancel), which is -1 for True and 0 for False, so a cancelling
''' handler yields the non-zero result.
''' </summary>
Public Delegate Function TInitProgress(
    ByVal Data As System.IntPtr,
    ByVal ProgressInfo As Integer,
    ByVal Exceeded As Integer
    ) As Integer

''' <summary>
''' pdf_OnPageBreakProc returns -1 here when a handler set Modified, and 0 otherwise.
''' </summary>
Public Delegate Function TOnPageBreakProc(
    ByVal Data As System.IntPtr,
    ByVal X As Double,
    ByVal Y As Double,
    ByVal PageNum As Integer
    ) As Integer

''' <summary>
''' pdf_Progress forwards Cur and Max unchanged, so a handler computing Cur * 100 \ Max must handle
''' Max = 0 itself; Cur 25 and Max 200 give 12.
''' </summary>
Public Delegate Function TProgress(
    ByVal Data As System.IntPtr,
    ByVal ProgressInfo As Integer,
    ByVal Cur As Integer,
    ByVal Max As Integer,
    ByVal PageNum As Integer
    ) As Integer

' The events of Modul_DynaPDF, raised from the callbacks above with decoded arguments.
Public Delegate Sub PDFEnumDocFontEventHandler(PDFFont As IntPtr, FontType As Integer, BaseFont As String, FontName As String, Embedded As Boolean, IsFormFont As Boolean, Flags As Integer, ByRef Cancel As Boolean)
''' <summary>
''' pdf_EnumFontsProc reads FamilyName as Unicode and PostScriptName and FilePath as single-byte
''' strings, and any of them can be Nothing when its pointer is zero.
''' </summary>
Public Delegate Sub PDFEnumFontEventHandler(FamilyName As String, PostScriptName As String, Style As Integer, BaseType As TFontBaseType, Embeddable As Boolean, FilePath As String, ByRef Cancel As Boolean)
''' <summary>
''' Same parameter list as PDFEnumFontEventHandler, so a single handler method can serve both
''' events.
''' </summary>
Public Delegate Sub PDFEnumFontExEventHandler(FamilyName As String, PostScriptName As String, Style As Integer, BaseType As TFontBaseType, Embeddable As Boolean, FilePath As String, ByRef Cancel As Boolean)
''' <summary>
''' LogLevel receives the library's ErrType; the error code is not passed, so a handler sees only
''' the message.
''' </summary>
Public Delegate Sub PDFErrorEventHandler(ErrorMsg As String, LogLevel As Integer, ByRef Cancel As Boolean)
''' <summary>
''' ProgressInfo and Exceeded arrive exactly as the library sent them.
''' </summary>
Public Delegate Sub PDFInitProgressEventHandler(ProgressInfo As Integer, Exceeded As Integer, ByRef Cancel As Boolean)
''' <summary>
''' Setting Modified to True makes pdf_OnPageBreakProc return -1 to the library.
''' </summary>
Public Delegate Sub PDFPageBreakEventHandler(X As Double, Y As Double, PageNum As Integer, ByRef Modified As Boolean)
''' <summary>
''' Setting Cancel to True makes pdf_Progress return -1, the non-zero result that asks the library
''' to stop.
''' </summary>
Public Delegate Sub PDFProgressEventHandler(ProgressInfo As Integer, Cur As Integer, Max As Integer, PageNum As Integer, ByRef Cancel As Boolean)
#End Region ' Delegates

#End Region ' Types


End Namespace ' TalveLio.DynaPDF
