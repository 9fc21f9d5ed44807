''' <summary>
''' Checks the selection combo box of both parent windows, which ticks every firm, none, or the
''' first N after a modal dialog asks for N. Ticked returns the names in column 2 of rows whose
''' check box in column 0 is set. The dialog callback answers the number dialogs from a queue, so a
''' refused value can be followed by a good one in the same dialog.
''' </summary>
<Collection("windows")>
Public Class SelectionTests
    Private Shared Function Ticked(ByVal grid As DataGridView) As String()
        Return Enumerable.Range(0, grid.Rows.Count).Where(Function(j) CBool(grid.Item(0, j).Value)).Select(Function(j) CStr(grid.Item(2, j).Value)).ToArray()
    End Function

    <Fact>
    Public Sub TheComboBoxTicksAllNoneOrTheFirstN()
        ' Answers in order: 2 for the Romanian dialog, then abc and 1 for the English one. The
        ' queue ends empty only if abc kept the dialog open.
        Dim values As New Queue(Of String)({"2", "abc", "1"})
        Ui.Run(Sub()
                   Ro.ToolStripButton16.PerformClick()
                   Ro.ToolStripComboBox1.SelectedIndex = 0
                   Assert.Equal(4, Ticked(Ro.dg).Length)
                   Ro.ToolStripComboBox1.SelectedIndex = 1
                   Assert.Empty(Ticked(Ro.dg))
                   Ro.ToolStripComboBox1.SelectedIndex = 2
                   Assert.Equal({"Alfa Construct", "Beta Trans"}, Ticked(Ro.dg))
                   En.ToolStripButton16.PerformClick()
                   ' Clearing En's ticks first lets the check after abc expect an empty English
                   ' list.
                   En.ToolStripComboBox1.SelectedIndex = 1
                   En.ToolStripComboBox1.SelectedIndex = 2
                   Assert.Equal({"Alfa Construct"}, Ticked(En.dg))
               End Sub, Sub(f)
                            ' Any dialog that is not NrFirmeSel is cast to NrFirmeSelEn.
                            Dim n = If(TypeOf f Is NrFirmeSel, DirectCast(f, NrFirmeSel).TextBox1, DirectCast(f, NrFirmeSelEn).TextBox1)
                            n.Text = values.Dequeue()
                            Dim ok = If(TypeOf f Is NrFirmeSel, DirectCast(f, NrFirmeSel).Button1, DirectCast(f, NrFirmeSelEn).Button1)
                            ok.PerformClick()
                            If f.Visible Then
                                ' A bad value keeps the dialog open, and the ticks as they were.
                                Assert.Equal({"Alfa Construct", "Beta Trans"}, Ticked(Ro.dg))
                                Assert.Empty(Ticked(En.dg))
                                n.Text = values.Dequeue()
                                ok.PerformClick()
                            End If
                        End Sub)
        Assert.Empty(values)
    End Sub
End Class
