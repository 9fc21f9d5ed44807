<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Nrreg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtnrrcf1i = New System.Windows.Forms.ComboBox
        Me.txtnrrcf3i = New System.Windows.Forms.ComboBox
        Me.txtnrrcf2i = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"J", "F", "C"})
        Me.ComboBox1.Location = New System.Drawing.Point(50, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(44, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(92, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "/"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(142, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "/"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(196, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "/"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.ForeColor = System.Drawing.Color.Red
        Me.Button2.Image = Global.Pro_Business_Romania.My.Resources.Resources.Cancel
        Me.Button2.Location = New System.Drawing.Point(111, 110)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(87, 32)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Renunta"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = Global.Pro_Business_Romania.My.Resources.Resources.Ok
        Me.Button1.Location = New System.Drawing.Point(18, 110)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(87, 32)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Ok"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txtnrrcf1i
        '
        Me.txtnrrcf1i.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtnrrcf1i.FormattingEnabled = True
        Me.txtnrrcf1i.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "51", "52"})
        Me.txtnrrcf1i.Location = New System.Drawing.Point(100, 21)
        Me.txtnrrcf1i.Name = "txtnrrcf1i"
        Me.txtnrrcf1i.Size = New System.Drawing.Size(44, 21)
        Me.txtnrrcf1i.TabIndex = 1
        '
        'txtnrrcf3i
        '
        Me.txtnrrcf3i.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtnrrcf3i.FormattingEnabled = True
        Me.txtnrrcf3i.Items.AddRange(New Object() {"1990", "1991", "1992", "1993", "1994", "1995", "1996", "1997", "1998", "1999", "2000", "2001", "2002", "2003", "2004", "2005", "2006", "2007", "2008", "2009", "2010", "2011"})
        Me.txtnrrcf3i.Location = New System.Drawing.Point(204, 21)
        Me.txtnrrcf3i.Name = "txtnrrcf3i"
        Me.txtnrrcf3i.Size = New System.Drawing.Size(55, 21)
        Me.txtnrrcf3i.TabIndex = 3
        '
        'txtnrrcf2i
        '
        Me.txtnrrcf2i.Location = New System.Drawing.Point(150, 21)
        Me.txtnrrcf2i.MaxLength = 6
        Me.txtnrrcf2i.Name = "txtnrrcf2i"
        Me.txtnrrcf2i.Size = New System.Drawing.Size(48, 21)
        Me.txtnrrcf2i.TabIndex = 2
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button4.Image = Global.Pro_Business_Romania.My.Resources.Resources.reset
        Me.Button4.Location = New System.Drawing.Point(204, 110)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(87, 32)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "Reseteaza"
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Nrreg
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(309, 154)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtnrrcf2i)
        Me.Controls.Add(Me.txtnrrcf3i)
        Me.Controls.Add(Me.txtnrrcf1i)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "Nrreg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nrreg"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtnrrcf1i As System.Windows.Forms.ComboBox
    Friend WithEvents txtnrrcf3i As System.Windows.Forms.ComboBox
    Friend WithEvents txtnrrcf2i As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
