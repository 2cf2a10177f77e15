' Entity Framework maps this class to the table "ofVars" as name and value pairs, where only the
' name is required.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("ofVars")>
Public Class Vars

    <Key>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property Id As Integer

    <Required>
    <StringLength(100)>
    Public Property Name As String

    <StringLength(255)>
    Public Property Wert As String

End Class
