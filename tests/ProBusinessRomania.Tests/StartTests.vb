''' <summary>
''' Checks that both parent windows, opened by Ui.Run on the test database, list the same four firms
''' in the same order, with Romanian and English headers on columns 2 to 6 and a check box column
''' first, and that no message box opens.
''' </summary>
<Collection("windows")>
Public Class StartTests
    <Fact>
    Public Sub EachWindowOpensOnTheDatabaseAndListsItsFirms()
        Dim messages = Ui.Run(Sub()
                                  ' Reloads both lists, since earlier tests in the collection may
                                  ' have left them filtered.
                                  Ro.ToolStripButton16.PerformClick()
                                  En.ToolStripButton16.PerformClick()
                                  Assert.Equal({"Alfa Construct", "Beta Trans", "Delta Soft", "Gama Agro"}, Names(Ro.dg))
                                  Assert.Equal({"Nume", "Capital social", "Cifra de afaceri", "Angajati", "Profit curent"}, {2, 3, 4, 5, 6}.Select(Function(c) Ro.dg.Columns(c).HeaderText))
                                  Assert.Equal(Names(Ro.dg), Names(En.dg))
                                  Assert.Equal({"Name", "Equity", "Turnover", "Employees", "Gross profit"}, {2, 3, 4, 5, 6}.Select(Function(c) En.dg.Columns(c).HeaderText))
                                  Assert.IsType(Of DataGridViewCheckBoxColumn)(Ro.dg.Columns(0))
                              End Sub)
        Assert.Empty(messages)
    End Sub
End Class
