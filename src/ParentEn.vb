' Shows a grid of companies, a detail sheet for the current row, and exports of the ticked rows.
' UmpleDgR fills dg from a stored procedure or from the search form's SQL. Grid clicks,
' current-cell changes and the four navigation handlers call UmpleLista, which reads the company
' id from hidden column 1, queries the company, address and activity procedures, writes a temp
' HTML file and loads it into wb2. ToolStripButton8 picks an export method from the chosen file's
' extension and runs it on MyThreadExport; that method reads tick column 0 of dg and reports
' progress through Invoke. The public vckb flags choose which sections are included, and
' stope_ButtonClick aborts and joins the export thread.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem


''' <summary>
''' Almost all working data lives in fields shared by UmpleLista and the export methods. An export
''' thread and the window's own handlers can therefore overwrite the same readers, command and text
''' fields, which is why the grid and both strips stay disabled while an export runs.
''' </summary>
Public Class ParentEn
  ''' <summary>
  ''' Command reused by every query. Each section replaces it with a new command for the next
  ''' procedure, so it only ever holds the last one built.
  ''' </summary>
  Dim com As OleDb.OleDbCommand
  Dim da As OleDb.OleDbDataAdapter
  Dim ds As DataSet
  Dim dt As DataTable
  Dim dr As OleDb.OleDbDataReader
  ''' <summary>
  ''' Reader of the company row from SpFirme. UmpleLista and the text, xls and HTML exports keep it
  ''' open while the address reader runs, because its legal and financial columns are read after the
  ''' address part.
  ''' </summary>
  Dim drc As OleDb.OleDbDataReader
  ''' <summary>
  ''' Reader of the address rows from SpAdrese. The sheet and the text, xls and HTML exports use
  ''' only its first row; the database export joins all of its rows with tabs.
  ''' </summary>
  Dim drsc As OleDb.OleDbDataReader
  ''' <summary>
  ''' Reader of the contact rows from SpContacteR. It is read only by the database export, and only
  ''' when vckbc is True.
  ''' </summary>
  Dim drssc As OleDb.OleDbDataReader
  ''' <summary>
  ''' Reader of the activity rows from SpActivitatiEn. It is opened only when vckba is True; the
  ''' database export joins all rows, the other outputs show the first row.
  ''' </summary>
  Dim drsssc As OleDb.OleDbDataReader
  Dim drssssc As OleDb.OleDbDataReader
  Dim drreclame As OleDb.OleDbDataReader
  Dim drtari As OleDb.OleDbDataReader
  Dim dtr As DataTableReader
  ''' <summary>
  ''' Holds the SQL text of the last INSERT built for a database export, either by the thread or by
  ''' stope_ButtonClick.
  ''' </summary>
  Dim s As String
  ''' <summary>
  ''' View over the filled Firme table, wrapped by BindingSource1. dg_KeyPress searches it by index,
  ''' and those indexes match BindingSource1 positions because the binding source is built directly
  ''' over this view.
  ''' </summary>
  Public dv As DataView
  ''' <summary>
  ''' When True, UmpleDgR runs the SQL text held in the search form's s instead of the IncarcaFirme
  ''' procedure. ToolStripButton16 sets it back to False.
  ''' </summary>
  Public flc As Boolean = False
  Dim vReclame As String
  Dim vReclameGif As String
  Dim vNumeFirma As String
  Dim vFoJu As String
  Dim vNrReg As String
  Dim vCodFiscal As String
  Dim vAnInf As String
  Dim vNrMem As String
  Dim vNrAng As String
  Dim vPTelefon As String
  Dim vTelefon As String
  Dim vPFax As String
  Dim vFax As String
  Dim vEmailF As String
  Dim vWebF As String
  Dim vnbanca As String
  Dim vdenjud As String
  Dim vtaridenumire As String
  Dim vdencapr As String
  Dim vdensec As String
  Dim vsursa As String
  Dim vdatabdf As String
  Dim vdataactf As String
  Dim vcodopf As String
  Dim vcodopmf As String
  Dim vAdresa As String
  Dim vproregtipadresa As String
  Dim vproregnumetara As String
  Dim vCounty As String
  Dim vLocal As String
  Dim vStr As String
  Dim vNr As String
  Dim vBl As String
  Dim vSc As String
  Dim vEt As String
  Dim vAp As String
  Dim vCodp As String
  Dim vPtelA As String
  Dim vTelA As String
  Dim vPfaxA As String
  Dim vFaxA As String
  Dim vEmailA As String
  Dim vWebA As String
  Dim vContact As String
  Dim vNume As String
  Dim vFunctia As String
  Dim vTelC As String
  Dim vTelmC As String
  Dim vEmailC As String
  Dim vActivitati As String
  Dim vCodCaen As String
  Dim vActivitateCaen As String
  Dim vProduse As String
  Dim vCodProdus As String
  Dim vDenumireProdus As String
  Dim vTipProdus As String
  Dim vTara As String
  Dim vai As String
  Dim vca As String
  Dim vcs As String
  Dim vprb As String
  Dim vdatef As String
  Dim vtop As String
  Dim vctop As String
  Dim vtopj As String
  Dim vctopj As String
  Dim vcaAc As String
  Dim vcsAc As String
  Dim vprbAc As String
  Dim vdatefAc As String
  Dim vtopAc As String
  Dim vctopAc As String
  Dim vtopjAc As String
  Dim vctopjAc As String
  Dim sFile As String
  ''' <summary>
  ''' Read only by the database export, where it gates both the column list of the new table and the
  ''' company query for each row.
  ''' </summary>
  Public vckbii As Boolean = True
  Public vckbc As Boolean = False 'contacte
  ''' <summary>
  ''' Adds the address section to the sheet and to every export. When it is False, the xls export
  ''' writes five empty cells in its place.
  ''' </summary>
  Public vckbadr As Boolean = True
  ''' <summary>
  ''' Adds the activity section, taken from SpActivitatiEn, to the sheet and to every export.
  ''' </summary>
  Public vckba As Boolean = True
  Public vckbp As Boolean = True 'produse
  ''' <summary>
  ''' Read only by the database export, where it adds the Turnover, No_of_Employees and Gross_Profit
  ''' columns and fields.
  ''' </summary>
  Public vckbdf As Boolean = True
  ''' <summary>
  ''' Read only by the database export: adds the County_Top and National_Top columns, filled from
  ''' SpFirme columns 10 and 9.
  ''' </summary>
  Public vckbpt As Boolean = True 'top companies
  Dim id As String
  Dim vcodcam As String
  Dim vcodfir As String
  Dim vnumec As String
  ''' <summary>
  ''' When set, UmpleLista shows the row after the current one instead of the current cell's row.
  ''' Every caller sets both this and navboolp before calling.
  ''' </summary>
  Dim navboolf As Boolean = False
  ''' <summary>
  ''' When set, UmpleLista shows the row before the current one. It is checked only when navboolf is
  ''' False.
  ''' </summary>
  Dim navboolp As Boolean = False
  Dim i As Integer 'variabila selectia tabelei
  ''' <summary>
  ''' Grid row whose sheet UmpleLista showed last. That row is repainted before the new row is
  ''' taken. It starts at 0.
  ''' </summary>
  Dim oldRowIndex As Integer
  Public cuvl As ArrayList = New ArrayList
  Dim contor As Integer = 0
  Dim re As System.Text.RegularExpressions.Regex
  Dim objSaveFileDialog As SaveFileDialog
  ''' <summary>
  ''' Background thread that runs one export. It is set to Nothing when an export completes or is
  ''' stopped, and stope_ButtonClick aborts and joins it.
  ''' </summary>
  Dim MyThreadExport As System.Threading.Thread
  ''' <summary>
  ''' Target file of the text, xls and HTML exports. It is set on the window's thread before the
  ''' thread starts, and the thread reads it from here.
  ''' </summary>
  Dim vexp As String
  ''' <summary>
  ''' Path of the Jet database file used by the database export and by the import in
  ''' stope_ButtonClick.
  ''' </summary>
  Dim cale As String
  ''' <summary>
  ''' Name of the table the database export creates. It is built from the clock in
  ''' ToolStripButton8_Click.
  ''' </summary>
  Dim nt As String
  ''' <summary>
  ''' Comma-separated database column names, in the order the database export appends the columns.
  ''' It becomes the header line of the temp text file and the column list of the INSERT.
  ''' </summary>
  Dim scols As String
  ''' <summary>
  ''' One company's line of quoted, comma-separated fields for the temp text file. Each optional
  ''' section drops the line's closing quote and appends its own fields, in the same order as scols.
  ''' </summary>
  Dim srows As String
  Dim vNumeFirmaAc As String
  Dim vFoJuAc As String
  Dim vNrRegAc As String
  Dim vCodFiscalAc As String
  Dim vAnInfAc As String
  Dim vNrMemAc As String
  Dim vNrAngAc As String
  Dim vPTelefonAc As String
  Dim vTelefonAc As String
  Dim vPFaxAc As String
  Dim vFaxAc As String
  Dim vEmailFAc As String
  Dim vWebFAc As String
  Dim vnbancaAc As String
  Dim vdenjudAc As String
  Dim vtaridenumireAc As String
  Dim vdencaprAc As String
  Dim vdensecAc As String
  Dim vsursaAc As String
  Dim vdatabdfAc As String
  Dim vdataactfAc As String
  Dim vcodopfAc As String
  Dim vcodopmfAc As String
  Dim vAdresaAc As String
  Dim vproregtipadresaAc As String
  Dim vproregnumetaraAc As String
  Dim vCountyAc As String
  Dim vAdresaTAc As String
  Dim vLocalAc As String
  Dim vStrAc As String
  Dim vNrAc As String
  Dim vBlAc As String
  Dim vScAc As String
  Dim vEtAc As String
  Dim vApAc As String
  Dim vCodpAc As String
  Dim vPTAAc As String
  Dim vPtelAAc As String
  Dim vTelAAc As String
  Dim vPFAAc As String
  Dim vPfaxAAc As String
  Dim vFaxAAc As String
  Dim vEmailAAc As String
  Dim vWebAAc As String
  Dim vContactAc As String
  Dim vNumeAc As String
  Dim vFunctiaAc As String
  Dim vTelCAc As String
  Dim vTelmCAc As String
  Dim vEmailCAc As String
  Dim vActivitatiAc As String
  Dim vCodCaenAc As String
  Dim vActivitateCaenAc As String
  Dim vActivitateCaenCodAc As String
  Dim vActivitateCaenDescAc As String
  Dim vProduseAc As String
  Dim vProduseHSCodAc As String
  Dim vProduseHSDescAc As String
  Dim vProduseHSAc As String
  Dim vCodProdusAc As String
  Dim vDenumireProdusAc As String
  Dim vTipProdusAc As String
  Dim vTaraAc As String
  Dim vdosAc As String
  Dim vaiAc As String
  Dim vindmem As String
  Dim vindmemAc As String
  Dim vJudetAc As String
  Dim sscript As String
  ''' <summary>
  ''' Writer of the temp text file of the database export, declared without a type so its calls bind
  ''' late. It is created on the window's thread so that stope_ButtonClick can close it.
  ''' </summary>
  Dim tempTable
  ''' <summary>
  ''' Writer of the export file shared by the text, xls and HTML exports, and closed by
  ''' stope_ButtonClick after the thread ends. UmpleLista uses a local writer of the same name
  ''' instead.
  ''' </summary>
  Dim sw As StreamWriter
  Dim gcp As String
  Dim gpt As String
  Dim vtari As String

  ''' <summary>
  ''' Turns a database null into String.Empty and any other value into its ToString text. Example:
  ''' 42 gives "42".
  ''' </summary>
  Function NullHelper(ByVal obj As Object) As String
    If IsDBNull(obj) Then
      NullHelper = String.Empty
    Else
      NullHelper = obj.ToString
    End If
  End Function
  ''' <summary>
  ''' Fills the grid. It runs IncarcaFirme, or the search form's SQL when flc is True, loads the
  ''' result into a table named Firme, and binds dg and BindingNavigator2 to a new BindingSource
  ''' over a DataView of that table. The view still references the table after the adapter and
  ''' DataSet are disposed in Finally. The column layout is applied even when loading fails.
  ''' </summary>
  Public Sub UmpleDgR()
      Try
        GC.Collect()
        Me.Cursor = Cursors.WaitCursor
        If flc = False Then
          com = New OleDb.OleDbCommand("IncarcaFirme", p.con)
          com.CommandType = CommandType.StoredProcedure
        Else
         com = New OleDb.OleDbCommand(p.fcEn.s, p.con)
        End If
        da = New OleDb.OleDbDataAdapter(com)
        ds = New DataSet
        da.Fill(ds, "Firme")
        dv = New DataView(ds.Tables("Firme"))
        ' A new BindingSource replaces the old one, so the navigator has to be pointed at it again
        ' on the next line.
        BindingSource1 = New BindingSource(dv, "")
        BindingNavigator2.BindingSource = BindingSource1
        dg.DataSource = BindingSource1

      Catch ex As Exception
        Me.Cursor = Cursors.Default
        MessageBox.Show(ex.Message, "Please mind the syntax", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        da.Dispose()
        da = Nothing
        com.Dispose()
        com = Nothing
        ds.Dispose()
        ds = Nothing
        Me.Cursor = Cursors.Default
        ' The layout is set by position, so the result must arrive as tick box, id, name, equity,
        ' turnover, employees and gross profit. Column 1 is hidden but is still read as the
        ' company id by UmpleLista and by every export.
        dg.Columns(0).HeaderText = ""
        dg.Columns(2).HeaderText = "Name"
        dg.Columns(3).HeaderText = "Equity"
        dg.Columns(4).HeaderText = "Turnover"
        dg.Columns(5).HeaderText = "Employees"
        dg.Columns(6).HeaderText = "Gross profit"
        dg.Columns(0).Width = 20
        dg.Columns(2).Width = 300
        dg.Columns(3).Width = 90
        dg.Columns(4).Width = 90
        dg.Columns(5).Width = 85
        dg.Columns(6).Width = 90
        dg.Columns(1).Visible = False
        dg.Columns(3).Visible = True
        dg.Columns(4).Visible = True
        dg.Columns(5).Visible = True
        dg.Columns(1).ReadOnly = True
        dg.Columns(2).ReadOnly = True
        dg.Columns(3).ReadOnly = True
        dg.Columns(4).ReadOnly = True
        dg.Columns(5).ReadOnly = True
        dg.Columns(6).ReadOnly = True

      End Try

    End Sub
  ''' <summary>
  ''' Calls p.cc, removes the temp preview file that UmpleLista writes, and ends the whole
  ''' application rather than only this window.
  ''' </summary>
  Private Sub ParentEn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    p.cc()
    File.Delete(FileIO.SpecialDirectories.Temp & "\file.htm")
    Application.Exit()
  End Sub
  ''' <summary>
  ''' Shows the labels and the stop button that report an export's progress.
  ''' </summary>
  Private Sub arata()
    exp.Visible = True
    din.Visible = True
    ii.Visible = True
    it.Visible = True
    stope.Visible = True
  End Sub
  ''' <summary>
  ''' Hides the progress bar, labels and stop button and sets their widths to 0, so the strip closes
  ''' up. It is called when an export ends or is stopped.
  ''' </summary>
  Private Sub narata()
    ToolStripProgressBar1.Visible = False
    exp.Visible = False
    din.Visible = False
    ii.Visible = False
    it.Visible = False
    stope.Visible = False
    exp.Width = 0
    din.Width = 0
    ii.Width = 0
    it.Width = 0
    stope.Width = 0
  End Sub
  ''' <summary>
  ''' Panel1 stays hidden while the grid fills, then the window is maximised and the panel is shown.
  ''' p.oc is called before UmpleDgR runs its first query.
  ''' </summary>
  Private Sub ParentEn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Panel1.Visible = False
    exp.Text = ""
    din.Text = ""
    ii.Text = ""
    it.Text = ""
    ' Selecting index 1 runs ToolStripComboBox1_SelectedIndexChanged, which sets the tick of every
    ' row in dg to False.
    ToolStripComboBox1.SelectedIndex = 1
    p.oc()
    navboolf = False
    navboolp = False
    UmpleDgR()
    Me.WindowState = FormWindowState.Maximized
    Panel1.Visible = True
    TabControl1.SelectedIndex = 1
    ' Both browser controls load local pages from the Webpages folder under the program's start
    ' folder.
    wbTop.Navigate(Application.StartupPath & "\Webpages\Banner\index.html")
    wbAdvert.Navigate(Application.StartupPath & "\Webpages\Footer\index_en.html")
    End Sub
  ''' <summary>
  ''' Shows the sheet of the row below the current one: navboolf makes UmpleLista read column 1 of
  ''' CurrentRow.Index + 1. The current row itself does not move.
  ''' </summary>
  Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    navboolp = False
    navboolf = True
    If dg.RowCount > 0 Then
      UmpleLista()
    End If
  End Sub

  ''' <summary>
  ''' Moves to the first row and shows its sheet. With both flags cleared, UmpleLista reads the
  ''' current cell's row.
  ''' </summary>
  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    navboolp = False
    navboolf = False
    BindingSource1.MoveFirst()
    If dg.RowCount > 0 Then
      UmpleLista()
    End If
  End Sub
  ''' <summary>
  ''' Shows the sheet of the row above the current one through navboolp, without moving the current
  ''' row.
  ''' </summary>
  Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    navboolf = False
    navboolp = True
    If dg.RowCount > 0 Then
      UmpleLista()
    End If
  End Sub
  ''' <summary>
  ''' Moves to the last row and shows its sheet.
  ''' </summary>
  Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    navboolp = False
    navboolf = False
    BindingSource1.MoveLast()
    If dg.RowCount > 0 Then
      UmpleLista()
    End If
  End Sub
  ''' <summary>
  ''' A click anywhere in the grid redraws the sheet for the current cell's row. The RowCount check
  ''' keeps UmpleLista from reading an empty grid.
  ''' </summary>
  Private Sub dg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.Click
    navboolf = False
    navboolp = False
    If dg.RowCount > 0 Then
      UmpleLista()
    End If

  End Sub
  ''' <summary>
  ''' Raised also when the grid is rebound or the position changes by keyboard or by BindingSource1.
  ''' In each of those cases the sheet follows the current row.
  ''' </summary>
  Private Sub dg_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.CurrentCellChanged
    navboolf = False
    navboolp = False
    If dg.RowCount > 0 Then
      UmpleLista()
    End If
  End Sub

  ''' <summary>
  ''' An export disables the grid while its thread reads the list and the database. The two strips
  ''' follow the grid, so that no move, search, tick or second export runs beside it.
  ''' </summary>
  Private Sub dg_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.EnabledChanged
    BindingNavigator1.Enabled = dg.Enabled
    BindingNavigator2.Enabled = dg.Enabled
  End Sub

  ''' <summary>
  ''' Opens the search dialog modally. A new CautareEn is made when none exists yet or the last one
  ''' was disposed; otherwise the same instance is shown again.
  ''' </summary>
  Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton15.Click

    If IsNothing(p.fcEn) Then
      p.fcEn = New CautareEn
      p.fcEn.ShowDialog()
    ElseIf p.fcEn.IsDisposed Then
      p.fcEn = New CautareEn
      p.fcEn.ShowDialog()
    Else
      p.fcEn.ShowDialog()
    End If


  End Sub
  ''' <summary>
  ''' Returns the grid to the full list from IncarcaFirme, clearing flc and both navigation flags
  ''' first.
  ''' </summary>
  Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
    Try
      flc = False
      navboolf = False
      navboolp = False
      UmpleDgR()
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Formats a whole number with group separators, then turns commas into dots. Example: where the
  ''' culture's group separator is a comma, 1234567 gives "1,234,567" and then "1.234.567". Decimals
  ''' are rounded away by the format.
  ''' </summary>
  Private Function FormatNumber(ByVal nr As Decimal) As String
    Return String.Format("{0:#,###0}", nr).Replace(",", ".")
  End Function
  ''' <summary>
  ''' Maps a legal form code, after trimming, to an English description; any other code gives "-".
  ''' Example: " SRL " gives "Limited liability company".
  ''' </summary>
  Private Function FojuDescr(ByVal foju As String) As String
    Dim s As String
    Select Case foju.Trim
      Case "PF"
        s = "Individual trader"
      Case "AF"
        s = "Family Association"
      Case "SRL"
        s = "Limited liability company"
      Case "SNC"
        s = "Company in partnership"
      Case "SCS"
        s = "Company partnership"
      Case "RA"
        s = "Autonomous administration"
      Case "OC1"
        s = "Handicraft cooperatives"
      Case "OC2"
        s = "Consumer Cooperative"
      Case "OC3"
        s = "Cooperative Credit"
      Case "OC4"
        s = "Cooperative Society handicraft"
      Case "OC5"
        s = "Cooperative company stock"
      Case "OC6"
        s = "Association of cooperative organizations"
      Case "OC7"
        s = "Other associations"
      Case "SA"
        s = "Joint-stock company"
      Case "CA"
        s = "Agricultural cooperative"
      Case "SC"
        s = "Cooperative Society"
      Case Else
        s = "-"
    End Select
    Return s
  End Function
  ''' <summary>
  ''' Builds the detail sheet for one company as a Unicode HTML file in the temp folder and loads it
  ''' into wb2. The navigation flags choose the grid row; its id drives SpFirme, and SpFirme's id
  ''' then drives SpAdrese and SpActivitatiEn, each added only when its vckb flag is set. On an
  ''' error, a message with the stack trace is shown and wb2 is not navigated again.
  ''' </summary>
  Public Sub UmpleLista()
    ' Declared before Try, so that Finally closes the sheet's file whatever stops the writing.
    Dim sw As StreamWriter = Nothing
    Try
      ' FileMode.Create truncates the previous sheet each time, so only one preview file ever
      ' exists. ParentEn_FormClosed deletes it.
      sFile = FileIO.SpecialDirectories.Temp & "\file.htm"
      Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
      Dim bs As New BufferedStream(fs)
      sw = New StreamWriter(bs, System.Text.Encoding.Unicode)

      sw.WriteLine("<html>")
      sw.WriteLine("<head>")
      sw.WriteLine("<title></title>")
      sw.WriteLine("<style type='text/css'>")
      sw.WriteLine("  body")
      sw.WriteLine("  {")
      sw.WriteLine("      font-family: Arial, Sans-Serif;")
      sw.WriteLine("      background: #FFFFFF;")
      sw.WriteLine("      color: #202020;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table")
      sw.WriteLine("  {")
      sw.WriteLine("      border-collapse: collapse;")
      sw.WriteLine("      width: 100%;")
      sw.WriteLine("      font-size: 10pt;")
      sw.WriteLine("      background: #FFFFFF;")
      sw.WriteLine("      margin-bottom: 10px;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table td")
      sw.WriteLine("  {")
      sw.WriteLine("      padding-left: 3px;")
      sw.WriteLine("      height: 22px;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table .header")
      sw.WriteLine("  {")
      sw.WriteLine("      color: #FFFFFF;")
      sw.WriteLine("      background: #606060;")
      sw.WriteLine("      height: 28px;")
      sw.WriteLine("      font-size: 11pt;")
      sw.WriteLine("      font-weight: bold;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table .left")
      sw.WriteLine("  {")
      sw.WriteLine("      width: 220px;")
      sw.WriteLine("      font-weight: bold;")
      sw.WriteLine("  }")
      sw.WriteLine("</style>")
      sw.WriteLine("</head>")
      sw.WriteLine("<body>")

      com = New OleDb.OleDbCommand("SpFirme", p.con)
      com.CommandType = CommandType.StoredProcedure
      ' @id is declared as an integer and is given the grid's id as text. The value is converted
      ' to the parameter's type when the command runs.
      com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "profir.id"))
      ' The next or previous row is read without moving the current row; otherwise the current
      ' cell's row is used. Example: with the current row at 4, navboolf reads row 5 and navboolp
      ' row 3.
      If navboolf = True Then
        com.Parameters("@id").Value = Convert.ToString(dg.Item(1, dg.CurrentRow.Index + 1).Value)
      ElseIf navboolp = True Then
        com.Parameters("@id").Value = Convert.ToString(dg.Item(1, dg.CurrentRow.Index - 1).Value)
      ElseIf navboolf = False And navboolp = False Then
        ' The row shown before is repainted, and the current row becomes the remembered one. With
        ' no current cell the Y address is -1, and row 0 is used instead.
        If oldRowIndex <> -1 Then
          dg.InvalidateRow(oldRowIndex)
        End If
        oldRowIndex = dg.CurrentCellAddress.Y
        If oldRowIndex = -1 Then
          oldRowIndex = 0
        End If
        com.Parameters("@id").Value = Convert.ToString(dg.Item(1, oldRowIndex).Value)
      End If


      ' Only the first row of SpFirme is read. Columns used are 0 id, 1 name, 3 trade register
      ' number, 4 tax code, 5 employees, 6 equity, 7 turnover and 8 gross profit.
      drc = com.ExecuteReader
      drc.Read()
      id = drc(0).ToString.Trim
      vNumeFirma = drc(1).ToString.Trim
      ' A blank name writes neither the title nor the rule beneath it.
      If vNumeFirma.Trim <> String.Empty Then
        sw.WriteLine("<b><span style='font-size:13pt;font-family:Verdana;color:#000000'>" & vNumeFirma & "<o:p></o:p></span></b>")
        sw.WriteLine("<hr>")
      End If
      sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
      If vckbadr = True Then
        ' drc stays open while this reader runs, since the legal and financial rows below still
        ' read from it.
        com = New OleDb.OleDbCommand("SpAdrese", p.con)
        com.CommandType = CommandType.StoredProcedure
        com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proreg.idf"))
        com.Parameters("@id").Value = id
        drsc = com.ExecuteReader
        ' A firm with no address row gets no address part.
        If drsc.Read() Then
          vCounty = drsc(0).ToString
          vLocal = drsc(1).ToString
          vStr = drsc(2).ToString
          vNr = drsc(3).ToString
          vBl = drsc(4).ToString
          vSc = drsc(5).ToString
          vEt = drsc(6).ToString
          vAp = drsc(7).ToString
          ' The postal code is padded on the left with zeros to six characters. Example: "1234"
          ' becomes "001234", and an empty code becomes "000000", so the postal part of the
          ' address is always present.
          vCodp = drsc(8).ToString.Trim
          While vCodp.Length < 6
            vCodp = "0" + vCodp
          End While
          ' Each part is added only when it is non-blank after trimming, with its label or a comma
          ' in front. Example: street "S", Nr "5", other house parts blank, locality "L", county
          ' "C" and code "012345" give "S Nr. 5, L, C, 012345".
          Dim vAdresaF = (If(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim())) + (If(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " + vNr.Trim())) + (If(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " + vBl.Trim())) + (If(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " + vSc.Trim())) + (If(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " + vEt.Trim())) + (If(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " + vAp.Trim())) + (If(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " + vLocal.Trim())) + (If(String.IsNullOrEmpty(vCounty.Trim()), String.Empty, ", " + vCounty.Trim())) + (If(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " + vCodp.Trim()))

          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='header' colspan='2'>Contact Information</td>")
          sw.WriteLine("      </tr>")


          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>Address</td>")
          sw.WriteLine("          <td>" & vAdresaF & "</td>")
          sw.WriteLine("      </tr>")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>Phone number</td>")
          sw.WriteLine("          <td>" & drsc(9).ToString.Trim & "</td>")
          sw.WriteLine("      </tr>")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>Fax number</td>")
          sw.WriteLine("          <td>" & drsc(10).ToString.Trim & "</td>")
          sw.WriteLine("      </tr>")
          ' Spaces are removed and the field is split on semicolons, each piece becoming its own
          ' mailto link with "; " between links. Example: "a@x; b@y" gives two links, one for each
          ' address.
          Dim email = drsc(11).ToString.Trim.Replace(" ", "").Split(";")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>E-mail</td>")
          sw.WriteLine("          <td>")
          Dim firstMail = False
          For Each str As String In email
            If firstMail = True Then
              sw.WriteLine("; ")
            End If
            sw.Write("<a href='mailto:" & str & "'>" & str & "</a>")
            firstMail = True
          Next
          sw.WriteLine("</td>")
          sw.WriteLine("      </tr>")
          Dim web = drsc(12).ToString.Trim.Replace(" ", "").Split(";")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>Website</td>")
          sw.WriteLine("          <td>")
          Dim firstWeb = False
          For Each str As String In web
            If firstWeb = True Then
              sw.WriteLine("; ")
            End If
            sw.Write("<a href='http://" & str & "' target='_blank'>" & str & "</a>")
            firstWeb = True
          Next
          sw.WriteLine("</td>")
          sw.WriteLine("      </tr>")
        End If
        drsc.Close()
      End If
      ' Closes the contact table whether or not an address was written, so an empty table remains
      ' when the section is off or there is no address row.
      sw.WriteLine("</table>")

      sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
      sw.WriteLine("      <tr>")
      sw.WriteLine("          <td class='header' colspan='2'>Legal Information</td>")
      sw.WriteLine("      </tr>")
      vNrReg = drc(3).ToString
      ' The trade register row is left out when the value is blank or equals "/0/0/0". The tax
      ' code row below is left out only when the value is "0".
      If vNrReg.Trim() <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left'>Trade register no.</td>")
        sw.WriteLine("          <td>" & vNrReg.Trim() & "</td>")
        sw.WriteLine("      </tr>")
      End If
      vCodFiscal = drc(4).ToString
      If vCodFiscal.Trim() <> "0" Then
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left'>Tax code</td>")
        sw.WriteLine("          <td>" & vCodFiscal & "</td>")
        sw.WriteLine("      </tr>")
      End If
      sw.WriteLine("  </table>")

      ' The financial table is always written. FormatNumber formats columns 6, 7 and 8, followed
      ' by the currency, and then the employee count from column 5.
      sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
      sw.WriteLine("      <tr>")
      sw.WriteLine("          <td class='header' colspan='2'>Financial information for 2023</td>")
      sw.WriteLine("      </tr>")
      sw.WriteLine("      <tr>")
      sw.WriteLine("          <td class='left'>Equity</td>")
      sw.WriteLine("          <td>" & FormatNumber(drc(6)) & " RON</td>")
      sw.WriteLine("      </tr>")
      sw.WriteLine("      <tr>")
      sw.WriteLine("          <td class='left'>Turnover</td>")
      sw.WriteLine("          <td>" & FormatNumber(drc(7)) & " RON</td>")
      sw.WriteLine("      </tr>")
      sw.WriteLine("      <tr>")
      sw.WriteLine("          <td class='left'>Gross profit</td>")
      sw.WriteLine("          <td>" & FormatNumber(drc(8)) & " RON</td>")
      sw.WriteLine("      </tr>")
      sw.WriteLine("      <tr>")
      sw.WriteLine("          <td class='left'>No. of employees</td>")
      sw.WriteLine("          <td>" & FormatNumber(drc(5)) & "</td>")
      sw.WriteLine("      </tr>")
      sw.WriteLine("  </table>")
      If vckba = True Then
        com = New OleDb.OleDbCommand("SpActivitatiEn", p.con)
        com.CommandType = CommandType.StoredProcedure
        com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proact.idf"))
        com.Parameters("@id").Value = id
        drsssc = com.ExecuteReader
        sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='header' colspan='2'>Activity</td>")
        sw.WriteLine("      </tr>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left'>Fields of activity<br />(NACE classification)</td>")
        ' Only the first activity row is shown, as "(column 0) column 1". With no rows, the second
        ' cell of this table row is left out.
        If drsssc.HasRows Then
          drsssc.Read()
          sw.WriteLine("          <td>(" & drsssc(0).ToString & ") " & drsssc(1).ToString & "</td>")
        End If
        sw.WriteLine("      </tr>")
        sw.WriteLine("  </table>")
        drsssc.Close()
      End If

      ' drc is closed only here, after the last of its columns has been read.
      drc.Close()
      sw.WriteLine("</body>")
      sw.WriteLine("</html>")
      ' The writer is closed before navigating, so the file on disk is complete when wb2 loads it.
      ' Closing it again in Finally does no harm.
      sw.Close()
      wb2.Navigate(FileIO.SpecialDirectories.Temp & "\file.htm")

    Catch ex As Exception
      MessageBox.Show(ex.Message & ex.StackTrace)
    Finally
      ' A sheet that failed part way leaves neither its file nor its readers open.
      If sw IsNot Nothing Then sw.Close()
      If drc IsNot Nothing Then drc.Close()
      If drsc IsNot Nothing Then drsc.Close()
      If drsssc IsNot Nothing Then drsssc.Close()
    End Try
  End Sub


  ''' <summary>
  ''' Runs on MyThreadExport for a .txt target. It writes each ticked company as plain text to vexp,
  ''' with tab-aligned labels, an 80-dash rule under the name and two blank lines between companies.
  ''' Ticks are counted first to set the progress bar's maximum and the total label, then the bar
  ''' and the done label move after each company. Finally compares the two labels to report a full
  ''' or a stopped export.
  ''' </summary>
  Public Sub umpleraporttxt()
    ' These locals shadow the fields of the same names. The lambdas given to Invoke capture them,
    ' so each call shows their values at that moment.
    Dim i As Integer = 0
    Dim contor As Integer = 0
    ' The worker thread changes the window's controls through Invoke, on the window's thread.
    Invoke(New MethodInvoker(Sub()
    Me.ToolStripProgressBar1.Value = 0
    exp.Text = "Exported"
    din.Text = "of"
    ii.Text = 0
    it.Text = 0
    End Sub))
    Try
      Invoke(New MethodInvoker(Sub()
      Me.dg.EndEdit()
      dg.Enabled = False
      arata()
      Me.Cursor = Cursors.WaitCursor
      End Sub))
      Dim j As Integer
      sFile = vexp
      ' FileMode.Create overwrites any existing file at the chosen path.
      Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
      Dim bs As New BufferedStream(fs)
      sw = New StreamWriter(bs, System.Text.Encoding.Unicode)
      ' Ticks are counted in a pass of their own, so the total is known before any company is
      ' written.
      For j = 0 To dg.Rows.Count - 1
        If dg.Item(0, j).Value = True Then
          contor += 1
        End If
      Next
      Invoke(New MethodInvoker(Sub()
      Me.ToolStripProgressBar1.Minimum = 0
      Me.ToolStripProgressBar1.Maximum = contor
      it.Text = contor
      End Sub))
      For j = 0 To dg.Rows.Count - 1
        If dg.Item(0, j).Value = True Then
          i += 1
          Invoke(New MethodInvoker(Sub() Me.ToolStripProgressBar1.Value = i))
          com = New OleDb.OleDbCommand("SpFirme", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "profir.id"))
          ' Column 1 of the ticked row is the company id passed to SpFirme.
          com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
          drc = com.ExecuteReader
          drc.Read()
          id = drc(0).ToString.Trim
          vNumeFirma = drc(1).ToString.Trim
          If vNumeFirma.Trim <> String.Empty Then
            ' The name is underlined by a line of 80 dashes made with StrDup.
            sw.WriteLine(vNumeFirma)
            sw.WriteLine(StrDup(80, "-"))
          End If

          If vckbadr = True Then
            com = New OleDb.OleDbCommand("SpAdrese", p.con) 'adresa juridica
            com.CommandType = CommandType.StoredProcedure
            com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proreg.idf"))
            com.Parameters("@id").Value = id
            drsc = com.ExecuteReader
            ' A firm with no address row gets no address part.
            If drsc.Read() Then
              vCounty = drsc(0).ToString
              vLocal = drsc(1).ToString
              vStr = drsc(2).ToString
              vNr = drsc(3).ToString
              vBl = drsc(4).ToString
              vSc = drsc(5).ToString
              vEt = drsc(6).ToString
              vAp = drsc(7).ToString
              vCodp = drsc(8).ToString.Trim
              While vCodp.Length < 6
                vCodp = "0" + vCodp
              End While
              Dim vAdresaF = (If(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim())) + (If(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " + vNr.Trim())) + (If(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " + vBl.Trim())) + (If(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " + vSc.Trim())) + (If(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " + vEt.Trim())) + (If(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " + vAp.Trim())) + (If(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " + vLocal.Trim())) + (If(String.IsNullOrEmpty(vCounty.Trim()), String.Empty, ", " + vCounty.Trim())) + (If(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " + vCodp.Trim()))
              ' Only the first address row is written. The labels are padded with tabs so that the
              ' values roughly line up.
              sw.WriteLine("Address:" & vbTab & vbTab & vAdresaF)
              sw.WriteLine("Phone number:" & vbTab & vbTab & drsc(9).ToString.Trim)
              sw.WriteLine("Fax number:" & vbTab & vbTab & drsc(10).ToString.Trim)
              sw.WriteLine("E-mail:" & vbTab & vbTab & vbTab & drsc(11).ToString.Trim)
              sw.WriteLine("Website:" & vbTab & vbTab & drsc(12).ToString.Trim)
            End If
            drsc.Close()
          End If


          ' Blank lines separate the address, legal and financial parts.
          sw.WriteLine(String.Empty)
          vNrReg = drc(3).ToString
          If vNrReg.Trim() <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
            sw.WriteLine("Trade register no.:" & vbTab & vNrReg.Trim)
          End If
          vCodFiscal = drc(4).ToString
          If vCodFiscal.Trim() <> "0" Then
            sw.WriteLine("Tax code:" & vbTab & vbTab & vCodFiscal)
          End If

            sw.WriteLine(String.Empty)

            ' The financial rows use the same columns and formatting as the sheet: 6 equity, 7
            ' turnover, 8 gross profit and 5 employees.
            sw.WriteLine("Equity:" & vbTab & vbTab & vbTab & FormatNumber(drc(6)) & " RON")
            sw.WriteLine("Turnover:" & vbTab & vbTab & FormatNumber(drc(7)) & " RON")
            sw.WriteLine("Gross profit:" & vbTab & vbTab & FormatNumber(drc(8)) & " RON")
            sw.WriteLine("No. of employees:" & vbTab & FormatNumber(drc(5)))
            ' drc is closed here, before the activity query opens its own reader.
            drc.Close()
          If vckba = True Then
            com = New OleDb.OleDbCommand("SpActivitatiEn", p.con)
            com.CommandType = CommandType.StoredProcedure
            com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proact.idf"))
            com.Parameters("@id").Value = id
            drsssc = com.ExecuteReader
            sw.WriteLine(String.Empty)
            If drsssc.HasRows Then
              drsssc.Read()
              sw.WriteLine("Fields of activity:" & vbTab & "(" & drsssc(0).ToString & ") " & drsssc(1).ToString)
            End If
            drsssc.Close()
          End If

          sw.WriteLine(String.Empty)
          sw.WriteLine(String.Empty)
          ' The done label changes only after a company is fully written, so it counts companies
          ' completed so far.
          Invoke(New MethodInvoker(Sub() ii.Text = i))
        End If 'grd cbox
      Next j
      ' Closing the writer flushes the buffered stream, so the file's contents are only complete
      ' after this.
      sw.Close()
    Catch ex As Exception
      ' The file is closed, so that it keeps what was written and is free again.
      If sw IsNot Nothing Then sw.Close()
      ' An error other than the abort of Stop Export is shown with its cause. Only then does the
      ' thread wait for the window, since Stop Export waits for the thread.
      If Not TypeOf ex Is System.Threading.ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
      BeginInvoke(New MethodInvoker(Sub()
      Me.Cursor = Cursors.Default
      dg.Enabled = True
      narata()
      End Sub))
    Finally
      ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
      BeginInvoke(New MethodInvoker(Sub()
      ' Both labels hold whole numbers as text, and they are equal only when every ticked company
      ' was written. Example: with 5 ticked and a stop after 2, "2" is compared with "5", and the
      ' stopped message is shown.
      If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
        If i = 0 Then
          MessageBox.Show("At least one company must be selected", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
          MessageBox.Show("Successful export ", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        dg.Enabled = True
        Me.Cursor = Cursors.Default
        ' MyThreadExport is cleared only on a full export; after a stop, stope_ButtonClick clears
        ' it.
        MyThreadExport = Nothing
        narata()
      Else
        MessageBox.Show("Stopped export ", ii.Text + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      End Sub))
    End Try
  End Sub

  ''' <summary>
  ''' Runs on MyThreadExport for a .mdb target. It opens or creates the Jet database at cale and
  ''' adds table nt, whose text columns follow the vckb flags. The same column list becomes the
  ''' header of a temp text file, one quoted line is appended per ticked company, and one INSERT …
  ''' SELECT through the Jet text driver finally copies the file into the table. Rows reach the
  ''' database only at that last step, which is why stope_ButtonClick runs the import itself after a
  ''' stop.
  ''' </summary>
  Public Sub umpleraportmdb()

  Dim i As Integer = 0
    Dim contor As Integer = 0
    ' The worker thread changes the window's controls through Invoke, on the window's thread.
    Invoke(New MethodInvoker(Sub()
    Me.ToolStripProgressBar1.Value = 0
    exp.Text = "Exported"
    din.Text = "of"
    ii.Text = 0
    it.Text = 0
    End Sub))
    Try
      Invoke(New MethodInvoker(Sub()
      Me.dg.EndEdit()
      dg.Enabled = False
      arata()
      ' The temp file is created on the window's thread and kept in the field tempTable, so that
      ' stope_ButtonClick can close it.
      tempTable = File.CreateText(FileIO.SpecialDirectories.Temp & "\ProBusiness.txt")
      Me.Cursor = Cursors.WaitCursor
      End Sub))
    Dim j As Integer
    For j = 0 To dg.Rows.Count - 1
      If dg.Item(0, j).Value = True Then
        contor += 1
      End If
    Next

    Invoke(New MethodInvoker(Sub()
    Me.ToolStripProgressBar1.Minimum = 0
    Me.ToolStripProgressBar1.Maximum = contor
    it.Text = contor
    End Sub))


    Dim tbl As ADOX.Table
    Dim cat As ADOX.Catalog
    Dim sConn As String


    cat = New ADOX.Catalog
    tbl = New ADOX.Table

    ' ADOX is used only to define the table: an existing file is opened, otherwise an empty Jet
    ' database is created at that path.
    sConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cale
    If File.Exists(cale) = True Then
      cat.ActiveConnection = sConn
    Else
      cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cale)
    End If

    ' Each column is variable-length Unicode text, nullable, and refuses zero-length strings.
    If vckbii = True Then
      With tbl
        .Name = nt
        .ParentCatalog = cat
        With .Columns
          .Append("Company_Name", ADOX.DataTypeEnum.adVarWChar)
          .Item("Company_Name").Properties("Jet OLEDB:Allow Zero Length").Value = False
          .Item("Company_Name").Properties("Nullable").Value = True
          .Append("Legal_Form", ADOX.DataTypeEnum.adVarWChar)
          .Item("Legal_Form").Properties("Jet OLEDB:Allow Zero Length").Value = False
          .Item("Legal_Form").Properties("Nullable").Value = True
          .Append("Trade_Register_No", ADOX.DataTypeEnum.adVarWChar)
          .Item("Trade_Register_No").Properties("Jet OLEDB:Allow Zero Length").Value = False
          .Item("Trade_Register_No").Properties("Nullable").Value = True
          .Append("Tax_Code", ADOX.DataTypeEnum.adVarWChar)
          .Item("Tax_Code").Properties("Jet OLEDB:Allow Zero Length").Value = False
          .Item("Tax_Code").Properties("Nullable").Value = True
          .Append("Equity", ADOX.DataTypeEnum.adVarWChar)
          .Item("Equity").Properties("Jet OLEDB:Allow Zero Length").Value = False
          .Item("Equity").Properties("Nullable").Value = True
        End With
        ' scols grows in the same order as the columns are appended, and srows adds its fields in
        ' that same order, since the header line names the fields by position.
        scols = "Company_Name,Legal_Form,Trade_Register_No,Tax_Code,Equity"
        If vckbadr = True Then
          With .Columns

            .Append("County", ADOX.DataTypeEnum.adVarWChar)
            .Item("County").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("County").Properties("Nullable").Value = True

            .Append("City", ADOX.DataTypeEnum.adVarWChar)
            .Item("City").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("City").Properties("Nullable").Value = True

            .Append("Address", ADOX.DataTypeEnum.adVarWChar)
            .Item("Address").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Address").Properties("Nullable").Value = True

            .Append("Postal_Code", ADOX.DataTypeEnum.adVarWChar)
            .Item("Postal_Code").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Postal_Code").Properties("Nullable").Value = True

            .Append("Phone", ADOX.DataTypeEnum.adVarWChar)
            .Item("Phone").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Phone").Properties("Nullable").Value = True

            .Append("Fax", ADOX.DataTypeEnum.adVarWChar)
            .Item("Fax").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Fax").Properties("Nullable").Value = True

            .Append("Email", ADOX.DataTypeEnum.adVarWChar)
            .Item("Email").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Email").Properties("Nullable").Value = True

            .Append("Web", ADOX.DataTypeEnum.adVarWChar)
            .Item("Web").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Web").Properties("Nullable").Value = True

          End With
          scols = scols & ",County,City,Address,Postal_Code,Phone,Fax,Email,Web"
        End If

        If vckbc = True Then
          With .Columns

            .Append("Persoane_de_Contact", ADOX.DataTypeEnum.adVarWChar)
            .Item("Persoane_de_Contact").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Persoane_de_Contact").Properties("Nullable").Value = True
          End With
          scols = scols & ",Persoane_de_Contact"

        End If
        If vckba = True Then
          With .Columns
            .Append("Nace", ADOX.DataTypeEnum.adVarWChar)
            .Item("Nace").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Nace").Properties("Nullable").Value = True

          End With
          scols = scols & ",Nace"
        End If

        If vckbdf = True Then
          With .Columns

            .Append("Turnover", ADOX.DataTypeEnum.adVarWChar)
            .Item("Turnover").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Turnover").Properties("Nullable").Value = True

            .Append("No_of_Employees", ADOX.DataTypeEnum.adVarWChar)
            .Item("No_of_Employees").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("No_of_Employees").Properties("Nullable").Value = True

            .Append("Gross_Profit", ADOX.DataTypeEnum.adVarWChar)
            .Item("Gross_Profit").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("Gross_Profit").Properties("Nullable").Value = True
          End With
          scols = scols & ",Turnover,No_of_Employees,Gross_Profit"
        End If

        If vckbpt = True Then
          With .Columns
            .Append("County_Top", ADOX.DataTypeEnum.adVarWChar)
            .Item("County_Top").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("County_Top").Properties("Nullable").Value = True
            .Append("National_Top", ADOX.DataTypeEnum.adVarWChar)
            .Item("National_Top").Properties("Jet OLEDB:Allow Zero Length").Value = False
            .Item("National_Top").Properties("Nullable").Value = True
          End With
          scols = scols & ",County_Top,National_Top"
        End If

      End With
    End If

    ' The header line is the column list itself, which the import reads as field names with
    ' HDR=YES.
    tempTable.writeline(scols)
    ' Appending to the catalog creates the table in the database file. Both objects are released
    ' before the rows are gathered.
    cat.Tables.Append(tbl)
    tbl = Nothing
    cat = Nothing

    ' Fields carried between companies start empty, so a section with no rows does not repeat the
    ' previous company's values.
    vproregtipadresaAc = ""
    vproregnumetaraAc = ""
    vJudetAc = ""
    vLocalAc = ""
    vStrAc = ""
    vNrAc = ""
    vBlAc = ""
    vScAc = ""
    vEtAc = ""
    vApAc = ""
    vCodpAc = ""
    vTelAAc = ""
    vFaxAAc = ""
    vEmailAAc = ""
    vWebAAc = ""
    vtopAc = ""
    vtopjAc = ""
    vindmemAc = ""

    For j = 0 To dg.Rows.Count - 1
      If dg.Item(0, j).Value = True Then
        i += 1
        Invoke(New MethodInvoker(Sub() Me.ToolStripProgressBar1.Value = i))
        If vckbii = True Then
          com = New OleDb.OleDbCommand("SpFirme", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "profir.id"))
          com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
          drc = com.ExecuteReader
          ' Every row is read, but only the last row's values remain in the fields.
          Do While drc.Read()
            id = drc(0).ToString.Trim
            vNumeFirmaAc = drc(1).ToString.Trim
            If vNumeFirmaAc.Trim = String.Empty Then
              vNumeFirmaAc = String.Empty
            Else
              ' Doubling each double quote keeps a name that contains one inside its quoted field.
              ' Example: A"B becomes A""B.
              vNumeFirmaAc = vNumeFirmaAc.Replace("""", """""") 'definit aici pt ca apare in adresa juridica
            End If
            vFoJuAc = drc(2).ToString
            If vFoJuAc.Trim = String.Empty Then
              vFoJuAc = String.Empty
            End If
            vNrRegAc = drc(3).ToString
            ' A trade register number of "/0/0/0", and a tax code, employee count or amount of
            ' "0", become empty fields.
            If vNrRegAc.Trim() = "/0/0/0" Then
              vNrRegAc = String.Empty
            End If
            vCodFiscalAc = drc(4).ToString
            If vCodFiscalAc.Trim() = "0" Then
              vCodFiscalAc = String.Empty
            End If
            vNrAngAc = drc(5).ToString
            If vNrAngAc.Trim() = "0" Then
              vNrAngAc = String.Empty
            End If
            ' Amounts are written unformatted, with " RON " after them, or as an empty field when
            ' they are "0".
            vcsAc = drc(6).ToString
            If vcsAc.Trim() = "0" Then
              vcsAc = String.Empty
            Else
              vcsAc = vcsAc & " RON "
            End If
            vcaAc = drc(7).ToString
            If vcaAc.Trim() = "0" Then
              vcaAc = String.Empty
            Else
              vcaAc = vcaAc & " RON "
            End If
            vprbAc = drc(8).ToString
            If vprbAc.Trim() = "0" Then
              vprbAc = String.Empty
            Else
              vprbAc = vprbAc & " RON "
            End If

            ' Column 10 fills County_Top and column 9 fills National_Top, matching the order they
            ' are appended to srows.
            vtopjAc = drc(10).ToString
            If vtopjAc.Trim = String.Empty Then
              vtopjAc = String.Empty
            Else
              vtopjAc = vtopjAc.Replace("""", """""") 'definit aici pt ca apare in adresa juridica
            End If
            vtopAc = drc(9).ToString
            If vtopAc.Trim = String.Empty Then
              vtopAc = String.Empty
            Else
              vtopAc = vtopAc.Replace("""", """""") 'definit aici pt ca apare in adresa juridica
            End If
          Loop
          drc.Close()
          ' The first five fields hold the name, the legal form code, the register number, the tax
          ' code and the equity, each in double quotes.
          srows = """" & vNumeFirmaAc & """, """ & vFoJuAc & """, """ & vNrRegAc & """, """ & vCodFiscalAc & """, """ & vcsAc & """"
        End If

        If vckbadr = True Then
          com = New OleDb.OleDbCommand("SpAdrese", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proreg.idf"))
          com.Parameters("@id").Value = id
          drsc = com.ExecuteReader
          vproregtipadresaAc = ""
          vproregnumetaraAc = ""
          vJudetAc = ""
          vLocalAc = ""
          vAdresaTAc = ""
          vCodpAc = ""
          vPTAAc = ""
          vPFAAc = ""
          vEmailAAc = ""
          vWebAAc = ""
          ' Every address row is added with a tab in front of each field, and the Substring(1)
          ' steps below strip the first tab. Example: counties "A" and "B" build a tab, A, a tab
          ' and B, which becomes A, a tab and B.
          Do While drsc.Read()
            vNr = drsc(3).ToString.Trim
            vBl = "Bl: " & drsc(4).ToString.Trim
            vSc = "Sc: " & drsc(5).ToString.Trim
            vEt = "Et: " & drsc(6).ToString.Trim
            vAp = "Ap: " & drsc(7).ToString.Trim
            If drsc(3).ToString.Trim = String.Empty Then
              vNr = String.Empty
            End If
            If drsc(4).ToString.Trim = String.Empty Then
              vBl = String.Empty
            End If
            If drsc(5).ToString.Trim = String.Empty Then
              vSc = String.Empty
            End If
            If drsc(6).ToString.Trim = String.Empty Then
              vEt = String.Empty
            End If
            If drsc(7).ToString.Trim = String.Empty Then
              vAp = String.Empty
            End If
            vJudetAc = vJudetAc & vbTab & drsc(0).ToString.Trim
            vLocalAc = vLocalAc & vbTab & drsc(1).ToString.Trim
            ' Each house part keeps its label only when non-blank, and the parts are joined by
            ' single spaces, so blank parts leave runs of spaces.
            vAdresaTAc = vAdresaTAc & vbTab & drsc(2).ToString.Trim & " " & vNr & " " & vBl & " " & vSc & " " & vEt & " " & vAp
            vCodpAc = vCodpAc & vbTab & drsc(8).ToString.Trim
            vPTAAc = vPTAAc & vbTab & drsc(9).ToString.Trim
            vPFAAc = vPFAAc & vbTab & drsc(10).ToString.Trim
            vEmailAAc = vEmailAAc & vbTab & drsc(11).ToString.Trim
            vWebAAc = vWebAAc & vbTab & drsc(12).ToString.Trim
          Loop
          drsc.Close()
          If vJudetAc.Trim = String.Empty Then
            vJudetAc = String.Empty
          Else
            vJudetAc = vJudetAc.Substring(1, vJudetAc.Length - 1)
          End If
          If vLocalAc.Trim = String.Empty Then
            vLocalAc = String.Empty
          Else
            vLocalAc = vLocalAc.Substring(1, vLocalAc.Length - 1)
          End If
          If vAdresaTAc.Trim = String.Empty Then
            vAdresaTAc = String.Empty
          Else
            vAdresaTAc = vAdresaTAc.Substring(1, vAdresaTAc.Length - 1)
          End If
          If vCodpAc.Trim = String.Empty Then
            vCodpAc = String.Empty
          Else
            vCodpAc = vCodpAc.Substring(1, vCodpAc.Length - 1)
          End If
          ' A phone value that is blank, or only "/", "0/0", "0/" or "/0" after trimming, counts
          ' as empty. Trim also removes the leading tab.
          If vPTAAc.Trim = String.Empty Or vPTAAc.Trim = "/" Or vPTAAc.Trim = "0/0" Or vPTAAc.Trim = "0/" Or vPTAAc.Trim = "/0" Then
            vPTAAc = String.Empty
          Else
            vPTAAc = vPTAAc.Substring(1, vPTAAc.Length - 1)
          End If
          If vPFAAc.Trim = String.Empty Or vPFAAc.Trim = "/" Or vPFAAc.Trim = "0/0" Or vPFAAc.Trim = "0/" Or vPFAAc.Trim = "/0" Then
            vPFAAc = String.Empty
          Else
            vPFAAc = vPFAAc.Substring(1, vPFAAc.Length - 1)
          End If

          If vEmailAAc.Trim = String.Empty Then
            vEmailAAc = String.Empty
          Else
            vEmailAAc = vEmailAAc.Substring(1, vEmailAAc.Length - 1)
          End If
          If vWebAAc.Trim = String.Empty Then
            vWebAAc = String.Empty
          Else
            vWebAAc = vWebAAc.Substring(1, vWebAAc.Length - 1)
          End If

          ' Substring(0, Length - 1) drops the closing quote of the last field, and the text
          ' appended after it closes that field again and adds the new ones. Example: a line
          ' ending in "X" becomes one ending in "X","A","B". Each later section extends srows the
          ' same way.
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vJudetAc & """,""" & vLocalAc & """,""" & vAdresaTAc & """,""" & vCodpAc & """,""" & vPTAAc & """,""" & vPFAAc & """,""" & vEmailAAc & """,""" & vWebAAc & """"
        End If

        If vckbc = True Then
          com = New OleDb.OleDbCommand("SpContacteR", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "procont.idf"))
          com.Parameters("@id").Value = id
          drssc = com.ExecuteReader()
          vContactAc = ""
          Do While drssc.Read()
            ' The contact cell holds each contact's name, followed by " - " and the function when
            ' there is one, with contacts separated by tabs.
            vFunctiaAc = " - " & drssc(1).ToString.Trim
            vTelCAc = "Phone: " & drssc(2).ToString.Trim
            vTelmCAc = "Mobil phone: " & drssc(3).ToString.Trim
            vEmailCAc = "Email: " & drssc(4).ToString.Trim
            If drssc(1).ToString.Trim = String.Empty Then
              vFunctiaAc = String.Empty
            End If
            If drssc(2).ToString.Trim = String.Empty Then
              vTelCAc = String.Empty
            End If
            If drssc(3).ToString.Trim = String.Empty Then
              vTelmCAc = String.Empty
            End If
            If drssc(4).ToString.Trim = String.Empty Then
              vEmailCAc = String.Empty
            End If
            vContactAc = vContactAc & vbTab & drssc(0).ToString.Trim & vFunctiaAc
          Loop
          drssc.Close()
          If vContactAc.Trim = String.Empty Then
            vContactAc = String.Empty
          Else
            vContactAc = vContactAc.Substring(1, vContactAc.Length - 1)
          End If
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vContactAc & """"
        End If

        If vckba = True Then
          com = New OleDb.OleDbCommand("SpActivitatiEn", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proact.idf"))
          com.Parameters("@id").Value = id
          drsssc = com.ExecuteReader()
          vActivitatiAc = ""
          Do While drsssc.Read()
            If drsssc(0).ToString = String.Empty Then
              vCodCaenAc = String.Empty
            Else
              vCodCaenAc = drsssc(0).ToString.Trim
            End If
            If drsssc(1).ToString = String.Empty Then
              vActivitateCaenCodAc = String.Empty
            Else
              vActivitateCaenCodAc = " - " & drsssc(1).ToString.Trim
            End If
            If drsssc(2).ToString = String.Empty Then
              vActivitateCaenDescAc = String.Empty
            Else
              vActivitateCaenDescAc = " : " & drsssc(2).Replace("""", """""")
            End If
            If drsssc(0).ToString = String.Empty Then
              vCodCaenAc = String.Empty
            End If
            If drsssc(1).ToString = String.Empty Then
              vActivitateCaenCodAc = String.Empty
            End If
            If drsssc(2).ToString = String.Empty Then
              vActivitateCaenDescAc = String.Empty
            End If
            If drsssc(2).ToString = String.Empty Then
              vActivitateCaenAc = vActivitateCaenCodAc
            Else
              vActivitateCaenAc = vActivitateCaenCodAc & vActivitateCaenDescAc
            End If
            ' Each activity becomes the code, a space, then " - " and column 1 and " : " and
            ' column 2 when they are present. Example: "A", "B" and "C" give "A  - B : C".
            vActivitatiAc = vActivitatiAc & vbTab & vCodCaenAc & " " & vActivitateCaenAc
          Loop
          drsssc.Close()
          If vActivitatiAc.Trim = String.Empty Then
            vActivitatiAc = String.Empty
          Else
            vActivitatiAc = vActivitatiAc.Substring(1, vActivitatiAc.Length - 1)
          End If
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vActivitatiAc & """"
        End If

        If vckbdf = True Then
          ' Turnover, employees and gross profit are added in that order, which is the order of
          ' the columns appended under vckbdf.
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vcaAc & """"
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vNrAngAc & """"
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vprbAc & """"
        End If

        If vckbpt = True Then
          srows = srows.Substring(0, srows.Length - 1) & """,""" & vtopjAc & """,""" & vtopAc & """"
        End If

        ' One finished line is written per company. The done label then moves, so it counts the
        ' lines already in the temp file.
        tempTable.WriteLine(srows)
        Invoke(New MethodInvoker(Sub() ii.Text = i))
        Application.DoEvents()
      End If 'grd cbox
    Next j
    ' The temp file is closed before the import, so the text driver reads every line written.
    tempTable.Close()
      Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source =" & cale)
      ' The text driver treats the temp folder as a database and the file as a table, whose first
      ' line supplies the field names. The SELECT therefore takes the same named fields that the
      ' INSERT lists.
      s = "INSERT INTO " + nt + "(" + scols + ")SELECT " + scols + " FROM [Text;HDR=YES;FMT=Delimited;Database=" + FileIO.SpecialDirectories.Temp + "\].[ProBusiness.txt]"
      cn.Open()
      Dim cm As New OleDb.OleDbCommand(s, cn)
      cm.ExecuteNonQuery()
      cn.Close()
  Catch ex As Exception
    ' The temp file is closed, so that it can be deleted and made again by the next export.
    If tempTable IsNot Nothing Then tempTable.Close()
    ' An error other than the abort of Stop Export is shown with its cause. Only then does the
    ' thread wait for the window, since Stop Export waits for the thread.
    If Not TypeOf ex Is System.Threading.ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
    BeginInvoke(New MethodInvoker(Sub()
    Me.Cursor = Cursors.Default
    dg.Enabled = True
    narata()
    End Sub))
    Finally
      ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
      BeginInvoke(New MethodInvoker(Sub()
      If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
        If i = 0 Then
          MessageBox.Show("At least one company must be selected", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
          MessageBox.Show("Successful export ", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        dg.Enabled = True
        Me.Cursor = Cursors.Default
        MyThreadExport = Nothing
        narata()
      Else
        MessageBox.Show("Stopped export ", ii.Text + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      ' The temp file is deleted after the report, so the next database export starts from a new
      ' file.
      File.Delete(FileIO.SpecialDirectories.Temp + "\ProBusiness.txt")
      End Sub))
  End Try
  End Sub

  ''' <summary>
  ''' Runs on MyThreadExport for a .xls target and writes an HTML table, not a binary workbook: a
  ''' header row of thirteen titles, then one row per ticked company. The address, legal and
  ''' activity sections write empty cells when they have no data or are switched off, so later
  ''' values stay under their titles.
  ''' </summary>
  Public Sub umpleraportxls()
    Dim i As Integer = 0
    Dim contor As Integer = 0
    ' The worker thread changes the window's controls through Invoke, on the window's thread.
    Invoke(New MethodInvoker(Sub()
    Me.ToolStripProgressBar1.Value = 0
    exp.Text = "Exported"
    din.Text = "of"
    ii.Text = 0
    it.Text = 0
    End Sub))
    Try
      Invoke(New MethodInvoker(Sub()
      Me.dg.EndEdit()
      dg.Enabled = False
      arata()
      Me.Cursor = Cursors.WaitCursor
      End Sub))
      Dim j As Integer
      For j = 0 To dg.Rows.Count - 1
        If dg.Item(0, j).Value = True Then
          contor += 1
        End If
      Next
      Invoke(New MethodInvoker(Sub()
      Me.ToolStripProgressBar1.Minimum = 0
      Me.ToolStripProgressBar1.Maximum = contor
      it.Text = contor
      End Sub))
      sFile = vexp
      Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
      Dim bs As New BufferedStream(fs)
      sw = New StreamWriter(bs, System.Text.Encoding.Unicode)
      ' The header row lists the thirteen titles in the same order as the cells written for each
      ' company.
      sw.WriteLine("<html>")
      sw.WriteLine("<head>")
      sw.WriteLine("<title></title>")
      sw.WriteLine("</head>")
      sw.WriteLine("<body>")
      sw.WriteLine("<table border='1'>")
      sw.WriteLine("<tr>")
      sw.WriteLine("  <td>Company name</td>")
      sw.WriteLine("  <td>Address</td>")
      sw.WriteLine("  <td>Phone number</td>")
      sw.WriteLine("  <td>Fax number</td>")
      sw.WriteLine("  <td>E-mail</td>")
      sw.WriteLine("  <td>Website</td>")
      sw.WriteLine("  <td>Trade register no.</td>")
      sw.WriteLine("  <td>Tax code</td>")
      sw.WriteLine("  <td>Equity</td>")
      sw.WriteLine("  <td>Turnover</td>")
      sw.WriteLine("  <td>Gross profit</td>")
      sw.WriteLine("  <td>No. of employees</td>")
      sw.WriteLine("  <td>Fields of activity</td>")
      sw.WriteLine("</tr>")

      For j = 0 To dg.Rows.Count - 1
        If dg.Item(0, j).Value = True Then
          i += 1
          Invoke(New MethodInvoker(Sub() Me.ToolStripProgressBar1.Value = i))
          com = New OleDb.OleDbCommand("SpFirme", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "profir.id"))
          com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
          drc = com.ExecuteReader
          drc.Read()
          id = drc(0).ToString.Trim
          sw.WriteLine("<tr>")
          vNumeFirma = drc(1).ToString.Trim
          If vNumeFirma.Trim <> String.Empty Then
            sw.WriteLine("  <td>" & vNumeFirma & "</td>")
          End If
          If vckbadr = True Then
            com = New OleDb.OleDbCommand("SpAdrese", p.con)
            com.CommandType = CommandType.StoredProcedure
            com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proreg.idf"))
            com.Parameters("@id").Value = id
            drsc = com.ExecuteReader
            ' A firm with no address row gets no address part.
            If drsc.Read() Then
              vCounty = drsc(0).ToString
              vLocal = drsc(1).ToString
              vStr = drsc(2).ToString
              vNr = drsc(3).ToString
              vBl = drsc(4).ToString
              vSc = drsc(5).ToString
              vEt = drsc(6).ToString
              vAp = drsc(7).ToString
              vCodp = drsc(8).ToString.Trim
              While vCodp.Length < 6
                vCodp = "0" + vCodp
              End While
              Dim vAdresaF = (If(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim())) + (If(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " + vNr.Trim())) + (If(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " + vBl.Trim())) + (If(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " + vSc.Trim())) + (If(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " + vEt.Trim())) + (If(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " + vAp.Trim())) + (If(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " + vLocal.Trim())) + (If(String.IsNullOrEmpty(vCounty.Trim()), String.Empty, ", " + vCounty.Trim())) + (If(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " + vCodp.Trim()))
              sw.WriteLine("<td>" & vAdresaF & "</td>")
              sw.WriteLine("<td>" & drsc(9).ToString.Trim & "</td>")
              sw.WriteLine("<td>" & drsc(10).ToString.Trim & "</td>")
              sw.WriteLine("<td>" & drsc(11).ToString.Trim & "</td>")
              sw.WriteLine("<td>" & drsc(12).ToString.Trim & "</td>")
            Else
              ' Empty cells keep the later values under their own headers.
              sw.WriteLine("<td></td><td></td><td></td><td></td><td></td>")
            End If
            drsc.Close()
          Else
            ' With the address section off, the same five empty cells keep phone, fax, e-mail and
            ' website in their columns.
            sw.WriteLine("<td></td><td></td><td></td><td></td><td></td>")
          End If


          ' Empty lines between cells are ignored by the HTML table.
          sw.WriteLine(String.Empty)
          vNrReg = drc(3).ToString
          If vNrReg.Trim() <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
            sw.WriteLine("<td>" & vNrReg.Trim & "</td>")
          Else
            sw.WriteLine("<td></td>")
          End If
          vCodFiscal = drc(4).ToString
          If vCodFiscal.Trim() <> "0" Then
            sw.WriteLine("<td>" & vCodFiscal & "</td></td>")
          Else
            sw.WriteLine("<td></td>")
          End If

          sw.WriteLine(String.Empty)
          ' Equity, turnover and gross profit come before the employee count, matching the header
          ' order.
          sw.WriteLine("<td>" & FormatNumber(drc(6)) & " RON</td>")
          sw.WriteLine("<td>" & FormatNumber(drc(7)) & " RON</td>")
          sw.WriteLine("<td>" & FormatNumber(drc(8)) & " RON</td>")
          sw.WriteLine("<td>" & FormatNumber(drc(5)) & "</td>")

        drc.Close()
        If vckba = True Then
          com = New OleDb.OleDbCommand("SpActivitatiEn", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proact.idf"))
          com.Parameters("@id").Value = id
          drsssc = com.ExecuteReader
          sw.WriteLine(String.Empty)
          If drsssc.HasRows Then
            drsssc.Read()
            sw.WriteLine("<td>(" & drsssc(0).ToString & ") " & drsssc(1).ToString & "</td>")
          Else
            sw.WriteLine("<td></td>")
          End If
          drsssc.Close()
        Else
          ' With activities off, one empty cell closes the row under its title.
          sw.WriteLine("<td></td>")
        End If

        sw.WriteLine("</tr>")
        Invoke(New MethodInvoker(Sub() ii.Text = i))
        End If 'grd cbox
      Next j
      sw.WriteLine("</table>")
      sw.WriteLine("</body>")
      sw.WriteLine("</html>")
      sw.Close()
    Catch ex As Exception
      ' The file is closed, so that it keeps what was written and is free again.
      If sw IsNot Nothing Then sw.Close()
      ' An error other than the abort of Stop Export is shown with its cause. Only then does the
      ' thread wait for the window, since Stop Export waits for the thread.
      If Not TypeOf ex Is System.Threading.ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
      BeginInvoke(New MethodInvoker(Sub()
      Me.Cursor = Cursors.Default
      dg.Enabled = True
      narata()
      End Sub))
    Finally
      ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
      BeginInvoke(New MethodInvoker(Sub()
      If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
        If i = 0 Then
          MessageBox.Show("At least one company must be selected", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
          MessageBox.Show("Successful export ", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        dg.Enabled = True
        Me.Cursor = Cursors.Default
        MyThreadExport = Nothing
        narata()
      Else
        ' ii takes the current count just before the stopped message reads it.
        ii.Text = i
        MessageBox.Show("Stopped export ", ii.Text + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      End Sub))
    End Try
  End Sub
  ''' <summary>
  ''' Runs on MyThreadExport for .html, .doc or any other extension. It writes the sheet's sectioned
  ''' layout and style once per ticked company into a single HTML file. Unlike the sheet, e-mail and
  ''' website appear as plain text rather than links, and a line break follows each activity table.
  ''' </summary>
  Public Sub umpleraport()
    Dim i As Integer = 0
    Dim contor As Integer = 0
    ' The worker thread changes the window's controls through Invoke, on the window's thread.
    Invoke(New MethodInvoker(Sub()
    Me.ToolStripProgressBar1.Value = 0
    exp.Text = "Exported"
    din.Text = "of"
    ii.Text = 0
    it.Text = 0
    End Sub))
    Try
      Invoke(New MethodInvoker(Sub()
      Me.dg.EndEdit()
      dg.Enabled = False
      arata()
      Me.Cursor = Cursors.WaitCursor
      End Sub))
      Dim j As Integer
      For j = 0 To dg.Rows.Count - 1
        If dg.Item(0, j).Value = True Then
          contor += 1
        End If
      Next
      Invoke(New MethodInvoker(Sub()
      Me.ToolStripProgressBar1.Minimum = 0
      Me.ToolStripProgressBar1.Maximum = contor
      it.Text = contor
      End Sub))
      sFile = vexp
      Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
      Dim bs As New BufferedStream(fs)
      sw = New StreamWriter(bs, System.Text.Encoding.Unicode)

      sw.WriteLine("<html>")
      sw.WriteLine("<head>")
      sw.WriteLine("<title></title>")
      sw.WriteLine("<style type='text/css'>")
      sw.WriteLine("  body")
      sw.WriteLine("  {")
      sw.WriteLine("      font-family: Arial, Sans-Serif;")
      sw.WriteLine("      background: #FFFFFF;")
      sw.WriteLine("      color: #202020;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table")
      sw.WriteLine("  {")
      sw.WriteLine("      border-collapse: collapse;")
      sw.WriteLine("      width: 100%;")
      sw.WriteLine("      font-size: 10pt;")
      sw.WriteLine("      background: #FFFFFF;")
      sw.WriteLine("      margin-bottom: 10px;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table td")
      sw.WriteLine("  {")
      sw.WriteLine("      padding-left: 3px;")
      sw.WriteLine("      height: 22px;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table .header")
      sw.WriteLine("  {")
      sw.WriteLine("      color: #FFFFFF;")
      sw.WriteLine("      background: #606060;")
      sw.WriteLine("      height: 28px;")
      sw.WriteLine("      font-size: 11pt;")
      sw.WriteLine("      font-weight: bold;")
      sw.WriteLine("  }")
      sw.WriteLine("  .info_table .left")
      sw.WriteLine("  {")
      sw.WriteLine("      width: 220px;")
      sw.WriteLine("      font-weight: bold;")
      sw.WriteLine("  }")
      sw.WriteLine("</style>")
      sw.WriteLine("</head>")
      sw.WriteLine("<body>")
      For j = 0 To dg.Rows.Count - 1
        ' The tick value is used directly as the condition here, where the other exports compare
        ' it to True.
        If dg.Item(0, j).Value Then
          i += 1
          Invoke(New MethodInvoker(Sub() Me.ToolStripProgressBar1.Value = i))
          com = New OleDb.OleDbCommand("SpFirme", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "profir.id"))
          com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
          drc = com.ExecuteReader
          drc.Read()
          id = drc(0).ToString.Trim

          vNumeFirma = drc(1).ToString.Trim
          If vNumeFirma.Trim <> String.Empty Then
            sw.WriteLine("<b><span style='font-size:13pt;font-family:Verdana;color:#000000'>" & vNumeFirma & "<o:p></o:p></span></b>")
            sw.WriteLine("<hr>")
          End If
          sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
          If vckbadr = True Then
            Dim vAdresaF As String
            com = New OleDb.OleDbCommand("SpAdrese", p.con)
            com.CommandType = CommandType.StoredProcedure
            com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proreg.idf"))
            com.Parameters("@id").Value = id
            drsc = com.ExecuteReader
            ' A firm with no address row gets no address part.
            If drsc.Read() Then
              vCounty = drsc(0).ToString
              vLocal = drsc(1).ToString
              vStr = drsc(2).ToString
              vNr = drsc(3).ToString
              vBl = drsc(4).ToString
              vSc = drsc(5).ToString
              vEt = drsc(6).ToString
              vAp = drsc(7).ToString
              vCodp = drsc(8).ToString.Trim

              While vCodp.Length < 6
                vCodp = "0" + vCodp
              End While
              vAdresaF = (If(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim())) + (If(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " + vNr.Trim())) + (If(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " + vBl.Trim())) + (If(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " + vSc.Trim())) + (If(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " + vEt.Trim())) + (If(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " + vAp.Trim())) + (If(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " + vLocal.Trim())) + (If(String.IsNullOrEmpty(vCounty.Trim()), String.Empty, ", " + vCounty.Trim())) + (If(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " + vCodp.Trim()))

              sw.WriteLine("      <tr>")
              sw.WriteLine("          <td class='header' colspan='2'>Contact Information</td>")
              sw.WriteLine("      </tr>")


              sw.WriteLine("      <tr>")
              ' The width attribute sets the label column's width alongside the left class.
              sw.WriteLine("          <td class='left' width='220'>Address</td>")
              sw.WriteLine("          <td>" & vAdresaF & "</td>")
              sw.WriteLine("      </tr>")
              sw.WriteLine("      <tr>")
              sw.WriteLine("          <td class='left'>Phone number</td>")
              sw.WriteLine("          <td>" & drsc(9).ToString.Trim & "</td>")
              sw.WriteLine("      </tr>")
              sw.WriteLine("      <tr>")
              sw.WriteLine("          <td class='left'>Fax number</td>")
              sw.WriteLine("          <td>" & drsc(10).ToString.Trim & "</td>")
              sw.WriteLine("      </tr>")
              sw.WriteLine("      <tr>")
              sw.WriteLine("          <td class='left'>E-mail</td>")
              sw.WriteLine("          <td>" & drsc(11).ToString.Trim & "</td>")
              sw.WriteLine("      </tr>")
              sw.WriteLine("      <tr>")
              sw.WriteLine("          <td class='left'>Website</td>")
              sw.WriteLine("          <td>" & drsc(12).ToString.Trim & "</td>")
              sw.WriteLine("      </tr>")
            End If
          drsc.Close()
        End If
        sw.WriteLine("</table>")

        sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='header' colspan='2'>Legal Information</td>")
          sw.WriteLine("      </tr>")
          vNrReg = drc(3).ToString
          If vNrReg.Trim() <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>Trade register no.</td>")
          sw.WriteLine("          <td>" & vNrReg.Trim & "</td>")
          sw.WriteLine("      </tr>")
        End If
          vCodFiscal = drc(4).ToString
          If vCodFiscal.Trim() <> "0" Then
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left'>Tax code</td>")
          sw.WriteLine("          <td>" & vCodFiscal & "</td>")
          sw.WriteLine("      </tr>")
        End If
        sw.WriteLine("  </table>")

        sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='header' colspan='2'>Financial information for 2023</td>")
        sw.WriteLine("      </tr>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left' width='220'>Equity</td>")
        sw.WriteLine("          <td>" & FormatNumber(drc(6)) & " RON</td>")
        sw.WriteLine("      </tr>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left'>Turnover</td>")
        sw.WriteLine("          <td>" & FormatNumber(drc(7)) & " RON</td>")
        sw.WriteLine("      </tr>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left'>Gross profit</td>")
        sw.WriteLine("          <td>" & FormatNumber(drc(8)) & " RON</td>")
        sw.WriteLine("      </tr>")
        sw.WriteLine("      <tr>")
        sw.WriteLine("          <td class='left'>No. of employees</td>")
        sw.WriteLine("          <td>" & FormatNumber(drc(5)) & "</td>")
        sw.WriteLine("      </tr>")
        sw.WriteLine("  </table>")
        drc.Close()
        If vckba = True Then
          com = New OleDb.OleDbCommand("SpActivitatiEn", p.con)
          com.CommandType = CommandType.StoredProcedure
          com.Parameters.Add(New OleDb.OleDbParameter("@id", OleDb.OleDbType.Integer, 4, "proact.idf"))
          com.Parameters("@id").Value = id
          drsssc = com.ExecuteReader
          sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='header' colspan='2'>Activity</td>")
          sw.WriteLine("      </tr>")
          sw.WriteLine("      <tr>")
          sw.WriteLine("          <td class='left' width='220'>Fields of activity<br />(NACE classification)</td>")
          If drsssc.HasRows Then
            drsssc.Read()
            sw.WriteLine("          <td>(" & drsssc(0).ToString & ") " & drsssc(1).ToString & "</td>")
          End If
          sw.WriteLine("      </tr>")
          sw.WriteLine("  </table>")
          sw.WriteLine("<br />")
          drsssc.Close()
        End If
        Invoke(New MethodInvoker(Sub() ii.Text = i))
        End If 'grd cbox
      Next j
      sw.WriteLine("</body>")
      sw.WriteLine("</html>")
      sw.Close()
    Catch ex As Exception
      ' The file is closed, so that it keeps what was written and is free again.
      If sw IsNot Nothing Then sw.Close()
      ' An error other than the abort of Stop Export is shown with its cause. Only then does the
      ' thread wait for the window, since Stop Export waits for the thread.
      If Not TypeOf ex Is System.Threading.ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
      BeginInvoke(New MethodInvoker(Sub()
      Me.Cursor = Cursors.Default
      dg.Enabled = True
      narata()
      End Sub))
    Finally
      ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
      BeginInvoke(New MethodInvoker(Sub()
      If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
        If i = 0 Then
          MessageBox.Show("At least one company must be selected", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
          MessageBox.Show("Successful export ", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        dg.Enabled = True
        Me.Cursor = Cursors.Default
        MyThreadExport = Nothing
        narata()
      Else
        MessageBox.Show("Stopped export ", ii.Text + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      End Sub))
    End Try
  End Sub
  ''' <summary>
  ''' Starts an export. It ends any edit so the last tick is committed, counts the ticked rows and
  ''' stops with a message when there are none. The last three letters of the chosen file pick the
  ''' method: "txt", "mdb" and "xls" have their own, and anything else goes to the HTML export.
  ''' Example: "a.html" ends in "tml" and "a.doc" in "doc", so both produce HTML.
  ''' </summary>
  Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
    ' The export methods run on MyThreadExport, which reads dg itself and changes dg, the status
    ' labels and the progress bar through Invoke, on this window's thread.
    Control.CheckForIllegalCrossThreadCalls = False
    Dim i As Integer = 0
    dg.EndEdit()
    Dim j As Integer
    For j = 0 To dg.Rows.Count - 1
      If dg.Item(0, j).Value = True Then
        i += 1
      End If
    Next
    If i = 0 Then
      MessageBox.Show("At least one company must be selected", CStr(i) + " records exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If
    objSaveFileDialog = New SaveFileDialog
    objSaveFileDialog.Filter = "Text Document (*.txt)|*.txt|Microsoft Word (*.doc)|*.doc|Web Page (*.html)|*.html|Microsoft Excel Workbook (*.xls)|*.xls"
    ' The dialog opens in the salvari folder under the program's start folder.
    objSaveFileDialog.InitialDirectory = Application.StartupPath & "\salvari\"
    objSaveFileDialog.Title = "Export selected data"
    If objSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Try
        Me.ToolStripProgressBar1.Visible = True
        If Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower() = "txt" Then
          ' The target path goes into its field before Start, because the thread reads it from
          ' there.
          MyThreadExport = New System.Threading.Thread(AddressOf umpleraporttxt)
          vexp = objSaveFileDialog.FileName
          ' A background thread does not keep the process alive once the window has closed.
          MyThreadExport.IsBackground = True
          MyThreadExport.Start()
        ElseIf Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower() = "mdb" Then
          MyThreadExport = New System.Threading.Thread(AddressOf umpleraportmdb)
          cale = objSaveFileDialog.FileName
          ' The table name comes from the clock with no zero padding. Example: 5 March at 14:07:09
          ' gives "ProBusiness351479". The clock is read once, so that all five parts come from the
          ' same moment.
          Dim acum = Now
          ' The table name is fixed here, before the thread starts, so the thread and
          ' stope_ButtonClick use the same name.
          nt = "ProBusiness" & acum.Month & acum.Day & acum.Hour & acum.Minute & acum.Second
          MyThreadExport.IsBackground = True
          MyThreadExport.Start()
       ElseIf Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower() = "xls" Then
          MyThreadExport = New System.Threading.Thread(AddressOf umpleraportxls)
          vexp = objSaveFileDialog.FileName
          MyThreadExport.IsBackground = True
          MyThreadExport.Start()
        Else

          MyThreadExport = New System.Threading.Thread(AddressOf umpleraport)
          vexp = objSaveFileDialog.FileName
          MyThreadExport.IsBackground = True
          MyThreadExport.Start()

        End If
      Catch ex As Exception
      End Try
    End If
  End Sub
  ''' <summary>
  ''' Stops a running export. It hides the status strip, aborts MyThreadExport and waits for it to
  ''' end. A database export then closes the temp file and imports the lines it already holds into
  ''' table nt, so companies written before the stop are kept; the other exports close sw, leaving
  ''' the partial file. Errors are shown in a message.
  ''' </summary>
  Private Sub stope_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles stope.ButtonClick
    Try
    narata()
    ' objSaveFileDialog still holds the last chosen file, so its extension tells which export is
    ' running.
    If Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower() = "mdb" Then
      MyThreadExport.Abort()
      ' The thread is waited for, so that it no longer writes the temp file imported here.
      MyThreadExport.Join()
      MyThreadExport = Nothing
        tempTable.Close()
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source =" & cale)
        ' SELECT * takes the file's fields in header order, which is the same order as scols.
        s = "INSERT INTO " + nt + "(" + scols + ")SELECT * FROM [Text;HDR=YES;FMT=Delimited;Database=" + FileIO.SpecialDirectories.Temp + "\].[ProBusiness.txt]"
        cn.Open()
        Dim cm As New OleDb.OleDbCommand(s, cn)
        cm.ExecuteNonQuery()
        cn.Close()
        File.Delete(FileIO.SpecialDirectories.Temp + "\ProBusiness.txt")
        ' A message is shown only when fewer companies were written than were ticked.
        If Convert.ToInt32(ii.Text) <> Convert.ToInt32(it.Text) Then
          MessageBox.Show("Stopped export ", ii.Text + " Rows exported ", MessageBoxButtons.OK, MessageBoxIcon.Information)
          dg.Enabled = True
          Me.Cursor = Cursors.Default
        End If
    Else
      MyThreadExport.Abort()
      MyThreadExport.Join()
      MyThreadExport = Nothing
      sw.Close()
      dg.Enabled = True
      Me.Cursor = Cursors.Default

    End If
    Me.Refresh()
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try


  End Sub


  ''' <summary>
  ''' Jumps to the first row whose name, from column 2 of dv and compared in lower case, starts with
  ''' the typed character. Example: typing "b" or "B" moves to the first name starting with "b".
  ''' Positions in dv match BindingSource1, so setting Position selects that row.
  ''' </summary>
  Private Sub dg_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dg.KeyPress
    Dim i As Integer
    Dim cuv As String
    cuv = Char.ToLower(e.KeyChar)
    Dim lu As Integer = cuv.Length
    For i = 0 To dv.Count - 1
      If dv.Item(i)(2).ToString.Trim.ToLower.Length >= lu Then

        If dv.Item(i)(2).ToString.Trim.ToLower.Substring(0, lu) = cuv Then
          BindingSource1.Position = i
          Exit Sub
        End If
      End If
    Next

  End Sub


  ''' <summary>
  ''' Prints the sheet currently loaded in wb2 after a yes or no confirmation.
  ''' </summary>
  Private Sub ToolStripButton17_Click(sender As Object, e As EventArgs) Handles ToolStripButton17.Click
    If MessageBox.Show("Confirm printing", "Pro Business Romania 2011", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
      wb2.Print()
    End If
  End Sub

  ''' <summary>
  ''' Index 0 ticks every row, index 1 clears every tick, and index 2 opens the NrFirmeSelEn dialog
  ''' modally through p.nrfsEn.
  ''' </summary>
  Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
    Dim j As Integer
    If ToolStripComboBox1.SelectedIndex = 0 Then
      For j = 0 To dg.Rows.Count - 1
        dg.Item(0, j).Value = True
      Next
    End If
    If ToolStripComboBox1.SelectedIndex = 1 Then
      For j = 0 To dg.Rows.Count - 1
        dg.Item(0, j).Value = False
      Next
    End If
    If ToolStripComboBox1.SelectedIndex = 2 Then

      p.nrfsEn = New NrFirmeSelEn
      p.nrfsEn.ShowDialog()

    End If
  End Sub
End Class
