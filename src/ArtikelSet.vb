' Maps one line of a product set: product ArtNr contains product UnterArtNr in quantity Stk, which
' may be fractional but not negative.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("buchsetartikel")>
Public Class ArtikelSet
    <Key()>
    <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
    Public Property SetId As Integer

    <Required>
    Public Property ArtNr As Integer

    <Required>
    Public Property UnterArtNr As Integer

    <Range(0, Double.MaxValue)>
    Public Property Stk As Decimal

End Class
