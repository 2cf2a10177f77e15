' Entity Framework maps this class to the table "ofMitarbeiter", whose optional column "Land"
' references a Land row through LandNr. ToString builds a display name.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("ofMitarbeiter")>
Public Class Mitarbeiter

    <Key>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property Idnr As Integer

    ''' <summary>
    ''' The property is nullable, so a row may have no Land; the ForeignKey attribute ties this
    ''' column to the Land navigation property.
    ''' </summary>
    <Column("Land")>
    <ForeignKey("Land")>
    Public Property LandNr As Integer?

    Public Property Land As Land

    <Required>
    <StringLength(100)>
    Public Property Name As String

    <StringLength(50)>
    Public Property Vorname As String

    <StringLength(20)>
    Public Property PLZ As String

    <StringLength(100)>
    Public Property Ort As String

    <StringLength(50)>
    Public Property Username As String

    <StringLength(100)>
    Public Property Passwort As String

    ''' <summary>
    ''' String.Concat treats Nothing as an empty string, and Trim removes the joining space: Name
    ''' "A" with Vorname Nothing gives "A", not "A ".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Concat(Me.Name, " ", Me.Vorname).Trim
    End Function
End Class
