Public Class NrFirmeSelEn
    ''' <summary>
    ''' Ticks the first N firms of the main window's grid, as NrFirmeSel does for the Romanian one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If NrFirmeSel.BifeazaPrimele(ParentEn.dg, TextBox1) Then Me.Close()
    End Sub
End Class
