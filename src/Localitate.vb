''' <summary>
''' Turns the text typed in TextBox1 into a "contains" filter for the form in p.fc. A readable
''' condition goes to p.fc.ListBox2 and a LIKE fragment on proreg.localitate goes to p.fc.ListBox3,
''' joined to earlier items by " SI " and " and ". Button1 then selects the new last items, closes
''' this form and shows p.fc.
''' </summary>
Public Class Localitate
    Public denumire As String
    Dim conditie, conditie1 As String
    Private Sub IncarcaV()
        TextBox1.Text = vloc
    End Sub
    Public vloc As String
    Private Sub Localitate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = denumire
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            conditie = conditie & "Localitatea contine: " & TextBox1.Text.Trim
            ' Doubling each apostrophe keeps the text inside the quoted SQL literal, so O'X
            ' becomes like '%O''X%'.
            conditie1 = conditie1 & "proreg.localitate like '%" & TextBox1.Text.Trim.Replace("'", "''") & "%'"
            If p.fc.ListBox2.Items.Count = 0 Then
                p.fc.ListBox2.Items.Add(conditie)
                p.fc.ListBox3.Items.Add(conditie1)
            Else
                p.fc.ListBox2.Items.Add(" SI ")
                p.fc.ListBox3.Items.Add(" and ")
                p.fc.ListBox2.Items.Add(conditie)
                p.fc.ListBox3.Items.Add(conditie1)
            End If
            If p.fc.ListBox2.Items.Count > 0 Then
                For i As Integer = 0 To p.fc.ListBox2.Items.Count - 1
                    p.fc.ListBox2.SelectedIndex = p.fc.ListBox2.Items.Count - 1
                    p.fc.ListBox3.SelectedIndex = p.fc.ListBox2.Items.Count - 1
                Next
            End If
            Me.Close()
            p.fc.Show()
            p.fc.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
