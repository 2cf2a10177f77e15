' Maps one line item of a transaction to buchVorgang-Artikel, holding quantity, net and gross unit
' prices, tax, and copied text. Nummer and Typ carry the same names as the parent Vorgang's key
' parts.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Newtonsoft.Json

<Table("buchVorgang-Artikel")>
Public Class VorgangArtikel

    ''' <summary>
    ''' The key has four parts, Id, Nummer, Typ and ArtNr, and the database generates Id, so the
    ''' same article can appear on several lines of one transaction.
    ''' </summary>
    <Key()>
    <Column(Order:=1)>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property Id As Integer

    <Key()>
    <Column(Order:=2)>
    Public Property Nummer As Integer

    <Key()>
    <StringLength(10)>
    <Column(Order:=3)>
    Public Property Typ As String

    <Key()>
    <ForeignKey("Artikel")>
    <Column(Order:=4)>
    Public Property ArtNr As Integer
    Public Property Artikel As Artikel
    Public Property Stk As Decimal
    ''' <summary>
    ''' Validation rejects negative prices but sets no upper limit.
    ''' </summary>
    <Range(0, Double.MaxValue)>
    Public Property Preis_Netto As Decimal
    <Range(0, Double.MaxValue)>
    Public Property Preis_Brutto As Decimal
    ''' <summary>
    ''' A percentage between 0 and 100.
    ''' </summary>
    <Range(0, 100)>
    Public Property MWST As Decimal

    <StringLength(200)>
    Public Property Bezeichnung As String
    <StringLength(500)>
    Public Property Beschreibung As String

    ''' <summary>
    ''' just for display (no calculation)
    ''' </summary>
    ''' <returns></returns>
    <Range(0, 100)>
    Public Property MWSTSatz As Decimal?
    Public Sub New()

    End Sub

End Class
