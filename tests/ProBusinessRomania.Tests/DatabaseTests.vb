''' <summary>
''' Drives the Romanian and English main windows (Ro, En) through Ui and checks several results: the
''' firm sheets shown, printing after confirmation, moving between firms, exports holding exactly
''' the ticked firms, and stopping the export thread. Each Ui.Run returns the messages shown while
''' its action ran, and its optional second handler answers, or rejects, any dialog that opens.
''' Change edits the shared database directly, and the no-address test undoes its edit in Finally so
''' that later tests see the original rows. Sharing the xUnit collection "windows" keeps these tests
''' from running beside other tests that use the same windows and database.
''' </summary>
<Collection("windows")>
Public Class DatabaseTests
    <Fact>
    Public Sub TheSheetOfTheCurrentFirmHoldsItsData()
        Dim messages = Ui.Run(Sub()
                                  Ro.ToolStripButton16.PerformClick()
                                  ' Column 2 of row 0 puts the first firm, Alfa Construct, in the
                                  ' sheet.
                                  Ro.dg.CurrentCell = Ro.dg.Item(2, 0)
                                  Dim sheet = Ui.Sheet()
                                  ' The sheet formats its values unlike the Access export. The
                                  ' postal code reads "030123" against "30123", and the turnover
                                  ' reads "1.500.000 RON" against "1500000 RON ".
                                  For Each part In {"Alfa Construct", "Str. Lunga Nr. 5 Bl. A1 Sc. 2 Et. 3 Ap. 14, Bucuresti, Bucuresti, 030123", "<td>021-111</td>", "<td>021-112</td>",
                                                    "mailto:office@alfa.ro", "mailto:vanzari@alfa.ro", "http://www.alfa.ro", "J/40/1234/2005", "<td>1234567</td>",
                                                    "<td>200 RON</td>", "<td>1.500.000 RON</td>", "<td>120.000 RON</td>", "<td>25</td>", "(4120) Lucrari de constructii"}
                                      Assert.Contains(part, sheet)
                                  Next
                                  ' Row 3 is Gama Agro, which has no registry number or fiscal
                                  ' code, so neither label may appear.
                                  Ro.dg.CurrentCell = Ro.dg.Item(2, 3)
                                  sheet = Ui.Sheet()
                                  Assert.Contains("Gama Agro", sheet)
                                  Assert.DoesNotContain("Nr. inregistrare", sheet)
                                  Assert.DoesNotContain("Cod fiscal", sheet)
                                  En.ToolStripButton16.PerformClick()
                                  En.dg.CurrentCell = En.dg.Item(2, 1)
                                  sheet = Ui.Sheet()
                                  For Each part In {"Beta Trans", "Bd. Eroilor Nr. 10, Cluj-Napoca, Cluj, 400129", "Trade register no.", "J/12/55/1999", "<td>8.200.000 RON</td>", "(4941) Transporturi"}
                                      Assert.Contains(part, sheet)
                                  Next
                              End Sub)
        ' None of these steps may raise a message box.
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub AFirmWithNoAddressRowHasASheetAndAFullRowInTheExcelExport()
        ' Moving the proreg rows of idf 3 to -3 leaves a firm with no address row until Finally
        ' moves them back.
        Ui.Run(Sub() Change("update proreg set idf = -3 where idf = 3"))
        Try
            For Each english In {False, True}
                Dim messages = Ui.Run(Sub()
                                          Dim grid = If(english, En.dg, Ro.dg)
                                          Call If(english, En.ToolStripButton16, Ro.ToolStripButton16).PerformClick()
                                          grid.CurrentCell = grid.Item(2, 3)
                                      End Sub)
                Assert.Empty(messages)
                Assert.Contains("Gama Agro", Ui.Sheet())
                Dim file = Path.Combine(Ui.Folder, "noaddress" & english & ".xls")
                ' The export must still write a full row for the firm even without its address
                ' row.
                Ui.Export(english, "umpleraportxls", {"Gama Agro"}, "vexp", file)
                ' The header row and the firm's row, each with thirteen cells.
                Assert.Equal(26, Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(file), "<td>").Count)
            Next
        Finally
            Ui.Run(Sub() Change("update proreg set idf = 3 where idf = -3"))
        End Try
    End Sub

    ''' <summary>
    ''' Changes the database of the windows, as another program that shares it would.
    ''' </summary>
    Private Shared Sub Change(ByVal sql As String)
        ' This is the same file name the program's connection opens in the windows' folder.
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Ui.Folder, "ProBusiness.mdb"))
            con.Open()
            ' Call is needed to run a method on a New expression used as a statement.
            Call New Mono.Data.Sqlite.SqliteCommand(sql, con).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub PrintPrintsTheSheetOfTheChosenFirmAfterYesOnly()
        ' Print copies the current page to this file, so deleting it before each pass makes its
        ' existence the proof that printing happened.
        Dim printed = Path.Combine(FileIO.SpecialDirectories.Temp, "print.htm")
        For Each english In {False, True}
            For Each answer In {"No", "Yes"}
                IO.File.Delete(printed)
                Dim messages = Ui.Run(Sub()
                                          Dim grid = If(english, En.dg, Ro.dg)
                                          Call If(english, En.ToolStripButton16, Ro.ToolStripButton16).PerformClick()
                                          grid.CurrentCell = grid.Item(2, 2)
                                          Call If(english, En.ToolStripButton17, Ro.ToolStripButton17).PerformClick()
                                      End Sub, answer:=answer)
                ' The confirmation appears for both answers, and only "Yes" may leave the file
                ' behind.
                Assert.Equal({If(english, "Confirm printing", "Confirmati listarea")}, messages)
                Assert.Equal(answer = "Yes", IO.File.Exists(printed))
            Next
            ' After the "Yes" pass the file holds the sheet of row 2, Delta Soft, unchanged.
            Assert.Contains("Delta Soft", IO.File.ReadAllText(printed))
            Assert.Equal(Ui.Sheet(), IO.File.ReadAllText(printed))
        Next
    End Sub

    <Fact>
    Public Sub TheNavigatorAndATypedLetterMoveToAnotherFirm()
        Ui.Run(Sub()
                   Ro.ToolStripButton16.PerformClick()
                   ' The grid order is Alfa Construct, Beta Trans, Delta Soft, Gama Agro. So Next
                   ' from the first firm gives Beta Trans, Last gives Gama Agro, and Previous from
                   ' there gives Delta Soft.
                   Ro.BindingNavigator2.MoveFirstItem.PerformClick()
                   Ro.BindingNavigator2.MoveNextItem.PerformClick()
                   Assert.Contains("Beta Trans", Ui.Sheet())
                   Ro.BindingNavigator2.MoveLastItem.PerformClick()
                   Assert.Contains("Gama Agro", Ui.Sheet())
                   Ro.BindingNavigator2.MovePreviousItem.PerformClick()
                   Assert.Contains("Delta Soft", Ui.Sheet())
                   ' dg_KeyPress is private, so it is invoked by reflection. The key jumps to the
                   ' first firm whose name starts with that letter.
                   Ui.CallPrivate(Ro, "dg_KeyPress", Ro.dg, New KeyPressEventArgs("B"c))
                   Assert.Contains("Beta Trans", Ui.Sheet())
                   ' A lowercase "g" still reaches Gama Agro in the English window.
                   Ui.CallPrivate(En, "dg_KeyPress", En.dg, New KeyPressEventArgs("g"c))
                   Assert.Contains("Gama Agro", Ui.Sheet())
               End Sub)
    End Sub

    <Fact>
    Public Sub TheExportsHoldExactlyTheTickedFirms()
        For Each english In {False, True}
            For Each kind In {"txt", "xls", "html"}
                Dim file = Path.Combine(Ui.Folder, english & "." & kind)
                ' The report name follows the kind: txt uses umpleraporttxt, xls uses
                ' umpleraportxls, and html uses umpleraport.
                Dim messages = Ui.Export(english, If(kind = "txt", "umpleraporttxt", If(kind = "xls", "umpleraportxls", "umpleraport")), {"Alfa Construct", "Delta Soft"}, "vexp", file)
                ' Unlike the Access export, the Romanian message here has no trailing space.
                Assert.Equal({If(english, "Successful export ", "Export reusit")}, messages)
                Dim text = IO.File.ReadAllText(file)
                Assert.Contains("Alfa Construct", text)
                Assert.Contains("Delta Soft", text)
                Assert.DoesNotContain("Beta Trans", text)
                Assert.DoesNotContain("Gama Agro", text)
            Next
        Next
    End Sub

    <Fact>
    Public Sub ExportingWithNothingTickedSaysSoAndOpensNoDialog()
        Dim messages = Ui.Run(Sub()
                                  Ui.Tick(Ro.dg)
                                  Ro.ToolStripButton8.PerformClick()
                              End Sub, Sub(f) Throw New Exception("a dialog opened: " & f.Text))
        Assert.Equal({"Atentie! Pentru a realiza exportul trebuie sa selectati cel putin o firma "}, messages)
    End Sub

    <Fact>
    Public Sub StopExportEndsTheExportThreadAndKeepsWhatWasWritten()
        Dim file = Path.Combine(Ui.Folder, "stopped.txt")
        Dim messages = Ui.Run(Sub()
                                  Ro.ToolStripButton16.PerformClick()
                                  ' Every firm is ticked, so the export has more than one firm to
                                  ' write.
                                  Ui.Tick(Ro.dg, Ui.Names(Ro.dg))
                                  ' The worker waits for this thread while it shows a count, so Stop Export pressed
                                  ' as the count reaches 1 comes after the first firm and before the second.
                                  Dim stopAtOne As EventHandler = Sub()
                                                                      ' The handler acts only once the counter shows 1.
                                                                      If Ro.ii.Text <> "1" Then Return
                                                                      ' Nothing that moves or reloads the list can run beside the thread.
                                                                      Assert.False(Ro.BindingNavigator1.Enabled OrElse Ro.BindingNavigator2.Enabled)
                                                                      Ro.stope.PerformButtonClick()
                                                                  End Sub
                                  AddHandler Ro.ii.TextChanged, stopAtOne
                                  Ro.ToolStripButton8.PerformClick()
                                  ' The export thread is a private field, read by reflection so
                                  ' the test can wait for it to end.
                                  Dim worker As Threading.Thread = Ro.GetType.GetField("MyThreadExport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Ro)
                                  Dim timeout = Now.AddSeconds(30)
                                  ' DoEvents keeps this thread handling the worker's updates. The
                                  ' 30-second cap stops a stuck export from hanging the run.
                                  Do While worker.IsAlive AndAlso Now < timeout
                                      Application.DoEvents()
                                  Loop
                                  ' The handler is removed so that later exports are not stopped.
                                  RemoveHandler Ro.ii.TextChanged, stopAtOne
                              End Sub, Sub(dialog) Ui.SaveAs(dialog, file))
        Assert.Equal({"Export oprit"}, messages)
        ' Both navigators must be enabled again once the thread has ended.
        Assert.True(Ro.BindingNavigator1.Enabled AndAlso Ro.BindingNavigator2.Enabled)
        Dim text = IO.File.ReadAllText(file)
        ' The file keeps the first firm written before the stop, and holds none after it.
        Assert.Contains("Alfa Construct", text)
        Assert.DoesNotContain("Beta Trans", text)
    End Sub
End Class
