Public Class CautareEn
    ''' <summary>
    ''' JudetEn restores its last choice when res is 0 and opens afresh otherwise; its Ok sets it to
    ''' 0 and Reset sets it back to 1.
    ''' </summary>
    Public res As Integer = 1
    Public judetl As String
    ''' <summary>
    ''' The search query that ParentEn.UmpleDgR runs while its flc is True.
    ''' </summary>
    Public s As String

    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick, Button3.Click
        If ListBox1.SelectedIndex = 0 Then
            Dim f As New JudetEn With {.nume = "proreg.jude", .denumire = ListBox1.Text, .Judetl = judetl}
            f.ShowDialog()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        s = Cautare.Interogare(ListBox3.Items)
        ParentEn.flc = True
        ParentEn.UmpleDgR()
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        judetl = Nothing
        res = 1
    End Sub
End Class
