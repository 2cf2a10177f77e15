' Maps a product row of table grArtikel, with validation lengths and ranges, its category link and
' its set components, and derives a display colour from it. ArtikelFarbe takes the product's own
' Style, or else the category's Stylesheet, and FarbeVonStylesheet turns that text into a colour.
' A missing, unparsable or failing value ends in AliceBlue.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

<Table("grArtikel")>
Public Class Artikel
    <Key()>
    <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
    Public Property ArtNr As Integer
    <StringLength(20)>
    Public Property EAN As String
    <StringLength(20)>
    Public Property Barcode As String

    <Required>
    <ForeignKey("Kategorie")>
    Public Property ArtKatNr As Integer
    Public Property Kategorie As ArtikelKategorie

    ''' <summary>
    ''' Yields Nothing when the Kategorie navigation property is not set or not loaded.
    ''' </summary>
    Public ReadOnly Property KategorieName As String
        Get
            Return Kategorie?.Name
        End Get
    End Property

    <Required>
    <StringLength(200)>
    Public Property Bezeichnung As String

    ''' <summary>
    ''' Net price lives in column PreisATS and gross price in PreisATS_Brutto; both must be zero or
    ''' more.
    ''' </summary>
    <Required>
    <Column("PreisATS")>
    <Range(0, Double.MaxValue)>
    Public Property PreisNetto As Decimal

    <Required>
    <Column("PreisATS_Brutto")>
    <Range(0, Double.MaxValue)>
    Public Property PreisBrutto As Decimal


    Public Property EKPreis As Decimal?


    <Range(0, 100)>
    Public Property MWST As Integer?

    <Range(0, Double.MaxValue)>
    Public Property Gewicht As Decimal?


    <Required>
    Public Property ProduktAktiv As Boolean = True

    <Required>
    Public Property ProduktAktivOnline As Boolean = False

    <Required>
    Public Property LagerArtikel As Boolean = False

    <StringLength(255)>
    Public Property Picture As String

    Public Property Modifikationen As String

    ''' <summary>
    ''' Style, z.B. Text-Farbe
    '''  </summary>
    <StringLength(50)>
    Public Property Style As String

    ''' <summary>
    ''' Länge in cm
    ''' </summary>
    ''' <returns></returns>
    <Range(0, Double.MaxValue)>
    Public Property L As Decimal?

    ''' <summary>
    ''' Breite in cm
    ''' </summary>
    ''' <returns></returns>
    <Range(0, Double.MaxValue)>
    Public Property B As Decimal?

    ''' <summary>
    ''' Höhe in cm
    ''' </summary>
    ''' <returns></returns>
    <Range(0, Double.MaxValue)>
    Public Property H As Decimal?

    <Range(0, Integer.MaxValue)>
    Public Property MaximalStkJePaket As Integer?

    ''' <summary>
    ''' Holds the set lines whose ArtNr is this product's key; it starts empty, so items can be
    ''' added without a null check.
    ''' </summary>
    <ForeignKey("ArtNr")>
    Public Property Sets As List(Of ArtikelSet) = New List(Of ArtikelSet)


    Public ReadOnly Property ArtikelFarbe As System.Drawing.Color
        Get
            Try
                ' An empty or missing Style falls back to the category stylesheet, and the Catch
                ' turns any exception here into AliceBlue.
                Dim stil = If(String.IsNullOrEmpty(Me.Style), Kategorie?.Stylesheet, Me.Style)
                Return If(String.IsNullOrEmpty(stil), Drawing.Color.AliceBlue, FarbeVonStylesheet(stil))
            Catch exc As Exception
                Return Drawing.Color.AliceBlue
            End Try
        End Get
    End Property

    Private Function FarbeVonStylesheet(stilWert As Object) As Drawing.Color
        If stilWert Is Nothing Then Return Drawing.Color.AliceBlue
        Try
            Dim intStyle As Integer
            ' Non-numeric text fails TryParse and reaches the AliceBlue return at the end.
            If Integer.TryParse(stilWert.ToString, intStyle) Then
                Dim fc = Drawing.Color.FromArgb(intStyle)
                ' The text is read as a signed 32-bit ARGB value, e.g. "-16776961" gives opaque
                ' blue, while 0 (fully transparent black) is shown as White.
                Return If(fc.ToArgb = 0, Drawing.Color.White, fc)
            End If
        Catch ex As Exception

        End Try
        Return Drawing.Color.AliceBlue
    End Function

End Class
