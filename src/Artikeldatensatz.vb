''' <summary>
''' Holds one article record as a flat set of properties. Every string property passes its incoming
''' value through TextBereinigen before storing it, so the getters only ever return text without
''' apostrophes and with tabs turned into spaces. Numeric properties are plain auto-properties and
''' keep whatever value is assigned, with no range checks. String setters need a non-Nothing value,
''' because the cleanup calls Replace directly on it. Until a string property is first assigned, its
''' backing field stays Nothing.
''' </summary>
Public Class Artikeldatensatz

    ''' <summary>
    ''' The backing field keeps the cleaned form, not the raw input. Assigning "12'34" stores and
    ''' later returns "1234".
    ''' </summary>
    Private _artikelnummer As String
    Public Property Artikelnummer() As String
        Get
            Return _artikelnummer
        End Get
        Set(ByVal value As String)
            ' The cleanup runs on every assignment, including assignment from a value that is
            ' already clean. Running it twice gives the same result, because neither replacement
            ' produces an apostrophe or a tab.
            _artikelnummer = TextBereinigen(value)
        End Set
    End Property

    Private _kurztext1 As String
    Public Property Kurztext1() As String
        Get
            Return _kurztext1
        End Get
        Set(ByVal value As String)
            _kurztext1 = TextBereinigen(value)
        End Set
    End Property

    Private _kurztext2 As String
    Public Property Kurztext2() As String
        Get
            Return _kurztext2
        End Get
        Set(ByVal value As String)
            _kurztext2 = TextBereinigen(value)
        End Set
    End Property

    ''' <summary>
    ''' Numeric fields such as this Single are stored exactly as assigned. Zero and negative values
    ''' are accepted.
    ''' </summary>
    Public Property Kostenart As Single

    Private _mengeneinheit As String
    Public Property Mengeneinheit() As String
        Get
            Return _mengeneinheit
        End Get
        Set(ByVal value As String)
            _mengeneinheit = TextBereinigen(value)
        End Set
    End Property

    ''' <summary>
    ''' The price fields use Decimal and are not cleaned, rounded or validated. Any sign or scale
    ''' passes through unchanged.
    ''' </summary>
    Public Property NettoPreis As Decimal

    Private _rabattgruppe As String
    Public Property Rabattgruppe() As String
        Get
            Return _rabattgruppe
        End Get
        Set(ByVal value As String)
            _rabattgruppe = TextBereinigen(value)
        End Set
    End Property

    Private _hauptwarengruppe As String
    Public Property Hauptwarengruppe() As String
        Get
            Return _hauptwarengruppe
        End Get
        Set(ByVal value As String)
            _hauptwarengruppe = TextBereinigen(value)
        End Set
    End Property

    Private _warengruppe As String
    Public Property Warengruppe() As String
        Get
            Return _warengruppe
        End Get
        Set(ByVal value As String)
            _warengruppe = TextBereinigen(value)
        End Set
    End Property

    Private _matchcode As String
    Public Property Matchcode() As String
        Get
            Return _matchcode
        End Get
        Set(ByVal value As String)
            _matchcode = TextBereinigen(value)
        End Set
    End Property

    Private _alternativNr As String
    Public Property AlternativNr() As String
        Get
            Return _alternativNr
        End Get
        Set(ByVal value As String)
            _alternativNr = TextBereinigen(value)
        End Set
    End Property

    Private _herstellernummer As String
    Public Property Herstellernummer() As String
        Get
            Return _herstellernummer
        End Get
        Set(ByVal value As String)
            _herstellernummer = TextBereinigen(value)
        End Set
    End Property

    Private _herstellertype As String
    Public Property Herstellertype() As String
        Get
            Return _herstellertype
        End Get
        Set(ByVal value As String)
            _herstellertype = TextBereinigen(value)
        End Set
    End Property

    Private _eanNr As String
    Public Property EanNr() As String
        Get
            Return _eanNr
        End Get
        Set(ByVal value As String)
            _eanNr = TextBereinigen(value)
        End Set
    End Property

    Private _anbindNr As String
    Public Property AnbindNr() As String
        Get
            Return _anbindNr
        End Get
        Set(ByVal value As String)
            _anbindNr = TextBereinigen(value)
        End Set
    End Property

    ''' <summary>
    ''' This is a Single, so fractional quantities such as 0.5 are accepted as well as whole ones.
    ''' </summary>
    Public Property Mindestverpackungsmenge As Single

    Public Property Textkennzeichen As Single

    Private _langtextNr As String
    Public Property LangtextNr() As String
        Get
            Return _langtextNr
        End Get
        Set(ByVal value As String)
            _langtextNr = TextBereinigen(value)
        End Set
    End Property

    Private _langtext As String
    Public Property Langtext() As String
        Get
            Return _langtext
        End Get
        Set(ByVal value As String)
            ' Line breaks inside long text are kept, because TextBereinigen only touches
            ' apostrophes and tabs. Multi-line text therefore survives assignment.
            _langtext = TextBereinigen(value)
        End Set
    End Property

    ''' <summary>
    ''' Integer flags like this one accept any Integer value. No set of allowed codes is enforced
    ''' here.
    ''' </summary>
    Public Property Lagermerker As Integer

    Public Property BruttoPreis As Decimal

    ''' <summary>
    ''' Unlike the Decimal price fields, this is a Double. In Visual Basic, arithmetic that mixes it
    ''' with a Decimal price yields a Double.
    ''' </summary>
    Public Property Rabatt As Double

    Public Property Vk1 As Decimal

    Public Property Vk2 As Decimal

    Public Property Vk3 As Decimal

    Public Property SonderEk As Decimal

    Public Property Gewicht As Single

    Private _intrastat As String
    Public Property Intrastat() As String
        Get
            Return _intrastat
        End Get
        Set(ByVal value As String)
            _intrastat = TextBereinigen(value)
        End Set
    End Property

    Public Property Richtpreis As Decimal

    Public Property Preiseh As Single

    Public Property MontageZt As Decimal

    Public Property WerkstattZt As Decimal

    Public Property VkMontage As Decimal

    Public Property VkWerkstatt As Decimal

    Public Property LadenVk As Decimal

    Public Property Zubehoerpreis As Decimal

    Public Property VkZubehoer As Decimal

    Public Property ZeitKz As Integer

    Private _katalogseite As String
    Public Property Katalogseite() As String
        Get
            Return _katalogseite
        End Get
        Set(ByVal value As String)
            _katalogseite = TextBereinigen(value)
        End Set
    End Property

    Public Property Zustand As Integer

    Private _refkz As String
    Public Property Refkz() As String
        Get
            Return _refkz
        End Get
        Set(ByVal value As String)
            _refkz = TextBereinigen(value)
        End Set
    End Property

    Private _refnr As String
    Public Property Refnr() As String
        Get
            Return _refnr
        End Get
        Set(ByVal value As String)
            _refnr = TextBereinigen(value)
        End Set
    End Property

    ''' <summary>
    ''' The factor is stored as given, zero included. Nothing here prevents code that divides by it
    ''' from meeting zero.
    ''' </summary>
    Public Property Umrechnungsfaktor As Decimal

    Private _kalkulEh As String
    Public Property KalkulEh() As String
        Get
            Return _kalkulEh
        End Get
        Set(ByVal value As String)
            _kalkulEh = TextBereinigen(value)
        End Set
    End Property

    Private _altkz As String
    Public Property Altkz() As String
        Get
            Return _altkz
        End Get
        Set(ByVal value As String)
            _altkz = TextBereinigen(value)
        End Set
    End Property

    Private _herstkz As String
    Public Property Herstkz() As String
        Get
            Return _herstkz
        End Get
        Set(ByVal value As String)
            _herstkz = TextBereinigen(value)
        End Set
    End Property

    ''' <summary>
    ''' This is a Single like the other non-money numeric fields, not a Decimal.
    ''' </summary>
    Public Property Mwst As Single

    Private _artikelnummerZurHerstellernummer As String
    Public Property ArtikelnummerZurHerstellernummer() As String
        Get
            Return _artikelnummerZurHerstellernummer
        End Get
        Set(ByVal value As String)
            _artikelnummerZurHerstellernummer = TextBereinigen(value)
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' The result has two lines joined by vbCrLf. For example, Artikelnummer "A1", Kurztext1
        ' "Schraube" and Kurztext2 "M6" give "A1: Schraube" followed by a line break and "M6". The
        ' & operator treats unassigned Nothing fields as empty text, so a record with only
        ' Artikelnummer "A1" yields "A1: " followed by a line break.
        Return Artikelnummer & ": " & Kurztext1 & vbCrLf & Kurztext2
    End Function

    ''' <summary>
    ''' Shared because it uses no instance state. It removes every apostrophe and replaces each tab
    ''' (Chr(9)) with exactly one space, so "5'' Rohr" followed by a tab and "grau" becomes "5 Rohr
    ''' grau". Other control characters such as CR and LF pass through unchanged. A Nothing argument
    ''' raises a NullReferenceException, which then comes out of the calling setter.
    ''' </summary>
    Private Shared Function TextBereinigen(ByVal value As String) As String
        ' The two replacements are independent, so their order does not affect the result.
        Return value.Replace("'", "").Replace(Chr(9), " ")
    End Function
End Class
