Imports System.Runtime.InteropServices
Imports System.Text

Namespace DynaPDF
Partial Public Class Modul_DynaPDF

    ''' <summary>
    ''' EnumDocFontsProc callback
    ''' </summary>
    ''' <param name="PDFFont">PDF Font handle</param>
    ''' <param name="FontType">Document font type</param>
    ''' <param name="BaseFont">Font base name</param>
    ''' <param name="FontName">The internal font name. May be empty if the font is not embedded!</param>
    ''' <param name="Embedded">Embedding state</param>
    ''' <param name="IsFormFont">True if this font is used in formular fields</param>
    ''' <param name="Flags">An combination of document font flags (see TEnumDocFontFlag)</param>
    ''' <param name="Cancel">Stop enumeration?</param>
    Public Event PDFEnumDocFont As PDFEnumDocFontEventHandler

    ''' <summary>
    ''' EnumFontsProc callback
    ''' </summary>
    ''' <param name="FamilyName">The full name of the font. May be empty if the font should not be embedded!</param>
    ''' <param name="PostScriptName">The PostScript name</param>
    ''' <param name="Style">Font style</param>
    ''' <param name="BaseType">Font base type</param>
    ''' <param name="Embeddable">Font may be embedded?</param>
    ''' <param name="FilePath">Full qualified filepath or empty if FamilyName is empty!</param>
    ''' <param name="Cancel">Stop enumeration?</param>
    Public Event PDFEnumFont As PDFEnumFontEventHandler

    ''' <summary>
    ''' EnumFontsProcEx callback
    ''' </summary>
    ''' <param name="FamilyName">The full name of the font. May be empty if the font should not be embedded!</param>
    ''' <param name="PostScriptName">The PostScript name</param>
    ''' <param name="Style">Font style</param>
    ''' <param name="BaseType">Font base type</param>
    ''' <param name="Embeddable">Font may be embedded?</param>
    ''' <param name="FilePath">Full qualified filepath or empty if FamilyName is empty!</param>
    ''' <param name="Cancel">Stop enumeration?</param>
    Public Event PDFEnumFontEx As PDFEnumFontExEventHandler

    ''' <summary>
    ''' Gibt Fehlermeldungen aus
    ''' </summary>
    ''' <param name="ErrorMsg">Fehlermeldung</param>
    ''' <param name="LogLevel">Fehlerlevel</param>
    ''' <param name="Cancel">Auf True setzen um die Verarbeitung abzubrechen</param>
    Public Event PDFError As PDFErrorEventHandler

    ''' <summary>
    ''' Wird aufgerufen während des Ladevorgangs
    ''' </summary>
    ''' <param name="ProgressInfo">Ladeinformation</param>
    ''' <param name="Exceeded">Überschreitungsflag</param>
    ''' <param name="Cancel">Auf True setzen um die Verarbeitung abzubrechen</param>
    Public Event PDFInitProgress As PDFInitProgressEventHandler

    ''' <summary>
    ''' Wird ausgelöst wenn die Anzahl der Elemente, die mit PDFDrawPathTo hinzugefügt wurden den
    ''' Schwellenwert überschreiten, welcher mit SetMaxPath angegeben wurde oder wenn eine neue
    ''' Seite eingefügt wurde und der Schwellenwert, den Sie mit PDFSetPageBreakMargin festgelegt
    ''' haben, unterschritten würde. Ein Aufruf der Methode End ist hier nicht erlaubt, wohl aber
    ''' die eine Ausgabe erzeugenden Methoden wie AddRasImage, AddImage, TextOut usw.
    ''' </summary>
    ''' <param name="X">X-Position</param>
    ''' <param name="Y">Y-Position</param>
    ''' <param name="PageNum">Derzeitige Seiten Nummer</param>
    ''' <param name="Modified">Auf True stellen um Änderungen anzuzeigen</param>
    Public Event PDFPageBreak As PDFPageBreakEventHandler

    ''' <summary>
    ''' Wird während der Verarbeitung aufgerufen
    ''' </summary>
    ''' <param name="ProgressInfo">Verarbeitungsmeldung</param>
    ''' <param name="Cur">Current</param>
    ''' <param name="Max">Maximum</param>
    ''' <param name="PageNum">Derzeitige Seitennummer</param>
    ''' <param name="Cancel">Auf True setzen um die Verarbeitung abzubrechen</param>
    Public Event PDFProgress As PDFProgressEventHandler

    ''' <summary>
    ''' Creates one native document instance. Every wrapper method below passes m_Instance, so this
    ''' object and that instance belong together for their whole lifetime.
    ''' </summary>
    Public Sub New()

        m_Instance = pdfNewPDF()

        ' A zero handle means the library could not create an instance. Throwing here ensures no
        ' object of this class ever exists with a zero m_Instance.
        If IntPtr.Zero.Equals(m_Instance) Then
            Throw New Exception("Out of Memory")
        End If

        ' Each delegate is kept in a field so it lives as long as this object. A delegate handed
        ' to native code only as a temporary could be garbage collected while the library still
        ' calls through its function pointer.
        m_AddrEnumFonts = New TEnumFontsProc(AddressOf pdf_EnumFontsProc)
        m_AddrEnumFontsEx = New TEnumFontsProcEx(AddressOf pdf_EnumFontsProcEx)
        ' TEnumFontsProc2 is bound to pdf_EnumDocFontsProc, not pdf_EnumFontsProc. The enumeration
        ' callbacks and the page break callback are created here but are not registered with the
        ' instance in this constructor.
        m_AddrEnumDocFonts = New TEnumFontsProc2(AddressOf pdf_EnumDocFontsProc)
        m_AddrErrorProc = New TErrorProc(AddressOf pdf_ErrorProc)
        m_AddrInitProgress = New TInitProgress(AddressOf pdf_InitProgress)
        m_AddrProgress = New TProgress(AddressOf pdf_Progress)
        m_AddrOnPageBreak = New TOnPageBreakProc(AddressOf pdf_OnPageBreakProc)

        ' The user data pointer is IntPtr.Zero. Because AddressOf binds each delegate to this
        ' instance, the callbacks reach the right object without using their Data argument.
        pdfSetOnErrorProc(m_Instance, IntPtr.Zero, m_AddrErrorProc)
        ' Both progress delegates go in one call. The initialization callback comes before the
        ' processing callback, and swapping them would route each library notification to the
        ' wrong event.
        pdfSetProgressProc(m_Instance, IntPtr.Zero, m_AddrInitProgress, m_AddrProgress)

    End Sub

    ''' <summary>
    ''' Forwards one font from the font enumeration to PDFEnumFontEx. With no handler attached,
    ''' RaiseEvent does nothing, Cancel stays False, and enumeration continues.
    ''' </summary>
    Private Function pdf_EnumFontsProcEx(Data As IntPtr,
                                         FamilyName As IntPtr,
                                         PostScriptName As IntPtr,
                                         Style As Integer,
                                         BaseType As TFontBaseType,
                                         Flags As TEnumFontProcFlags,
                                         FilePath As IntPtr) As Integer

        ' NullW is never changed, so PostScriptName is always decoded with False.
        Dim NullW = False
        ' Flags is a bit mask. The Unicode path bit decides how FilePath is decoded, and the
        ' embeddable bit becomes the Embeddable argument of the event.
        Dim Unicode = CBool(Flags And TEnumFontProcFlags.efpUnicodePath)
        Dim Embeddable = CBool(Flags And TEnumFontProcFlags.efpEmbeddable)
        Dim Cancel = False

        ' The second argument of ToString selects the decoding. FamilyName is always read with
        ' True, PostScriptName always with False, and FilePath follows the flag above.
        Dim Name1 = ToString(FamilyName, True)
        Dim Name2 = ToString(PostScriptName, NullW)
        Dim Name3 = ToString(FilePath, Unicode)

        RaiseEvent PDFEnumFontEx(Name1, Name2, Style, BaseType, Embeddable, Name3, Cancel)

        ' CInt(True) is -1 in Visual Basic, so a cancelled enumeration returns -1 and a continued
        ' one returns 0.
        Return CInt(Cancel)

    End Function

    ''' <summary>
    ''' Forwards one font used in the document to PDFEnumDocFont. PDFFont and Flags are passed on
    ''' unchanged.
    ''' </summary>
    Private Function pdf_EnumDocFontsProc(Data As IntPtr,
                                          PDFFont As IntPtr,
                                          FontType As Integer,
                                          BaseFont As IntPtr,
                                          FontName As IntPtr,
                                          Embedded As Integer,
                                          IsFormFont As Integer,
                                          Flags As Integer) As Integer

        ' NullW is never changed, so both names here are always decoded with False, never with the
        ' wide setting.
        Dim NullW = False
        Dim BaseFontS = ToString(BaseFont, NullW)
        Dim FontNameS = ToString(FontName, NullW)
        ' A Boolean without an initializer starts as False, so with no handler attached this
        ' callback returns 0.
        Dim Cancel As Boolean

        ' Embedded and IsFormFont become True for any nonzero value, not only for 1.
        RaiseEvent PDFEnumDocFont(PDFFont, FontType, BaseFontS, FontNameS, CBool(Embedded), CBool(IsFormFont), Flags, Cancel)

        ' Returns -1 when a handler set Cancel, otherwise 0.
        Return CInt(Cancel)

    End Function

    ''' <summary>
    ''' Bricht die Erstellung der Rastergrafik ab
    ''' </summary>
    ''' <param name="RasPtr">The pointer to the raster document returned by the NewTIFF or NewPage method.</param>
    Public Sub Abort(RasPtr As IntPtr)

        ' rasAbort takes only the raster pointer, not m_Instance, so it acts on the raster
        ' document returned by NewTIFF or NewPage.
        rasAbort(RasPtr)

    End Sub

    ''' <summary>
    ''' Compiles the alternate font list consisting of installed system fonts and the standard PDF fonts
    ''' </summary>
    ''' <param name="Handle">Handle to font list</param>
    ''' <param name="EnableSysFonts">Enables or disables the loading of system fonts</param>
    ''' <returns>If the font list could be compiled the property returns True; otherwise False</returns>
    ''' <remarks>
    ''' The ActivateAltFontList method evaluates all installed TrueType and OpenType fonts as well
    ''' as the standard PRF fonts. In contrast to the EnumFonts method it only evaluates the
    ''' properties needed for the font mapping. Existing entries in a font list are destroyed when
    ''' the ActivateAltFontList method is called again or if the FreeFontList method is invoked.
    ''' </remarks>
    Public Function ActivateAltFontList(Handle As Integer, EnableSysFonts As Boolean) As Boolean

        ' Convert.ToInt32 sends 1 or 0. Any nonzero result from the library counts as success.
        Return pdfActivateAltFontList(m_Instance, Handle, Convert.ToInt32(EnableSysFonts)) <> 0

    End Function

    ''' <summary>
    ''' Add an action to a object
    ''' </summary>
    ''' <param name="ObjType">Object type (oaText, oaPage, oaField, oaBtnImage)</param>
    ''' <param name="ObjEvent">Event type (see TObjEvent)</param>
    ''' <param name="ActHandle">Handle to the action</param>
    ''' <param name="ObjHandle">Handle to the object (not with oaBtnImage and oaPage!)</param>
    ''' <returns>Raises an exception in the case of an error</returns>
    Public Function AddActionToObj(ObjType As TObjType, ObjEvent As TObjEvent, ActHandle As Integer, ObjHandle As Integer) As Integer

        Return pdfAddActionToObj(m_Instance, ObjType, ObjEvent, ActHandle, ObjHandle)

    End Function

    ''' <summary>
    ''' Fügt eine Anmerkung zu einer schon eingefügten Seite hinzu
    ''' </summary>
    ''' <param name="PageNum">Seitennummer, zu der die Anmerkung hinzugefügt werden soll</param>
    ''' <param name="Handle">Handle zu der Anmerkung</param>
    ''' <returns>Gibt das Objekthandle für die hinzugefügte Anmerkung zurück. Gibt -1 als Fehler zurück - call pdf_GetLastErrorMsg.</returns>
    Public Function AddAnnotToPage(PageNum As Integer, Handle As Integer) As Integer

        Return pdfAddAnnotToPage(m_Instance, PageNum, Handle)

    End Function

    ''' <summary>
    ''' Begins an article thread and creates its first bead. Continues an article thread from a
    ''' previous page. The first bead in the document should be the one whose rectangle is highest on
    ''' its page; hence the current text position should be near the top of the page.
    ''' </summary>
    ''' <param name="PosX">X-Koordinate der Rechteckposition</param>
    ''' <param name="PosY">Y-Koordinate der Rechteckposition</param>
    ''' <param name="Width">Welte des Kästchens</param>
    ''' <param name="Height">Höhe des Kästchens</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddArticle(PosX As Double, PosY As Double, Width As Double, Height As Double) As Boolean

        ' CBool treats any nonzero native result as success.
        Return CBool(pdfAddArticle(m_Instance, PosX, PosY, Width, Height))

    End Function

    ''' <summary>
    ''' Diese Methode fügt ein Lesezeichen ein
    ''' </summary>
    ''' <param name="Title">Text für das Lesezeichen.</param>
    ''' <param name="Parent">Eltern-Lesezeichen (wenn 0 ist, wird das Lesezeichen als oberste Ebene des Baumes eingefügt)</param>
    ''' <param name="DestPage">Seitennummer, auf der das Lesezeichen zeigt.</param>
    ''' <param name="DoOpen">Wenn True, dann wird Lesezeichen als geöffnet markiert</param>
    ''' <returns>Gibt ein Lesezeichenhandle zurück</returns>
    Public Function AddBookmark(Title As String, Parent As Integer, DestPage As Integer, DoOpen As Boolean) As Integer

        ' The unsuffixed overload uses the W entry point, exactly like AddBookmarkW. CInt passes
        ' -1 for a True DoOpen, not 1.
        Return pdfAddBookmarkW(m_Instance, Title, Parent, DestPage, CInt(DoOpen))

    End Function

    ''' <summary>
    ''' Diese Methode fügt ein Lesezeichen ein
    ''' </summary>
    ''' <param name="Title">Text für das Lesezeichen. Singlebyte Kodierung.</param>
    ''' <param name="Parent">Eltern-Lesezeichen (wenn 0 ist, wird das Lesezeichen als oberste Ebene des Baumes eingefügt)</param>
    ''' <param name="DestPage">Seitennummer, auf der das Lesezeichen zeigt.</param>
    ''' <param name="DoOpen">Wenn True, dann wird Lesezeichen als geöffnet markiert</param>
    ''' <returns>Gibt ein Lesezeichenhandle zurück</returns>
    Public Function AddBookmarkA(Title As String, Parent As Integer, DestPage As Integer, DoOpen As Boolean) As Integer

        ' Title goes through the A entry point, so it can only carry what the single-byte encoding
        ' can represent.
        Return pdfAddBookmarkA(m_Instance, Title, Parent, DestPage, CInt(DoOpen))

    End Function

    ''' <summary>
    ''' Diese Methode fügt ein Lesezeichen ein
    ''' </summary>
    ''' <param name="Title">Text für das Lesezeichen. Kodierung ist Unicode.</param>
    ''' <param name="Parent">Eltern-Lesezeichen (wenn 0 ist, wird das Lesezeichen als oberste Ebene des Baumes eingefügt)</param>
    ''' <param name="DestPage">Seitennummer, auf der das Lesezeichen zeigt.</param>
    ''' <param name="DoOpen">Wenn True, dann wird Lesezeichen als geöffnet markiert</param>
    ''' <returns>Gibt ein Lesezeichenhandle zurück</returns>
    Public Function AddBookmarkW(Title As String, Parent As Integer, DestPage As Integer, DoOpen As Boolean) As Integer

        Return pdfAddBookmarkW(m_Instance, Title, Parent, DestPage, CInt(DoOpen))

    End Function

    ''' <summary>
    ''' This function inserts a bookmark into a PDF page.
    ''' </summary>
    ''' <param name="Title">Pointer to the text which should be displayed in the bookmark.</param>
    ''' <param name="Parent">Handle to the parent bookmark. If 0 is specified the bookmark will be inserted at the root level of the tree.</param>
    ''' <param name="NamedDest">Handle to the named destination or 0 if the bookmark does not refer to any named destination.</param>
    ''' <param name="DoOpen">Specifies if the bookmark should be marked as opened or not.</param>
    ''' <returns>The function returns the bookmark handle. An assigned named destination may be deleted if the bookmark will be removed from the outline.</returns>
    ''' <remarks>The assigned name destination of a bookmark may be deleted if the bookmark was removed from the outline list.</remarks>
    Public Function AddBookmarkEx(Title As String, Parent As Integer, NamedDest As Integer, DoOpen As Integer) As Integer

        ' The unsuffixed overload uses the W entry point. DoOpen is an Integer here and is passed
        ' on unconverted, unlike AddBookmark, which converts a Boolean.
        Return pdfAddBookmarkExW(m_Instance, Title, Parent, NamedDest, DoOpen)

    End Function

    ''' <summary>
    ''' This function inserts a bookmark into a PDF page.
    ''' </summary>
    ''' <param name="Title">Pointer to the text which should be displayed in the bookmark.</param>
    ''' <param name="Parent">Handle to the parent bookmark. If 0 is specified the bookmark will be inserted at the root level of the tree.</param>
    ''' <param name="NamedDest">Handle to the named destination or 0 if the bookmark does not refer to any named destination.</param>
    ''' <param name="DoOpen">Specifies if the bookmark should be marked as opened or not.</param>
    ''' <returns>The function returns the bookmark handle. An assigned named destination may be deleted if the bookmark will be removed from the outline.</returns>
    ''' <remarks>The assigned name destination of a bookmark may be deleted if the bookmark was removed from the outline list.</remarks>
    Public Function AddBookmarkExA(Title As String, Parent As Integer, NamedDest As Integer, DoOpen As Integer) As Integer

        Return pdfAddBookmarkExA(m_Instance, Title, Parent, NamedDest, DoOpen)

    End Function

    ''' <summary>
    ''' This function inserts a bookmark into a PDF page.
    ''' </summary>
    ''' <param name="Title">Pointer to the text which should be displayed in the bookmark.</param>
    ''' <param name="Parent">Handle to the parent bookmark. If 0 is specified the bookmark will be inserted at the root level of the tree.</param>
    ''' <param name="NamedDest">Handle to the named destination or 0 if the bookmark does not refer to any named destination.</param>
    ''' <param name="DoOpen">Specifies if the bookmark should be marked as opened or not.</param>
    ''' <returns>The function returns the bookmark handle. An assigned named destination may be deleted if the bookmark will be removed from the outline.</returns>
    ''' <remarks>The assigned name destination of a bookmark may be deleted if the bookmark was removed from the outline list.</remarks>
    Public Function AddBookmarkExW(Title As String, Parent As Integer, NamedDest As Integer, DoOpen As Integer) As Integer

        Return pdfAddBookmarkExW(m_Instance, Title, Parent, NamedDest, DoOpen)

    End Function

    ''' <summary>
    ''' This function inserts a bookmark into a PDF page and assigns it to a named destination.
    ''' </summary>
    ''' <param name="Title">Text which should be displayed in the bookmark.</param>
    ''' <param name="Parent">Handle to the parent bookmark. If 0 is specified the bookmark will be inserted at the root level of the tree.</param>
    ''' <param name="NamedDest">Name of the destination or an empty string if the bookmark does not refer to any named destination.</param>
    ''' <param name="Unicode">Specifies if the string may contain Unicode characters.</param>
    ''' <param name="DoOpen">Specifies if the bookmark should be marked as opened or not.</param>
    ''' <returns>The bookmark handle. An assigned named destination may be deleted when the bookmark will be removed from the outline and it was assigned to that destination by the AddBookmarkEx2 functions.</returns>
    ''' <remarks>The name destination will only be deleted when the handle was created by this method and no other bookmark references to it by AddBookmarkEx or AddBookmarkEx2.</remarks>
    Public Function AddBookmarkEx2(Title As String, Parent As Integer, NamedDest As String, Unicode As Boolean, DoOpen As Boolean) As Integer

        Dim RetVal As Integer

        If Unicode Then
            ' The entry point suffix gives the Title encoding first and the NamedDest encoding
            ' second. Unicode only switches the NamedDest side, and the explicit 1 or 0 flag
            ' matches the chosen entry point.
            RetVal = pdfAddBookmarkEx2WW(m_Instance, Title, Parent, NamedDest, 1, CInt(DoOpen))

        Else
            ' Title still goes through a W entry point here. Only NamedDest changes encoding when
            ' Unicode is False.
            RetVal = pdfAddBookmarkEx2WA(m_Instance, Title, Parent, NamedDest, 0, CInt(DoOpen))

        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' This function inserts a bookmark into a PDF page and assigns it to a named destination.
    ''' </summary>
    ''' <param name="Title">Text which should be displayed in the bookmark As AnsiString.</param>
    ''' <param name="Parent">Handle to the parent bookmark. If 0 is specified the bookmark will be inserted at the root level of the tree.</param>
    ''' <param name="NamedDest">Name of the destination or an empty string if the bookmark does not refer to any named destination.</param>
    ''' <param name="Unicode">Specifies if the string may contain Unicode characters.</param>
    ''' <param name="DoOpen">Specifies if the bookmark should be marked as opened or not.</param>
    ''' <returns>The bookmark handle. An assigned named destination may be deleted when the bookmark will be removed from the outline and it was assigned to that destination by the AddBookmarkEx2 functions.</returns>
    ''' <remarks>The name destination will only be deleted when the handle was created by this method and no other bookmark references to it by AddBookmarkEx or AddBookmarkEx2.</remarks>
    Public Function AddBookmarkEx2A(Title As String, Parent As Integer, NamedDest As String, Unicode As Boolean, DoOpen As Boolean) As Integer

        Dim RetVal As Integer

        If Unicode Then
            ' In this overload Title always goes through an A entry point, and Unicode only
            ' selects how NamedDest is passed.
            RetVal = pdfAddBookmarkEx2AW(m_Instance, Title, Parent, NamedDest, 1, CInt(DoOpen))

        Else
            RetVal = pdfAddBookmarkEx2AA(m_Instance, Title, Parent, NamedDest, 0, CInt(DoOpen))

        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' This function inserts a bookmark into a PDF page and assigns it to a named destination.
    ''' </summary>
    ''' <param name="Title">Text which should be displayed in the bookmark As UnicodeString.</param>
    ''' <param name="Parent">Handle to the parent bookmark. If 0 is specified the bookmark will be inserted at the root level of the tree.</param>
    ''' <param name="NamedDest">Name of the destination or an empty string if the bookmark does not refer to any named destination.</param>
    ''' <param name="Unicode">Specifies if the string may contain Unicode characters.</param>
    ''' <param name="DoOpen">Specifies if the bookmark should be marked as opened or not.</param>
    ''' <returns>The bookmark handle. An assigned named destination may be deleted when the bookmark will be removed from the outline and it was assigned to that destination by the AddBookmarkEx2 functions.</returns>
    ''' <remarks>The name destination will only be deleted when the handle was created by this method and no other bookmark references to it by AddBookmarkEx or AddBookmarkEx2.</remarks>
    Public Function AddBookmarkEx2W(Title As String, Parent As Integer, NamedDest As String, Unicode As Boolean, DoOpen As Boolean) As Integer

        Dim RetVal As Integer

        If Unicode Then
            ' Same routing as AddBookmarkEx2. The W overload and the unsuffixed overload call the
            ' same entry points.
            RetVal = pdfAddBookmarkEx2WW(m_Instance, Title, Parent, NamedDest, 1, CInt(DoOpen))

        Else
            RetVal = pdfAddBookmarkEx2WA(m_Instance, Title, Parent, NamedDest, 0, CInt(DoOpen))

        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Das Bild welches als erhöht angezeigt werden soll, wird auf der derzeitigen Seite eingefügt. Diese Methode muß beim Ausgabemodus gaHide aufgerufen werden.
    ''' </summary>
    ''' <param name="BtnHandle">Ein Handle zu einem Button</param>
    ''' <param name="State">Ungerader Wert (1,3,5...) für bsUp
    ''' Gerader Wert (2,4,6...) für bsDown
    ''' Ungerader Wert (1,3,5...) für bsUp + bsRollover
    ''' Gerader Wert (2,4,6...) für bsUp + bsRollover
    ''' </param>
    ''' <param name="Caption">Eine Beschriftung zu dem Bild</param>
    ''' <param name="ImgFile">Das Bild im Joint Photographic Experts Group (JPEG, JFIF)-Format</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddButtonImage(BtnHandle As Integer, State As TButtonState, Caption As String, ImgFile As String) As Boolean

        Return pdfAddButtonImage(m_Instance, BtnHandle, State, Caption, ImgFile)

    End Function

    ''' <summary>
    ''' Alternative zu pdf_AddButtonImage. Dieser Methode wird der Id eines Bildes, der von pdf_AddImage zurückgegeben wird, übergeben.
    ''' Für mehr Informationen siehe pdf_AddButtonImage.
    ''' </summary>
    ''' <param name="BtnHandle">Ein Handle zu einem Button</param>
    ''' <param name="Caption">Eine Beschriftung zu dem Bild</param>
    ''' <param name="hBitmap">Der Id eines Bildes, der von pdf_AddImage zurückgegeben wird</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddButtonImageEx(BtnHandle As Integer, State As TButtonState, Caption As String, hBitmap As IntPtr) As Boolean

        ' hBitmap is passed as a raw pointer. Its memory must stay valid for the duration of the
        ' call.
        Return pdfAddButtonImageEx(m_Instance, BtnHandle, State, Caption, hBitmap)

    End Function

    ''' <summary>
    ''' Alternative zu pdf_AddButtonImage. Dieser Methode wird der Id eines Bildes, der von pdf_AddImage zurückgegeben wird, übergeben.
    ''' Für mehr Informationen siehe pdf_AddButtonImage.
    ''' </summary>
    ''' <param name="BtnHandle">Ein Handle zu einem Button</param>
    ''' <param name="Caption">Eine Beschriftung zu dem Bild</param>
    ''' <param name="Buffer">Der Id eines Bildes, der von pdf_AddImage zurückgegeben wird</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddButtonImageEx2(BtnHandle As Integer, State As TButtonState, Caption As String, ByRef Buffer As Byte()) As Boolean

        ' The size comes from Buffer.Length, so it always matches the array. A Nothing buffer
        ' throws on Length before the library is reached. Buffer is ByRef but is not reassigned
        ' here.
        Return pdfAddButtonImageEx2(m_Instance, BtnHandle, State, Caption, Buffer, Buffer.Length)

    End Function

    ''' <summary>
    ''' For a raw pointer the caller supplies Length, and it is passed on unchecked. It must
    ''' describe the memory at Buffer.
    ''' </summary>
    Public Function AddButtonImageEx2(BtnHandle As Integer, State As TButtonState, Caption As String, Buffer As IntPtr, Length As Integer) As Boolean

        ' The pointer overload uses a separate entry point from the array overload above.
        Return pdfAddButtonImageEx2I(m_Instance, BtnHandle, State, Caption, Buffer, Length)

    End Function

    ''' <summary>
    ''' Setzt die vorige Ausgabe fort. Return wird korrekt interpretiert, genauso \b, r, t und \f
    ''' Es ist eine leicht modifizierte Version der Methode TextOut. ContinueText wird wahrscheinich bei der Verarbeitung von HTML verwendet
    ''' </summary>
    ''' <param name="AText">Der Text, die Ausgabe verlängert. Kodierung ist Unicode.</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddContinueText(AText As String) As Boolean

        ' The unsuffixed overload uses the W entry point, the same as AddContinueTextW.
        Return pdfAddContinueTextW(m_Instance, AText)

    End Function

    ''' <summary>
    ''' Setzt die vorige Ausgabe fort. Return wird korrekt interpretiert, genauso \b, r, t und \f
    ''' Es ist eine leicht modifizierte Version der Methode TextOut. ContinueText wird wahrscheinich bei der Verarbeitung von HTML verwendet
    ''' </summary>
    ''' <param name="AText">Der Text, die Ausgabe verlängert. Singlebyte Kodierung.</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddContinueTextA(AText As String) As Boolean

        ' AText goes through the A entry point, so it is limited to the single-byte encoding.
        Return pdfAddContinueTextA(m_Instance, AText)

    End Function

    ''' <summary>
    ''' Setzt die vorige Ausgabe fort. Return wird korrekt interpretiert, genauso \b, r, t und \f
    ''' Es ist eine leicht modifizierte Version der Methode TextOut. ContinueText wird wahrscheinich bei der Verarbeitung von HTML verwendet
    ''' </summary>
    ''' <param name="AText">Der Text, die Ausgabe verlängert. Kodierung ist Unicode.</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddContinueTextW(AText As String) As Boolean

        Return pdfAddContinueTextW(m_Instance, AText)

    End Function

    ''' <summary>
    ''' Process Colorant Zuordnung einem DeviceN-Farbraum hinzufügen. Es ist dabei zu beachten, dass PDF/A4-Anforderungen
    ''' Da PDF/A-4 DeviceN - Support bietet, sollten Sie diese Methode nicht für jeden PDF/A-Modus verwenden. Für PDF / A-1 oder 2 können Sie diese Methode nur dann verwenden, wenn Sie auch über eine Ausgabeintention für
    ''' nicht gleichzeitig funktionieren.
    ''' </summary>
    ''' <param name="DeviceNCS">The value of DeviceNCS can be a value previously returned by AddColorSpaceArray or AddAltColorSpace</param>
    ''' <param name="Colorants">The colorant names which will be mapped to the process color space</param>
    ''' <param name="NumColorants">The count of colorants</param>
    ''' <param name="ProcessCS">As a ProcessCS you can submit csDeviceCMYK, csDeviceRGB, csDeviceGray, csCIEXYZ, csCIELAB, csICCBased, csCalRGB and csCalGray</param>
    ''' <param name="Handle">If the process color space is csICCBased then specify the handle to the ICC profile which is used for the process color space mapping. In all other cases you can specify 0 or just omit the parameter</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddDeviceNProcessColorants(DeviceNCS As Integer, Colorants As String(), NumColorants As Integer, ProcessCS As TExtColorSpace, Handle As Integer) As Boolean

        ' NumColorants is passed separately and is not compared with Colorants.Length here. It
        ' must not exceed the array length.
        Return pdfAddDeviceNProcessColorants(m_Instance, DeviceNCS, Colorants, NumColorants, ProcessCS, Handle)

    End Function

    ''' <summary>
    ''' DeviceN Colros mit Separations verknüpfen. Es ist dabei zu beachten, dass PDF/A4-Anforderungen
    ''' Da PDF/A-4 DeviceN - Support bietet, sollten Sie diese Methode nicht für jeden PDF/A-Modus verwenden. Für PDF / A-1 oder 2 können Sie diese Methode nur dann verwenden, wenn Sie auch über eine Ausgabeintention für
    ''' nicht gleichzeitig funktionieren.
    ''' </summary>
    ''' <param name="DeviceNCS">The value of DeviceNCS can be a value previously returned by AddColorSpaceArray or AddAltColorSpace</param>
    ''' <param name="Colorants">The colorant names which will be mapped to the process color space</param>
    ''' <param name="SeparationCS">The value of DeviceNCS can be a value previously returned by AddColorSpaceArray or AddAltColorSpace</param>
    ''' <param name="NumColorants">The count of colorants</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddDeviceNSeparations(DeviceNCS As Integer, Colorants As String(), SeparationCS As Integer(), NumColorants As Integer) As Boolean

        ' One count covers both arrays. Colorants and SeparationCS must each hold at least
        ' NumColorants entries.
        Return pdfAddDeviceNSeparations(m_Instance, DeviceNCS, Colorants, SeparationCS, NumColorants)

    End Function

    ''' <summary>
    ''' Add a document part node to the document parts tree
    ''' </summary>
    ''' <param name="Parent">Parent node. Pass 0 if you want to add the node to the root node.</param>
    ''' <param name="FirstPage">First page number of the part</param>
    ''' <param name="LastPage">Last page number of the part. Use -1 if the part refers up to the last page.</param>
    ''' <param name="DPM">Your own defined metadata for the part. Pass in an empty string if you just want to create a structure node.</param>
    ''' <returns>The function returns a node handle otherwise it returns -1.</returns>
    ''' <remarks>You may pass in markup which becomes the DPM element of a document part. You may also create structure nodes for use in cross-channel publishing solutions. These nodes are just used to create a proper hierarchy without the need to specify actual metadata. In both cases you must pass in the right page numbers to which the node refers inside the document. A regular document part node must refer at least to one page.</remarks>
    Public Function AddDPartNode(Parent As Integer, FirstPage As Integer, LastPage As Integer, DPM As String) As Integer

        Return pdfAddDPartNode(m_Instance, Parent, FirstPage, LastPage, DPM)

    End Function

    ''' <summary>
    ''' This method adds a single field to the list of fields whose values will be submitted to a form server.
    ''' </summary>
    ''' <param name="Action">Handle of the submit-form action</param>
    ''' <param name="Field">Handle of the field</param>
    ''' <param name="DoInclude">With DoInclude set to True the field will be added to the list of fields which will be included. Specify False to add the field to the list of fields which will be excluded.</param>
    ''' <returns>True if the field was successfully added to the list of fields
    ''' False – call pdf_GetError.</returns>
    Public Function AddFieldToFormAction(Action As Integer, Field As Integer, DoInclude As Boolean) As Boolean

        ' DoInclude is passed as a Boolean. True puts the field on the include list and False puts
        ' it on the exclude list.
        Return pdfAddFieldToFormAction(m_Instance, Action, Field, DoInclude)

    End Function

    ''' <summary>
    ''' Add a single field to the list of fields whose appearance will be affected by a hide action
    ''' </summary>
    ''' <param name="HideAct">Handle of the hide action</param>
    ''' <param name="Field">Handle of the field</param>
    ''' <returns>True if the field was successfully added to the list of fields
    ''' False – call pdf_GetError.</returns>
    Public Function AddFieldToHideAction(HideAct As Integer, Field As Integer) As Boolean

        Return pdfAddFieldToHideAction(m_Instance, HideAct, Field)

    End Function

    ''' <summary>
    ''' Fügt dem aktuell geöffneten Dokumente einen Kommentar bei. Singlebyte Kodierung.
    ''' </summary>
    ''' <param name="AText">AText, der Kommentar</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddFileCommentA(AText As String) As Boolean

        Return pdfAddFileCommentA(m_Instance, AText)

    End Function

    ''' <summary>
    ''' Fügt dem aktuell geöffneten Dokumente einen Kommentar bei. Kodierung ist Unicode.
    ''' </summary>
    ''' <param name="AText">AText, der Kommentar</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddFileCommentW(AText As String) As Boolean

        Return pdfAddFileCommentW(m_Instance, AText)

    End Function

    ''' <summary>
    ''' Der Pfad aller TrueType-Schriften wird zu der derzeitigen Schrift-Suchpfadliste hinzugefügt. Diese Methode muss vor der Zuweisung aufgerufen werden.
    ''' Schriften können auch aus einer *.cab-Datei geladen werden.
    ''' </summary>
    ''' <param name="APath">Schrift-Pfad. Kodierung ist Unicode.</param>
    ''' <param name="Recursive">Bei Einstellung des Benutzeroberflächenelements auf 1: Alle Verzeichnisse sowie alle Unterverzeichnisse werden durchsucht und alle Schriften geladen.
    ''' Wird 0 angegeben, dann werden nur die Schriften geladen, die sich im Hauptverzeichnis befinden.</param>
    ''' <returns>Wirft eine Ausname im Fehlerfall</returns>
    Public Function AddFontSearchPath(APath As String, Recursive As Integer) As Integer

        ' Recursive is an Integer and is passed on unchanged. The unsuffixed overload uses the W
        ' entry point.
        Return pdfAddFontSearchPathW(m_Instance, APath, Recursive)

    End Function

    ''' <summary>
    ''' Der Pfad aller TrueType-Schriften wird zu der derzeitigen Schrift-Suchpfadliste hinzugefügt. Diese Methode muss vor der Zuweisung aufgerufen werden.
    ''' Schriften können auch aus einer *.cab-Datei geladen werden.
    ''' </summary>
    ''' <param name="APath">Schrift-Pfad. Singlebyte Kodierung.</param>
    ''' <param name="Recursive">Bei Einstellung des Benutzeroberflächenelements auf 1: Alle Verzeichnisse sowie alle Unterverzeichnisse werden durchsucht und alle Schriften geladen.
    ''' Wird 0 angegeben, dann werden nur die Schriften geladen, die sich im Hauptverzeichnis befinden.</param>
    ''' <returns>Wirft eine Ausname im Fehlerfall</returns>
    Public Function AddFontSearchPathA(APath As String, Recursive As Integer) As Integer

        ' APath goes through the A entry point, so it is limited to the single-byte encoding.
        Return pdfAddFontSearchPathA(m_Instance, APath, Recursive)

    End Function

    ''' <summary>
    ''' Der Pfad aller TrueType-Schriften wird zu der derzeitigen Schrift-Suchpfadliste hinzugefügt. Diese Methode muss vor der Zuweisung aufgerufen werden.
    ''' Schriften können auch aus einer *.cab-Datei geladen werden.
    ''' </summary>
    ''' <param name="APath">Schrift-Pfad. Kodierung ist Unicode.</param>
    ''' <param name="Recursive">Bei Einstellung des Benutzeroberflächenelements auf 1: Alle Verzeichnisse sowie alle Unterverzeichnisse werden durchsucht und alle Schriften geladen.
    ''' Wird 0 angegeben, dann werden nur die Schriften geladen, die sich im Hauptverzeichnis befinden.</param>
    ''' <returns>Wirft eine Ausname im Fehlerfall</returns>
    Public Function AddFontSearchPathW(APath As String, Recursive As Integer) As Integer

        Return pdfAddFontSearchPathW(m_Instance, APath, Recursive)

    End Function

    ''' <summary>
    ''' Diese Methode fügt einen oder mehr gleichzeitige Kopfzeile / Fußzeilen hinzu. Der pdfHeaderFooter.Font Name muss im Innenbereich von 7-Bit sein; Benutzeroberflächen Kodierungen sind nicht erlaubt.
    ''' </summary>
    ''' <param name="Value">Standard-Werte zum Kopflänge / Fußlänge</param>
    ''' <param name="HFArray">Array mit definierten Kopfzeile / Fußzeile Eigenschaften.
    ''' Ist das TPDFHdrFtr-Struktur Text-Elemente sollte einen benutzerdefinierten Kopfzeile / Fußzeile angeben 'dem Text LF-Zeichen'
    ''' Die erste Kopfzeile / Fußzeile am unteren Rand der Seite setzen [oben, unten, beide, oder keine]</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddHeaderFooter(ByRef Value As TPDFHeaderFooter, ByRef HFArray As TPDFHdrFtr()) As Boolean

        ' Converts the public header/footer settings into the marshaled TPDFHeaderFooter_I form,
        ' calls the library once for the whole array, and releases every unmanaged string it
        ' allocated, whether or not the call succeeds.
        Dim RetVal As Boolean
        Dim I As Integer
        Dim HF As TPDFHeaderFooter_I
        Dim Arr() As TPDFHdrFtr_I

        HF = New TPDFHeaderFooter_I
        ' Arr gets the same number of elements as HFArray. For example, 3 entries give UBound 2,
        ' ReDim Arr(2), and 3 slots. An empty array gives UBound -1 and an empty Arr, so neither
        ' loop runs and a count of 0 is passed. If HFArray is Nothing, UBound throws here, before
        ' any unmanaged memory is allocated.
        ReDim Arr(UBound(HFArray))

        ' StructSize must be set before the call. Marshal.SizeOf gives the unmanaged size of the
        ' structure, which can differ from its managed size.
        HF.StructSize = Marshal.SizeOf(HF)
        HF.FirstPage = Value.FirstPage
        HF.Flags = Value.Flags
        HF.InitCodepage = Value.InitCodepage
        HF.InitColor = Value.InitColor
        HF.InitCS = Value.InitCS
        HF.InitCSHandle = Value.InitCSHandle
        ' Convert.ToInt32 gives 1 for True and 0 for False, unlike CInt, which gives -1 for True.
        HF.InitEmbed = Convert.ToInt32(Value.InitEmbed)
        ' StringToHGlobalUni allocates memory that the garbage collector never frees. The Finally
        ' block below must release it. A Nothing font name yields IntPtr.Zero instead of an
        ' allocation.
        HF.InitFontW = Marshal.StringToHGlobalUni(Value.InitFont)
        HF.InitFontSize = Value.InitFontSize
        HF.LastPage = Value.LastPage
        HF.Margin = Value.Margin

        Try

            ' Each converted entry carries its own unmanaged FontW and TextW pointers, which the
            ' Finally block frees entry by entry.
            For I = 0 To UBound(HFArray)
                ConvertToHdrFtr_I(HFArray(I), Arr(I))
            Next

            ' Arr.Length always equals the number of HFArray entries, so the count passed cannot
            ' disagree with the array.
            RetVal = pdfAddHeaderFooter(m_Instance, HF, Arr, Arr.Length)

        Finally
            ' This runs after success and after an exception. Entries the loop never reached still
            ' hold IntPtr.Zero, and FreeHGlobal on IntPtr.Zero does nothing, so freeing every slot
            ' is valid after a partial conversion.
            Marshal.FreeHGlobal(HF.InitFontW)

            ' Both pointers of every entry are freed. Any new pointer field added to TPDFHdrFtr_I
            ' needs its own FreeHGlobal here.
            For I = 0 To UBound(HFArray)
                Marshal.FreeHGlobal(Arr(I).FontW)
                Marshal.FreeHGlobal(Arr(I).TextW)
            Next

        End Try

        Return RetVal

    End Function

    Public Function AddImage(Filter As TCompressionFilter, Flags As TImageConversionFlags, ByRef Image As TPDFImage) As Boolean

        Return pdfAddImage(m_Instance, Filter, Flags, Image)

    End Function

    ''' <summary>
    '''  This method will add an ink list to a choice field
    '''  The ink list only affects the appearance of the path when being drawn.
    '''  The current path position and the current pen position are stored and restored after the ink annotation is finished.
    ''' </summary>
    Public Function AddInkList(InkAnnot As Integer, ByRef Points As TFltPoint()) As Integer

        ' The point count is Points.Length, so it cannot disagree with the array. A Nothing array
        ' throws before the call.
        Return pdfAddInkList(m_Instance, InkAnnot, Points, Points.Length)

    End Function

    ''' <summary>
    ''' Fügt einen JavaScript-Tree-Knoten hinzu
    ''' </summary>
    ''' <param name="Name">Name für den JavaScript-Tree-Knoten. Die Kodierung ist Unicode.
    ''' Name kann auch einen Codepage-Wert beinhalten, dem Namen voranstellen mit "cp&lt;value&gt;:"</param>
    ''' <param name="Script">Der JavaScript-Code. Kodierung ist Unicode.</param>
    ''' <returns>Knotenhandle</returns>
    Public Function AddJavaScript(Name As String, Script As String) As Integer

        ' The unsuffixed overload uses the W entry point for both Name and Script.
        Return pdfAddJavaScriptW(m_Instance, Name, Script)

    End Function

    ''' <summary>
    ''' Fügt einen JavaScript-Tree-Knoten hinzu
    ''' </summary>
    ''' <param name="Name">Name für den JavaScript-Tree-Knoten. Singlebyte Kodierung.
    ''' Name kann auch einen Codepage-Wert beinhalten, dem Namen voranstellen mit "cp&lt;value&gt;:"</param>
    ''' <param name="Script">Der JavaScript-Code. Singlebyte Kodierung.</param>
    ''' <returns>Knotenhandle</returns>
    Public Function AddJavaScriptA(Name As String, Script As String) As Integer

        ' Name and Script both go through the A entry point.
        Return pdfAddJavaScriptA(m_Instance, Name, Script)

    End Function

    ''' <summary>
    ''' Fügt einen JavaScript-Tree-Knoten hinzu
    ''' </summary>
    ''' <param name="Name">Name für den JavaScript-Tree-Knoten. Kodierung ist Unicode.
    ''' Name kann auch einen Codepage-Wert beinhalten, dem Namen voranstellen mit "cp&lt;value&gt;:"</param>
    ''' <param name="Script">Der JavaScript-Code. Kodierung ist Unicode.</param>
    ''' <returns>Knotenhandle</returns>
    Public Function AddJavaScriptW(Name As String, Script As String) As Integer

        Return pdfAddJavaScriptW(m_Instance, Name, Script)

    End Function

    ''' <summary>
    ''' Fügt einen Ebene einem Anzeigebaum hinzu
    ''' </summary>
    ''' <param name="Parent">Eltern-Knotenhandle</param>
    ''' <param name="Layer">Siehe TOCLayer</param>
    ''' <param name="Title">Ein Text der angezeigt wird - die Kodierung ist Unicode</param>
    ''' <returns>Einen Knotenhandle</returns>
    Public Function AddLayerToDisplTree(Parent As IntPtr, Layer As Integer, Title As String) As IntPtr

        ' The returned node handle can serve as Parent for later child nodes. The unsuffixed
        ' overload uses the W entry point.
        Return pdfAddLayerToDisplTreeW(m_Instance, Parent, Layer, Title)

    End Function

    ''' <summary>
    ''' Fügt einen Ebene einem Anzeigebaum hinzu
    ''' </summary>
    ''' <param name="Parent">Eltern-Knotenhandle</param>
    ''' <param name="Layer">Siehe TOCLayer</param>
    ''' <param name="Title">Ein Text der angezeigt wird - die Kodierung ist Singlebyte</param>
    ''' <returns>Einen Knotenhandle</returns>
    Public Function AddLayerToDisplTreeA(Parent As IntPtr, Layer As Integer, Title As String) As IntPtr

        ' Title goes through the A entry point, so it is limited to the single-byte encoding.
        Return pdfAddLayerToDisplTreeA(m_Instance, Parent, Layer, Title)

    End Function

    ''' <summary>
    ''' Fügt einen Ebene einem Anzeigebaum hinzu
    ''' </summary>
    ''' <param name="Parent">Eltern-Knotenhandle</param>
    ''' <param name="Layer">Siehe TOCLayer</param>
    ''' <param name="Title">Ein Text der angezeigt wird - die Kodierung ist Unicode</param>
    ''' <returns>Einen Knotenhandle</returns>
    Public Function AddLayerToDisplTreeW(Parent As IntPtr, Layer As Integer, Title As String) As IntPtr

        Return pdfAddLayerToDisplTreeW(m_Instance, Parent, Layer, Title)

    End Function

    ''' <summary>
    ''' Wird für die Anwendung von einer Maske, die zuvor erstellt wurde, und auf einem Bild angewendet
    ''' Neue Bild-Dimensionen, daher werden in dieser Methode angegeben werden muss
    ''' The Method will map 0 Pixel in the BaseImage the Mask-0-Pixel and 1 Pixels to 1
    ''' </summary>
    ''' <param name="BaseImage">The Image</param>
    ''' <param name="Buffer">Bitmask-Buffer, muss ohne Byte Padding</param>
    ''' <param name="BufSize">Bitmask-Buffer Größe</param>
    ''' <param name="Stride">Breite eines ganzen Scanline in Bytes</param>
    ''' <param name="BitsPerPixel">Anzahl der Bits pro Pixel</param>
    ''' <param name="Width">Bitmap-Breite in Pixel</param>
    ''' <param name="Height">Höhe der Bitmap in Pixel</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddMaskImage(BaseImage As Integer, ByRef Buffer As Byte(), BufSize As Integer, Stride As Integer, BitsPerPixel As Integer, Width As Integer, Height As Integer) As Boolean

        ' BufSize is passed as given and is not compared with Buffer.Length. For example, Width
        ' 100 at 1 bit per pixel needs at least 13 bytes per scanline (100 / 8 = 12.5, rounded
        ' up), so 50 rows need at least 650 bytes.
        Return pdfAddMaskImage(m_Instance, BaseImage, Buffer, BufSize, Stride, BitsPerPixel, Width, Height)

    End Function

    ''' <summary>
    ''' Same entry point name as the array overload. The declaration chosen depends on whether
    ''' Buffer is a Byte array or an IntPtr.
    ''' </summary>
    Public Function AddMaskImage(BaseImage As Integer, Buffer As IntPtr, BufSize As Integer, Stride As Integer, BitsPerPixel As Integer, Width As Integer, Height As Integer) As Boolean

        Return pdfAddMaskImage(m_Instance, BaseImage, Buffer, BufSize, Stride, BitsPerPixel, Width, Height)

    End Function

    Public Function AddObjectToLayer(OCG As Integer, ObjType As TOCObject, Handle As Integer) As Boolean

        Return pdfAddObjectToLayer(m_Instance, OCG, ObjType, Handle)

    End Function

    Public Function AddOCGToAppEvent(Handle As Integer, Events As TOCAppEvent, Categories As TOCGUsageCategory) As Boolean

        Return pdfAddOCGToAppEvent(m_Instance, Handle, Events, Categories)

    End Function

    ''' <summary>
    ''' Output Intents fügen
    ''' </summary>
    ''' <param name="ICCFile">ICC-Datei - Kodierung ist Unicode</param>
    ''' <returns>Einen OutputIntenthandle</returns>
    Public Function AddOutputIntent(ICCFile As String) As Integer

        ' The unsuffixed overload uses the W entry point, the same as AddOutputIntentW.
        Return pdfAddOutputIntentW(m_Instance, ICCFile)

    End Function

    ''' <summary>
    ''' Output Intents fügen
    ''' </summary>
    ''' <param name="ICCFile">ICC-Datei - Kodierung ist Singlebyte oder UTF8</param>
    ''' <returns>Einen OutputIntenthandle</returns>
    Public Function AddOutputIntentA(ICCFile As String) As Integer

        Return pdfAddOutputIntentA(m_Instance, ICCFile)

    End Function

    ''' <summary>
    ''' Output Intents fügen
    ''' </summary>
    ''' <param name="ICCFile">ICC-Datei - Kodierung ist Unicode</param>
    ''' <returns>Einen OutputIntenthandle</returns>
    Public Function AddOutputIntentW(ICCFile As String) As Integer

        Return pdfAddOutputIntentW(m_Instance, ICCFile)

    End Function

    ''' <summary>
    ''' Output Intents fügen
    ''' </summary>
    ''' <param name="Buffer">ICC-Buffer</param>
    ''' <returns>Einen OutputIntenthandle</returns>
    Public Function AddOutputIntentEx(ByRef Buffer As Byte()) As Integer

        ' The size always comes from Buffer.Length. A Nothing buffer throws here.
        Return pdfAddOutputIntentEx(m_Instance, Buffer, Buffer.Length)

    End Function

    ''' <summary>
    ''' Eine der folgenden TPageLabelFormat Bereichstypen kann generiert werden:
    ''' Es gibt vier Seiten-Beschriftung Typen:
    ''' plArabicNum, plUpperRoman, plLowerRoman und plUpperAlpha und plLowerAlpha
    ''' </summary>
    ''' <param name="StartRange">Seitennummer wo Seiten Beschriftung beginnen soll.</param>
    ''' <param name="Format">Siehe TPageLabelFormat</param>
    ''' <param name="Prefix">Ein Text, der die Ziffer geht - Kodierung ist Unicode</param>
    ''' <param name="AddNum">Kann die zugewiesene Seiten-Nummer entsprechen angepasst werden</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddPageLabel(StartRange As Integer, Format As TPageLabelFormat, Prefix As String, AddNum As Integer) As Integer

        ' The unsuffixed overload uses the W entry point for Prefix.
        Return pdfAddPageLabelW(m_Instance, StartRange, Format, Prefix, AddNum)

    End Function

    ''' <summary>
    ''' Eine der folgenden TPageLabelFormat Bereichstypen kann generiert werden:
    ''' Es gibt vier Seiten-Beschriftung Typen:
    ''' plArabicNum, plUpperRoman, plLowerRoman und plUpperAlpha und plLowerAlpha
    ''' </summary>
    ''' <param name="StartRange">Seitennummer wo Seiten Beschriftung beginnen soll.</param>
    ''' <param name="Format">Siehe TPageLabelFormat</param>
    ''' <param name="Prefix">Ein Text, der die Ziffer geht - Kodierung ist Singlebyte</param>
    ''' <param name="AddNum">Kann die zugewiesene Seiten-Nummer entsprechen angepasst werden</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddPageLabelA(StartRange As Integer, Format As TPageLabelFormat, Prefix As String, AddNum As Integer) As Integer

        Return pdfAddPageLabelA(m_Instance, StartRange, Format, Prefix, AddNum)

    End Function

    ''' <summary>
    ''' Eine der folgenden TPageLabelFormat Bereichstypen kann generiert werden:
    ''' Es gibt vier Seiten-Beschriftung Typen:
    ''' plArabicNum, plUpperRoman, plLowerRoman und plUpperAlpha und plLowerAlpha
    ''' </summary>
    ''' <param name="StartRange">Seitennummer wo Seiten Beschriftung beginnen soll.</param>
    ''' <param name="Format">Siehe TPageLabelFormat</param>
    ''' <param name="Prefix">Ein Text, der die Ziffer geht - Kodierung ist Unicode</param>
    ''' <param name="AddNum">Kann die zugewiesene Seiten-Nummer entsprechen angepasst werden</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddPageLabelW(StartRange As Integer, Format As TPageLabelFormat, Prefix As String, AddNum As Integer) As Integer

        Return pdfAddPageLabelW(m_Instance, StartRange, Format, Prefix, AddNum)

    End Function

    ''' <summary>
    ''' Der Raster-Seite wird im TIFF-Format auf der derzeitigen Seite eingefügt. Der Name hinzufügen ist ein wenig irreführend,
    ''' weil das Bild sein kann groß und jeder Teil des Bildes kann auf mehreren Seiten platziert werden.
    ''' </summary>
    ''' <param name="RasPtr">Der Zeiger auf das Rasterdokument lief der NewTIFF oder NewPage Methode zurückgegeben.</param>
    ''' <param name="Filter">Ein flateDecode oder lzwDecode-Wert, dass angeben, welche Kompression auf das Bild anzuwenden ist.</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg</returns>
    ''' <remarks>Wenn das Bild größer als eine Seite ist, wird es annahmegemäß von unten gedreht</remarks>
    Public Function AddRasImage(RasPtr As IntPtr, Filter As TCompressionFilter) As Boolean

        Return pdfAddRasImage(m_Instance, RasPtr, Filter)

    End Function

    ''' <summary>
    ''' Rendering-Absicht hinzufügen
    ''' </summary>
    ''' <param name="ICCFile">ICC-Datei - Kodierung ist Unicode</param>
    ''' <returns>Einen Integer, wir zur Zeit nicht Verwendung finden.</returns>
    Public Function AddRenderingIntent(ICCFile As String) As Integer

        ' The unsuffixed overload uses the W entry point for the file name.
        Return pdfAddRenderingIntentW(m_Instance, ICCFile)

    End Function

    ''' <summary>
    ''' Rendering-Absicht hinzufügen
    ''' </summary>
    ''' <param name="ICCFile">ICC-Datei - Kodierung ist Singlebyte oder UTF8</param>
    ''' <returns>Einen Integer, wir zur Zeit nicht Verwendung finden.</returns>
    Public Function AddRenderingIntentA(ICCFile As String) As Integer

        Return pdfAddRenderingIntentA(m_Instance, ICCFile)

    End Function

    ''' <summary>
    ''' Rendering-Absicht hinzufügen
    ''' </summary>
    ''' <param name="ICCFile">ICC-Datei - Kodierung ist Unicode</param>
    ''' <returns>Einen Integer, wir zur Zeit nicht Verwendung finden.</returns>
    Public Function AddRenderingIntentW(ICCFile As String) As Integer

        Return pdfAddRenderingIntentW(m_Instance, ICCFile)

    End Function

    ''' <summary>
    ''' Rendering-Absicht hinzufügen
    ''' </summary>
    ''' <param name="Buffer">ICC-Buffer</param>
    ''' <returns>Einen Integer, wir zur Zeit nicht Verwendung finden.</returns>
    Public Function AddRenderingIntentEx(ByRef Buffer As Byte()) As Integer

        ' The size always comes from Buffer.Length. A Nothing buffer throws here.
        Return pdfAddRenderingIntentEx(m_Instance, Buffer, Buffer.Length)

    End Function

    ''' <summary>
    ''' Dem ausgewählten Feld  wird ein Wert hinzugefügt
    ''' </summary>
    ''' <param name="Field">Handle zu der Anmerkung</param>
    ''' <param name="ExpValue">Der Wert, der beim Export übergeben wird</param>
    ''' <param name="Value">Der anzuzeigende Wert - Kodierung ist Unicode</param>
    ''' <param name="Selected">Bei Einstellung des Benutzeroberflächenelements auf True: Markieren wobei Optionen die aus Wert dargestellt erstellt und zu der Liste hinzugefügt werden.
    ''' Bei Einstellung des Benutzeroberflächenelements auf False: Erstellen Sie eine unmarkierte Element</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddValToChoiceField(Field As Integer, ExpValue As String, Value As String, Selected As Boolean) As Boolean

        ' Selected is passed as a Boolean without the integer conversion used by AddBookmark.
        Return pdfAddValToChoiceFieldW(m_Instance, Field, ExpValue, Value, Selected)

    End Function

    ''' <summary>
    ''' Dem ausgewählten Feld  wird ein Wert hinzugefügt
    ''' </summary>
    ''' <param name="Field">Handle zu der Anmerkung</param>
    ''' <param name="ExpValue">Der Wert, der beim Export übergeben wird</param>
    ''' <param name="Value">Der anzuzeigende Wert - Kodierung ist Singlebyte</param>
    ''' <param name="Selected">Bei Einstellung des Benutzeroberflächenelements auf True: Markieren wobei Optionen die aus Wert dargestellt erstellt und zu der Liste hinzugefügt werden.
    ''' Bei Einstellung des Benutzeroberflächenelements auf False: Erstellen Sie eine unmarkierte Element</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddValToChoiceFieldA(Field As Integer, ExpValue As String, Value As String, Selected As Boolean) As Boolean

        Return pdfAddValToChoiceFieldA(m_Instance, Field, ExpValue, Value, Selected)

    End Function

    ''' <summary>
    ''' Dem ausgewählten Feld  wird ein Wert hinzugefügt
    ''' </summary>
    ''' <param name="Field">Handle zu der Anmerkung</param>
    ''' <param name="ExpValue">Der Wert, der beim Export übergeben wird</param>
    ''' <param name="Value">Der anzuzeigende Wert - Kodierung ist Unicode</param>
    ''' <param name="Selected">Bei Einstellung des Benutzeroberflächenelements auf True: Markieren wobei Optionen die aus Wert dargestellt erstellt und zu der Liste hinzugefügt werden.
    ''' Bei Einstellung des Benutzeroberflächenelements auf False: Erstellen Sie eine unmarkierte Element</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AddValToChoiceFieldW(Field As Integer, ExpValue As String, Value As String, Selected As Boolean) As Boolean

        Return pdfAddValToChoiceFieldW(m_Instance, Field, ExpValue, Value, Selected)

    End Function

    ''' <summary>
    ''' Mit der Methode Append können Sie eine Datei mit DynaPDF lesen und ihre Seiten bearbeiten. Sie können den Inhalt der Seite durchsuchen und/ oder auch Daten mit einer der Ausgabemethoden wie Drawline, Rectangle, TextOut, usw. hinzufügen.
    ''' </summary>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg</returns>
    Public Function Append() As Boolean

        Return pdfAppend(m_Instance)

    End Function

    Public Function ApplyAppEvent(AppEvent As TOCAppEvent, SaveResult As Boolean) As Boolean

        ' Convert.ToInt32 sends 1 or 0 for SaveResult.
        Return pdfApplyAppEvent(m_Instance, AppEvent, Convert.ToInt32(SaveResult))

    End Function

    ''' <summary>
    ''' Das Muster wird derzeit angewandt. Die Ausgabe aller Composite-Objekte, die nach diesem Aufruf der Methode erstellt werden, verwendet das Muster, bis Sie eine andere Art von Farb- oder Füllmuster anwenden. Diese Methode wird für interne Zwecke verwendet, das bedeutet es ist ratsam, diese nicht mit dem Benutzeroberflächenelement zu verwenden.
    ''' Rufen Sie bitte die Methoden BeginPattern, EndPattern und AutoTemplate in Ihrem Projekt auf und verwenden Sie dann die Methode ApplyPattern, um das Füllmuster durch Objekte zu ersetzen.
    ''' </summary>
    ''' <param name="PattHandle">Handle zu dem Muster. Es muss sich um einen PatternHandle handeln</param>
    ''' <param name="ColorMode">Bei Einstellung des Benutzeroberflächenelements auf cmStroke: Das Füllmuster wurde erstellt und definiert als Linienfarbmuster.
    ''' Bei Einstellung des Benutzeroberflächenelements auf cmFill: Das Füllmuster wurde erstellt und definiert als Füllfarbmuster.
    ''' </param>
    ''' <param name="Color">Alternativfarbe für ein Muster. Der Farbwert ist im RRGGBB-Format gespeichert</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg</returns>
    Public Function ApplyPattern(PattHandle As Integer, ColorMode As TColorMode, Color As Integer) As Boolean

        Return pdfApplyPattern(m_Instance, PattHandle, ColorMode, Color)

    End Function

    ''' <summary>
    ''' Die Shading wird angewandt
    ''' </summary>
    ''' <param name="ShadHandle">Handle zu der Shading</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function ApplyShading(ShadHandle As Integer) As Boolean

        Return pdfApplyShading(m_Instance, ShadHandle)

    End Function

    Public Function AssociateEmbFile(DestObject As TAFDestObject, DestHandle As Integer, Relationship As TAFRelationship, EmbFile As Integer) As Boolean

        ' CBool maps any nonzero result to True.
        Return CBool(pdfAssociateEmbFile(m_Instance, DestObject, DestHandle, Relationship, EmbFile))

    End Function

    ''' <summary>
    ''' Fügt eine externe Datei dem PDF-Dokument bei und erstellt ein Datei-Anmerkungsobjekt
    ''' </summary>
    ''' <param name="FilePath">Dateiname von dem Datei die eingelegt werden soll</param>
    ''' <param name="Description">Ein Kurzbeschreibungstext der als Dateiname in Acrobat angezeigt wird. Kodierung ist Unicode</param>
    ''' <param name="Compress">Kompression der eingebetteten Dateien. Bei True werden Eingebettete Dateien komprimiert.</param>
    ''' <returns>Objekt Id</returns>
    Public Function AttachFile(FilePath As String, Description As String, Compress As Boolean) As Integer

        ' The unsuffixed overload uses the W entry point. CInt turns a True Compress into -1.
        Return pdfAttachFileW(m_Instance, FilePath, Description, CInt(Compress))

    End Function

    ''' <summary>
    ''' Fügt eine externe Datei dem PDF-Dokument bei und erstellt ein Datei-Anmerkungsobjekt
    ''' </summary>
    ''' <param name="FilePath">Dateiname von dem Datei die eingelegt werden soll</param>
    ''' <param name="Description">Ein Kurzbeschreibungstext der als Dateiname in Acrobat angezeigt wird. Kodierung ist Singlebyte</param>
    ''' <param name="Compress">Kompression der eingebetteten Dateien. Bei True werden Eingebettete Dateien komprimiert.</param>
    ''' <returns>Objekt Id</returns>
    Public Function AttachFileA(FilePath As String, Description As String, Compress As Boolean) As Integer

        ' Uses the A entry point, so FilePath and Description are limited to the single-byte
        ' encoding.
        Return pdfAttachFileA(m_Instance, FilePath, Description, CInt(Compress))

    End Function

    ''' <summary>
    ''' Fügt eine externe Datei dem PDF-Dokument bei und erstellt ein Datei-Anmerkungsobjekt
    ''' </summary>
    ''' <param name="FilePath">Dateiname von dem Datei die eingelegt werden soll</param>
    ''' <param name="Description">Ein Kurzbeschreibungstext der als Dateiname in Acrobat angezeigt wird. Kodierung ist Unicode</param>
    ''' <param name="Compress">Kompression der eingebetteten Dateien. Bei True werden Eingebettete Dateien komprimiert.</param>
    ''' <returns>Objekt Id</returns>
    Public Function AttachFileW(FilePath As String, Description As String, Compress As Boolean) As Integer

        Return pdfAttachFileW(m_Instance, FilePath, Description, CInt(Compress))

    End Function

    ''' <summary>
    ''' Siehe pdf_AttachFile
    ''' </summary>
    ''' <param name="Buffer">Im Speicher befindliche Datei</param>
    ''' <param name="FileName">Der Dateiname der angehängten Datei in Unicode - der .pdf Dateiname sollte z.B. 'attach.pdf' für die Unicodedatei 'anhang.pdf' sein</param>
    ''' <param name="Description">Ein Kurzbeschreibungstext der als Dateiname in Acrobat angezeigt wird. Muss in UTF-8 sein</param>
    ''' <param name="Compress">Komprimiert angehängte Dateien</param>
    ''' <returns>Objekt Id</returns>
    Public Function AttachFileEx(ByRef Buffer As Byte(), FileName As String, Description As String, Compress As Boolean) As Integer

        ' The buffer size comes from Buffer.Length. CInt passes -1 for a True Compress.
        Return pdfAttachFileExW(m_Instance, Buffer, Buffer.Length, FileName, Description, CInt(Compress))

    End Function

    ''' <summary>
    ''' Siehe pdf_AttachFile
    ''' </summary>
    ''' <param name="Buffer">Im Speicher befindliche Datei</param>
    ''' <param name="FileName">Der Dateiname der angehängten Datei in Singlebyte (ANSI)- der .pdf Dateiname sollte z.B. 'attach.pdf' für die Unicodedatei 'anhang.pdf' sein</param>
    ''' <param name="Description">Ein Kurzbeschreibungstext der als Dateiname in Acrobat angezeigt wird. Muss in UTF-8 sein</param>
    ''' <param name="Compress">Komprimiert angehängte Dateien</param>
    ''' <returns>Objekt Id</returns>
    Public Function AttachFileExA(ByRef Buffer As Byte(), FileName As String, Description As String, Compress As Boolean) As Integer

        ' The A entry point takes FileName as single-byte text. The size still comes from
        ' Buffer.Length.
        Return pdfAttachFileExA(m_Instance, Buffer, Buffer.Length, FileName, Description, CInt(Compress))

    End Function

    ''' <summary>
    ''' Siehe pdf_AttachFile
    ''' </summary>
    ''' <param name="Buffer">Im Speicher befindliche Datei</param>
    ''' <param name="FileName">Der Dateiname der angehängten Datei in Unicode - der .pdf Dateiname sollte z.B. 'attach.pdf' für die Unicodedatei 'anhang.pdf' sein</param>
    ''' <param name="Description">Ein Kurzbeschreibungstext der als Dateiname in Acrobat angezeigt wird. Muss in UTF-8 sein</param>
    ''' <param name="Compress">Komprimiert angehängte Dateien</param>
    ''' <returns>Objekt Id</returns>
    Public Function AttachFileExW(ByRef Buffer As Byte(), FileName As String, Description As String, Compress As Boolean) As Integer

        Return pdfAttachFileExW(m_Instance, Buffer, Buffer.Length, FileName, Description, CInt(Compress))

    End Function

    ''' <summary>
    ''' Der interne Bildpuffer wird an die Raster-Seite angehängt, die im TIFF-Format erstellt wird. Diese Art von Bildern wird am häufigsten verwendet, insbesondere wenn Sie eine Art von Bild-Editor oder JPEG-Import des Objekts erstellen möchten.
    ''' </summary>
    ''' <param name="RasPtr">Der Zeiger auf das Rasterdokument lief der NewTIFF oder NewPage Methode zurückgegeben.</param>
    ''' <param name="Rows">Wird normalerweise verwendet, wenn AddImage mit dem Parameter tfFlipBuffer aufgerufen wird.</param>
    ''' <param name="Buffer">Bildpuffer. Muss ohne Byte Padding sein.</param>
    ''' <param name="Width">Bild Breite in Pixel</param>
    ''' <param name="Height">Bild Höhe in Pixel oder -1 bedeutet dass der Anhängung auf der minimalen Höhe basieren sollte</param>
    ''' <param name="ScanlineLen">Anzahl der Bytes in jeder Scanlinie, dass Puffer bindet nach unten</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg</returns>
    Public Function AttachImageBuffer(RasPtr As IntPtr, Rows As IntPtr, Buffer As IntPtr, Width As Integer, Height As Integer, ScanlineLen As Integer) As Boolean

        ' The raster call takes RasPtr instead of m_Instance. Buffer and Rows are raw pointers
        ' whose memory must cover Width, Height and ScanlineLen.
        Return rasAttachImageBuffer(RasPtr, Rows, Buffer, Width, Height, ScanlineLen)

    End Function

    ''' <summary>
    ''' Konvertiert ein Template zu einem Füllmuster in der gleichen Art und Weise wie pdfBeginTemplate die Methode tut. Die Ausgabe innerhalb einer von einem Aufruf von pdf_BeginTemplate und pdf_EndTemplate begrenzt, der innerhalb einer von einem Aufruf der pdf_BeginPattern und pdf_EndPattern befindet, ist AutoTemplate eingeschlossen wird nicht an den aktuellen Seiteninhalt angehängt sind, sondern zur Beschreibung ihrer Inhalte verwendet werden füllen Mustern.
    ''' </summary>
    ''' <param name="Templ">Die zu konvertierende AutoTemplate</param>
    ''' <param name="PosX">X-Position der Schablone auf dem übergeordneten Pattern / Template</param>
    ''' <param name="PosY">Y-Position der Schablone auf dem übergeordneten Pattern / Template</param>
    ''' <param name="Width">Breite der Schablone auf dem übergeordneten Pattern / Template</param>
    ''' <param name="Height">Höhe der Schablone auf dem übergeordneten Pattern / Template</param>
    ''' <returns>Berichtet von Erfolg oder Mißerfolg. Ein Errorcode kann angesehen werden mit pdf_GetError</returns>
    Public Function AutoTemplate(Templ As Integer, PosX As Double, PosY As Double, Width As Double, Height As Double) As Boolean

        Return pdfAutoTemplate(m_Instance, Templ, PosX, PosY, Width, Height)

    End Function

    ''' <summary>
    ''' Diese Methode wird nur intern verwendet und darf nicht in einem Projekt verwendet werden.
    ''' </summary>
    ''' <returns>Gibt immer True zurück</returns>
    Public Function BeginClipPath() As Boolean

        Return True

    End Function

    Public Function BeginContinueText(PosX As Double, PosY As Double) As Boolean

        ' CBool maps any nonzero result to True.
        Return CBool(pdfBeginContinueText(m_Instance, PosX, PosY))

    End Function

    ''' <summary>
    ''' Beginnt mit der OCG-Ebene
    ''' </summary>
    ''' <param name="OCG">Handle zu OCG</param>
    ''' <returns>Ein OCG-Handle, der verwendet wird, um die Ebene zu beenden</returns>
    Public Function BeginLayer(OCG As Integer) As Integer

        ' The returned handle is the one used to end the layer again.
        Return pdfBeginLayer(m_Instance, OCG)

    End Function

    Public Function BeginPageTemplate(Name As String, UseAutoTemplates As Boolean) As Boolean

        ' Convert.ToInt32 sends 1 or 0 for UseAutoTemplates, not the -1 that CInt would give.
        Return CBool(pdfBeginPageTemplate(m_Instance, Name, Convert.ToInt32(UseAutoTemplates)))

    End Function

    ''' <summary>
    ''' Der Hinweis, dass die Inhalte folgt ist ein Muster oder eine kacheln Schrift behandelt werden
    ''' Die Ausgabe kann verwendet werden als Muster wird nach dem Aufruf des pdf_EndPattern Methode angewendet werden </summary>
    ''' <param name="PatternType">Siehe TPatternType</param>
    ''' <param name="TilingType">Siehe TTilingType</param>
    ''' <param name="Width">Breite der Anmerkung der Mustergröße</param>
    ''' <param name="Height">Höhe der Anmerkung der Mustergröße</param>
    ''' <returns>Objekt-Handle des Musters</returns>
    Public Function BeginPattern(PatternType As TPatternType, TilingType As TTilingType, Width As Double, Height As Double) As Integer

        ' The returned handle identifies the pattern once it is ended and applied.
        Return pdfBeginPattern(m_Instance, PatternType, TilingType, Width, Height)

    End Function

    ''' <summary>
    ''' Die Ausgabe einer Template wird gestartet
    ''' </summary>
    ''' <param name="Width">Breite der Vorlage in Punkten</param>
    ''' <param name="Height">Höhe der Vorlage in Punkten</param>
    ''' <returns>Schablone Handle</returns>
    Public Function BeginTemplate(Width As Double, Height As Double) As Integer

        ' The returned handle identifies the template for later placement.
        Return pdfBeginTemplate(m_Instance, Width, Height)

    End Function

    ''' <summary>
    ''' Beginnt mit der transparency group
    ''' </summary>
    ''' <param name="x1">Linke untere Ecke</param>
    ''' <param name="y1">Linke untere Ecke</param>
    ''' <param name="x2">Rechte obere Ecke</param>
    ''' <param name="y2">Rechte obere Ecke</param>
    ''' <param name="Isolated">
    ''' Wird dieser Parameter auf 1 gesetzt, wird die Gruppe isoliert.
    ''' Dies bedeutet, dass die Backdrop Transparenzgruppe einen komplett transparente Hintergrundes ist
    ''' </param>
    ''' <param name="Knockout">
    ''' Wird dieser Parameter auf 1 gesetzt, wird die Gruppe geknockt . 
    ''' Dies bedeutet, dass die Backdrop Transparenzgruppe die Hintergrundfarbe wiederholt vor 
    ''' dem Auftreffen auf den Backdrop für jedes Element der Gruppe wieder hergestellt wird .
    ''' </param>
    ''' <param name="CS">Wird nur auf eine spezielle Farbumgebung gesetzt (nicht den Standard). In diesem Fall muss der Parameter CSHandle angegeben werden.</param>
    ''' <param name="CSHandle">Ein Handle zur Farbigen Umgebung, was immer der Compositor verwendet
    ''' wird für Blending Objekte zu verwenden.Eine Unstimmigkeit zwischen der Farbumgebung der 
    ''' Gruppe und die Backdrop Umgebung wird automatisch konvertiert. Wenn der Compositor Farbumgebung
    ''' den aktuellen Standard des Seitenfarbraumes des Benutzers hat, kann dieser Parameter die Angabe von -1 definiert werden.</param>
    Public Function BeginTransparencyGroup(x1 As Double, y1 As Double, x2 As Double, y2 As Double, Isolated As Integer, Knockout As Integer, CS As TExtColorSpace, CSHandle As Integer) As Integer

        ' Isolated and Knockout are Integers and are passed on unchanged, so the caller chooses
        ' the exact value.
        Return pdfBeginTransparencyGroup(m_Instance, x1, y1, x2, y2, Isolated, Knockout, CS, CSHandle)

    End Function

    Public Function Bezier_1_2_3(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double) As Boolean

        ' Passes both control points and the end point.
        Return pdfBezier_1_2_3(m_Instance, x1, y1, x2, y2, x3, y3)

    End Function

    Public Function Bezier_1_3(x1 As Double, y1 As Double, x3 As Double, y3 As Double) As Boolean

        ' Passes only point 1 and end point 3. No second control point is given.
        Return pdfBezier_1_3(m_Instance, x1, y1, x3, y3)

    End Function

    ''' <summary>
    ''' Der Name und der Stil des Buchstabens teilweise wird zurückgegeben
    ''' </summary>
    ''' <param name="IFont">Interner Font</param>
    ''' <param name="Name">Name as String. The capacity of the string builder is ensured to be at least PDF_MAROON characters</param>
    ''' <param name="Style">Style as fsBold, fsItalic</param>
    Public Function BuildFamilyNameAndStyle(IFont As IntPtr, Name As StringBuilder, Style As TFStyle) As Boolean

        ' The native function writes into the builder's buffer, so the capacity must be at least
        ' PDF_MAROON first. Capacity is only raised here, never lowered.
        If Name.Capacity < PDF_MAROON Then Name.Capacity = PDF_MAROON

        ' Drops any earlier text so the builder holds nothing from a previous call when the
        ' library fills it.
        Name.Length = 0

        ' This call takes the font pointer only, not m_Instance, so IFont alone identifies the
        ' font.
        Return fntBuildFamilyNameAndStyle(IFont, Name, Style)

    End Function

    Public Function Bezier_2_3(x2 As Double, y2 As Double, x3 As Double, y3 As Double) As Boolean

        ' Passes only point 2 and end point 3. No first control point is given.
        Return pdfBezier_2_3(m_Instance, x2, y2, x3, y3)

    End Function

    Public Sub CalcPagePixelSize(PagePtr As IntPtr, DefScale As TPDFPageScale, ScaleFactor As Single, FrameWidth As Integer, FrameHeight As Integer, Flags As TRasterFlags, ByRef Width As Integer, ByRef Height As Integer)

        ' Width and Height are ByRef and receive the computed pixel size. This call works on
        ' PagePtr and does not use m_Instance.
        rasCalcPagePixelSize(PagePtr, DefScale, ScaleFactor, FrameWidth, FrameHeight, Flags, Width, Height)

    End Sub

    ''' <summary>
    ''' This method calculates the width or / and height after keeping the aspect ratio
    ''' </summary>
    ''' <param name="OrgWidth">The original width</param>
    ''' <param name="OrgHeight">The original height</param>
    ''' <param name="ScaledWidth">Assign here the maximum width</param>
    ''' <param name="ScaledHeight">Assign here the maximum height</param>
    ''' <returns>Image scale factor</returns>
    Public Function CalcWidthHeight(OrgWidth As Double, OrgHeight As Double, ScaledWidth As Double, ScaledHeight As Double) As Double

        Return pdfCalcWidthHeight(m_Instance, OrgWidth, OrgHeight, ScaledWidth, ScaledHeight)

    End Function

End Class
End Namespace
