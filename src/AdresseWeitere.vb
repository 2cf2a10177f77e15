' Maps a row of table ofAdressen-weitere to an entity with contact fields and an optional country
' link, and formats the contact as a display name.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("ofAdressen-weitere")>
Public Class AdresseWeitere
    <Key()>
    Public Property Id As Integer
    Public Property Idnr As Integer

    ''' <summary>
    ''' Stored in column Land; the ForeignKey attribute ties this nullable number to the Land
    ''' navigation property, so an address may have no country.
    ''' </summary>
    <Column("Land")>
    <ForeignKey("Land")>
    Public Property LandNr As Integer?
    Public Property Land As Land


    Public Property Name As String
    'Vorname
    Public Property Vorname As String

    'Firma
    Public Property Firma As String

    'Adresse
    Public Property Adresse As String

    'PLZ
    Public Property PLZ As String

    'Ort
    Public Property Ort As String

    'Tel
    Public Property Tel As String

    'Mobil
    Public Property Mobil As String

    'E-Mail
    Public Property Email As String

    Public Overrides Function ToString() As String
        ' Name and Vorname are joined and trimmed, then " Fa. " plus Firma is appended when Firma
        ' is set; e.g. Name "A", Vorname empty, Firma "C" gives "A Fa. C".
        Return ((Name & " " & Vorname).Trim & If(String.IsNullOrEmpty(Firma), "", " Fa. " & Firma)).Trim()
    End Function

End Class
