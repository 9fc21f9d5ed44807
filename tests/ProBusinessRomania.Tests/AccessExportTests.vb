Imports Mono.Data.Sqlite

''' <summary>
''' Each export here goes through the windows, so tests of this class share the xUnit collection
''' "windows" and never run beside another test of that collection.
''' </summary>
<Collection("windows")>
Public Class AccessExportTests
    ''' <summary>
    ''' Opens an exported file directly with SQLite and returns each row as a map from column name
    ''' to value. This works because the OleDb and ADOX classes above write their .mdb files as
    ''' SQLite databases.
    ''' </summary>
    Private Shared Function Rows(ByVal file As String, ByVal sql As String) As List(Of Dictionary(Of String, Object))
        Dim found As New List(Of Dictionary(Of String, Object))
        Using con As New SqliteConnection("Data Source=" & file)
            con.Open()
            Using reader = New SqliteCommand(sql, con).ExecuteReader()
                While reader.Read()
                    ' ToDictionary throws if a query returns two columns with the same name, so
                    ' the queries here select distinct names.
                    found.Add(Enumerable.Range(0, reader.FieldCount).ToDictionary(Function(i) reader.GetName(i), Function(i) reader.GetValue(i)))
                End While
            End Using
        End Using
        Return found
    End Function

    <Fact>
    Public Sub EachExportToAnAccessFileAddsATableOfTheTickedFirms()
        Dim file = Path.Combine(Ui.Folder, "export.mdb")
        For Each english In {False, True}
            ' Concatenating a Boolean gives its name, so the passes add the tables
            ' "ProBusiness2013False" and then "ProBusiness2013True" to the same file.
            Dim messages = Ui.Export(english, "umpleraportmdb", {"Alfa Construct", "Gama Agro"}, "cale", file, "nt", "ProBusiness2013" & english)
            ' The success messages keep their trailing space, and the list must hold exactly one
            ' message.
            Assert.Equal({If(english, "Successful export ", "Export reusit ")}, messages)
        Next
        ' After both passes the file must hold exactly these two tables.
        Assert.Equal({"ProBusiness2013False", "ProBusiness2013True"}, Rows(file, "select name from sqlite_master order by name").Select(Function(r) CStr(r("name"))))
        ' Ordering by firm name makes row 0 Alfa Construct and row 1 Gama Agro.
        Dim tableRo = Rows(file, "select * from ProBusiness2013False order by Nume_Firma")
        Assert.Equal({"Alfa Construct", "Gama Agro"}, tableRo.Select(Function(r) CStr(r("Nume_Firma"))))
        ' Tables.Append makes every column TEXT, so numbers come back as strings such as "25".
        ' Amounts keep their "RON " suffix and the postal code stays "30123".
        Dim expected As New Dictionary(Of String, Object) From {
            {"Forma_Juridica", "SRL"}, {"Nr_Registru", "J/40/1234/2005"}, {"Cod_Fiscal", "1234567"}, {"Capital_Social", "200 RON "},
            {"Judet", "Bucuresti"}, {"Localitate", "Bucuresti"}, {"Adresa", "Str. Lunga Nr: 5 Bl: A1 Sc: 2 Et: 3 Ap: 14"}, {"Cod_Postal", "30123"},
            {"Telefon", "021-111"}, {"Fax", "021-112"}, {"Email", "office@alfa.ro; vanzari@alfa.ro"}, {"Web", "www.alfa.ro"},
            {"Persoane_de_Contact", "Ion Pop - Director"}, {"Activitati_Conform_CAEN", "4120  - Lucrari de constructii : Cladiri" & vbTab & "4399  - Alte lucrari"},
            {"Cifra_de_Afaceri", "1500000 RON "}, {"Nr_Angajati", "25"}, {"Profit_Brut", "120000 RON "},
            {"Clasat_In_Top_Judetean_Firme", "3"}, {"Clasat_In_Top_National_Firme", "15"}}
        For Each column In expected
            Assert.Equal(column.Value, tableRo(0)(column.Key))
        Next
        ' Gama Agro has no data in these columns, so they must be DBNull rather than empty
        ' strings.
        For Each column In {"Nr_Registru", "Cod_Fiscal", "Capital_Social", "Cod_Postal", "Telefon", "Cifra_de_Afaceri", "Nr_Angajati", "Profit_Brut"}
            Assert.Equal(DBNull.Value, tableRo(1)(column))
        Next
        Dim tableEn = Rows(file, "select * from ProBusiness2013True order by Company_Name")
        Assert.Equal({"Alfa Construct", "Gama Agro"}, tableEn.Select(Function(r) CStr(r("Company_Name"))))
        Assert.Equal("office@alfa.ro; vanzari@alfa.ro", tableEn(0)("Email"))
        Assert.Equal("4120  - Lucrari de constructii : Cladiri" & vbTab & "4399  - Alte lucrari", tableEn(0)("Nace"))
        Assert.Equal(DBNull.Value, tableEn(1)("Equity"))
    End Sub

    <Fact>
    Public Sub AFailedAccessExportSaysWhyAndLeavesTheNextOneWorking()
        Dim broken = Path.Combine(Ui.Folder, "notes.mdb")
        ' The file is plain text and not a SQLite database, so the export to it must fail.
        IO.File.WriteAllText(broken, "These are notes, not a database." & vbCrLf & New String("-"c, 200))
        Dim messages = Ui.Export(False, "umpleraportmdb", {"Alfa Construct"}, "cale", broken, "nt", "ProBusiness2013Broken")
        ' The failed export shows two messages: the reason first, then "Export oprit ".
        Assert.Equal(2, messages.Count)
        Assert.Equal("Export oprit ", messages(1))
        ' A fresh file right after the failure must export cleanly, which proves the failure left
        ' nothing broken for the next export.
        messages = Ui.Export(False, "umpleraportmdb", {"Alfa Construct"}, "cale", Path.Combine(Ui.Folder, "after.mdb"), "nt", "ProBusiness2013After")
        Assert.Equal({"Export reusit "}, messages)
    End Sub
End Class
