' Runs a county picker dialog. Trimmed county names are loaded into cbl1 and their codes into
' cbl2, both ordered by denjud, so position i in each list refers to the same county. When fc.res
' is 0 on load, the names in the comma-separated judetl are ticked again. On Ok, the ticked items
' become a readable condition in fc.ListBox2 and a matching code condition in fc.ListBox3. Then fc
' is shown and the dialog closes.
Imports System.Data.OleDb
Public Class Judet
    Dim s As String
    Dim com As OleDbCommand
    Dim da As OleDbDataAdapter
    Dim ds As DataSet
    Dim dt As DataTable
    Public nume As String
    Public denumire As String
    Dim conditie As String
    Dim conditie1 As String
    Dim p As String
    Dim p1 As String
    Dim contor As Integer = 0
    Dim reader As OleDbDataReader
    Dim si As String
    Dim sif As String
    Dim sicod As String
    Dim sifcod As String
    Dim pos As Integer
    Dim tempnume As String
    Dim tempdesc As String
    Dim drv As DataRowView

    Public judetl As String
    Dim i As Integer
    ''' <summary>
    ''' Counts the ticked items. Ok stops with a message while this is zero.
    ''' </summary>
    Dim cbli As Integer = 0

    ''' <summary>
    ''' The reader is closed after the loop, so the next command on the shared connection can open
    ''' its own reader.
    ''' </summary>
    Private Sub UmpleJudet()
        s = "select rtrim(denjud) from jud order by denjud"
        com = New OleDbCommand(s, Pro_Business_Romania.p.con)
        reader = com.ExecuteReader()
        While reader.Read
            cbl1.Items.Add(reader.Item(0).ToString, False)
        End While
        reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same ordering as UmpleJudet, so cbl2.Items(i) is the code for cbl1.Items(i). setpoz
    ''' and the selection handler depend on this pairing.
    ''' </summary>
    Private Sub UmpleJudetC()
        s = "select jude from jud order by denjud"
        com = New OleDbCommand(s, Pro_Business_Romania.p.con)
        reader = com.ExecuteReader()
        While reader.Read
            cbl2.Items.Add(reader.Item(0).ToString, False)
        End While
        reader.Close()
    End Sub

    ''' <summary>
    ''' Each part of judetl is compared exactly with every name. For example, judetl "Alba,Cluj"
    ''' ticks two items and leaves si as "Alba,Cluj," and cbli as 2, with the selection on the last
    ''' match.
    ''' </summary>
    Private Sub setpoz()
        Dim strArray() As String = Split(judetl, ",")
        sicod = ""
        si = ""
        cbli = 0
        For j As Integer = 0 To UBound(strArray)
            For i = 0 To cbl1.Items.Count - 1
                tempnume = cbl1.Items(i)
                If strArray(j) = tempnume Then
                    cbl1.SetItemCheckState(i, CheckState.Checked)
                    cbli = cbli + 1
                    sicod = sicod & cbl2.Items(i) & ","
                    si = si & cbl1.Items(i) & ","
                    cbl1.SelectedIndex = i
                End If
            Next
        Next
    End Sub

    Private Sub Judet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A res of 0 restores the earlier choice from judetl. Any other value opens with nothing
        ' ticked.
        If Pro_Business_Romania.p.fc.res = 0 Then
            Me.Text = denumire
            Me.p = denumire
            Me.p1 = nume
            Call UmpleJudet()
            Call UmpleJudetC()
            Call setpoz()
        Else
            Me.Text = denumire
            Me.p = denumire
            Me.p1 = nume
            Call UmpleJudet()
            Call UmpleJudetC()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilt from all items on every selection change and on Ok, so the count and both lists
    ''' follow the current ticks.
    ''' </summary>
    Private Sub cbl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbl1.SelectedIndexChanged
        sicod = ""
        si = ""
        cbli = 0
        For i = 0 To cbl1.Items.Count - 1
            If cbl1.GetItemCheckState(i) = CheckState.Checked Then
                cbli = cbli + 1
                sicod = sicod & cbl2.Items(i) & ","
                si = si & cbl1.Items(i) & ","
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' A tick changed on the item already selected, as with the space key, raises no
            ' SelectedIndexChanged, so the choice is rebuilt from the ticks here.
            cbl1_SelectedIndexChanged(cbl1, EventArgs.Empty)
            If cbli <= 0 Then
                MessageBox.Show("Alegeti cel putin un Judet sau apasati butonul 'Renunta' ")
                Exit Sub
            End If
            ' cbli above zero means both strings end in a comma, so the last character can be cut.
            ' For example, "Alba,Cluj," becomes "Alba,Cluj".
            sif = si.Substring(0, si.Length - 1)
            sifcod = sicod.Substring(0, sicod.Length - 1)
            conditie = p + " este: " & sif
            conditie1 = p1 + " in (" & sifcod & ")"
            ' From the second condition on, both lists get a connector first. This keeps ListBox2
            ' and ListBox3 aligned index for index.
            If Pro_Business_Romania.p.fc.ListBox2.Items.Count = 0 Then
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(conditie1)
            Else
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(" SI ")
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(" and ")
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(conditie1)
            End If

            ' The chosen names are kept on fc with apostrophes removed.
            Pro_Business_Romania.p.fc.judetl = sif.Replace("'", "")
            If Pro_Business_Romania.p.fc.ListBox2.Items.Count > 0 Then
                ' Each pass selects the last entry in both lists, which is the condition just
                ' added.
                For k As Integer = 0 To Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                    Pro_Business_Romania.p.fc.ListBox2.SelectedIndex = Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                    Pro_Business_Romania.p.fc.ListBox3.SelectedIndex = Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                Next
            End If
            ' res is reset to 0 before fc is shown.
            Pro_Business_Romania.p.fc.res = 0
            Pro_Business_Romania.p.fc.Show()
            Pro_Business_Romania.p.fc.Focus()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every tick and the built strings, and zeroes the count so it matches the cleared
    ''' list.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        For i = 0 To cbl1.Items.Count - 1
            cbl1.SetItemCheckState(i, CheckState.Unchecked)
        Next
        si = ""
        sicod = ""
        cbli = 0
        cbl1.SelectedIndex = 0
    End Sub
End Class
