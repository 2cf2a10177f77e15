Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

''' <summary>
''' The customer's main address; Vorgang.KundNr refers to this key.
''' </summary>
<Table("ofAdressen")>
Public Class Adresse_

    <Key>
    <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
    Public Property Idnr As Integer

End Class
