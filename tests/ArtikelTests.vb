Imports System.Data.Entity.Validation
Imports System.Drawing
Imports Xunit

''' <summary>
''' Each test saves its own rows through Db and reads them back in a fresh context from Neu.
''' Categories, EANs and names get Eindeutig suffixes, so repeated runs on the same database find
''' only their own rows.
''' </summary>
Public Class ArtikelTests

    <Fact>
    Sub LadeArtikel_LaedtKategorieUndSets_UnbekannteNummerGibtNothing()
        Dim gespeichert = SpeichereArtikel()
        Using c = Neu()
            ' Both loaders must meet the same expectations. The set numbers are sorted before
            ' comparing because the order of the loaded child rows is not fixed, and 7 and 8 are
            ' the components that SpeichereArtikel adds.
            For Each a In {LadeArtikel(c, gespeichert.ArtNr), LadeArtikelTest(c, gespeichert.ArtNr)}
                Assert.Equal("Set Rot", a.Bezeichnung)
                Assert.Equal(gespeichert.Kategorie.Name, a.Kategorie.Name)
                Assert.Equal({7, 8}, a.Sets.Select(Function(s) s.UnterArtNr).OrderBy(Function(n) n))
            Next
            ' The number -1 is expected to match no article, so each loader must return Nothing
            ' instead of throwing.
            Assert.Null(LadeArtikel(c, -1))
            Assert.Null(LadeArtikelTest(c, -1))
        End Using
    End Sub

    <Fact>
    Sub LadeArtikelByEAN_FindetArtikel_UnbekannteEANGibtNothing()
        Dim gespeichert = SpeichereArtikel()
        Using c = Neu()
            Dim a = LadeArtikelByEAN(c, gespeichert.EAN)
            Assert.Equal(gespeichert.ArtNr, a.ArtNr)
            Assert.Equal(2, a.Sets.Count)
            Assert.NotNull(a.Kategorie)
            ' The "kein-" prefix with a fresh suffix gives an EAN that no saved row has.
            Assert.Null(LadeArtikelByEAN(c, "kein-" & Eindeutig()))
        End Using
    End Sub

    <Fact>
    Sub Katalog_SpeichernUndLaden_PreiseInDenPreisATSSpalten()
        Dim gespeichert = SpeichereArtikel()
        Using c = Neu()
            ' SpeichereArtikel creates a new category on each call, so Single must find exactly
            ' one article in it.
            Dim k = c.ArtikelKategorien.Include("Artikeln").Single(Function(x) x.ArtKatNr = gespeichert.ArtKatNr)
            Dim a = k.Artikeln.Single()
            Assert.Equal(gespeichert.ArtNr, a.ArtNr)
            Assert.Equal(10.5D, a.PreisNetto)
            Assert.Equal(12.6D, a.PreisBrutto)
            Assert.True(a.ProduktAktiv)
            ' Raw SQL checks that PreisBrutto is stored in the PreisATS_Brutto column of
            ' grArtikel.
            Assert.Equal(12.6D, c.Database.SqlQuery(Of Decimal)("SELECT PreisATS_Brutto FROM grArtikel WHERE ArtNr = @p0", a.ArtNr).Single())
            Assert.Equal(2, c.ArtikelSets.Count(Function(s) s.ArtNr = a.ArtNr))
        End Using
    End Sub

    <Fact>
    Sub ArtikelFarbe_AusGeladenerKategorie()
        Dim gespeichert = SpeichereArtikel(stylesheet:="-16711936")
        Using c = Neu()
            Dim a = LadeArtikel(c, gespeichert.ArtNr)
            Assert.Equal(Color.FromArgb(-16711936), a.ArtikelFarbe)
            Assert.Equal(gespeichert.Kategorie.Name, a.KategorieName)
        End Using
    End Sub

    <Fact>
    Sub ArtikelFarbe_Regeln()
        Dim kat As New ArtikelKategorie With {.Stylesheet = "-16711936"}
        ' The asserted rules are these. A numeric Style wins. An empty Style falls back to the
        ' category's Stylesheet. With no style and no category the colour is AliceBlue. "0" gives
        ' White, and a non-numeric Style gives AliceBlue even when a category is set.
        Assert.Equal(Color.FromArgb(-65536), New Artikel With {.Style = "-65536", .Kategorie = kat}.ArtikelFarbe)
        Assert.Equal(Color.FromArgb(-16711936), New Artikel With {.Style = "", .Kategorie = kat}.ArtikelFarbe)
        Assert.Equal(Color.AliceBlue, New Artikel().ArtikelFarbe)
        Assert.Equal(Color.White, New Artikel With {.Style = "0"}.ArtikelFarbe)
        Assert.Equal(Color.AliceBlue, New Artikel With {.Style = "rot", .Kategorie = kat}.ArtikelFarbe)
        Assert.Null(New Artikel().KategorieName)
    End Sub

    <Fact>
    Sub SaveChanges_VerweigertUngueltigeZeilen()
        Dim name = "Land " & Eindeutig()
        ' The three rows are invalid because of an empty Name, a three-letter Iso2 and a negative
        ' PreisNetto. Each must fail validation in SaveChanges.
        Dim ungueltig As Object() = {
            New Land With {.Name = ""},
            New Land With {.Name = name, .Iso2 = "AUT"},
            New Artikel With {.Bezeichnung = name, .PreisNetto = -1, .Kategorie = New ArtikelKategorie With {.Name = name}}}
        For Each zeile In ungueltig
            Assert.Throws(Of DbEntityValidationException)(Sub() Speichere(zeile))
        Next
        ' The rejected saves must leave nothing behind, not even the new category attached to the
        ' invalid article.
        Using c = Neu()
            Assert.False(c.Laender.Any(Function(l) l.Name = name))
            Assert.False(c.ArtikelKategorien.Any(Function(k) k.Name = name))
        End Using
    End Sub

End Class
