''' <summary>
''' The content of the GEG-Energieausweis XML as read by the certificate classes. Each member is
''' named like its XML element with "_" for "-" and holds its value in .Wert. The lists are
''' 1-based: index 0 stays empty, so UBound is the number of entries.
''' </summary>
Public Class Klasse_XML_Import
    ' Which part of Wohngebaeude/Nichtwohngebaeude is present: "Bedarfsberechnung-18599",
    ' "Bedarfsberechnung-4108-4701", "Bedarfsberechnung-easy" or "Verbrauchsberechnung".
    Public Berechnungsverfahren As String = ""
    ' True when the demand values carry Zusaetzliche-Verbrauchsdaten.
    Public Zusaetzliche_Verbrauchsberechnung As Boolean = False
    Public Energiebedarf_Anzahl, Zonen_Anzahl, Gebaeudenutzung_Anzahl, Modernisierungsempfehlung_Anzahl, Verbrauchserfassung_Anzahl As Integer
    ''' <summary>
    ''' Counters that sit beside the 1-based lists. They start at 0, and nothing in this class ties
    ''' them to the UBound of any array, so whoever fills a list must also set its count.
    ''' </summary>
    Public Energieausweis_Daten As New XML_Energieausweis_Daten
    ''' <summary>
    ''' Both sections are created with the object, so readers can chain into them without checking
    ''' for Nothing.
    ''' </summary>
    Public Gebaeudebezogene_Daten As New XML_Gebaeudebezogene_Daten
    ' Bedarfswerte-NWG/Energietraeger-Liste
    Public Energietraeger() As XML_Energietraeger = New XML_Energietraeger(0) {}
    ' Energieausweis-Daten/Modernisierungsempfehlungen
    Public Modernisierungsempfehlungen() As XML_Modernisierungsempfehlung = New XML_Modernisierungsempfehlung(0) {}
    ' Verbrauchswerte-NWG/Nutzung-Gebaeudekategorie
    Public Nutzung_Gebaeudekategorie() As XML_Nutzung_Gebaeudekategorie = New XML_Nutzung_Gebaeudekategorie(0) {}
    ' Built by Zusammenstellung_WB_/NWB_Verbrauchserfassung: one row per consumption period.
    Public Verbrauchserfassung() As XML_Verbrauchserfassung = New XML_Verbrauchserfassung(0) {}
End Class

''' <summary>
''' Wert starts as an empty string, so an element that was never read yields "" rather than Nothing.
''' </summary>
Public Class XML_Text
    Public Wert As String = ""
End Class

''' <summary>
''' Wert is a Decimal that defaults to 0, so a number that was never read cannot be told apart from
''' a real zero.
''' </summary>
Public Class XML_Zahl
    Public Wert As Decimal
End Class

''' <summary>
''' Wert defaults to False, so a yes/no element that was never read counts as No.
''' </summary>
Public Class XML_JaNein
    Public Wert As Boolean
End Class

''' <summary>
''' Wert keeps Date's default value (Date.MinValue) until a date is assigned.
''' </summary>
Public Class XML_Datum
    Public Wert As Date
End Class

Public Class XML_Energieausweis_Daten
    ''' <summary>
    ''' In a VB declaration of the form "a, b As New T", each name gets its own new instance, so
    ''' these fields never share one Wert.
    ''' </summary>
    Public Ausstellungsanlass, Baujahr_Gebaeude, Baujahr_Waermeerzeuger, Erneuerbare_Art, Erneuerbare_Verwendung, Gebaeudeteil, wesentliche_Energietraeger_Heizung, wesentliche_Energietraeger_Warmwasser As New XML_Text
    ' Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten sits in the Bedarfswerte element of the XML.
    Public Anzahl_Klimanlagen, Treibhausgasemissionen, Treibhausgasemissionen_Zusaetzliche_Verbrauchsdaten As New XML_Zahl
    Public Datenerhebung_Aussteller, Datenerhebung_Eigentuemer, Empfehlungen_moeglich, Keine_inspektionspflichtige_Anlage As New XML_JaNein
    Public Kuehlungsart_gelieferte_Kaelte, Kuehlungsart_passive_Kuehlung, Kuehlungsart_Strom, Kuehlungsart_Waerme As New XML_JaNein
    Public Lueftungsart_Anlage_m_WRG, Lueftungsart_Anlage_o_WRG, Lueftungsart_Fensterlueftung, Lueftungsart_Schachtlueftung As New XML_JaNein
    Public Faelligkeitsdatum_Inspektion As New XML_Datum
    ''' <summary>
    ''' Both the residential and the non-residential branch always exist. The unused one holds
    ''' default values rather than Nothing.
    ''' </summary>
    Public Wohngebaeude As New XML_Wohngebaeude
    Public Nichtwohngebaeude As New XML_Nichtwohngebaeude
End Class

''' <summary>
''' All three demand variants and the consumption values are instantiated up front, and every nested
''' value object is created at construction.
''' </summary>
Public Class XML_Wohngebaeude
    Public Gebaeudetyp As New XML_Text
    Public Anzahl_Wohneinheiten, Gebaeudenutzflaeche As New XML_Zahl
    Public Bedarfswerte_18599 As New XML_Bedarfswerte_18599
    ''' <summary>
    ''' The two variants share one type because each carries only the Anbaugrad text, but they are
    ''' still separate instances.
    ''' </summary>
    Public Bedarfswerte_4108_4701, Bedarfswerte_easy As New XML_Bedarfswerte_Anbaugrad
    ' Verbrauchswerte or, with a demand certificate, its Zusaetzliche-Verbrauchsdaten.
    Public Verbrauchswerte As New XML_Verbrauchswerte
End Class

Public Class XML_Bedarfswerte_Anbaugrad
    Public Wohngebaeude_Anbaugrad As New XML_Text
End Class

''' <summary>
''' The 18599 variant adds numeric demand and limit values to the Anbaugrad text that the other two
''' variants carry.
''' </summary>
Public Class XML_Bedarfswerte_18599
    Public Wohngebaeude_Anbaugrad As New XML_Text
    Public Endenergiebedarf_Gesamt, Primaerenergiebedarf_AN, Primaerenergiebedarf_Hoechstwert_Bestand, Primaerenergiebedarf_Hoechstwert_Neubau As New XML_Zahl
    Public spezifischer_Transmissionswaermetransferkoeffizient_Hoechstwert, spezifischer_Transmissionswaermetransferkoeffizient_Ist As New XML_Zahl
    Public Sommerlicher_Waermeschutz, Vereinfachte_Datenaufnahme As New XML_JaNein
End Class

Public Class XML_Verbrauchswerte
    Public Flaechenermittlung_AN_aus_Wohnflaeche As New XML_JaNein
    Public Mittlerer_Endenergieverbrauch, Mittlerer_Primaerenergieverbrauch As New XML_Zahl
End Class

Public Class XML_Nichtwohngebaeude
    Public Hauptnutzung_Gebaeudekategorie, Hauptnutzung_Gebaeudekategorie_Sonstiges_Beschreibung As New XML_Text
    Public Nettogrundflaeche As New XML_Zahl
    Public Bedarfswerte_NWG As New XML_Bedarfswerte_NWG
    ' Verbrauchswerte-NWG or, with a demand certificate, its Zusaetzliche-Verbrauchsdaten.
    Public Verbrauchswerte_NWG As New XML_Verbrauchswerte_NWG
    ' Bedarfswerte-NWG/Zone
    Public Zone() As XML_Zone = New XML_Zone(0) {}
End Class

''' <summary>
''' The types here do not follow the names. Anforderung_nach_GEG_19_unterschritten and
''' verschaerft_nach_GEG_34 are numbers, while nicht_verschaerft_nach_GEG_34 is yes/no. Any code
''' that fills these fields has to convert each value to its declared type.
''' </summary>
Public Class XML_Bedarfswerte_NWG
    Public Art_der_Nutzung_erneuerbaren_Energie_1, Art_der_Nutzung_erneuerbaren_Energie_2 As New XML_Text
    ''' <summary>
    ''' The suffixes _1 and _2 give exactly two slots, and each slot pairs with the
    ''' Art_der_Nutzung_erneuerbaren_Energie field of the same number.
    ''' </summary>
    Public Anforderung_nach_GEG_19_unterschritten, Anteil_der_Pflichterfuellung_1, Anteil_der_Pflichterfuellung_2, Deckungsanteil_1, Deckungsanteil_2 As New XML_Zahl
    Public Endenergiebedarf_Strom_NGF, Endenergiebedarf_Waerme_NGF, Primaerenergiebedarf_NGF, verschaerft_nach_GEG_34 As New XML_Zahl
    Public Primaerenergiebedarf_Hoechstwert_Bestand, Primaerenergiebedarf_Hoechstwert_Neubau As New XML_Zahl
    Public Anforderung_nach_GEG_52_Renovierung_eingehalten, Ein_Zonen_Modell, mittlere_Waermedurchgangskoeffizienten, nicht_verschaerft_nach_GEG_34 As New XML_JaNein
    Public Sommerlicher_Waermeschutz, Vereinfachte_Datenaufnahme, Vereinfachungen_18599_1_D, verschaerft_nach_GEG_45_eingehalten As New XML_JaNein
End Class

Public Class XML_Verbrauchswerte_NWG
    Public Endenergieverbrauch_Strom, Endenergieverbrauch_Strom_Vergleichswert, Endenergieverbrauch_Waerme, Endenergieverbrauch_Waerme_Vergleichswert, Primaerenergieverbrauch As New XML_Zahl
    Public Kuehlung_enthalten, Warmwasser_enthalten As New XML_JaNein
    ''' <summary>
    ''' This nested object is created along with its parent, so its six flags default to False.
    ''' </summary>
    Public Strom_Daten As New XML_Strom_Daten
End Class

Public Class XML_Strom_Daten
    Public Stromverbrauch_enthaelt_Beleuchtung, Stromverbrauch_enthaelt_Kuehlung, Stromverbrauch_enthaelt_Lueftung As New XML_JaNein
    Public Stromverbrauch_enthaelt_Sonstiges, Stromverbrauch_enthaelt_Warmwasser, Stromverbrauch_enthaelt_Zusatzheizung As New XML_JaNein
End Class

''' <summary>
''' One entry of the 1-based Zone array of XML_Nichtwohngebaeude.
''' </summary>
Public Class XML_Zone
    Public Zonenbezeichnung As New XML_Text
    Public Nettogrundflaeche_Zone As New XML_Zahl
End Class

Public Class XML_Gebaeudebezogene_Daten
    ''' <summary>
    ''' The field names stand as they are, including Ergaenzdende_Erlaeuterungen, so code that reads
    ''' or fills them must use the same spelling.
    ''' </summary>
    Public Angaben_erhaeltlich, Aussteller_Bezeichnung, Aussteller_Ort, Aussteller_PLZ, Aussteller_Strasse_Nr, Ausstellername, Ausstellervorname As New XML_Text
    Public Ergaenzdende_Erlaeuterungen, Gebaeudeadresse_Ort, Gebaeudeadresse_Postleitzahl, Gebaeudeadresse_Strasse_Nr As New XML_Text
    Public Zusatzinfos_beigefuegt As New XML_JaNein
    ' The XML element is NWG-Diagramm-Daten (of type NWG-Aushang-Daten).
    Public NWG_Aushang_Daten As New XML_NWG_Aushang_Daten
End Class

''' <summary>
''' Fifteen diagram values, one for each combination of energy stage (Nutz-, End- or Primaerenergie)
''' and use (Heizung, Trinkwarmwasser, Beleuchtung, Lueftung, Kuehlung/Befeuchtung).
''' </summary>
Public Class XML_NWG_Aushang_Daten
    Public Nutzenergiebedarf_Heizung_Diagramm, Nutzenergiebedarf_Trinkwarmwasser_Diagramm, Nutzenergiebedarf_Beleuchtung_Diagramm, Nutzenergiebedarf_Lueftung_Diagramm, Nutzenergiebedarf_Kuehlung_Befeuchtung_Diagramm As New XML_Zahl
    Public Endenergiebedarf_Heizung_Diagramm, Endenergiebedarf_Trinkwarmwasser_Diagramm, Endenergiebedarf_Beleuchtung_Diagramm, Endenergiebedarf_Lueftung_Diagramm, Endenergiebedarf_Kuehlung_Befeuchtung_Diagramm As New XML_Zahl
    Public Primaerenergiebedarf_Heizung_Diagramm, Primaerenergiebedarf_Trinkwarmwasser_Diagramm, Primaerenergiebedarf_Beleuchtung_Diagramm, Primaerenergiebedarf_Lueftung_Diagramm, Primaerenergiebedarf_Kuehlung_Befeuchtung_Diagramm As New XML_Zahl
End Class

''' <summary>
''' One entry of the 1-based Energietraeger list. It holds the specific end-energy demand for each
''' of the five uses, plus a value for the whole building.
''' </summary>
Public Class XML_Energietraeger
    Public Energietraegerbezeichnung As New XML_Text
    Public Endenergiebedarf_Heizung_spezifisch, Endenergiebedarf_Trinkwarmwasser_spezifisch, Endenergiebedarf_Beleuchtung_spezifisch As New XML_Zahl
    Public Endenergiebedarf_Lueftung_spezifisch, Endenergiebedarf_Kuehlung_Befeuchtung_spezifisch, Endenergiebedarf_Energietraeger_Gesamtgebaeude_spezifisch As New XML_Zahl
End Class

''' <summary>
''' Nummer is numeric, but Amortisation and spezifische_Kosten are text, so whatever the XML holds
''' is kept without conversion.
''' </summary>
Public Class XML_Modernisierungsempfehlung
    Public Nummer As New XML_Zahl
    Public Bauteil_Anlagenteil, Massnahmenbeschreibung, Modernisierungskombination, Amortisation, spezifische_Kosten As New XML_Text
End Class

''' <summary>
''' One usage category of a consumption-based certificate, with its area share and its heat and
''' electricity comparison values.
''' </summary>
Public Class XML_Nutzung_Gebaeudekategorie
    Public Gebaeudekategorie As New XML_Text
    Public Flaechenanteil_Nutzung, Vergleichswert_Waerme, Vergleichswert_Strom As New XML_Zahl
End Class

''' <summary>
''' One row of the consumption table: a Zeitraum (or a Zeitraum-Strom) with the energy carrier
''' and primary energy factor of its Energietraeger.
''' </summary>
Public Class XML_Verbrauchserfassung
    ''' <summary>
    ''' The start and end date of the consumption period this row describes.
    ''' </summary>
    Public Startdatum, Enddatum As New XML_Datum
    Public Energietraeger_Verbrauch As New XML_Text
    ''' <summary>
    ''' Primaerenergiefaktor and Energietraeger_Verbrauch come from the row's Energietraeger. The
    ''' consumption and share values belong to the period itself.
    ''' </summary>
    Public Primaerenergiefaktor, Energieverbrauch, Energieverbrauchsanteil_Warmwasser_zentral, Energieverbrauchsanteil_thermisch_erzeugte_Kaelte As New XML_Zahl
    ''' <summary>
    ''' Klimafaktor is stored per row, so each period carries its own factor.
    ''' </summary>
    Public Energieverbrauchsanteil_Heizung, Klimafaktor, Energieverbrauch_Strom As New XML_Zahl
End Class
