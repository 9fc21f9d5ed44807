Public Class NrFirmeSelEn
    ''' <summary>
    ''' Ticks the first N firms of the main window's grid, in its order, and clears the other ticks.
    ''' A value that is not a whole number above zero keeps the dialog open on it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim n As Integer
        If Not Integer.TryParse(TextBox1.Text.Trim, n) OrElse n <= 0 Then
            TextBox1.Focus()
            Exit Sub
        End If
        For j As Integer = 0 To ParentEn.dg.Rows.Count - 1
            ParentEn.dg.Item(0, j).Value = j < n
        Next
        Me.Close()
    End Sub
End Class
