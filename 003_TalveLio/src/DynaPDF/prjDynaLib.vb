' Declares the 32-bit integer enumerations, plain value structures and callback delegate
' signatures that the rest of the namespace shares; none of this code performs logic of its own.
' Most enumerations number their members consecutively from zero, while the flag enumerations use
' powers of two so that members can be combined with Or. The structures hold only public fields.
' Every delegate takes a pointer first and returns an Integer, so callbacks pass handles, pointers
' and numbers rather than managed objects.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.ConstrainedExecution
Imports Microsoft.Win32.SafeHandles
Imports System.Security
Imports System.Text.Encoding
Imports System.Windows.Forms

Namespace DynaPDF

#Region "Types"

#Region "Enumerations"

''' <summary>
''' Every enumeration here is declared As Integer, so each member is stored and passed as a 32-bit
''' value. Inserting or reordering a member renumbers the members after it.
''' </summary>
Public Enum T3DActivationType As Integer
	at3D_AppDefault = 0
	at3D_PageOpen = 1
	at3D_PageVisible = 2
	at3D_Explicit = 3
End Enum

Public Enum T3DDeActInstance As Integer
	di3D_AppDefault = 0
	di3D_UnInstantiated = 1
	di3D_Instantiated = 2
	di3D_Live = 3
End Enum

Public Enum T3DDeActivateType As Integer
	dt3D_AppDefault = 0
	dt3D_PageClosed = 1
	dt3D_PageInvisible = 2
	dt3D_Explicit = 3
End Enum

Public Enum T3DInstanceType As Integer
	it3D_AppDefault = 0
	it3D_Instantiated = 1
	it3D_Live = 2
End Enum

''' <summary>
''' lsNotSet is the last member, at 12, so a zero-initialized field holds lsArtwork rather than "not
''' set".
''' </summary>
Public Enum T3DLightingSheme As Integer
	lsArtwork = 0
	lsBlue = 1
	lsCAD = 2
	lsCube = 3
	lsDay = 4
	lsHard = 5
	lsHeadlamp = 6
	lsNight = 7
	lsNoLights = 8
	lsPrimary = 9
	lsRed = 10
	lsWhite = 11
	lsNotSet = 12
End Enum

Public Enum T3DNamedAction As Integer
	naDefault = 0
	naFirst = 1
	naLast = 2
	naNext = 3
	naPrevious = 4
End Enum

Public Enum T3DProjType As Integer
	pt3DOrthographic = 0
	pt3DPerspective = 1
End Enum

''' <summary>
''' rmNotSet sits at 15, after all the modes, so the default value 0 is rmBoundingBox rather than
''' "not set".
''' </summary>
Public Enum T3DRenderingMode As Integer
	rmBoundingBox = 0
	rmHiddenWireframe = 1
	rmIllustration = 2
	rmShadedIllustration = 3
	rmShadedVertices = 4
	rmShadedWireframe = 5
	rmSolid = 6
	rmSolidOutline = 7
	rmSolidWireframe = 8
	rmTransparent = 9
	rmTranspBBox = 10
	rmTranspBBoxOutline = 11
	rmTranspWireframe = 12
	rmVertices = 13
	rmWireframe = 14
	rmNotSet = 15
End Enum

Public Enum T3DScaleType As Integer
	st3DValue = 0
	st3DWidth = 1
	st3DHeight = 2
	st3DMin = 3
	st3DMax = 4
End Enum

Public Enum TAFDestObject As Integer
	adAnnotation = 0
	adCatalog = 1
	adField = 2
	adImage = 3
	adPage = 4
	adTemplate = 5
End Enum

Public Enum TAFRelationship As Integer
	arAssociated = 0
	arData = 1
	arSource = 2
	arSupplement = 3
	arAlternative = 4
	arFormData = 5
End Enum

Public Enum TActionType As Integer
	atGoTo = 0
	atGoToR = 1
	atHide = 2
	atImportData = 3
	atJavaScript = 4
	atLaunch = 5
	atMovie = 6
	atNamed = 7
	atRendition = 8
	atReset = 9
	atSetOCGState = 10
	atSound = 11
	atSubmit = 12
	atThread = 13
	atTransition = 14
	atURI = 15
	atGoTo3DView = 16
	atGoToE = 17
	atRichMediaExec = 18
End Enum

Public Enum TAnnotColor As Integer
	acBackColor = 0
	acBorderColor = 1
	acTextColor = 2
End Enum

''' <summary>
''' Apart from afNone, each member is a distinct power of two, so members combine with Or and are
''' tested with And. For example, afPrint Or afReadOnly gives 4 + 64 = 68.
''' </summary>
Public Enum TAnnotFlags As Integer
	afNone = 0
	afInvisible = 1
	afHidden = 2
	afPrint = 4
	afNoZoom = 8
	afNoRotate = 16
	afNoView = 32
	afReadOnly = 64
	afLocked = 128
	afToggleNoView = 256
	afLockedContents = 512
End Enum

''' <summary>
''' These are also bit flags, but they are not listed in value order: affNonPDFA_4e is 128 while the
''' three members after it are 16, 32 and 64. For example, affFormFields Or affSigFields gives 16 +
''' 64 = 80.
''' </summary>
Public Enum TAnnotFlattenFlags As Integer
	affNone = 0
	affUseViewState = 1
	affMarkupAnnots = 2
	affNonPDFA_1 = 4
	affNonPDFA_2 = 8
	affNonPDFA_4e = 128
	affFormFields = 16
	affUseFieldViewState = 32
	affSigFields = 64
	affKeepLinkAnnots = 4096
	affKeepFileAttach = 8192
	affKeepTextAnnots = 16384
	affKeepEmptySigFields = 32768
	affKeepUnsupportedAnnots = 65536
	affPreserveZOrder = 4194304
End Enum

Public Enum TAnnotIcon As Integer
	aiComment = 0
	aiHelp = 1
	aiInsert = 2
	aiKey = 3
	aiNewParagraph = 4
	aiNote = 5
	aiParagraph = 6
	aiUserDefined = 7
End Enum

Public Enum TAnnotState As Integer
	asNone = 0
	asAccepted = 1
	asRejected = 2
	asCancelled = 3
	asCompleted = 4
	asCreateReply = 5
End Enum

Public Enum TAnnotString As Integer
	asAuthor = 0
	asContent = 1
	asName = 2
	asSubject = 3
	asRichStyle = 4
	asRichText = 5
End Enum

Public Enum TAnnotType As Integer
	atCaret = 0
	atCircle = 1
	atFileLink = 2
	atFreeText = 3
	atHighlight = 4
	atInk = 5
	atLine = 6
	atPageLink = 7
	atPolygon = 8
	atPolyLine = 9
	atPopUp = 10
	atSquare = 11
	atSquiggly = 12
	atStamp = 13
	atStrikeOut = 14
	atText = 15
	atUnderline = 16
	atWebLink = 17
	atWidget = 18
	at3D = 19
	atSoundAnnot = 20
	atFileAttach = 21
	atRedact = 22
	atWatermark = 23
	atUnknown = 24
	atMovieAnnot = 25
	atPrinterMark = 26
	atProjection = 27
	atRichMedia = 28
	atScreen = 29
	atTrapNet = 30
End Enum

Public Enum TBaseEncoding As Integer
	beWinAnsi = 0
	beMacRoman = 1
	beMacExpert = 2
	beStandard = 3
End Enum

''' <summary>
''' bmNotSet is 0, so an unassigned blend mode reads as "not set", unlike the 3D lighting and
''' rendering enumerations.
''' </summary>
Public Enum TBlendMode As Integer
	bmNotSet = 0
	bmNormal = 1
	bmColor = 2
	bmColorBurn = 3
	bmColorDodge = 4
	bmDarken = 5
	bmDifference = 6
	bmExclusion = 7
	bmHardLight = 8
	bmHue = 9
	bmLighten = 10
	bmLuminosity = 11
	bmMultiply = 12
	bmOverlay = 13
	bmSaturation = 14
	bmScreen = 15
	bmSoftLight = 16
End Enum

Public Enum TBmkStyle As Integer
	bmsNormal = 0
	bmsItalic = 1
	bmsBold = 2
End Enum

Public Enum TBorderEffect As Integer
	beSolid = 0
	beCloudy1 = 1
	beCloudy2 = 2
End Enum

Public Enum TBorderStyle As Integer
	bsSolid = 0
	bsBevelled = 1
	bsInset = 2
	bsUnderline = 3
	bsDashed = 4
	bsUserDefined = 5
End Enum

Public Enum TBtnCaptionPos As Integer
	bcpCaptionOnly = 0
	bcpImageOnly = 1
	bcpCaptionBelow = 2
	bcpCaptionAbove = 3
	bcpCaptionRight = 4
	bcpCaptionLeft = 5
	bcpCaptionOver = 6
End Enum

Public Enum TButtonState As Integer
	bsUp = 0
	bsDown = 1
	bsRollOver = 2
End Enum

''' <summary>
''' Horizontal and vertical alignments share values: coLeft and coTop are both 0, and coRight and
''' coBottom are both 1. A stored value therefore cannot tell which axis it was meant for, and a
''' test such as = coTop is also true for coLeft.
''' </summary>
Public Enum TCellAlign As Integer
	coLeft = 0
	coTop = 0
	coRight = 1
	coBottom = 1
	coCenter = 2
End Enum

Public Enum TCellContType As Integer
	cctText = 0
	cctImage = 1
	cctTable = 2
	cctTemplate = 3
	cctAction = 4
End Enum

Public Enum TCellSide As Integer
	csLeft = 0
	csBottom = 1
	csRight = 2
	csTop = 3
End Enum

Public Enum TCheckBoxChar As Integer
	ccCheck = 0
	ccCircle = 1
	ccCross1 = 2
	ccCross2 = 3
	ccCross3 = 4
	ccCross4 = 5
	ccDiamond = 6
	ccSquare = 7
	ccStar = 8
End Enum

''' <summary>
''' cbUnknown is 0, so an uninitialized state reads as unknown rather than unchecked.
''' </summary>
Public Enum TCheckBoxState As Integer
	cbUnknown = 0
	cbChecked = 1
	cbUnChecked = 2
End Enum

#End Region ' Enumerations


#Region "Structures"
''' <summary>
''' Holds two corner coordinates in single precision; nothing here requires x1 to be below x2 or y1
''' to be below y2.
''' </summary>
Public Structure TBBox
	Public x1 As Single
	Public y1 As Single
	Public x2 As Single
	Public y2 As Single
End Structure
''' <summary>
''' Mixes value fields with the managed String Title. A default instance has DoOpen False, Style
''' bmsNormal and Title Nothing.
''' </summary>
Public Structure TBookmark
	Public Color As Integer
	Public DestPage As Integer
	Public DestPos As TPDFRect
	Public DestType As TDestType
	Public DoOpen As Boolean
	Public Parent As Integer
	Public Style As TBmkStyle
	Public Title As String
End Structure
Public Structure TCIDMetric
	Public Width As Single
	Public x As Single
	Public y As Single
End Structure
''' <summary>
''' Holds six doubles. Structure fields are laid out sequentially by default, so this declaration
''' order is their order in memory whenever the value is marshalled.
''' </summary>
Public Structure TCTM
	Public a As Double
	Public b As Double
	Public c As Double
	Public d As Double
	Public x As Double
	Public y As Double
End Structure
#End Region ' Structures


#Region "Delegates"
''' <summary>
''' The meaning of the returned Integer is set by whatever invokes the callback, as it is for every
''' delegate below.
''' </summary>
Public Delegate Function TApplyPattern(
    ByVal Data As System.IntPtr,
    ByVal Obj As System.IntPtr,
    ByVal Type As TPatternType,
    ByVal Pattern As System.IntPtr
    ) As Integer

Public Delegate Function TBeginLayer(
    ByVal Data As System.IntPtr,
    ByVal OC As System.IntPtr,
    ByVal Invisible As Integer
    ) As Integer

''' <summary>
''' Dict arrives with its length in DictLen, so the callee must read no more than DictLen from it.
''' Invisible is an Integer, not a Boolean.
''' </summary>
Public Delegate Function TBeginMarkedContent(
    ByVal Data As System.IntPtr,
    ByVal Type As TPDFMarkedContentType,
    ByVal Invisible As Integer,
    ByVal Dict As System.IntPtr,
    ByVal DictLen As Integer,
    ByVal IPDFObj As System.IntPtr
    ) As Integer

''' <summary>
''' BBox is passed ByRef, so the callee reads, and can change, the caller's rectangle. Matrix, XStep
''' and YStep arrive only as raw pointers.
''' </summary>
Public Delegate Function TBeginPattern(
    ByVal Data As System.IntPtr,
    ByVal Fill As Integer,
    ByVal Handle As Integer,
    ByVal Type As TPatternType,
    ByRef BBox As TPDFRect,
    ByVal Matrix As System.IntPtr,
    ByVal XStep As System.IntPtr,
    ByVal YStep As System.IntPtr
    ) As Integer

Public Delegate Function TBeginTemplate(
    ByVal Data As System.IntPtr,
    ByVal Obj As System.IntPtr,
    ByVal Handle As Integer,
    ByRef BBox As TPDFRect,
    ByVal Matrix As System.IntPtr
    ) As Integer

''' <summary>
''' The three Bezier callbacks differ in which control points they carry. This one gets x1,y1 plus
''' the end point x3,y3; TBezierTo2 gets x2,y2 plus x3,y3; and TBezierTo3 gets both control points
''' plus the end point.
''' </summary>
Public Delegate Function TBezierTo1(
    ByVal Data As System.IntPtr,
    ByVal Obj As System.IntPtr,
    ByVal x1 As Double,
    ByVal y1 As Double,
    ByVal x3 As Double,
    ByVal y3 As Double
    ) As Integer

Public Delegate Function TBezierTo2(
    ByVal Data As System.IntPtr,
    ByVal Obj As System.IntPtr,
    ByVal x2 As Double,
    ByVal y2 As Double,
    ByVal x3 As Double,
    ByVal y3 As Double
    ) As Integer

Public Delegate Function TBezierTo3(
    ByVal Data As System.IntPtr,
    ByVal Obj As System.IntPtr,
    ByVal x1 As Double,
    ByVal y1 As Double,
    ByVal x2 As Double,
    ByVal y2 As Double,
    ByVal x3 As Double,
    ByVal y3 As Double
    ) As Integer

#End Region ' Delegates

#End Region ' Types


End Namespace ' TalveLio.DynaPDF
