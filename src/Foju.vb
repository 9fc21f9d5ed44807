''' <summary>
''' Lets the user tick entries read from nomfoju and turns the ticks into a filter for the form held
''' in Pro_Business_Romania.p.fc. Load fills the list through UmpleFoJu and, when fc.res is 0,
''' re-ticks the codes in fojul through setpoz. Each selection change rebuilds the shared fields si,
''' sicod and cbli from the ticks. Ok turns those fields into a readable condition for ListBox2 and
''' a SQL condition for ListBox3. The caller must set nume, denumire and fojul before the form
''' loads, because Load reads them.
''' </summary>
Public Class Foju
    Dim s As String
    Dim com As System.Data.OleDb.OleDbCommand
    Dim da As System.Data.OleDb.OleDbDataAdapter
    Dim ds As DataSet
    Dim dt As DataTable
    Public nume As String
    Public denumire As String
    Private conditie As String
    Private conditie1 As String
    Private p As String
    Private p1 As String
    Private contor As Integer = 0
    Dim reader As System.Data.OleDb.OleDbDataReader
    ''' <summary>
    ''' si holds the ticked codes joined by commas and sicod the same codes quoted for an SQL in
    ''' list; both end in a comma that Ok strips.
    ''' </summary>
    Dim si, sif, sicod, sifcod As String
    Dim pos As Integer
    Dim tempnume, tempdesc As String
    Public fojul As String
    Dim i As Integer
    Dim cbli As Integer = 0
    Private Sub UmpleFoJu()
        ' Each row becomes text such as code - name; later code takes the text before the first
        ' dash as the code, so the space in front of the dash stays part of it.
        s = "select trim(foju) +' - '+rtrim(denfoju) as formaju from nomfoju "
        com = New OleDb.OleDbCommand(s, Pro_Business_Romania.p.con)
        reader = com.ExecuteReader
        Do While reader.Read
            cbl1.Items.Add(reader(0).ToString, False)
        Loop
        reader.Close()

    End Sub

    Private Sub setpoz()
        Dim setul = Split(fojul, ",")
        si = ""
        sicod = ""
        cbli = 0
        For j As Integer = 0 To UBound(setul)
            For i = 0 To cbl1.Items.Count - 1
                pos = cbl1.Items(i).IndexOf("-")
                tempnume = cbl1.Items(i).Substring(0, pos)
                ' A code in fojul matches only when it equals that prefix, space included, which
                ' holds for values Ok wrote back; a code listed twice is counted and appended
                ' twice.
                If setul(j) = tempnume Then
                    cbl1.SetItemCheckState(i, CheckState.Checked)
                    cbli = cbli + 1
                    si = si & tempnume & ","

                    sicod = sicod & "'" & tempnume & "',"
                    ' Changing SelectedIndex raises cbl1_SelectedIndexChanged, which rebuilds si,
                    ' sicod and cbli from the ticks.
                    cbl1.SelectedIndex = i
                End If
            Next
        Next
    End Sub

    Private Sub Foju_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When fc.res is 0 the codes in fojul are re-ticked; otherwise the list opens with nothing
        ' ticked.
        If Pro_Business_Romania.p.fc.res = 0 Then
            Me.Text = denumire
            p = denumire
            p1 = nume
            UmpleFoJu()
            setpoz()
        Else
            Me.Text = denumire
            p = denumire
            p1 = nume
            UmpleFoJu()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' A tick changed on the item already selected, as with the space key, raises no
            ' SelectedIndexChanged, so the choice is rebuilt from the ticks here.
            cbl1_SelectedIndexChanged(cbl1, EventArgs.Empty)
            If cbli <= 0 Then
                MessageBox.Show("Alegeti cel putin o Forma Juridica sau apasati butonul 'Renunta' ")
                Exit Sub
            End If
            ' Drops the trailing comma: with codes A and B ticked, si goes from A,B, to A,B and
            ' sicod from 'A','B', to 'A','B', which gives p este: A,B and p1 in ('A','B').
            sif = si.Substring(0, si.Length - 1)
            sifcod = sicod.Substring(0, sicod.Length - 1)
            conditie = p & " este: " & sif
            conditie1 = p1 & " in (" & sifcod & ")"
            ' Both list boxes get their items in pairs, so an index names the same condition in
            ' each; every condition after the first is preceded by SI in ListBox2 and by and in
            ' ListBox3.
            If Pro_Business_Romania.p.fc.ListBox2.Items.Count = 0 Then
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(conditie1)
            Else
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(" SI ")
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(" and ")
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(conditie1)
            End If

            Pro_Business_Romania.p.fc.fojul = sifcod.Replace("'", "")

            If Pro_Business_Romania.p.fc.ListBox2.Items.Count > 0 Then
                Dim i As Integer
                For i = 0 To Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                    ' Each pass selects the last pair, so the loop leaves both boxes on the
                    ' condition just added.
                    Pro_Business_Romania.p.fc.ListBox2.SelectedIndex = Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                    Pro_Business_Romania.p.fc.ListBox3.SelectedIndex = Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                Next
            End If

            ' With res at 0, the next Load takes the branch that re-ticks from fojul.
            Pro_Business_Romania.p.fc.res = 0
            Pro_Business_Romania.p.fc.Show()
            Pro_Business_Romania.p.fc.Focus()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilt from scratch on every selection change and on Ok, so the count and both strings
    ''' follow the checked state.
    ''' </summary>
    Private Sub cbl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl1.SelectedIndexChanged
        si = ""
        sicod = ""
        cbli = 0
        For i = 0 To cbl1.Items.Count - 1
            If cbl1.GetItemCheckState(i) = CheckState.Checked Then
                cbli = cbli + 1
                pos = cbl1.Items(i).IndexOf("-")
                tempnume = cbl1.Items(i).Substring(0, pos)
                si = si & tempnume & ","
                sicod = sicod & "'" & tempnume & "',"
            End If
        Next
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        For i = 0 To cbl1.Items.Count - 1
            cbl1.SetItemCheckState(i, CheckState.Unchecked)
        Next
        si = ""
        sicod = ""
        cbli = 0
        ' Selecting the first item raises the selection handler, which finds no ticks and leaves
        ' the count at zero.
        cbl1.SelectedIndex = 0
    End Sub
End Class
