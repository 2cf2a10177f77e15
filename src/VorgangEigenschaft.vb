' Stores one name and value pair attached to a transaction, stamped with its creation time.
' JsonIgnore hides the link fields and the timestamp, so JSON output carries only Id, Name and
' Value.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Newtonsoft.Json

<Table("buchVorgaengeEigenschaften")>
Public Class VorgangEigenschaft
    Public Sub New()
        ErstelltAm = DateTime.Now
    End Sub

    <Key()>
    <Column(Order:=1)>
    Public Property Id As Integer

    ''' <summary>
    ''' The property is stored in the column named Nummer.
    ''' </summary>
    <JsonIgnore()>
    <Column("Nummer")>
    Public Property VorgangNummer As Integer
    <JsonIgnore()>
    Public Property VorgangTyp As String

    <JsonIgnore()>
    Public Property Vorgang As Vorgang
    Public Property Name As String
    Public Property Value As String
    <JsonIgnore()>
    Public Property ErstelltAm As Date
End Class
