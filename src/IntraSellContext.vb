Imports System.Data.Entity
Imports MySql.Data.Entity

''' <summary>
''' The IntraSell database on MySQL/MariaDB. The provider is configured in code, so no app.config
''' is needed; the tables must exist (src/schema.sql), as nothing is created or migrated here.
''' </summary>
<DbConfigurationType(GetType(MySqlEFConfiguration))>
Public Class IntraSellContext
    Inherits DbContext

    Shared Sub New()
        Database.SetInitializer(Of IntraSellContext)(Nothing)
    End Sub

    Public Sub New(connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Public Property Artikeln As DbSet(Of Artikel)
    Public Property ArtikelKategorien As DbSet(Of ArtikelKategorie)
    Public Property ArtikelSets As DbSet(Of ArtikelSet)
    Public Property ArtikelVertriebskosten As DbSet(Of ArtikelVertriebskosten)
    Public Property Adressen As DbSet(Of Adresse_)
    Public Property AdressenWeitere As DbSet(Of AdresseWeitere)
    Public Property Dokumente As DbSet(Of Dokumente)
    Public Property Laender As DbSet(Of Land)
    Public Property Mitarbeiter As DbSet(Of Mitarbeiter)
    Public Property Vars As DbSet(Of Vars)
    Public Property Vorgaenge As DbSet(Of Vorgang)
    Public Property VorgangArtikeln As DbSet(Of VorgangArtikel)
    Public Property VorgangEigenschaften As DbSet(Of VorgangEigenschaft)

End Class
