''' <summary>
''' Builds one numeric comparison filter and adds it to the list boxes of Pro_Business_Romania.p.fc.
''' The caller sets nume and denumire before Load, and Load defaults the operator to the first entry
''' and the value to 0. Ok parses the value, writes a readable condition to ListBox2 and a SQL
''' condition to ListBox3, then returns to fc.
''' </summary>
Public Class NrACaCsPrb
    Public nume As String
    Public denumire As String
    Private conditie As String
    Private conditie1 As String
    Private p As String
    Private p1 As String
    Private contor As Integer = 0

    Private Sub NrACaCsPrb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = denumire
        cb1.SelectedIndex = 0
        p = denumire
        p1 = nume
        tb1.Text = 0
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Empty input counts as 0.
            If tb1.Text.Trim = "" Then tb1.Text = 0
            Dim numar As Decimal
            ' AllowDecimalPoint with the invariant culture accepts only digits with a dot, with no
            ' sign and no grouping; input such as 1.2.3, which the key filter lets through, fails
            ' here and just refocuses the box with no message.
            If Not Decimal.TryParse(tb1.Text.Trim, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, numar) Then
                tb1.Focus()
                Exit Sub
            End If
            ' Formatting back with the invariant culture always gives a dot, whatever the machine
            ' culture, and Decimal keeps trailing zeros, so 2.50 stays 2.50.
            Dim valoare As String = numar.ToString(Globalization.CultureInfo.InvariantCulture)
            ' Indices 0 to 4 map to <, <=, =, >= and >; with index 3 and value 1500, conditie
            ' reads the caption text >= 1500 and conditie1 reads the field name >= 1500.
            If cb1.SelectedIndex = 0 Then
                conditie = p & " < " & valoare
                conditie1 = p1 & " < " & valoare
            ElseIf cb1.SelectedIndex = 1 Then
                conditie = p & " <= " & valoare
                conditie1 = p1 & " <= " & valoare
            ElseIf cb1.SelectedIndex = 2 Then
                conditie = p & " = " & valoare
                conditie1 = p1 & " = " & valoare
            ElseIf cb1.SelectedIndex = 3 Then
                conditie = p & " >= " & valoare
                conditie1 = p1 & " >= " & valoare
            ElseIf cb1.SelectedIndex = 4 Then
                conditie = p & " > " & valoare
                conditie1 = p1 & " > " & valoare
            End If
            If Pro_Business_Romania.p.fc.ListBox2.Items.Count = 0 Then
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(conditie1)
            Else
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(" SI ")
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(" and ")
                Pro_Business_Romania.p.fc.ListBox2.Items.Add(conditie)
                Pro_Business_Romania.p.fc.ListBox3.Items.Add(conditie1)
            End If

            If Pro_Business_Romania.p.fc.ListBox2.Items.Count > 0 Then
                Dim i As Integer
                For i = 0 To Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                    Pro_Business_Romania.p.fc.ListBox2.SelectedIndex = Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                    Pro_Business_Romania.p.fc.ListBox3.SelectedIndex = Pro_Business_Romania.p.fc.ListBox2.Items.Count - 1
                Next
            End If
            Pro_Business_Romania.p.fc.Show()
            Pro_Business_Romania.p.fc.Focus()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub tb1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb1.KeyPress
        ' Blocks every key except digits, backspace and the dot, so a minus sign or a comma cannot
        ' be typed; pasted text is still checked by the parse on Ok.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = ControlChars.Back Or e.KeyChar = ".") Then e.Handled = True
    End Sub
End Class
