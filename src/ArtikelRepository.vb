' Loads one Artikel by article number or by EAN, with its Kategorie and Sets loaded in the same
' query. Each lookup returns the first match, or Nothing if no row matches. LadeArtikelTest runs
' the same query as LadeArtikel.
Imports System.Data.Entity

Public Module ArtikelRepository

    Function LadeArtikelTest(context As IntraSellContext, ArtNr As Integer) As Artikel

        Return context.Artikeln.Include("Kategorie").Include("Sets").Where(Function(p) p.ArtNr = ArtNr).FirstOrDefault

    End Function

    Function LadeArtikel(context As IntraSellContext, ArtNr As Integer) As Artikel

        Return context.Artikeln.Include("Kategorie").Include("Sets").Where(Function(p) p.ArtNr = ArtNr).FirstOrDefault

    End Function

    Function LadeArtikelByEAN(context As IntraSellContext, ean As String) As Artikel

        Return context.Artikeln.Include("Kategorie").Include("Sets").Where(Function(p) p.EAN.Equals(ean)).FirstOrDefault

    End Function
End Module
