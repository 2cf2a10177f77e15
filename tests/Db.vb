''' <summary>
''' Opens IntraSellContext on the MariaDB that INTRASELL_DB names (default: the README's test
''' database) and saves the rows the tests start from.
''' </summary>
Module Db
    Public ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("INTRASELL_DB"),
        "server=localhost;database=intrasell;uid=intrasell;pwd=intrasell;CharSet=utf8mb4;SslMode=None")

    Function Neu() As IntraSellContext
        Return New IntraSellContext(ConnectionString)
    End Function

    Function Eindeutig() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 13)
    End Function

    ''' <summary>Saves an article with a new category and two set components.</summary>
    Function SpeichereArtikel(Optional stylesheet As String = Nothing) As Artikel
        Dim a As New Artikel With {.Bezeichnung = "Set Rot", .EAN = Eindeutig(), .PreisNetto = 10.5D, .PreisBrutto = 12.6D,
            .Kategorie = New ArtikelKategorie With {.Name = "Kat " & Eindeutig(), .Stylesheet = stylesheet}}
        a.Sets.Add(New ArtikelSet With {.UnterArtNr = 7, .Stk = 2})
        a.Sets.Add(New ArtikelSet With {.UnterArtNr = 8, .Stk = 1.5D})
        Speichere(a)
        Return a
    End Function

    Sub Speichere(ParamArray zeilen As Object())
        Using c = Neu()
            For Each zeile In zeilen
                c.Set(zeile.GetType()).Add(zeile)
            Next
            c.SaveChanges()
        End Using
    End Sub
End Module
