''' <summary>
''' Drives the search windows of both parent windows end to end. Search opens a Cautare form into
''' p.fc and picks a criterion in ListBox1, and Ui.Run hands that criterion's modal dialog to a
''' callback that fills and accepts it. Search then runs the search and reads the firm names from
''' the Romanian grid. Check and Press tick a CheckedListBox item in opposite orders of tick and
''' selection, and Compare builds the callback for the numeric comparison dialog. Every search ends
''' with ToolStripButton16, which reloads all four firms, because the same window instances serve
''' every test run through Ui.Run.
''' </summary>
<Collection("windows")>
Public Class SearchTests
    ''' <summary>
    ''' Opens the criterion of ListBox1 at index criterion in the search form, answers its dialog
    ''' with choose, runs the search and returns the firms the main window lists.
    ''' </summary>
    Private Function Search(ByVal criterion As Integer, ByVal choose As Action(Of Form)) As String()
        ' Assigned inside the lambda on the windows' thread and read only after Run returns; Run
        ' rethrows any failure, so a failed search never comes back as Nothing.
        Dim found As String() = Nothing
        Ui.Run(Sub()
                   p.fc = New Cautare
                   p.fc.Show()
                   p.fc.ListBox1.SelectedIndex = criterion
                   ' Button3 opens the criterion's dialog modally, so this click returns only
                   ' after choose has accepted or closed it; Run's timer finds the dialog and
                   ' passes it to choose.
                   p.fc.Button3.PerformClick()
                   ' Button1 runs the search over the conditions added so far and fills Ro.dg with
                   ' the matches.
                   p.fc.Button1.PerformClick()
                   found = Names(Ro.dg)
                   ' The names are read before this reset, which reloads all four firms so the
                   ' next search starts from the full list.
                   Ro.ToolStripButton16.PerformClick()
               End Sub, choose)
        Return found
    End Function

    Private Shared Sub Check(ByVal list As CheckedListBox, ByVal text As String)
        ' First throws when no item starts with text; in a dialog callback Ui.Run catches that,
        ' closes the dialog and rethrows it after act ends, which fails the test.
        Dim i = Enumerable.Range(0, list.Items.Count).First(Function(k) list.Items(k).ToString.StartsWith(text))
        ' Ticks before selecting, the opposite order to Press, so tests that use both show that
        ' the result does not depend on the order.
        list.SetItemChecked(i, True)
        list.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' Selects the item and then ticks it, as the space key does, so the selection does not change
    ''' with the tick.
    ''' </summary>
    Private Shared Sub Press(ByVal list As CheckedListBox, ByVal text As String)
        list.SelectedIndex = Enumerable.Range(0, list.Items.Count).First(Function(k) list.Items(k).ToString.StartsWith(text))
        list.SetItemChecked(list.SelectedIndex, True)
    End Sub

    ''' <summary>
    ''' Builds the callback for the NrACaCsPrb dialog used by criteria 4 to 7: comparison is the
    ''' operator's index in cb1 and value is the number typed into tb1. With 0 and 20 on criterion
    ''' 4, the search form shows "Numar angajati &lt; 20".
    ''' </summary>
    Private Shared Function Compare(ByVal comparison As Integer, ByVal value As String) As Action(Of Form)
        Return Sub(f)
                   ' DirectCast throws if a different dialog opens, and Ui.Run reports that as the
                   ' test's failure.
                   Dim d = DirectCast(f, NrACaCsPrb)
                   d.cb1.SelectedIndex = comparison
                   d.tb1.Text = value
                   d.Button1.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub EachCriterionNarrowsTheListToTheMatchingFirms()
        ' Each Search starts from the full list, so each assertion tests one criterion alone.
        ' Ticking Cluj in the county dialog of criterion 0 keeps the two Cluj firms.
        Assert.Equal({"Beta Trans", "Delta Soft"}, Search(0, Sub(f)
                                                               Check(DirectCast(f, Judet).cbl1, "Cluj")
                                                               DirectCast(f, Judet).Button1.PerformClick()
                                                           End Sub))
        Assert.Equal({"Alfa Construct", "Delta Soft"}, Search(1, Sub(f)
                                                                   Check(DirectCast(f, Foju).cbl1, "SRL")
                                                                   DirectCast(f, Foju).Button1.PerformClick()
                                                               End Sub))
        ' The same choice made with Press. If accepting leaves the dialog open, it is closed so
        ' that Button3's click returns, and the result must still be the SRL firms.
        Assert.Equal({"Alfa Construct", "Delta Soft"}, Search(1, Sub(f)
                                                                   Press(DirectCast(f, Foju).cbl1, "SRL")
                                                                   DirectCast(f, Foju).Button1.PerformClick()
                                                                   If f.Visible Then f.Close()
                                                               End Sub))
        ' The register number is entered in four parts (type J, 12, serial 55 and year 1999), and
        ' it matches only Beta Trans.
        Assert.Equal({"Beta Trans"}, Search(2, Sub(f)
                                                   Dim d = DirectCast(f, Nrreg)
                                                   d.ComboBox1.SelectedItem = "J"
                                                   d.txtnrrcf1i.SelectedItem = "12"
                                                   d.txtnrrcf2i.Text = "55"
                                                   d.txtnrrcf3i.SelectedItem = "1999"
                                                   d.Button1.PerformClick()
                                               End Sub))
        ' Localitate takes free text, and "turd" matches Delta Soft alone.
        Assert.Equal({"Delta Soft"}, Search(3, Sub(f)
                                                   DirectCast(f, Localitate).TextBox1.Text = "turd"
                                                   DirectCast(f, Localitate).Button1.PerformClick()
                                               End Sub))
        ' Criterion 4 compares employees: operator 0 (<) with 25 keeps Delta Soft and Gama Agro,
        ' and operator 1 with the same value adds Alfa Construct.
        Assert.Equal({"Delta Soft", "Gama Agro"}, Search(4, Compare(0, "25")))
        Assert.Equal({"Alfa Construct", "Delta Soft", "Gama Agro"}, Search(4, Compare(1, "25")))
        ' Criteria 5, 6 and 7 use operators 2, 3 and 4 of the same dialog, so each operator index
        ' is exercised once.
        Assert.Equal({"Delta Soft"}, Search(5, Compare(2, "300000")))
        Assert.Equal({"Alfa Construct", "Beta Trans", "Delta Soft"}, Search(6, Compare(3, "200")))
        Assert.Equal({"Alfa Construct", "Beta Trans"}, Search(7, Compare(4, "50000")))
    End Sub

    <Fact>
    Public Sub CriteriaCombineAreRestoredAndAreReset()
        ' Counts the openings of the county dialog so that the handler acts differently on each:
        ' it accepts with Cluj, then cancels, then tries to accept with nothing ticked.
        Dim judet As Integer = 0
        ' The items each county dialog shows ticked as it opens, joined by commas; they show what
        ' the search form restored into the dialog.
        Dim restored As New List(Of String)
        Dim messages = Ui.Run(Sub()
                                  p.fc = New Cautare
                                  p.fc.Show()
                                  p.fc.ListBox1.SelectedIndex = 0
                                  p.fc.Button3.PerformClick()
                                  p.fc.ListBox1.SelectedIndex = 4
                                  p.fc.Button3.PerformClick()
                                  ' With Cluj and employees < 20 both added, the search keeps only
                                  ' Delta Soft, and ListBox2 shows the two conditions joined by "
                                  ' SI ".
                                  p.fc.Button1.PerformClick()
                                  Assert.Equal({"Delta Soft"}, Names(Ro.dg))
                                  Assert.Equal({"Judet este: Cluj", " SI ", "Numar angajati < 20"}, p.fc.ListBox2.Items.Cast(Of String))
                                  ' Reopening the county criterion shows Cluj ticked again, and
                                  ' the handler closes it without accepting.
                                  p.fc.ListBox1.SelectedIndex = 0
                                  p.fc.Button3.PerformClick()
                                  ' Button4 clears the conditions; ListBox3 holds their SQL text,
                                  ' as the register test reads it.
                                  p.fc.Button4.PerformClick()
                                  Assert.Empty(p.fc.ListBox3.Items)
                                  ' ListBox1 still has index 0, so this reopens the county dialog,
                                  ' which now starts with nothing ticked.
                                  p.fc.Button3.PerformClick()
                                  Ro.ToolStripButton16.PerformClick()
                                  Assert.Equal(4, Ro.dg.Rows.Count)
                              End Sub, Sub(f)
                                           ' Here the comparison dialog opens only for criterion
                                           ' 4, and it is answered with < 20.
                                           If TypeOf f Is NrACaCsPrb Then
                                               Compare(0, "20")(f)
                                               Return
                                           End If
                                           Dim d = DirectCast(f, Judet)
                                           judet += 1
                                           restored.Add(String.Join(",", d.cbl1.CheckedItems.Cast(Of String)))
                                           If judet = 1 Then Check(d.cbl1, "Cluj")
                                           ' The second opening is cancelled, and the first and
                                           ' third are accepted with Button1.
                                           If judet = 2 Then d.Close() Else d.Button1.PerformClick()
                                           ' Accepting with nothing ticked shows the message that
                                           ' Ui.Run records and closes, and it leaves the dialog
                                           ' open. The dialog is closed here so that Button3's
                                           ' click returns.
                                           If judet = 3 Then
                                               Assert.True(d.Visible)
                                               d.Close()
                                           End If
                                       End Sub)
        ' Opening 1 finds nothing ticked, opening 2 finds the earlier Cluj, and opening 3 finds
        ' nothing after Button4's reset.
        Assert.Equal({"", "Cluj", ""}, restored)
        Assert.Equal({"Alegeti cel putin un Judet sau apasati butonul 'Renunta' "}, messages)
    End Sub

    <Fact>
    Public Sub TheRegisterNumberTakesTheYear2009AndOnlyANumberAsSerial()
        Dim conditions As String() = Nothing
        Ui.Run(Sub()
                   p.fc = New Cautare
                   p.fc.Show()
                   p.fc.ListBox1.SelectedIndex = 2
                   p.fc.Button3.PerformClick()
                   conditions = p.fc.ListBox3.Items.Cast(Of String).ToArray()
               End Sub, Sub(f)
                            Dim d = DirectCast(f, Nrreg)
                            d.ComboBox1.SelectedItem = "J"
                            d.txtnrrcf1i.SelectedItem = "12"
                            ' A serial with a letter is refused: Button1 leaves the dialog open,
                            ' so the same dialog can be corrected.
                            d.txtnrrcf2i.Text = "5a"
                            d.Button1.PerformClick()
                            Assert.True(d.Visible)
                            d.txtnrrcf2i.Text = "55"
                            ' SelectedItem only takes a value the year list contains; accepting
                            ' then adds exactly one condition.
                            d.txtnrrcf3i.SelectedItem = "2009"
                            d.Button1.PerformClick()
                        End Sub)
        ' The four parts are joined with "and", and the type is compared as 'J ' with a trailing
        ' space. No search runs here, so the grid needs no reset.
        Assert.Equal({"profir.tipju = 'J ' and profir.jude = 12 and profir.ninm = 55 and profir.an = 2009"}, conditions)
    End Sub

    <Fact>
    Public Sub TheEnglishSearchNarrowsTheListByCounty()
        ' Runs the same county search once with Check and once with Press. The first delegate is
        ' built explicitly so the array gets the type Action(Of CheckedListBox, String).
        For Each tick As Action(Of CheckedListBox, String) In {New Action(Of CheckedListBox, String)(AddressOf Check), AddressOf Press}
            Dim found As String() = Nothing
            Ui.Run(Sub()
                       p.fcEn = New CautareEn
                       p.fcEn.Show()
                       p.fcEn.ListBox1.SelectedIndex = 0
                       p.fcEn.Button3.PerformClick()
                       p.fcEn.Button1.PerformClick()
                       found = Names(En.dg)
                       ' Reloads the English list so later tests see all four firms.
                       En.ToolStripButton16.PerformClick()
                   End Sub, Sub(f)
                                tick(DirectCast(f, JudetEn).cbl1, "Cluj")
                                DirectCast(f, JudetEn).Button1.PerformClick()
                                If f.Visible Then f.Close()
                            End Sub)
            Assert.Equal({"Beta Trans", "Delta Soft"}, found)
        Next
    End Sub
End Class
