' Entity Framework maps this class to the table "grLand". StringLength only caps the length, so a
' one-letter Iso2 or an empty Currency still passes validation.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("grLand")>
Public Class Land

    <Key>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property Idnr As Integer

    <Required>
    <StringLength(100)>
    Public Property Name As String

    <StringLength(2)>
    Public Property Iso2 As String

    <StringLength(3)>
    Public Property Iso3 As String

    <StringLength(10)>
    Public Property Currency As String
End Class
