' Maps a business transaction, with its header row, customer and delivery address, employee,
' totals, status flags, line items and properties, to the buchVorgang table. The constructor
' stamps Datum with the local current time. Positionen and Eigenschaften hold the child rows, and
' Dokumente is kept only in memory.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Newtonsoft.Json

<Table("buchVorgang")>
Public Class Vorgang
    Public Sub New()
        Me.Datum = DateTime.Now
    End Sub
    ''' <summary>
    ''' The primary key has three parts in the order Nummer, Typ, KundNr, so the same Nummer can
    ''' repeat under another Typ or customer.
    ''' </summary>
    <Key()>
    <Column(Order:=1)>
    Public Property Nummer As Integer

    <Key()>
    <Column(Order:=2)>
    Public Property Typ As String

    ''' <summary>
    ''' KundNr is both part of the key and the foreign key to Kunde, so changing the customer
    ''' changes the row's identity.
    ''' </summary>
    <Key()>
    <ForeignKey("Kunde")>
    <Column(Order:=3)>
    Public Property KundNr As Integer

    Public Property Kunde As Adresse_

    ''' <summary>
    ''' Nullable, so a transaction can have no separate delivery address.
    ''' </summary>
    <ForeignKey("Lieferadresse")>
    Public Property KundNr2 As Integer?
    Public Property Lieferadresse As AdresseWeitere

    Public Property MitarbeiterNr As Integer?

    <ForeignKey("MitarbeiterNr")>
    Public Property Mitarbeiter As Mitarbeiter

    ''' <summary>
    ''' summe ohne MwSt
    ''' </summary>
    ''' <returns></returns>
    Public Property Summe As Decimal?
    ''' <summary>
    ''' summe brutto
    ''' </summary>
    ''' <returns></returns>
    Public Property SummeBrutto As Decimal?
    ''' <summary>
    ''' mwst - differenz
    ''' </summary>
    ''' <returns></returns>
    Public Property SummeMWST As Decimal?
    Public Property Positionen As List(Of VorgangArtikel)

    ' Displayed on the doc -> must not be changed
    Public Property Datum As Date

    Public Property Eigenschaften As List(Of VorgangEigenschaft)
    Public Property Zustellzeit As String
    Public Property ZustellzeitBestaetigt As String

    Public Property ZahlungsMethode As String
    Public Property ZahlungsBedingung As String
    Public Property TransportMethode As String

    Public Property Abgeschlossen As Boolean
    Public Property Ausgedruckt As Boolean
    Public Property Bezahlt As Boolean

    Public Property Notiz As String
    Public Property Woher As String
    Public Property Wohin As String

    Public Property ExterneReferenz As String

    ''' <summary>
    ''' Not stored in the table, so it stays empty unless code fills it after loading.
    ''' </summary>
    <NotMapped()>
    Public Property Dokumente As List(Of Dokumente)
End Class
