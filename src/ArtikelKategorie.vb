' Maps a product category from table grArtikel-Kategorien. Its Stylesheet is the fallback colour
' for its products, and its Name is its text form.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("grArtikel-Kategorien")>
Public Class ArtikelKategorie
    <Key()>
    <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
    Public Property ArtKatNr As Integer
    <Required>
    <StringLength(100)>
    Public Property Name As String
    Public Property ArtKatNrParent As Integer?
    <StringLength(50)>
    Public Property Stylesheet As String
    Public Property Artikeln As List(Of Artikel) = New List(Of Artikel)

    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
