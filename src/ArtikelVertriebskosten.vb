' Entity Framework maps this class to the table "grartikel-vertriebskosten", with an identity key,
' length limits on the strings and a lower bound of zero on every decimal. Copy builds a new
' instance and assigns every property of this one to it, one by one.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("grartikel-vertriebskosten")>
Public Class ArtikelVertriebskosten
    <Key>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property TKId As Integer

    <Required>
    <StringLength(50)>
    Public Property Typ As String

    <StringLength(100)>
    Public Property Methode As String

    ''' <summary>
    ''' RangeAttribute lets a null value pass, so on the nullable bounds below it only rejects
    ''' negative numbers and never demands a value.
    ''' </summary>
    <Range(0, Double.MaxValue)>
    Public Property FixeKosten As Decimal

    <StringLength(500)>
    <Column("Destination")>
    Public Property Destination As String

    <StringLength(255)>
    Public Property Kundengruppe As String

    <StringLength(20)>
    Public Property PlzVon As String

    <StringLength(20)>
    Public Property PlzBis As String

    <Range(0, Double.MaxValue)>
    Public Property VariableKostenNachGewicht As Decimal

    <Range(0, Double.MaxValue)>
    Public Property VariableKostenNachUmsatz As Decimal

    <Range(0, Double.MaxValue)>
    Public Property GewichtVon As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property GewichtBis As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property MaxGurtMass As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property MaxGewicht As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property MinLaenge As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property MaxLaenge As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property MinVolumen As Decimal?

    <Range(0, Double.MaxValue)>
    Public Property MaxVolumen As Decimal?

    <StringLength(50)>
    Public Property Laufzeit As String

    <StringLength(255)>
    Public Property Notiz As String

    ''' <summary>
    ''' New instances start at False, but the type is nullable, so a stored row or a caller can
    ''' still set Nothing.
    ''' </summary>
    Public Property Zuschlag As Boolean? = False

    Public Property EigenesPaket As Boolean? = False

    Public Property UmsatzVon As Decimal?
    Public Property UmsatzBis As Decimal?

    ''' <summary>
    ''' Strings are immutable and the other members are value types, so the copy shares nothing the
    ''' source can later change. A property added to the class must also get a line here, or the
    ''' copy silently keeps its default.
    ''' </summary>
    Public Function Copy() As ArtikelVertriebskosten
        Dim o As New ArtikelVertriebskosten
        o.Methode = Methode
        o.Typ = Typ
        o.Destination = Destination
        o.PlzVon = PlzVon
        o.PlzBis = PlzBis
        o.FixeKosten = FixeKosten
        o.GewichtVon = GewichtVon
        o.GewichtBis = GewichtBis
        o.Kundengruppe = Kundengruppe
        o.MaxGurtMass = MaxGurtMass
        o.MaxGewicht = MaxGewicht
        o.MinLaenge = MinLaenge
        o.MaxLaenge = MaxLaenge
        o.MinVolumen = MinVolumen
        o.MaxVolumen = MaxVolumen
        o.Zuschlag = Zuschlag
        o.EigenesPaket = EigenesPaket
        o.Laufzeit = Laufzeit
        o.Notiz = Notiz
        ' TKId is copied as well, so the copy and its source hold the same key value.
        o.TKId = TKId
        o.VariableKostenNachGewicht = VariableKostenNachGewicht
        o.VariableKostenNachUmsatz = VariableKostenNachUmsatz
        o.UmsatzVon = UmsatzVon
        o.UmsatzBis = UmsatzBis
        Return o
    End Function

End Class
