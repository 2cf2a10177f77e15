Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Xunit

Public Class VorgangTests

    ''' <summary>
    ''' A fresh article is saved first, so the positions can refer to its ArtNr. The Vorgang is then
    ''' saved with its customer, delivery address, employee, positions and properties in one
    ''' SaveChanges. Nummer and Typ are always 1 and "RE", so only the new Kunde's key tells these
    ''' rows apart across runs.
    ''' </summary>
    Private Function SpeichereVorgang() As Vorgang
        Dim artikel = SpeichereArtikel()
        Dim v As New Vorgang With {.Nummer = 1, .Typ = "RE", .Kunde = New Adresse_(), .Summe = 21D,
            .Lieferadresse = New AdresseWeitere With {.Name = "Muster", .Ort = "Wien"},
            .Mitarbeiter = New Mitarbeiter With {.Name = "Huber"},
            .Positionen = New List(Of VorgangArtikel) From {
                New VorgangArtikel With {.Nummer = 1, .Typ = "RE", .ArtNr = artikel.ArtNr, .Stk = 1, .Preis_Netto = 10.5D},
                New VorgangArtikel With {.Nummer = 1, .Typ = "RE", .ArtNr = artikel.ArtNr, .Stk = 3, .Preis_Netto = 9D}},
            .Eigenschaften = New List(Of VorgangEigenschaft) From {
                New VorgangEigenschaft With {.Name = "Farbe", .Value = "rot"},
                New VorgangEigenschaft With {.Name = "Gravur", .Value = "Anna"}}}
        Speichere(v)
        Return v
    End Function

    ''' <summary>
    ''' This finds the row by Nummer, Typ and KundNr and includes all five navigations, so the
    ''' assertions can read them. Single throws if no row matches or if several rows match.
    ''' </summary>
    Private Function LadeVorgang(c As IntraSellContext, v As Vorgang) As Vorgang
        Return c.Vorgaenge.Include("Kunde").Include("Lieferadresse").Include("Mitarbeiter").Include("Positionen").Include("Eigenschaften").
            Single(Function(x) x.Nummer = v.Nummer AndAlso x.Typ = v.Typ AndAlso x.KundNr = v.KundNr)
    End Function

    <Fact>
    Sub Vorgang_MitKundeAdresseMitarbeiterPositionenUndEigenschaften()
        ' Datum is expected to be set during saving, so it must fall between the two clock
        ' readings taken around SpeichereVorgang.
        Dim vorher = Date.Now
        Dim v = SpeichereVorgang()
        Assert.InRange(v.Datum, vorher, Date.Now)
        Using c = Neu()
            Dim geladen = LadeVorgang(c, v)
            ' KundNr is expected to hold the Idnr that the new Adresse_ received. LadeVorgang
            ' relies on this for its lookup.
            Assert.Equal(v.KundNr, geladen.Kunde.Idnr)
            Assert.Equal("Wien", geladen.Lieferadresse.Ort)
            Assert.Equal("Huber", geladen.Mitarbeiter.Name)
            ' Both collections are sorted because the order of the loaded child rows is not fixed.
            Assert.Equal({1D, 3D}, geladen.Positionen.Select(Function(p) p.Stk).OrderBy(Function(s) s))
            Assert.Equal({"Anna", "rot"}, geladen.Eigenschaften.Select(Function(e) e.Value).OrderBy(Function(s) s))
            Assert.Equal(21D, geladen.Summe.Value)
            ' The one-second tolerance allows the stored Datum to keep less precision than
            ' Date.Now.
            Assert.InRange(geladen.Datum, v.Datum.AddSeconds(-1), v.Datum.AddSeconds(1))
        End Using
    End Sub

    <Fact>
    Sub Eigenschaften_AlsJson_NurIdNameValue()
        Using c = Neu()
            Dim geladen = LadeVorgang(c, SpeichereVorgang())
            ' Json.NET serializes the loaded properties. Each object must have exactly Id, Name
            ' and Value in that order, with no back-reference to the Vorgang, and an Id above zero
            ' assigned by the database.
            For Each o As JObject In JArray.Parse(JsonConvert.SerializeObject(geladen.Eigenschaften))
                Assert.Equal({"Id", "Name", "Value"}, o.Properties().Select(Function(p) p.Name))
                Assert.True(o.Value(Of Integer)("Id") > 0)
            Next
        End Using
    End Sub

    <Fact>
    Sub AdresseUndMitarbeiter_MitLand_UndAnzeigenamen()
        Dim land As New Land With {.Name = "Österreich", .Iso2 = "AT", .Iso3 = "AUT"}
        ' Both rows point to the same Land instance. Saving them in one context inserts that land
        ' once, so both foreign keys get the same Idnr.
        Dim adresse As New AdresseWeitere With {.Idnr = 5, .Name = "A", .Vorname = "", .Firma = "B", .Land = land}
        Dim mitarbeiter As New Mitarbeiter With {.Name = "Huber", .Land = land}
        Speichere(adresse, mitarbeiter)
        Using c = Neu()
            Dim a = c.AdressenWeitere.Include("Land").Single(Function(x) x.Id = adresse.Id)
            Dim m = c.Mitarbeiter.Include("Land").Single(Function(x) x.Idnr = mitarbeiter.Idnr)
            Assert.Equal("AT", a.Land.Iso2)
            Assert.Equal(land.Idnr, m.LandNr)
            Assert.Equal("Österreich", m.Land.Name)
            ' Raw SQL checks that the employee's country key is stored in the column named Land.
            Assert.Equal(land.Idnr, c.Database.SqlQuery(Of Integer)("SELECT Land FROM ofMitarbeiter WHERE Idnr = @p0", m.Idnr).Single())
            ' The display names follow the pattern the assertions show. Name "A", an empty first
            ' name and firm "B" give "A Fa. B". A first name alone gives just that name. An
            ' employee or a category gives its Name.
            Assert.Equal("A Fa. B", a.ToString())
            Assert.Equal("Huber", m.ToString())
        End Using
        Assert.Equal("Vorname", New AdresseWeitere With {.Vorname = "Vorname"}.ToString())
        Assert.Equal("Kat", New ArtikelKategorie With {.Name = "Kat"}.ToString())
    End Sub

    <Fact>
    Sub Vertriebskosten_SpeichernLaden_CopyTraegtJedenWert()
        ' The values are mostly non-default, so a property that is not mapped or not copied shows
        ' up as a mismatch.
        Dim k As New ArtikelVertriebskosten With {.Typ = "Paket", .Methode = "Post", .Destination = "AT", .Kundengruppe = "B2B",
            .PlzVon = "1010", .PlzBis = "1230", .FixeKosten = 4.9D, .VariableKostenNachGewicht = 0.5D, .VariableKostenNachUmsatz = 0.1D,
            .GewichtVon = 0, .GewichtBis = 31.5D, .MaxGurtMass = 300, .MaxGewicht = 31.5D, .MinLaenge = 1, .MaxLaenge = 120,
            .MinVolumen = 2, .MaxVolumen = 500, .Laufzeit = "2 Tage", .Notiz = "n", .Zuschlag = True, .EigenesPaket = True,
            .UmsatzVon = 10, .UmsatzBis = 1000}
        Speichere(k)
        Using c = Neu()
            Dim geladen = c.ArtikelVertriebskosten.Single(Function(x) x.TKId = k.TKId)
            Dim kopie = geladen.Copy()
            ' Reflection compares every public property of the original, the reloaded row and the
            ' Copy result. A property added later is covered without changing this test.
            For Each p In GetType(ArtikelVertriebskosten).GetProperties()
                Assert.Equal(p.GetValue(k), p.GetValue(geladen))
                Assert.Equal(p.GetValue(k), p.GetValue(kopie))
            Next
        End Using
    End Sub

    <Fact>
    Sub DokumenteUndVars_SpeichernUndLaden()
        ' ErstelltAm uses whole seconds, so exact equality after the database round trip is
        ' expected to hold.
        Dim d As New Dokumente With {.DokumenteName = "Rechnung", .TabelleName = "buchVorgang", .FilterString = "Typ='RE'", .ErstelltAm = New Date(2026, 3, 1, 8, 30, 0)}
        ' The Vars name is unique, so Single finds only this run's row.
        Dim v As New Vars With {.Name = "Firma " & Eindeutig(), .Wert = "IntraSell"}
        Speichere(d, v)
        Using c = Neu()
            Dim dg = c.Dokumente.Single(Function(x) x.Id = d.Id)
            Assert.Equal({"Rechnung", "buchVorgang", "Typ='RE'"}, {dg.DokumenteName, dg.TabelleName, dg.FilterString})
            Assert.Equal(d.ErstelltAm, dg.ErstelltAm)
            Assert.Equal("IntraSell", c.Vars.Single(Function(x) x.Name = v.Name).Wert)
        End Using
    End Sub

End Class
