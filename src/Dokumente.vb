' Entity Framework maps this class to the table "ofDokumente": an identity Id, a required name of
' up to 200 characters and optional text fields and date.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("ofDokumente")>
Public Class Dokumente

    <Key>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property Id As Integer

    <Required>
    <StringLength(200)>
    Public Property DokumenteName As String

    <StringLength(100)>
    Public Property TabelleName As String

    <StringLength(500)>
    Public Property FilterString As String

    ''' <summary>
    ''' Nullable, so a row may have no date.
    ''' </summary>
    Public Property ErstelltAm As Date?

End Class
