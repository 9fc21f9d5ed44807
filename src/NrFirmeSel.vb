Public Class NrFirmeSel
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If BifeazaPrimele(ParentRo.dg, TextBox1) Then Me.Close()
    End Sub

    ''' <summary>
    ''' Ticks the first N firms of a main window's grid, in its order, and clears the other ticks.
    ''' A value that is not a whole number above zero ticks nothing and puts the focus back on its
    ''' box, so that the dialog stays open on it; the result says whether the ticks were made.
    ''' </summary>
    Friend Shared Function BifeazaPrimele(ByVal dg As DataGridView, ByVal numar As TextBox) As Boolean
        Dim n As Integer
        If Not Integer.TryParse(numar.Text.Trim, n) OrElse n <= 0 Then
            numar.Focus()
            Return False
        End If
        For j As Integer = 0 To dg.Rows.Count - 1
            dg.Item(0, j).Value = j < n
        Next
        Return True
    End Function
End Class
