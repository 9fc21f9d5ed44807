Public Class Cautare
    ''' <summary>
    ''' The criteria dialogs restore their last choice when res is 0 and open afresh otherwise; their
    ''' Ok sets it to 0 and Reseteaza sets it back to 1.
    ''' </summary>
    Public res As Integer = 1
    ''' <summary>
    ''' The last choice of each dialog, handed back to it when it opens again.
    ''' </summary>
    Public judetl, fojul, vcb1, vnrreg1, vnrreg2, vnrreg3 As String
    ''' <summary>
    ''' The search query that ParentRo.UmpleDgR runs while its flc is True.
    ''' </summary>
    Public s As String

    ''' <summary>
    ''' Opens the dialog of the criterion chosen in ListBox1; its Ok adds the criterion to ListBox2
    ''' and its condition to ListBox3.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick, Button3.Click
        Dim f As Form = Nothing
        Select Case ListBox1.SelectedIndex
            Case 0
                f = New Judet With {.nume = "proreg.jude", .denumire = ListBox1.Text, .judetl = judetl}
            Case 1
                f = New Foju With {.nume = "profir.foju", .denumire = ListBox1.Text, .fojul = fojul}
            Case 2
                f = New Nrreg With {.denumire = ListBox1.Text, .vcb1 = vcb1, .vnrreg1 = vnrreg1, .vnrreg2 = vnrreg2, .vnrreg3 = vnrreg3}
            Case 3
                f = New Localitate With {.denumire = ListBox1.Text}
            Case 4 To 7
                ' Employees, turnover, capital and profit, in the order of ListBox1.
                f = New NrACaCsPrb With {.nume = Split("profir.nrang,profir.ca,profir.cs,profir.prb", ",")(ListBox1.SelectedIndex - 4), .denumire = ListBox1.Text}
        End Select
        If f IsNot Nothing Then f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lists the firms that meet every condition of ListBox3 in the main window.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        s = Interogare(ListBox3.Items)
        ParentRo.flc = True
        ParentRo.UmpleDgR()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The columns of IncarcaFirme, of the firms that meet every condition (the lines of a
    ''' ListBox3), by name.
    ''' </summary>
    Friend Shared Function Interogare(ByVal conditii As ListBox.ObjectCollection) As String
        Dim sql = "select distinct profir.bifa, profir.id, profir.nume, profir.cs, profir.ca, profir.nrang, profir.prb from profir inner join proreg on proreg.idf = profir.id"
        If conditii.Count > 0 Then sql = sql & " where "
        For Each conditie As String In conditii
            sql = sql & conditie
        Next
        Return sql & " order by profir.nume"
    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        judetl = Nothing : fojul = Nothing : vcb1 = Nothing : vnrreg1 = Nothing : vnrreg2 = Nothing : vnrreg3 = Nothing
        res = 1
    End Sub
End Class
