' Collects a register number (a type from ComboBox1 plus three parts) and adds it as a filter
' condition on p.fc. On load, the previous entry is restored from the public v* fields when
' p.fc.res is 0; otherwise the controls reset to defaults. Button1 checks the serial, builds a
' readable text and a query fragment, and appends each to the matching list box on p.fc. It then
' copies the chosen values back to p.fc, sets res to 0, closes, and shows p.fc.
Imports System
Public Class Nrreg

    Public denumire As String
    Dim conditie As String
    Dim conditie1 As String
    Public vcb1 As String
    Public vnrreg1 As String
    Public vnrreg2 As String
    Public vnrreg3 As String
    ''' <summary>
    ''' An empty stored value selects each list's first item; otherwise the matching item is
    ''' selected. The serial text is copied as it is.
    ''' </summary>
    Private Sub IncarcaV()
        If vcb1 = String.Empty Then
            ComboBox1.SelectedIndex = 0
        Else
            ComboBox1.SelectedItem = vcb1
        End If
        If vnrreg1 = String.Empty Then
            txtnrrcf1i.SelectedIndex = 0
        Else
            txtnrrcf1i.SelectedItem = vnrreg1
        End If
        If vnrreg3 = String.Empty Then
            txtnrrcf3i.SelectedIndex = 0
        Else
            txtnrrcf3i.SelectedItem = vnrreg3
        End If
        txtnrrcf2i.Text = vnrreg2
    End Sub
    ''' <summary>
    ''' When res is not 0, IncarcaV still runs, but its selections are replaced at once by the first
    ''' items and an empty serial.
    ''' </summary>
    Private Sub Nrreg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If p.fc.res = 0 Then
            Me.Text = denumire
            IncarcaV()
        Else
            Me.Text = denumire
            IncarcaV()
            ComboBox1.SelectedIndex = 0
            txtnrrcf1i.SelectedIndex = 0
            txtnrrcf2i.Text = ""
            txtnrrcf3i.SelectedIndex = 0
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Blank parts become "0" so no operand is empty; a blank year gives "profir.an = 0".
            If txtnrrcf1i.Text.Trim = "" Then txtnrrcf1i.Text = "0"
            If txtnrrcf2i.Text.Trim = "" Then txtnrrcf2i.Text = "0"
            If txtnrrcf3i.Text.Trim = "" Then txtnrrcf3i.Text = "0"
            ' The serial goes into the query as a number. Pasted text that is not one keeps the
            ' dialog open with focus on the serial.
            Dim serial As Decimal
            ' AllowDecimalPoint with the invariant culture accepts "12.5" but rejects "-3",
            ' "1,000" and a comma decimal separator.
            If Not Decimal.TryParse(txtnrrcf2i.Text.Trim, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, serial) Then
                txtnrrcf2i.Focus()
                Exit Sub
            End If

            conditie = conditie & "Numar Registru este: " & ComboBox1.SelectedItem & "/" & txtnrrcf1i.Text.Trim & "/" & txtnrrcf2i.Text.Trim & "/" & txtnrrcf3i.Text.Trim
            conditie1 = conditie1 & "profir.tipju = '" & ComboBox1.SelectedItem & " ' and profir.jude = " & txtnrrcf1i.Text.Trim & " and profir.ninm = " & serial.ToString(Globalization.CultureInfo.InvariantCulture) & " and profir.an = " & txtnrrcf3i.Text.Trim

            ' After the first condition, each new one is preceded by a connector in both lists, so
            ' the two lists stay index-aligned: the second condition lands at index 2, after " SI
            ' " / " and " at index 1.
            If p.fc.ListBox2.Items.Count = 0 Then
                p.fc.ListBox2.Items.Add(conditie)
                p.fc.ListBox3.Items.Add(conditie1)
            Else
                p.fc.ListBox2.Items.Add(" SI ")
                p.fc.ListBox3.Items.Add(" and ")
                p.fc.ListBox2.Items.Add(conditie)
                p.fc.ListBox3.Items.Add(conditie1)
            End If

            ' Stored on p.fc so the next load with res = 0 can restore these values.
            p.fc.vcb1 = ComboBox1.SelectedItem
            p.fc.vnrreg1 = txtnrrcf1i.SelectedItem
            p.fc.vnrreg2 = txtnrrcf2i.Text.Trim
            p.fc.vnrreg3 = txtnrrcf3i.SelectedItem

            If p.fc.ListBox2.Items.Count > 0 Then
                Dim i As Integer
                For i = 0 To (p.fc.ListBox2.Items.Count - 1)
                    p.fc.ListBox2.SelectedIndex = p.fc.ListBox2.Items.Count - 1
                    ' ListBox3 is indexed by ListBox2's count, which relies on the two lists
                    ' having equal length.
                    p.fc.ListBox3.SelectedIndex = p.fc.ListBox2.Items.Count - 1
                Next
            End If
            p.fc.res = 0

            Me.Close()
            p.fc.Show()
            p.fc.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtnrrcf2i_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnrrcf2i.KeyPress
        ' Only digits, Backspace and '.' can be typed. Pasted text skips this check, which is why
        ' Button1 parses the serial.
        If (Char.IsDigit(e.KeyChar) Or e.KeyChar = ControlChars.Back Or e.KeyChar = "."c) = False Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Resets the controls to the same defaults as the non-restoring branch of Load.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ComboBox1.SelectedIndex = 0
        txtnrrcf1i.SelectedIndex = 0
        txtnrrcf2i.Text = ""
        txtnrrcf3i.SelectedIndex = 0
    End Sub
End Class
