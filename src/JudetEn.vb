''' <summary>
''' Lets the user tick one or more entries from the jud table and turns that choice into a filter
''' condition for the form in Pro_Business_Romania.p.fcEn. On load it fills two parallel lists,
''' names in cbl1 and codes in cbl2, and when fcEn.res is 0 it ticks again the names listed in
''' Judetl. The fields si, sicod and cbli hold the current choice: setpoz, the selection handler and
''' Button1 rebuild them from the ticks, and Button4 clears them. Button1 appends a readable
''' condition to fcEn.ListBox2 and a matching SQL fragment to fcEn.ListBox3, then shows fcEn and
''' closes this form.
''' </summary>
Public Class JudetEn
    Dim s As String
    Dim com As System.Data.OleDb.OleDbCommand
    Dim da As System.Data.OleDb.OleDbDataAdapter
    Dim ds As System.Data.DataSet
    Dim dt As System.Data.DataTable
    Public nume As String
    Public denumire As String
    Dim conditie, conditie1 As String
    Dim p, p1 As String
    Dim contor As Integer = 0
    Dim reader As OleDb.OleDbDataReader
    Dim si, sif, sicod, sifcod As String
    Dim pos As Integer
    Dim tempnume, tempdesc As String
    Dim drv As DataRowView
    Public Judetl As String
#Region "UmpleJudetEn"
    ''' <summary>
    ''' Both queries order by denjud, so index i in cbl1 and in cbl2 refer to the same row; setpoz
    ''' and the selection handler read the code at the index of the ticked name.
    ''' </summary>
    Private Sub UmpleJudetEn()
        s = "select rtrim(denjud) from jud order by denjud"
        com = New OleDb.OleDbCommand(s, Pro_Business_Romania.p.con)
        reader = com.ExecuteReader
        While reader.Read
            cbl1.Items.Add(reader.Item(0).ToString, False)
        End While
        reader.Close()
    End Sub
#End Region
#Region "se completeaza cbl2"
    Private Sub UmpleJudetEnC()
        s = "select jude from jud order by denjud"
        com = New OleDb.OleDbCommand(s, Pro_Business_Romania.p.con)
        reader = com.ExecuteReader
        While reader.Read
            cbl2.Items.Add(reader.Item(0).ToString, False)
        End While
        reader.Close()
    End Sub
#End Region
#Region "Setpoz"
    Dim i As Integer
    Dim cbli As Integer = 0
    Private Sub setpoz()
        ' Judetl is split on commas alone, and each part must equal a trimmed name exactly, so a
        ' part with a leading space ticks nothing, and a name listed twice is added twice to si
        ' and sicod.
        Dim s() As String = Split(Judetl, ",")
        Dim j As Integer
        sicod = "" : si = "" : cbli = 0
        For j = 0 To UBound(s)
            For i = 0 To cbl1.Items.Count - 1
                tempnume = cbl1.Items(i)
                If s(j) = tempnume Then
                    cbl1.SetItemCheckState(i, CheckState.Checked)
                    cbli = cbli + 1
                    sicod = sicod & cbl2.Items(i) & ","
                    si = si & cbl1.Items(i) & ","
                    cbl1.SelectedIndex = i
                End If
            Next
        Next
    End Sub
#End Region
#Region "JudetEn_Load"
    Private Sub JudetEn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With res at 0 the names in Judetl are ticked again; otherwise the lists open with
        ' nothing ticked. setpoz must come after both fills, because it reads cbl2 at the index it
        ' finds in cbl1.
        If Pro_Business_Romania.p.fcEn.res = 0 Then
            Me.Text = denumire
            p = denumire
            p1 = nume
            UmpleJudetEn()
            UmpleJudetEnC()
            setpoz()
        Else
            Me.Text = denumire
            p = denumire
            p1 = nume
            UmpleJudetEn()
            UmpleJudetEnC()
        End If
    End Sub
#End Region
#Region "cbl1_SelectedIndexChanged"
    ''' <summary>
    ''' Rebuilds the names, codes and count from every checked item, in list order, on every
    ''' selection change and on Ok.
    ''' </summary>
    Private Sub cbl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl1.SelectedIndexChanged
        sicod = "" : si = "" : cbli = 0
        For i = 0 To cbl1.Items.Count - 1
            If cbl1.GetItemCheckState(i) = CheckState.Checked Then
                cbli = cbli + 1
                sicod = sicod & cbl2.Items(i) & ","
                si = si & cbl1.Items(i) & ","
            End If
        Next
    End Sub
#End Region
#Region "Button1_Click"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' A tick changed on the item already selected, as with the space key, raises no
            ' SelectedIndexChanged, so the choice is rebuilt from the ticks here.
            cbl1_SelectedIndexChanged(cbl1, EventArgs.Empty)
            If cbli <= 0 Then
                MessageBox.Show("Choose at least one Country form or press 'Cancel'")
                Exit Sub
            End If

            ' Each item added a trailing comma, which is dropped here; cbli above 0 means neither
            ' string is empty. For ticks A and B with codes 1 and 12, sif is "A,B" and sifcod is
            ' "1,12".
            sif = si.Substring(0, si.Length - 1)
            sifcod = sicod.Substring(0, sicod.Length - 1)
            conditie = p & " is: " & sif
            ' The codes go into the IN list as they are, without quotes, giving for example p1 in
            ' (1,12).
            conditie1 = p1 & " in (" & sifcod & ")"
            ' An empty list gets the condition alone; otherwise a joiner goes first in both lists,
            ' so their item positions stay aligned.
            If Pro_Business_Romania.p.fcEn.ListBox2.Items.Count = 0 Then
                Pro_Business_Romania.p.fcEn.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fcEn.ListBox3.Items.Add(conditie1)
            Else
                Pro_Business_Romania.p.fcEn.ListBox2.Items.Add(" AND ")
                Pro_Business_Romania.p.fcEn.ListBox3.Items.Add(" and ")
                Pro_Business_Romania.p.fcEn.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fcEn.ListBox3.Items.Add(conditie1)
            End If
            Pro_Business_Romania.p.fcEn.judetl = sif.Replace("'", "")

            If Pro_Business_Romania.p.fcEn.ListBox2.Items.Count > 0 Then
                For i As Integer = 0 To Pro_Business_Romania.p.fcEn.ListBox2.Items.Count - 1
                    ' Every pass sets the same index, which selects the last item in both lists:
                    ' the condition just added.
                    Pro_Business_Romania.p.fcEn.ListBox2.SelectedIndex = Pro_Business_Romania.p.fcEn.ListBox2.Items.Count - 1
                    Pro_Business_Romania.p.fcEn.ListBox3.SelectedIndex = Pro_Business_Romania.p.fcEn.ListBox2.Items.Count - 1
                Next
            End If
            Pro_Business_Romania.p.fcEn.res = 0
            Pro_Business_Romania.p.fcEn.Show()
            Pro_Business_Romania.p.fcEn.Focus()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region
#Region "Button4_Click"
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        For i = 0 To cbl1.Items.Count - 1
            cbl1.SetItemCheckState(i, CheckState.Unchecked)
        Next
        ' Setting SelectedIndex to 0 raises SelectedIndexChanged only if the selection was
        ' elsewhere, so the fields are reset directly as well.
        si = "" : sicod = "" : cbli = 0 : cbl1.SelectedIndex = 0
    End Sub
#End Region
End Class
