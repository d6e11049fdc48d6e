Imports System.Globalization
Imports System.Reflection
Imports System.Xml

Module Modul_XML_Import

    ' The consumption element (Verbrauchswerte, Verbrauchswerte-NWG or the
    ' Zusaetzliche-Verbrauchsdaten of the demand values). Zusammenstellung_*_Verbrauchserfassung
    ' builds the consumption table from it.
    Private XML_Verbrauchsdaten As XElement

    ''' <summary>
    ''' Fills Variable_XML_Import from a GEG-Energieausweis document and returns the kind of
    ''' building found ("Wohngebaeude" or "Nichtwohngebaeude"), or "" when the document holds
    ''' neither. Elements are matched by local name, so every schema version is read alike.
    ''' </summary>
    Public Function XML_Import_lesen(ByVal Dokument As XDocument) As String
        Variable_XML_Import = New Klasse_XML_Import
        XML_Verbrauchsdaten = Nothing

        Dim Energieausweis_Daten As XElement = XML_Kind(Dokument.Root, "Energieausweis-Daten")
        Dim Gebaeudebezogene_Daten As XElement = XML_Kind(Dokument.Root, "Gebaeudebezogene-Daten")

        With Variable_XML_Import
            Call XML_Werte_lesen(.Energieausweis_Daten, Energieausweis_Daten)
            Call XML_Werte_lesen(.Gebaeudebezogene_Daten, Gebaeudebezogene_Daten)
            Call XML_Werte_lesen(.Gebaeudebezogene_Daten.NWG_Aushang_Daten, XML_Kind(Gebaeudebezogene_Daten, "NWG-Diagramm-Daten"))
            .Modernisierungsempfehlungen = XML_Liste_lesen(Of XML_Modernisierungsempfehlung)(XML_Kinder(Energieausweis_Daten, "Modernisierungsempfehlungen"))

            Dim Gebaeudeart As String = ""
            Dim Gebaeude As XElement = XML_Kind(Energieausweis_Daten, "Wohngebaeude")
            If Gebaeude IsNot Nothing Then
                Gebaeudeart = "Wohngebaeude"
            Else
                Gebaeude = XML_Kind(Energieausweis_Daten, "Nichtwohngebaeude")
                If Gebaeude IsNot Nothing Then Gebaeudeart = "Nichtwohngebaeude"
            End If
            If Gebaeudeart = "" Then Return ""

            ' The part of the building data that is present names the procedure.
            Dim Bedarfswerte As XElement = Nothing
            For Each Teil As XElement In Gebaeude.Elements()
                Select Case Teil.Name.LocalName
                    Case "Bedarfswerte-18599", "Bedarfswerte-NWG"
                        .Berechnungsverfahren = "Bedarfsberechnung-18599"
                        Bedarfswerte = Teil
                    Case "Bedarfswerte-4108-4701"
                        .Berechnungsverfahren = "Bedarfsberechnung-4108-4701"
                        Bedarfswerte = Teil
                    Case "Bedarfswerte-easy"
                        .Berechnungsverfahren = "Bedarfsberechnung-easy"
                        Bedarfswerte = Teil
                    Case "Verbrauchswerte", "Verbrauchswerte-NWG"
                        .Berechnungsverfahren = "Verbrauchsberechnung"
                        XML_Verbrauchsdaten = Teil
                End Select
            Next

            ' Additional consumption data of a demand certificate is read like the consumption
            ' values of a consumption certificate.
            If Bedarfswerte IsNot Nothing AndAlso XML_Kind(Bedarfswerte, "Zusaetzliche-Verbrauchsdaten") IsNot Nothing Then
                .Zusaetzliche_Verbrauchsberechnung = True
                XML_Verbrauchsdaten = XML_Kind(Bedarfswerte, "Zusaetzliche-Verbrauchsdaten")
                .Energieausweis_Daten.Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten.Wert = XML_Zahl_lesen(XML_Kind(Bedarfswerte, "Treibhausgasemissionen-Zusaetzliche-Verbrauchsdaten"))
                Call XML_Werte_lesen(.Energieausweis_Daten.Wohngebaeude.Verbrauchswerte, XML_Verbrauchsdaten)
                Call XML_Werte_lesen(.Energieausweis_Daten.Nichtwohngebaeude.Verbrauchswerte_NWG, XML_Verbrauchsdaten)
            End If

            .Energietraeger = XML_Liste_lesen(Of XML_Energietraeger)(XML_Kinder(Bedarfswerte, "Energietraeger-Liste"))
            .Energieausweis_Daten.Nichtwohngebaeude.Zone = XML_Liste_lesen(Of XML_Zone)(XML_Kinder(Bedarfswerte, "Zone"))
            .Nutzung_Gebaeudekategorie = XML_Liste_lesen(Of XML_Nutzung_Gebaeudekategorie)(XML_Kinder(XML_Verbrauchsdaten, "Nutzung-Gebaeudekategorie"))
            Return Gebaeudeart
        End With
    End Function

    ''' <summary>
    ''' Sets every member of Ziel from the child element of the same name (with "-" for "_").
    ''' Members whose element is missing keep their value; lists are left to the caller.
    ''' </summary>
    Private Sub XML_Werte_lesen(ByVal Ziel As Object, ByVal Element As XElement)
        If Element Is Nothing Then Exit Sub
        For Each Feld As FieldInfo In Ziel.GetType().GetFields()
            If Feld.FieldType.IsArray Then Continue For
            Dim Kind As XElement = XML_Kind(Element, Feld.Name.Replace("_", "-"))
            If Kind Is Nothing Then Continue For
            Dim Wert As FieldInfo = Feld.FieldType.GetField("Wert")
            If Wert Is Nothing Then
                Call XML_Werte_lesen(Feld.GetValue(Ziel), Kind)
            ElseIf Wert.FieldType Is GetType(Boolean) Then
                Wert.SetValue(Feld.GetValue(Ziel), XmlConvert.ToBoolean(Kind.Value.Trim()))
            Else
                Wert.SetValue(Feld.GetValue(Ziel), Convert.ChangeType(Kind.Value.Trim(), Wert.FieldType, CultureInfo.InvariantCulture))
            End If
        Next
    End Sub

    ' A 1-based list: index 0 stays empty.
    Private Function XML_Liste_lesen(Of T As New)(ByVal Elemente As IEnumerable(Of XElement)) As T()
        Dim Liste As New List(Of T) From {Nothing}
        For Each Element As XElement In Elemente
            Dim Eintrag As New T
            Call XML_Werte_lesen(Eintrag, Element)
            Liste.Add(Eintrag)
        Next
        Return Liste.ToArray()
    End Function

    Private Function XML_Kind(ByVal Element As XElement, ByVal Name As String) As XElement
        Return XML_Kinder(Element, Name).FirstOrDefault()
    End Function

    Private Function XML_Kinder(ByVal Element As XElement, ByVal Name As String) As IEnumerable(Of XElement)
        If Element Is Nothing Then Return New XElement() {}
        Return Element.Elements().Where(Function(e) e.Name.LocalName = Name)
    End Function

    Private Function XML_Zahl_lesen(ByVal Element As XElement) As Decimal
        If Element Is Nothing Then Return 0
        Return Decimal.Parse(Element.Value.Trim(), CultureInfo.InvariantCulture)
    End Function

#Region "Anzahl"
    Public Function Anzahl_Energiebedarf() As Integer
        Return UBound(Variable_XML_Import.Energietraeger)
    End Function

    Public Function Anzahl_Zonen() As Integer
        Return UBound(Variable_XML_Import.Energieausweis_Daten.Nichtwohngebaeude.Zone)
    End Function

    Public Function Anzahl_Gebaeudenutzung() As Integer
        Return UBound(Variable_XML_Import.Nutzung_Gebaeudekategorie)
    End Function

    Public Function Anzahl_Modernisierungsempfehlung() As Integer
        Return UBound(Variable_XML_Import.Modernisierungsempfehlungen)
    End Function
#End Region

#Region "Verbrauchserfassung"
    ''' <summary>
    ''' One row per Zeitraum of every Energietraeger of the consumption values, in the order of
    ''' the XML; each row carries the carrier and primary energy factor of its Energietraeger.
    ''' </summary>
    Public Sub Zusammenstellung_WB_Verbrauchserfassung()
        Dim Zeilen As New List(Of XML_Verbrauchserfassung) From {Nothing}
        For Each Energietraeger As XElement In XML_Kinder(XML_Verbrauchsdaten, "Energietraeger")
            For Each Zeitraum As XElement In XML_Kinder(Energietraeger, "Zeitraum")
                Dim Zeile As New XML_Verbrauchserfassung
                Call XML_Werte_lesen(Zeile, Energietraeger)
                Call XML_Werte_lesen(Zeile, Zeitraum)
                Zeilen.Add(Zeile)
            Next
        Next
        Variable_XML_Import.Verbrauchserfassung = Zeilen.ToArray()
        Variable_XML_Import.Verbrauchserfassung_Anzahl = Zeilen.Count - 1
    End Sub

    ''' <summary>
    ''' As for Wohngebaeude, followed by one row "Strom" per Zeitraum-Strom of the Strom-Daten.
    ''' </summary>
    Public Sub Zusammenstellung_NWB_Verbrauchserfassung()
        Call Zusammenstellung_WB_Verbrauchserfassung()
        Dim Zeilen As New List(Of XML_Verbrauchserfassung)(Variable_XML_Import.Verbrauchserfassung)
        For Each Zeitraum As XElement In XML_Kinder(XML_Kind(XML_Verbrauchsdaten, "Strom-Daten"), "Zeitraum-Strom")
            Dim Zeile As New XML_Verbrauchserfassung
            Zeile.Energietraeger_Verbrauch.Wert = "Strom"
            Call XML_Werte_lesen(Zeile, Zeitraum)
            Zeilen.Add(Zeile)
        Next
        Variable_XML_Import.Verbrauchserfassung = Zeilen.ToArray()
        Variable_XML_Import.Verbrauchserfassung_Anzahl = Zeilen.Count - 1
    End Sub
#End Region

#Region "Diagramm NWB"
    ''' <summary>
    ''' Height of the bar chart scale: the highest of the three stacked bars (Nutz-, End- and
    ''' Primärenergie, positive parts only), rounded up to five whole grid steps.
    ''' </summary>
    Public Function Berechnung_des_maximal_Energiebedarf() As Integer
        With Variable_XML_Import.Gebaeudebezogene_Daten.NWG_Aushang_Daten
            Dim Nutzenergie As Decimal = Math.Max(.Nutzenergiebedarf_Heizung_Diagramm.Wert, 0) + Math.Max(.Nutzenergiebedarf_Trinkwarmwasser_Diagramm.Wert, 0) + Math.Max(.Nutzenergiebedarf_Beleuchtung_Diagramm.Wert, 0) + Math.Max(.Nutzenergiebedarf_Lueftung_Diagramm.Wert, 0) + Math.Max(.Nutzenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert, 0)
            Dim Endenergie As Decimal = Math.Max(.Endenergiebedarf_Heizung_Diagramm.Wert, 0) + Math.Max(.Endenergiebedarf_Trinkwarmwasser_Diagramm.Wert, 0) + Math.Max(.Endenergiebedarf_Beleuchtung_Diagramm.Wert, 0) + Math.Max(.Endenergiebedarf_Lueftung_Diagramm.Wert, 0) + Math.Max(.Endenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert, 0)
            Dim Primaerenergie As Decimal = Math.Max(.Primaerenergiebedarf_Heizung_Diagramm.Wert, 0) + Math.Max(.Primaerenergiebedarf_Trinkwarmwasser_Diagramm.Wert, 0) + Math.Max(.Primaerenergiebedarf_Beleuchtung_Diagramm.Wert, 0) + Math.Max(.Primaerenergiebedarf_Lueftung_Diagramm.Wert, 0) + Math.Max(.Primaerenergiebedarf_Kuehlung_Befeuchtung_Diagramm.Wert, 0)
            Dim Maximum As Integer = CInt(Math.Ceiling(Math.Max(Nutzenergie, Math.Max(Endenergie, Primaerenergie))))
            Return Berechnung_der_Skalenteilung_Energiebedarf(Maximum) * 5
        End With
    End Function

    ''' <summary>
    ''' Grid step of the bar chart: the smallest step of the series 1, 2, 5, 10, 20, 50, ... whose
    ''' five grid lines reach Max. Example: Max 347 gives 100 (grid 100 ... 500).
    ''' </summary>
    Public Function Berechnung_der_Skalenteilung_Energiebedarf(ByVal Max As Integer) As Integer
        Dim Stufe As Integer = 1
        Do
            For Each Faktor As Integer In {1, 2, 5}
                If Stufe * Faktor * 5 >= Max Then Return Stufe * Faktor
            Next
            Stufe *= 10
        Loop
    End Function
#End Region

End Module
