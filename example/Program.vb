Imports IntraSell_EF

''' <summary>
''' Prints one article: "IntraSellExample.exe ArtNr" or "IntraSellExample.exe ean EAN". The
''' connection string comes from INTRASELL_DB, else the README's test database.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        ' Without arguments it prints the usage line and returns 2, which keeps this case apart
        ' from 1 (no article found) and 0 (article printed).
        If args.Length = 0 Then
            Console.WriteLine("usage: IntraSellExample.exe ArtNr | ean EAN")
            Return 2
        End If
        ' The two-operand If falls back to the fixed local connection string only when
        ' INTRASELL_DB is not set.
        Dim verbindung = If(Environment.GetEnvironmentVariable("INTRASELL_DB"),
            "server=localhost;database=intrasell;uid=intrasell;pwd=intrasell;CharSet=utf8mb4;SslMode=None")
        Using context As New IntraSellContext(verbindung)
            ' A first argument "ean" means args(1) is looked up as an EAN. Any other first
            ' argument is converted with CInt to an article number. For example, "ean 400123"
            ' searches by EAN, and "4711" loads article 4711.
            Dim a = If(args(0) = "ean", LadeArtikelByEAN(context, args(1)), LadeArtikel(context, CInt(args(0))))
            If a Is Nothing Then
                Console.WriteLine("Kein Artikel gefunden: " & String.Join(" ", args))
                Return 1
            End If
            Console.WriteLine($"{a.ArtNr} {a.Bezeichnung} | Kategorie: {a.KategorieName} | Farbe: {a.ArtikelFarbe.Name}")
            For Each s In a.Sets
                Console.WriteLine($"  Set: {s.Stk} x Artikel {s.UnterArtNr}")
            Next
        End Using
        Return 0
    End Function
End Module
