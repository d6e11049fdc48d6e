' Read-only wrappers over the native PDF engine: nearly every method passes the instance handle
' m_Instance, or an object pointer it was given, to the matching native function and turns the raw
' result into managed types. Int32 flags become Boolean through <> 0, integer codes become enums
' through CType, and returned pointers become strings through the ToString overloads or arrays
' through Marshal.Copy, CopyIntPtrArray and CopyFloatArray. Structured results arrive in *_I
' structs that are copied field by field into the public ByRef type. On failure some methods reset
' that output while others leave it as passed in. GetOptimizeParams runs the other way and builds
' a native struct from managed parameters.
Imports System.Runtime.InteropServices

Namespace DynaPDF
Partial Public Class Modul_DynaPDF

    Public Function GetJavaScriptEx(Name As String, ByRef Script As String) As Boolean
        Dim u As Int32
        Dim p As IntPtr

        Dim Ret As Int32

        ' u receives the script length and Ret a flag that is handed to ToString with it. This
        ' method returns False when the native call returns a null pointer, for example when no
        ' script has the given name.
        p = pdfGetJavaScriptEx(m_Instance, Name, u, Ret)
        ' Script is assigned before the pointer is tested, so the caller gets the output of
        ' ToString even when the method then returns False.
        Script = ToString(p, u, Ret <> 0)

        Return Not IntPtr.Equals(p, IntPtr.Zero)
    End Function

    Public Function GetJavaScriptName(Handle As Integer) As String
        Dim u, p As Int32
        Dim ptr As IntPtr

        ' This uses the same convention as GetJavaScriptEx: u receives a length and p a flag that
        ' becomes the Boolean argument of ToString. Unlike that method, a null pointer is not
        ' reported here and only the converted string is returned.
        ptr = pdfGetJavaScriptName(m_Instance, Handle, u, p)

        Return ToString(ptr, u, p <> 0)
    End Function

    Public Function GetJPEGQuality() As Integer
        Dim Ret As Integer

        Ret = pdfGetJPEGQuality(m_Instance)

        Return Ret
    End Function

    Public Function GetLanguage() As String
        Dim Ret As IntPtr

        Ret = pdfGetLanguage(m_Instance)

        ' The two-argument ToString overload is used with a fixed False flag, because the native
        ' call supplies neither a length nor a flag.
        Return ToString(Ret, False)
    End Function

    Public Function GetLastTextPosX() As Double
        Dim Ret As Double

        ' This is one of four passthrough getters for the last text position. The Abs variants
        ' call their own native functions, so the plain and Abs pairs are read independently.
        Ret = pdfGetLastTextPosX(m_Instance)

        Return Ret
    End Function

    Public Function GetLastTextPosXAbs() As Double
        Dim Ret As Double

        Ret = pdfGetLastTextPosXAbs(m_Instance)

        Return Ret
    End Function

    Public Function GetLastTextPosY() As Double
        Dim Ret As Double

        Ret = pdfGetLastTextPosY(m_Instance)

        Return Ret
    End Function

    Public Function GetLastTextPosYAbs() As Double
        Dim Ret As Double

        Ret = pdfGetLastTextPosYAbs(m_Instance)

        Return Ret
    End Function

    Public Function GetLayerConfig(Index As Integer, ByRef Config As TPDFOCLayerConfig) As Boolean
        Dim u As TPDFOCLayerConfig_I
        Dim Ret As Boolean

        ' StructSize is filled with the marshalled size of the struct before the native call, the
        ' same pattern used before every *_I struct and public struct in this class that sets it.
        u.StructSize = Marshal.SizeOf(GetType(TPDFOCLayerConfig_I))
        Ret = pdfGetLayerConfig(m_Instance, Index, u) <> 0

        ' Config is written only on success, so a failed lookup leaves the caller's previous
        ' Intent, IsDefault and Name in place.
        If Ret Then
            Config.Intent = u.Intent
            Config.IsDefault = u.IsDefault <> 0
            ' The name arrives as two pointers plus a length, and all three go to the
            ' three-argument ToString overload.
            Config.Name = ToString(u.NameA, u.NameW, u.NameLen)
        End If

        Return Ret
    End Function

    Public Function GetLayerConfigCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetLayerConfigCount(m_Instance)

        Return Ret
    End Function

    Public Function GetLaunchAction(Handle As Integer, ByRef Action As TPDFLaunchAction) As Boolean
        Dim u As TPDFLaunchAction_I
        Dim Ret As Boolean

        u.StructSize = Marshal.SizeOf(GetType(TPDFLaunchAction_I))

        Ret = pdfGetLaunchAction(m_Instance, Handle, u) <> 0
        If Not Ret Then
            Return False
        End If

        Action.AppName = ToString(u.AppName, False)
        Action.DefDir = ToString(u.DefDir, False)
        ' File is copied as is without ToString, unlike AppName, DefDir, Operation and Parameter,
        ' which are converted from native pointers.
        Action.File = u.File
        Action.NewWindow = u.NewWindow
        Action.NextAction = u.NextAction
        Action.NextActionType = u.NextActionType
        Action.Operation = ToString(u.Operation, False)
        Action.Parameter = ToString(u.Parameter, False)

        Return True
    End Function

    Public Function GetLeading() As Double
        Dim Ret As Double

        Ret = pdfGetLeading(m_Instance)

        Return Ret
    End Function

    Public Function GetLineCapStyle() As TLineCapStyle
        Dim Ret As TLineCapStyle

        ' CType to an enum does no range check, so any integer the native call returns becomes a
        ' TLineCapStyle value even if no member has that number. The other enum getters in this
        ' class behave the same way.
        Ret = CType(pdfGetLineCapStyle(m_Instance), TLineCapStyle)

        Return Ret
    End Function

    Public Function GetLineJoinStyle() As TLineJoinStyle
        Dim Ret As TLineJoinStyle

        Ret = CType(pdfGetLineJoinStyle(m_Instance), TLineJoinStyle)

        Return Ret
    End Function

    Public Function GetLineWidth() As Double
        Dim Ret As Double

        Ret = pdfGetLineWidth(m_Instance)

        Return Ret
    End Function

    Public Function GetLinkHighlightMode() As THighlightMode
        Dim Ret As THighlightMode

        Ret = CType(pdfGetLinkHighlightMode(m_Instance), THighlightMode)

        Return Ret
    End Function

    Public Function GetLogMetafileSize(FileName As String, ByRef ARect As TRectL) As Boolean
        Dim Ret As Boolean

        ' ARect is passed by reference and filled directly by the native call. The Boolean result
        ' only reports whether that succeeded.
        Ret = pdfGetLogMetafileSize(m_Instance, FileName, ARect) <> 0

        Return Ret
    End Function

    Public Function GetLogMetafileSizeEx(ByRef Buffer As Byte(), ByRef ARect As TRectL) As Boolean
        Dim Ret As Boolean

        ' The byte array is handed over together with its own length. A Nothing Buffer raises
        ' NullReferenceException at Buffer.Length before any native call happens.
        Ret = pdfGetLogMetafileSizeEx(m_Instance, Buffer, Buffer.Length, ARect) <> 0

        Return Ret
    End Function

    Public Function GetMatrix(ByRef Matrix As TCTM) As Boolean
        Dim Ret As Boolean

        ' The caller's TCTM is filled in place by the native call; it is not copied from an
        ' intermediate struct.
        Ret = pdfGetMatrix(m_Instance, Matrix) <> 0

        Return Ret
    End Function

    Public Function GetMaxFieldLen(TxtField As Integer) As Integer
        Dim Ret As Integer

        Ret = pdfGetMaxFieldLen(m_Instance, TxtField)

        Return Ret
    End Function

    Public Function GetMeasureObj(MeasurePtr As IntPtr, ByRef Value As TPDFMeasure) As Boolean
        Dim Ret As Boolean
        Dim Data As TPDFMeasure_I

        Data.StructSize = Marshal.SizeOf(GetType(TPDFMeasure_I))

        ' This works on a measure object pointer instead of m_Instance, so it does not depend on
        ' the current document state.
        Ret = pdfGetMeasureObj(MeasurePtr, Data) <> 0
        If Not Ret Then
            Return False
        End If

        ' The two branches fill disjoint sets of fields. Fields belonging to the branch not taken
        ' keep whatever the caller passed in. The rectilinear branch copies each array with its
        ' own count field, for example Angles with AnglesCount.
        If Data.IsRectilinear <> 0 Then
            Value.IsRectilinear = True
            Value.Angles = CopyIntPtrArray(Data.Angles, Data.AnglesCount)
            Value.Area = CopyIntPtrArray(Data.Area, Data.AreaCount)
            Value.CXY = Data.CXY
            Value.Distance = CopyIntPtrArray(Data.Distance, Data.DistanceCount)
            Value.OriginX = Data.OriginX
            Value.OriginY = Data.OriginY
            ' R is built from two pointers and no length, using the two-pointer ToString overload.
            Value.R = ToString(Data.RA, Data.RW)
            Value.Slope = CopyIntPtrArray(Data.Slope, Data.SlopeCount)
            Value.x = CopyIntPtrArray(Data.x, Data.XCount)
            Value.y = CopyIntPtrArray(Data.y, Data.YCount)
        Else
            Value.Bounds = CopyFloatArray(Data.Bounds, Data.BoundCount)
            ' The DCS_* fields are written only when DCS_IsSet is nonzero. Otherwise DCS_IsSet and
            ' the other DCS values keep what Value already held.
            If Data.DCS_IsSet <> 0 Then
                Value.DCS_IsSet = True
                Value.DCS_Projected = Data.DCS_Projected <> 0
                Value.DCS_EPSG = Data.DCS_EPSG
                Value.DCS_WKT = ToString(Data.DCS_WKT, False)
            End If
            Value.GCS_Projected = Data.GCS_Projected <> 0
            Value.GCS_EPSG = Data.GCS_EPSG
            Value.GCS_WKT = ToString(Data.GCS_WKT, False)
            Value.GPTS = CopyFloatArray(Data.GPTS, Data.GPTSCount)
            Value.LPTS = CopyFloatArray(Data.LPTS, Data.LPTSCount)
            Value.PDU1 = ToString(Data.PDU1, False)
            Value.PDU2 = ToString(Data.PDU2, False)
            Value.PDU3 = ToString(Data.PDU3, False)
        End If

        Return Ret
    End Function

    Public Function GetMetaConvFlags() As Integer
        Dim Ret As Integer

        Ret = pdfGetMetaConvFlags(m_Instance)

        Return Ret
    End Function

    Public Function GetMetadata(ObjType As TMetadataObj, Handle As Integer, ByRef Buffer As Byte()) As Boolean
        Dim Ret As Boolean
        Dim Ptr As IntPtr
        Dim BufSize As Integer

        ' Ptr and BufSize are output parameters of the native call. The data is copied out of Ptr
        ' into a new managed array, so the result no longer refers to native memory.
        Ret = pdfGetMetadata(m_Instance, ObjType, Handle, Ptr, BufSize) <> 0
        If Ret Then
            ' A successful call with BufSize 0 still returns True but yields a Nothing Buffer. For
            ' BufSize 3, ReDim Buffer(2) makes three elements and Marshal.Copy fills all of them.
            If BufSize > 0 Then
                ReDim Buffer(BufSize - 1)
                Marshal.Copy(Ptr, Buffer, 0, BufSize)
            Else
                Buffer = Nothing
            End If
            Return True
        Else
            Buffer = Nothing
            Return False
        End If
    End Function

    Public Function GetMissingGlyphs() As UInt32()
        Dim Arr As UInt32()
        Dim Cnt As Integer
        Dim ptr As IntPtr

        ' Cnt receives the number of glyph values. A null pointer makes the method return Nothing
        ' rather than an empty array.
        ptr = pdfGetMissingGlyphs(m_Instance, Cnt)
        If IntPtr.Equals(IntPtr.Zero, ptr) Then
            Return Nothing
        End If

        ' ReDim with upper bound Cnt - 1 sizes the array to exactly Cnt elements. With a non-null
        ' pointer and Cnt 0, the bound is -1, which gives an empty array.
        ReDim Arr(Cnt - 1)

        ' The copy length is in bytes, 4 per UInt32. For Cnt 5, 20 bytes fill Arr(0) through
        ' Arr(4).
        pdfCopyMemUInt(ptr, Arr, 4 * Cnt)

        Return Arr
    End Function

    Public Function GetMiterLimit() As Double
        Dim Ret As Double

        Ret = pdfGetMiterLimit(m_Instance)

        Return Ret
    End Function

    Public Function GetMovieAction(Handle As Integer, ByRef Action As TPDFMovieAction) As Boolean
        Dim Ret As Boolean
        Dim A As TPDFMovieAction_I

        A = New TPDFMovieAction_I()
        A.StructSize = Marshal.SizeOf(GetType(TPDFMovieAction_I))

        Ret = pdfGetMovieAction(m_Instance, Handle, A) <> 0
        If Not Ret Then
            Return False
        End If

        Action.Annot = A.Annot
        ' The positions and scales are assigned element by element. Action.FWPosition and
        ' Action.FWScale must already hold at least two elements, or the indexing throws.
        Action.FWPosition(0) = A.FWPosition(0)
        Action.FWPosition(1) = A.FWPosition(1)
        Action.FWScale(0) = A.FWScale(0)
        Action.FWScale(1) = A.FWScale(1)

        Action.Mode = ToString(A.Mode, False)

        Action.NextAction = A.NextAction
        Action.NextActionType = A.NextActionType
        Action.Operation = ToString(A.Operation, False)
        Action.Rate = A.Rate
        Action.ShowControls = A.ShowControls <> 0
        Action.Synchronous = A.Synchronous <> 0
        ' Title comes from two pointers through the two-pointer ToString overload. Mode and
        ' Operation use the single-pointer form with a False flag.
        Action.Title = ToString(A.TitleA, A.TitleW)
        Action.Volume = A.Volume

        Return True
    End Function

    Public Function GetNamedAction(Handle As Integer, ByRef Action As TPDFNamedAction) As Boolean
        Dim Ret As Boolean
        Dim u As TPDFNamedAction_I

        u.StructSize = Marshal.SizeOf(GetType(TPDFNamedAction_I))

        Ret = pdfGetNamedAction(m_Instance, Handle, u) <> 0
        If Not Ret Then
            Return False
        End If

        Action.Name = ToString(u.Name, False)
        Action.NewWindow = u.NewWindow
        Action.NextAction = u.NextAction
        Action.NextActionType = u.NextActionType
        Action.Type = u.Type

        Return True
    End Function

    Public Function GetNamedDest(Index As Integer, ByRef Dest As TPDFNamedDest) As Boolean
        Dim u As TPDFNamedDest_I
        Dim Ret As Boolean

        ' No StructSize is set before this call, unlike GetNamedAction. u goes to the native side
        ' in its default state.
        Ret = pdfGetNamedDest(m_Instance, Index, u) <> 0
        If Not Ret Then
            Return False
        End If

        ' Name and DestFile each come from two pointers plus a length. DestPage, DestPos and
        ' DestType are copied unchanged.
        Dest.Name = ToString(u.NameA, u.NameW, u.NameLen)
        Dest.DestFile = ToString(u.DestFileA, u.DestFileW, u.DestFileLen)
        Dest.DestPage = u.DestPage
        Dest.DestPos = u.DestPos
        Dest.DestType = u.DestType

        Return True
    End Function

    Public Function GetNamedDestCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetNamedDestCount(m_Instance)

        Return Ret
    End Function

    Public Function GetNeedAppearance() As Boolean
        Dim Ret As Int32

        Ret = pdfGetNeedAppearance(m_Instance)

        Return Ret <> 0
    End Function

    Public Function GetNumberFormatObj(NumFmtPtr As IntPtr, ByRef Value As TPDFNumberFormat) As Boolean
        Dim Ret As Boolean
        Dim Data As TPDFNumberFormat_I

        Data.StructSize = Marshal.SizeOf(GetType(TPDFNumberFormat_I))

        ' This reads through the number format pointer rather than m_Instance. The five string
        ' fields are each built from a pointer pair such as PSA and PSW.
        Ret = pdfGetNumberFormatObj(NumFmtPtr, Data) <> 0
        If Not Ret Then
            Return False
        End If
        Value.C = Data.C
        Value.D = Data.D
        Value.f = Data.f
        Value.FD = Data.FD <> 0
        Value.O = Data.O
        Value.PS = ToString(Data.PSA, Data.PSW)
        Value.RD = ToString(Data.RDA, Data.RDW)
        Value.RT = ToString(Data.RTA, Data.RTW)
        Value.SS = ToString(Data.SSA, Data.SSW)
        Value.U = ToString(Data.UA, Data.UW)

        Return Ret
    End Function

    Public Function GetObjActionCount(ObjType As TObjType, ObjHandle As Integer) As Integer
        Dim Ret As Integer

        Ret = pdfGetObjActionCount(m_Instance, ObjType, ObjHandle)

        Return Ret
    End Function

    Public Function GetObjActions(ObjType As TObjType, ObjHandle As Integer, ByRef Actions As TPDFObjActions) As Integer
        Dim Ret As Integer

        Actions.StructSize = Marshal.SizeOf(GetType(TPDFObjActions))
        ' The public TPDFObjActions struct is passed directly, with no *_I intermediate. The
        ' native integer is returned as is, not reduced to a Boolean.
        Ret = pdfGetObjActions(m_Instance, ObjType, ObjHandle, Actions)

        Return Ret
    End Function

    Public Function GetObjEvent(IEvent As IntPtr, ByRef ObjEvent As TPDFObjEvent) As Boolean
        Dim Ret As Boolean

        ObjEvent.StructSize = Marshal.SizeOf(GetType(TPDFObjEvent))
        ' The event pointer is the only handle used, and ObjEvent is filled in place after its
        ' StructSize is set.
        Ret = pdfGetObjEvent(IEvent, ObjEvent) <> 0

        Return Ret
    End Function

    Public Function GetOCG(Handle As Integer, ByRef Value As TPDFOCG) As Boolean
        Dim Ret As Boolean

        Value.StructSize = Marshal.SizeOf(GetType(TPDFOCG))

        ' Value is filled directly by the native call. StructSize is set on the public struct
        ' itself because no *_I copy exists here.
        Ret = pdfGetOCG(m_Instance, Handle, Value) <> 0

        Return Ret
    End Function

    Public Function GetOCGContUsage(Handle As Integer, ByRef Value As TPDFOCGContUsage) As Boolean
        Dim Ret As Boolean

        Value.StructSize = Marshal.SizeOf(GetType(TPDFOCGContUsage))

        Ret = pdfGetOCGContUsage(m_Instance, Handle, Value) <> 0

        Return Ret
    End Function

    Public Function GetOCGCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetOCGCount(m_Instance)

        Return Ret
    End Function

    Public Function GetOCGUsageUserName(Handle As Integer, Index As Integer, ByRef Name As String) As Boolean
        Dim Ret As Boolean
        Dim ptr As IntPtr
        Dim cp1 As IntPtr

        ' Both outputs are IntPtr values, and the second one goes to the ToString overload that
        ' takes two pointers.
        Ret = pdfGetOCGUsageUserName(m_Instance, Handle, Index, ptr, cp1) <> 0
        If Ret Then
            Name = ToString(ptr, cp1)
            Return True
        Else
            ' On failure Name is reset to Nothing, so a caller never sees a stale name beside a
            ' False result.
            Name = Nothing
            Return False
        End If
    End Function

    Public Function GetOCHandle(OC As IntPtr) As Integer
        Dim Ret As Integer

        Ret = pdfGetOCHandle(OC)

        Return Ret
    End Function

    Public Function GetOCUINode(Node As IntPtr, OutNode As TPDFOCUINode) As IntPtr
        Dim u As TPDFOCUINode_I
        Dim Ret As IntPtr

        ' A zero Node passes Nothing for the struct and leaves OutNode untouched. Only the pointer
        ' returned by the native call goes back.
        If IntPtr.Equals(Node, IntPtr.Zero) Then
            Ret = pdfGetOCUINode(m_Instance, Node, Nothing)
        Else
            u = New TPDFOCUINode_I
            u.StructSize = Marshal.SizeOf(GetType(TPDFOCUINode_I))
            ' The fields of u are copied into OutNode right after this call without checking Ret.
            ' The returned pointer is the method's only result signal.
            Ret = pdfGetOCUINode(m_Instance, Node, u)

            OutNode.Label = ToString(u.LabelA, u.LabelW, u.LabelLength)
            OutNode.NewNode = u.NewNode <> 0
            OutNode.NextChild = u.NextChild
            OutNode.OCG = u.OCG
        End If

        Return Ret
    End Function

    Public Function GetOpacity() As Double
        Dim Ret As Double

        Ret = pdfGetOpacity(m_Instance)

        Return Ret
    End Function

    Public Function GetOrientation() As Integer
        Dim Ret As Integer

        Ret = pdfGetOrientation(m_Instance)

        Return Ret
    End Function

    Public Function GetOutputIntent(Index As Integer, ByRef Intent As TPDFOutputIntent) As Boolean
        Dim Ret As Boolean
        Dim A As TPDFOutputIntent_I

        A.StructSize = Marshal.SizeOf(GetType(TPDFOutputIntent_I))

        Ret = pdfGetOutputIntent(m_Instance, Index, A) <> 0
        If Not Ret Then
            Return False
        End If

        ' GetIntOutputIntent does the conversion from the *_I struct into Intent. It runs only
        ' after a successful native call.
        GetIntOutputIntent(A, Intent)

        Return Ret
    End Function

    Public Function GetOutputIntentCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetOutputIntentCount(m_Instance)

        Return Ret
    End Function

    Public Sub GetOptimizeParams(Parms As TOptimizeParams, IncludeCSArray As Boolean, ByRef Out As TOptimizeParams_I)
        ' Out is reset first, so a Nothing Parms returns the reset value and none of the fields
        ' below are set.
        Out = Nothing
        If Parms IsNot Nothing Then
            Out = New TOptimizeParams_I
            Out.StructSize = Marshal.SizeOf(GetType(TOptimizeParams_I))
            If Parms.ExcludeCS IsNot Nothing AndAlso Parms.ExcludeCS.Length > 0 Then
                ' This allocates four bytes per entry in unmanaged memory and copies the ExcludeCS
                ' values into it. The block is not freed in this method, so whoever passes Out to
                ' native code must release it with Marshal.FreeHGlobal. For three entries, 12
                ' bytes are allocated.
                Out.ExcludeCS = Marshal.AllocHGlobal(Parms.ExcludeCS.Length * 4)
                Marshal.Copy(Parms.ExcludeCS, 0, Out.ExcludeCS, Parms.ExcludeCS.Length)
                Out.ExcludeCSCount = Parms.ExcludeCS.Length
                If IncludeCSArray Then
                    ' The sign of ExcludeCSCount carries the IncludeCSArray choice. With three
                    ' entries the count becomes -3 when IncludeCSArray is True and stays 3
                    ' otherwise.
                    Out.ExcludeCSCount = -Out.ExcludeCSCount
                End If
            End If
            Out.Filter1Bit = Parms.Filter1Bit
            Out.FilterColor = Parms.FilterColor
            Out.FilterGray = Parms.FilterGray
            Out.Flags2 = Parms.Flags2
            Out.Flags3 = Parms.Flags3
            Out.Flags4 = Parms.Flags4
            Out.JP2KQuality = Parms.JP2KQuality
            Out.JPEGQuality = Parms.JPEGQuality
            Out.Min1BitRes = Parms.Min1BitRes
            Out.MinColorRes = Parms.MinColorRes
            Out.MinGrayRes = Parms.MinGrayRes
            Out.MinLineWidth = Parms.MinLineWidth
            Out.Res1BitImages = Parms.Res1BitImages
            Out.ResColorImages = Parms.ResColorImages
            Out.ResGrayImages = Parms.ResGrayImages
        End If
    End Sub

    Public Function GetPageAnnot(Index As Integer, ByRef Annot As TPDFAnnotation) As Boolean
        Dim u As TPDFAnnotation_I

        ' Failure is a zero result here, and Annot is reset to Nothing before returning False.
        If pdfGetPageAnnot(m_Instance, Index, u) = 0 Then
            Annot = Nothing
            Return False
        End If

        GetIntAnnot(u, Annot)

        Return True
    End Function

    Public Function GetPageAnnotCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetPageAnnotCount(m_Instance)

        Return Ret
    End Function

    Public Function GetPageAnnotEx(Index As Integer, ByRef Annot As TPDFAnnotationEx) As Boolean
        Dim u As TPDFAnnotationEx_I

        If pdfGetPageAnnotEx(m_Instance, Index, u) = 0 Then
            Annot = Nothing
            Return False
        End If

        GetIntAnnotEx(u, Annot)

        Return True
    End Function

    Public Function GetPageBBox(PagePtr As IntPtr, Boundary As TPageBoundary, ByRef BBox As TFltRect) As Boolean
        Dim Ret As Boolean

        Ret = pdfGetPageBBox(PagePtr, Boundary, BBox) <> 0

        Return Ret
    End Function

    Public Function GetPageCoords() As TPageCoord
        Dim Ret As TPageCoord

        Ret = CType(pdfGetPageCoords(m_Instance), TPageCoord)

        Return Ret
    End Function

    Public Function GetPageCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetPageCount(m_Instance)

        Return Ret
    End Function

    Public Function GetPageField(Index As Integer, ByRef Field As TPDFField) As Boolean
        Dim u As TPDFField_I

        ' This call treats only a negative result as failure, so 0 counts as success, unlike
        ' GetPageAnnot, where 0 means failure.
        If pdfGetPageField(m_Instance, Index, u) < 0 Then
            Field = Nothing
            Return False
        End If

        GetIntField(u, Field)

        Return True
    End Function

    Public Function GetPageFieldCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetPageFieldCount(m_Instance)

        Return Ret
    End Function

    Public Function GetPageFieldEx(Index As Integer, ByRef Field As TPDFFieldEx) As Boolean
        Dim u As TPDFFieldEx_I
        Dim Ret As Boolean

        u.StructSize = Marshal.SizeOf(GetType(TPDFFieldEx_I))

        Ret = pdfGetPageFieldEx(m_Instance, Index, u) <> 0
        ' On failure Field is left as the caller passed it, unlike GetPageField, which resets it
        ' to Nothing.
        If Not Ret Then
            Return False
        End If

        GetIntFieldEx(u, Field)

        Return True
    End Function

    Public Function GetPageHeight() As Double
        Dim Ret As Double

        Ret = pdfGetPageHeight(m_Instance)

        Return Ret
    End Function

    Public Function GetPageLabel(Index As Integer, ByRef Label As TPDFPageLabel) As Boolean
        Dim u As TPDFPageLabel_I
        Dim Ret As Boolean

        Ret = pdfGetPageLabel(m_Instance, Index, u) <> 0
        If Not Ret Then
            Return False
        End If

        Label.StartRange = u.StartRange
        Label.Format = u.Format
        Label.FirstPageNum = u.FirstPageNum
        ' Prefix is converted with an explicit length and a flag taken from PrefixUni.
        Label.Prefix = ToString(u.Prefix, u.PrefixLen, u.PrefixUni <> 0)

        Return Ret
    End Function

    Public Function GetPageLabelCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetPageLabelCount(m_Instance)

        Return Ret
    End Function

    Public Function GetPageLayout() As TPageLayout
        Dim Ret As TPageLayout

        Ret = CType(pdfGetPageLayout(m_Instance), TPageLayout)

        Return Ret
    End Function

    Public Function GetPageMode() As TPageMode
        Dim Ret As TPageMode

        Ret = CType(pdfGetPageMode(m_Instance), TPageMode)

        Return Ret
    End Function

    Public Function GetPageNum() As Integer
        Dim Ret As Integer

        Ret = pdfGetPageNum(m_Instance)

        Return Ret
    End Function

    Public Function GetPageObject(PageNum As Integer) As IntPtr
        Dim Ret As IntPtr

        ' The page pointer is handed back unchanged. GetPageBBox and GetPageOrientation take a
        ' page pointer instead of m_Instance.
        Ret = pdfGetPageObject(m_Instance, PageNum)

        Return Ret
    End Function

    Public Function GetPageOrientation(PagePtr As IntPtr) As Integer
        Dim Ret As Integer

        Ret = pdfGetPageOrientation(PagePtr)

        Return Ret
    End Function

    Public Function GetPageText(ByRef Stack As TPDFStack) As Boolean
        ' Stack is passed by reference and updated by the native call. Any nonzero result is
        ' reported as True.
        If pdfGetPageText(m_Instance, Stack) = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function GetPageWidth() As Double
        Dim Ret As Double

        Ret = pdfGetPageWidth(m_Instance)

        Return Ret
    End Function

    Public Function GetPDFInstance() As IntPtr
        ' This exposes the raw native handle that every m_Instance-based call in this class uses.
        Return m_Instance
    End Function

    Public Function GetPDFVersion() As Integer
        Dim Ret As Integer

        Ret = pdfGetPDFVersion(m_Instance)

        Return Ret
    End Function

    Public Function GetPDFVersionEx(ByRef Value As TPDFVersionInfo) As Boolean
        Dim u As TPDFVersionInfo_I
        Dim Ret As Boolean

        u = New TPDFVersionInfo_I
        u.StructSize = Marshal.SizeOf(GetType(TPDFVersionInfo_I))

        ' All version string fields come from single pointers converted with a False flag. Major,
        ' Minor, PDFAVersion and VersionConst are copied as numbers.
        Ret = pdfGetPDFVersionEx(m_Instance, u) <> 0
        If Ret Then
            Value.Major = u.Major
            Value.Minor = u.Minor
            Value.MainVer = ToString(u.MainVer, False)
            Value.SubVer = ToString(u.SubVer, False)
            Value.PDFAConformance = ToString(u.PDFAConformance, False)
            Value.PDFAVersion = u.PDFAVersion
            Value.PDFEVersion = ToString(u.PDFEVersion, False)
            Value.PDFVTModDate = ToString(u.PDFVTModDate, False)
            Value.PDFVTVersion = ToString(u.PDFVTVersion, False)
            Value.PDFXConformance = ToString(u.PDFXConformance, False)
            Value.PDFXVersion = ToString(u.PDFXVersion, False)
            Value.FXConfLevel = ToString(u.FXConfLevel, False)
            Value.FXDocName = ToString(u.FXDocName, False)
            Value.FXDocType = ToString(u.FXDocType, False)
            Value.FXVersion = ToString(u.FXVersion, False)
            Value.VersionConst = u.VersionConst
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetPrintSettings(ByRef Settings As TPDFPrintSettings) As Boolean
        Dim u As TPDFPrintSettings_I

        If pdfGetPrintSettings(m_Instance, u) = 0 Then
            Return False
        End If

        Settings.DuplexMode = u.DuplexMode
        Settings.NumCopies = u.NumCopies
        Settings.PickTrayByPDFSize = u.PickTrayByPDFSize
        Settings.PrintScaling = u.PrintScaling

        ' Each print range takes two integers, so the array holds twice the count. For
        ' PrintRangesCount 2, ReDim gives indices 0 to 3 and four values are copied. With a count
        ' of 0, Settings.PrintRanges keeps whatever it held.
        If u.PrintRangesCount > 0 Then
            ReDim Settings.PrintRanges(u.PrintRangesCount * 2 - 1)
            Marshal.Copy(u.PrintRanges, Settings.PrintRanges, 0, u.PrintRangesCount * 2)
        End If

        Return True
    End Function

    Public Function GetPtDataArray(PtData As IntPtr, Index As Integer, ByRef DataType As String, ByRef Values As Single()) As Boolean
        Dim Ret As Boolean
        Dim u, d As IntPtr
        Dim Float As Integer

        ' Both outputs are cleared before the call, so every False return leaves them Nothing.
        DataType = Nothing
        Values = Nothing

        Ret = pdfGetPtDataArray(PtData, Index, u, d, Float) <> 0
        If Not Ret Then
            Return False
        End If
        ' Float is the number of values, not a float. Fewer than two values make the method return
        ' False even though the native call succeeded. For Float 4, Values gets indices 0 to 3.
        If Float < 2 Then
            Return False
        End If
        DataType = ToString(u, False)
        ReDim Values(Float - 1)
        Marshal.Copy(d, Values, 0, Float)

        Return True
    End Function

    Public Function GetPtDataObj(PtData As IntPtr, ByRef Subtype As String, ByRef NumArrays As Integer) As Boolean
        Dim Ret As Boolean
        Dim p As IntPtr

        Subtype = Nothing
        ' Both outputs are cleared first. NumArrays is then passed straight to the native call,
        ' which fills it.
        NumArrays = 0

        Ret = pdfGetPtDataObj(PtData, p, NumArrays) <> 0
        If Not Ret Then
            Return False
        End If
        Subtype = ToString(p, False)

        Return True
    End Function

    Public Function GetRelFileNode(IRF As IntPtr, ByRef F As TPDFRelFileNode, Decompress As Boolean) As Boolean
        Dim u As TPDFRelFileNode_I
        Dim Ret As Boolean
        Dim p As IntPtr

        u.StructSize = Marshal.SizeOf(GetType(TPDFRelFileNode_I))
        ' Convert.ToInt32 maps the Boolean to 1 for True and 0 for False, which the native
        ' function takes as an integer.
        Ret = pdfGetRelFileNode(IRF, u, Convert.ToInt32(Decompress)) <> 0
        If Not Ret Then
            Return False
        End If
        p = IntPtr.Zero
        ' The embedded file data is copied only when its pointer is non-null, with BufSize bytes.
        ' Otherwise F.EF.Buffer is set to Nothing.
        If Not IntPtr.Equals(p, u.EF.Buffer) Then
            ReDim F.EF.Buffer(u.EF.BufSize - 1)
            Marshal.Copy(u.EF.Buffer, F.EF.Buffer, 0, u.EF.BufSize)
        Else
            F.EF.Buffer = Nothing
        End If
        F.EF.ColItem = u.EF.ColItem
        F.EF.Compressed = u.EF.Compressed <> 0
        F.EF.FileSize = u.EF.FileSize
        F.EF.IsURL = u.EF.IsURL <> 0
        p = IntPtr.Zero
        ' The checksum is copied as exactly 16 bytes when its pointer is non-null. When it is
        ' null, F.EF.CheckSum is not assigned and keeps its prior value.
        If Not IntPtr.Equals(p, u.EF.CheckSum) Then
            ReDim F.EF.CheckSum(15)
            Marshal.Copy(u.EF.CheckSum, F.EF.CheckSum, 0, 16)
        End If
        F.EF.CreateDate = ToString(u.EF.CreateDate, False)
        ' Desc, Name and UF pass their own flag fields to ToString. CreateDate, FileName, MIMEType
        ' and ModDate use a fixed False.
        F.EF.Desc = ToString(u.EF.Desc, u.EF.DescUnicode <> 0)
        F.EF.FileName = ToString(u.EF.FileName, False)
        F.EF.MIMEType = ToString(u.EF.MIMEType, False)
        F.EF.ModDate = ToString(u.EF.ModDate, False)
        F.EF.Name = ToString(u.EF.Name, u.EF.NameUnicode <> 0)
        F.EF.UF = ToString(u.EF.UF, u.EF.UFUnicode <> 0)
        F.Name = ToString(u.NameA, u.NameW)

        F.NextNode = u.NextNode

        Return True
    End Function

    Public Function GetResetAction(Handle As Integer, ByRef Value As TPDFResetFormAction) As Boolean
        Dim u As TPDFResetFormAction_I
        Dim Ret As Boolean

        u.StructSize = Marshal.SizeOf(GetType(TPDFResetFormAction_I))
        Ret = pdfGetResetAction(m_Instance, Handle, u) <> 0
        If Not Ret Then
            Return False
        End If
        ' The field handles are copied only for a positive count, and Value.Fields becomes Nothing
        ' otherwise. For FieldsCount 3, indices 0 to 2 are filled.
        If u.FieldsCount > 0 Then
            ReDim Value.Fields(u.FieldsCount - 1)
            Marshal.Copy(u.Fields, Value.Fields, 0, u.FieldsCount)
        Else
            Value.Fields = Nothing
        End If
        Value.Include = u.Include <> 0
        Value.NextAction = u.NextAction
        Value.NextActionType = u.NextActionType

        Return True
    End Function

    Public Function GetResolution() As Integer
        Dim Ret As Integer

        Ret = pdfGetResolution(m_Instance)

        Return Ret
    End Function

    Public Function GetSaveNewImageFormat() As Boolean
        Dim Ret As Int32

        Ret = pdfGetSaveNewImageFormat(m_Instance)

        Return Ret <> 0
    End Function

    Public Function GetSeparationInfo(ByRef Colorant As String, ByRef CS As TExtColorSpace) As Boolean
        Dim u As IntPtr
        Dim Ret As Int32

        Ret = pdfGetSeparationInfo(m_Instance, u, CS)
        If Ret = 0 Then
            Return False
        End If

        Colorant = ToString(u, False)

        Return True
    End Function

    Public Function GetSpaceWidth(IFont As IntPtr, FontSize As Double) As Double
        Dim Ret As Double

        Ret = fntGetSpaceWidth(IFont, FontSize)

        Return Ret
    End Function

    Public Function GetSigDict(ISignature As IntPtr, ByRef SigDict As TPDFSigDict) As Boolean
        Dim u As TPDFSigDict_I

        u.StructSize = Marshal.SizeOf(GetType(TPDFSigDict_I))
        If pdfGetSigDict(ISignature, u) = 0 Then
            Return False
        End If

        GetIntSigDict(u, SigDict)

        Return True
    End Function

    Public Function GetStrokeColor() As Integer
        Dim Ret As Integer

        Ret = pdfGetStrokeColor(m_Instance)

        Return Ret
    End Function

    Public Function GetSubmitAction(Handle As Integer, ByRef Value As TPDFSubmitFormAction) As Boolean
        Dim u As TPDFSubmitFormAction_I
        Dim Ret As Boolean

        u.StructSize = Marshal.SizeOf(GetType(TPDFSubmitFormAction_I))
        Ret = pdfGetSubmitAction(m_Instance, Handle, u) <> 0
        If Not Ret Then
            Return False
        End If

        Value.CharSet = ToString(u.CharSet, False)
        ' This uses the same count rule as GetResetAction: Fields is Nothing unless FieldsCount is
        ' positive.
        If u.FieldsCount > 0 Then
            ReDim Value.Fields(u.FieldsCount - 1)
            Marshal.Copy(u.Fields, Value.Fields, 0, u.FieldsCount)
        Else
            Value.Fields = Nothing
        End If
        Value.Flags = u.Flags
        Value.URL = ToString(u.URL, False)
        Value.NextAction = u.NextAction
        Value.NextActionType = u.NextActionType

        Return True
    End Function

    Public Function GetSysFontInfo(Handle As Integer, ByRef Value As TPDFSysFont) As Integer
        Dim u As TPDFSysFont_I
        Dim Ret As Integer

        u.StructSize = Marshal.SizeOf(GetType(TPDFSysFont_I))
        ' Unlike most getters here, this returns the native integer. A negative value goes back
        ' immediately and leaves Value untouched.
        Ret = pdfGetSysFontInfo(m_Instance, Handle, u)
        If Ret < 0 Then
            Return Ret
        End If

        ' A zero result with a null FamilyName counts as no entry: Value is reset and 0 is
        ' returned. p is never assigned, so it compares against IntPtr.Zero.
        If Ret = 0 Then
            Dim p As IntPtr

            If IntPtr.Equals(p, u.FamilyName) Then
                Value = Nothing
                Return 0
            End If
        End If
        Value.BaseType = u.BaseType
        Value.CIDOrdering = ToString(u.CIDOrdering, False)
        Value.CIDRegistry = ToString(u.CIDRegistry, False)
        Value.CIDSupplement = u.CIDSupplement
        Value.DataOffset = u.DataOffset
        ' FamilyName and FullName are converted with a True flag, while the CID strings use False.
        ' FilePath and PostScriptName come from pointer pairs.
        Value.FamilyName = ToString(u.FamilyName, True)
        Value.FilePath = ToString(u.FilePathA, u.FilePathW)
        Value.FileSize = u.FileSize
        Value.Flags = u.Flags
        Value.FullName = ToString(u.FullName, True)
        Value.Index = u.Index
        Value.IsFixedPitch = u.IsFixedPitch <> 0
        Value.Length1 = u.Length1
        Value.Length2 = u.Length2
        Value.PostScriptName = ToString(u.PostScriptNameA, u.PostScriptNameW)
        Value.Style = u.Style
        Value.UnicodeRange1 = u.UnicodeRange1
        Value.UnicodeRange2 = u.UnicodeRange2
        Value.UnicodeRange3 = u.UnicodeRange3
        Value.UnicodeRange4 = u.UnicodeRange4

        ' Any non-negative result reaches this point with Value filled, including 0 when
        ' FamilyName is non-null.
        Return Ret
    End Function

    Public Function GetTabLen() As Integer
        Dim Ret As Integer

        Ret = pdfGetTabLen(m_Instance)

        Return Ret
    End Function

    Public Function GetTemplCount() As Integer
        Dim Ret As Integer

        Ret = pdfGetTemplCount(m_Instance)

        Return Ret

    End Function

    Public Function GetTemplHandle() As Integer
        Dim Ret As Integer

        Ret = pdfGetTemplHandle(m_Instance)

        Return Ret
    End Function

    Public Function GetTemplHeight(Handle As Integer) As Double
        Dim Ret As Double

        Ret = pdfGetTemplHeight(m_Instance, Handle)

        Return Ret
    End Function

    Public Function GetTemplWidth(Handle As Integer) As Double
        Dim Ret As Double

        Ret = pdfGetTemplWidth(m_Instance, Handle)

        Return Ret
    End Function

    Public Function GetTextBBoxW(Text As String, ByRef BBox As TBBox) As Boolean
        Dim Ret As Boolean

        ' Len returns the number of UTF-16 characters and gives 0 for a Nothing Text, so a Nothing
        ' string is passed with length 0.
        Ret = pdfGetTextBBoxW(m_Instance, Text, Len(Text), BBox) <> 0

        Return Ret
    End Function

    Public Function GetTextDrawMode() As TDrawMode
        Dim Ret As TDrawMode

        Ret = CType(pdfGetTextDrawMode(m_Instance), TDrawMode)

        Return Ret
    End Function

    Public Function GetTextFieldValue(AField As Integer, ByRef Value As String, ByRef DefValue As String) As Boolean
        Dim len1, len2 As Integer
        Dim ptr1, ptr2 As IntPtr

        ' On failure both strings are reset to empty strings instead of Nothing.
        If pdfGetTextFieldValue(m_Instance, AField, ptr1, len1, ptr2, len2) = 0 Then
            Value = ""
            DefValue = ""
            Return False
        End If

        ' len1 and len2 are used only as flags for ToString through <> 0, not as character counts.
        Value = ToString(ptr1, len1 <> 0)
        DefValue = ToString(ptr2, len2 <> 0)

        Return True
    End Function

    Public Function GetTextRect(ByRef PosX As Double, ByRef PosY As Double, ByRef Width As Double, ByRef Height As Double) As Boolean
        Dim ret As Boolean

        ' All four values are filled by reference by the native call, and the Boolean reports only
        ' whether it succeeded.
        ret = pdfGetTextRect(m_Instance, PosX, PosY, Width, Height) <> 0

        Return ret
    End Function

    Public Function GetTextRise() As Double
        Dim Ret As Double

        Ret = pdfGetTextRise(m_Instance)

        Return Ret
    End Function

End Class
End Namespace
