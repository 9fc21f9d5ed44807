' Lists firms from the database in dg, shows the current firm as an HTML sheet, and exports the
' ticked firms from a worker thread. UmpleDgR fills dv from IncarcaFirme or from p.fc.s and binds
' dg through BindingSource1. Clicks and cell changes call UmpleLista, which looks up the id in
' hidden column 1 and writes a temp page that wb2 displays. ToolStripButton8 picks one of four
' writers from the file extension and runs it on MyThreadExport, which stope_ButtonClick can abort
' and join. The sheet and the exports share the command, reader, writer and id fields.
Option Explicit On
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports System.ComponentModel

''' <summary>
''' ComVisible(True) exposes the class and its public members to COM callers.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class ParentRo
    ''' <summary>
    ''' Each query builds a new OleDbCommand into this one field, so parameters added for one
    ''' procedure never carry over to the next. UmpleLista and the export threads both overwrite it.
    ''' </summary>
    Dim com As OleDbCommand
    ''' <summary>
    ''' The adapter and the set live only for one UmpleDgR call; its Finally disposes them and sets
    ''' them to Nothing once dv holds the table.
    ''' </summary>
    Dim da As OleDbDataAdapter
    Dim ds As DataSet
    Dim dt As DataTable
    Dim dr As OleDbDataReader
    ''' <summary>
    ''' Holds the SpFirme row of the firm being written. Its columns are read by position in every
    ''' writer, so the procedure's column order is fixed for all of them.
    ''' </summary>
    Dim drc As OleDbDataReader
    ''' <summary>
    ''' Holds the SpAdrese rows for the current id; columns 0 to 8 form the address, 9 and 10 are
    ''' phone and fax, 11 and 12 are e-mail and web.
    ''' </summary>
    Dim drsc As OleDbDataReader
    ''' <summary>
    ''' Holds the SpContacteR rows; only the database export reads it.
    ''' </summary>
    Dim drssc As OleDbDataReader
    ''' <summary>
    ''' Holds the SpActivitatiR rows; the sheet, the text, HTML and .xls writers read only the first
    ''' row, while the database export joins them all.
    ''' </summary>
    Dim drsssc As OleDbDataReader
    Dim drssssc As OleDbDataReader
    Dim drreclame As OleDbDataReader
    Dim drtari As OleDbDataReader
    Dim dtr As DataTableReader
    ''' <summary>
    ''' Receives the INSERT ... SELECT text that copies the temp delimited file into the new Access
    ''' table.
    ''' </summary>
    Dim s As String
    ''' <summary>
    ''' The view over the "Firme" table. BindingSource1 wraps it, so a row index in dv is also a
    ''' BindingSource1 position; dg_KeyPress relies on that when it sets Position from a dv index.
    ''' </summary>
    Public dv As DataView
    ''' <summary>
    ''' Chooses the query in UmpleDgR: False loads the IncarcaFirme procedure, True runs the command
    ''' text held in p.fc.s. ToolStripButton16 puts it back to False.
    ''' </summary>
    Public flc As Boolean = False
    ''''cheile variabilelor 
    Private vReclame As String
    Private vReclameGif As String
    Private vNumeFirma As String
    Private vFoJu As String
    Private vNrReg As String
    Private vCodFiscal As String
    Private vAnInf As String
    Private vNrMem As String
    Private vNrAng As String
    Private vPTelefon As String
    Private vTelefon As String
    Private vPFax As String
    Private vFax As String
    Private vEmailF As String
    Private vWebF As String
    Private vnbanca As String
    Private vdenjud As String
    Private vtaridenumire As String
    Private vdencapr As String
    Private vdensec As String
    Private vsursa As String
    Private vdatabdf As String
    Private vdataactf As String
    Private vcodopf As String
    Private vcodopmf As String
    Private vAdresa As String
    Private vproregtipadresa As String
    Private vproregnumetara As String
    ''' <summary>
    ''' vJudet through vCodp take columns 0 to 8 of an SpAdrese row, in that order, before the
    ''' writers join them into one address line.
    ''' </summary>
    Private vJudet As String
    Private vLocal As String
    Private vStr As String
    Private vNr As String
    Private vBl As String
    Private vSc As String
    Private vEt As String
    Private vAp As String
    Private vCodp As String
    Private vPtelA As String
    Private vTelA As String
    Private vPfaxA As String
    Private vFaxA As String
    Private vEmailA As String
    Private vWebA As String
    Private vContact As String
    Private vNume As String
    Private vFunctia As String
    Private vTelC As String
    Private vTelmC As String
    Private vEmailC As String
    Private vActivitati As String
    Private vCodCaen As String
    Private vActivitateCaen As String
    Private vProduse As String
    Private vCodProdus As String
    Private vDenumireProdus As String
    Private vTipProdus As String
    Private vTara As String
    Private vai As String
    Private vca As String
    Private vcs As String
    Private vprb As String
    Private vdatef As String
    Private vtop As String
    Private vctop As String
    Private vtopj As String
    Private vctopj As String
    Private vindmem As String
    Private vcaAc As String
    Private vcsAc As String
    Private vprbAc As String
    Private vdatefAc As String
    Private vtopAc As String
    Private vctopAc As String
    Private vtopjAc As String
    Private vctopjAc As String
    Private vindmemAc As String
    ''' <summary>
    ''' Path of the file being written at the moment: the temp sheet in UmpleLista, or vexp in the
    ''' text, HTML and .xls writers.
    ''' </summary>
    Private sFile As String
    ''' <summary>
    ''' Export options, each starting as True. vckbii gates the database table and its five base
    ''' columns, vckbadr the address parts, vckbc the contacts column, vckba the activities, vckbdf
    ''' the turnover, employee and profit columns, vckbpt the two ranking columns.
    ''' </summary>
    Public vckbii As Boolean = True
    Public vckbc As Boolean = True
    Public vckbadr As Boolean = True
    Public vckba As Boolean = True
    Public vckbp As Boolean = True
    Public vckbdf As Boolean = True
    Public vckbpt As Boolean = True
    Private id As String
    Private vcodcam As String
    Private vcodfir As String
    Private vnumec As String
    ''' <summary>
    ''' Together with navboolp this picks the row UmpleLista reads: navboolf True means the row
    ''' after the current one, navboolp True the row before, both False the current row. Every
    ''' caller sets both before calling.
    ''' </summary>
    Private navboolf As Boolean = False
    Private navboolp As Boolean = False
    Private i As Integer
    ''' <summary>
    ''' Row drawn as current by the previous UmpleLista call; it starts at 0 and is invalidated
    ''' before being replaced, so dg repaints that row.
    ''' </summary>
    Private oldRowIndex As Integer
    Public cuvl As New ArrayList
    Private contor As Integer = 0
    Dim re As Regex
    ''' <summary>
    ''' Kept as a field so that stope_ButtonClick can read the extension of the chosen name and tell
    ''' whether the database export or a file writer is running.
    ''' </summary>
    Dim objSaveFileDialog As SaveFileDialog
    ''' <summary>
    ''' The running export thread; the writers set it to Nothing only after a complete run, and
    ''' stope_ButtonClick sets it to Nothing after Join.
    ''' </summary>
    Dim MyThreadExport As Thread
    ''' <summary>
    ''' vexp is the output path of the text, HTML and .xls writers, cale the Access file path, nt
    ''' the new table name, scols the comma list of column names, and srows the quoted row being
    ''' built for one firm.
    ''' </summary>
    Dim vexp As String, cale As String, nt As String, scols As String, srows As String
    ''' <summary>
    ''' The fields ending in Ac hold one firm's values while umpleraportmdb builds its delimited
    ''' row; the address ones are reset to empty before each firm's SpAdrese rows are joined.
    ''' </summary>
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
    Dim vJudetAc As String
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
    Dim sscript As String
    ''' <summary>
    ''' Declared without a type, so it is an Object and calls such as writeline and Close on it are
    ''' bound when they run. It holds the StreamWriter of the temp delimited file during the
    ''' database export.
    ''' </summary>
    Private tempTable
    ''' <summary>
    ''' Writer shared by the file exports; stope_ButtonClick closes it after the thread is joined,
    ''' so the output file is flushed and released.
    ''' </summary>
    Dim sw As IO.StreamWriter
    Dim gcp, gpt As String, vtari As String
    ''' <summary>
    ''' Returns an empty string for a database null and the value's text otherwise, for example
    ''' DBNull gives "" and 42 gives "42". IsDBNull is False for Nothing, so a Nothing argument
    ''' reaches ToString; callers pass column values, not Nothing.
    ''' </summary>
    Public Function NullHelper(ByVal obj As Object) As String
        If IsDBNull(obj) Then
            Return String.Empty
        Else
            Return obj.ToString
        End If
    End Function
    ''' <summary>
    ''' Reloads dg: runs the chosen query into a new DataSet, wraps its "Firme" table in dv and
    ''' BindingSource1, binds BindingNavigator2 and dg to that source, then sets headers, widths,
    ''' visibility and read-only flags by column index.
    ''' </summary>
    Sub UmpleDgR()
        Try
            ' Forces a collection before a new DataSet is filled, so the set left by the previous
            ' load can be reclaimed first.
            GC.Collect()
            Cursor = Cursors.WaitCursor
            If flc = False Then
                ' IncarcaFirme is run as a stored procedure; the other branch runs p.fc.s as plain
                ' command text.
                com = New OleDbCommand("IncarcaFirme", p.con)
                com.CommandType = CommandType.StoredProcedure
            Else
                com = New OleDbCommand(p.fc.s, p.con)
            End If
            da = New OleDbDataAdapter(com)
            ds = New DataSet
            ' Fill opens the connection itself when it is closed and leaves it as it found it, so
            ' UmpleDgR works whether or not p.con is already open.
            da.Fill(ds, "Firme")
            dv = New DataView(ds.Tables("Firme"))
            ' A new BindingSource replaces the old one, and the navigator and dg are pointed at
            ' it, so moves, positions and the grid all refer to the same dv.
            BindingSource1 = New BindingSource(dv, "")
            BindingNavigator2.BindingSource = BindingSource1
            dg.DataSource = BindingSource1
        Catch ex As Exception
            Cursor = Cursors.Default
            ' A failing custom query from p.fc.s ends here; its message is shown and the column
            ' setup in Finally still runs.
            MessageBox.Show(ex.Message, "Atentie la sintaxa interogarii", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            da.Dispose()
            da = Nothing
            com.Dispose()
            com = Nothing
            ' dv keeps its own reference to the "Firme" table, so dg keeps its rows after the
            ' adapter, command and DataSet are released.
            ds.Dispose()
            ds = Nothing
            Cursor = Cursors.Default
            ' The column setup runs in Finally, after every load. Column 0 is the tick cell the
            ' exports read and stays editable; column 1 is the firm id, hidden and read-only;
            ' column 2 is the name searched by dg_KeyPress.
            dg.Columns(0).HeaderText = ""
            dg.Columns(2).HeaderText = "Nume"
            dg.Columns(3).HeaderText = "Capital social"
            dg.Columns(4).HeaderText = "Cifra de afaceri"
            dg.Columns(5).HeaderText = "Angajati"
            dg.Columns(6).HeaderText = "Profit curent"
            dg.Columns(0).Width = 20
            dg.Columns(2).Width = 300
            dg.Columns(3).Width = 100
            dg.Columns(4).Width = 110
            dg.Columns(5).Width = 65
            dg.Columns(6).Width = 80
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
    ''' On close, p.cc is called and the temp sheet is deleted; any error there is swallowed, and
    ''' Application.Exit still runs, so closing this form ends the application.
    ''' </summary>
    Private Sub ParentRo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            p.cc()
            File.Delete(FileIO.SpecialDirectories.Temp + "\file.htm")
        Catch ex As Exception
        End Try
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Shows the progress labels and the stop button while an export runs; the worker threads call
    ''' it through Invoke.
    ''' </summary>
    Private Sub arata()
        exp.Visible = True
        din.Visible = True
        ii.Visible = True
        it.Visible = True
        stope.Visible = True
    End Sub
    ''' <summary>
    ''' Hides the progress bar, labels and stop button and sets their widths to 0, so the strip
    ''' collapses until the next export calls arata.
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
    ''' Sets up the form: clears the progress labels, selects entry 1 of ToolStripComboBox1 (the
    ''' untick-all entry), calls p.oc, loads the list, maximizes, then shows Panel1 and loads the
    ''' two pages from the Webpages folder next to the program.
    ''' </summary>
    Private Sub ParentRo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Panel1.Visible = False
        exp.Text = ""
        din.Text = ""
        ii.Text = ""
        it.Text = ""
        ' Index 1 is set before UmpleDgR fills the list, so its untick loop in
        ' ToolStripComboBox1_SelectedIndexChanged runs over whatever dg holds at that moment.
        ToolStripComboBox1.SelectedIndex = 1
        ' p.oc is called before UmpleDgR, which builds its command on p.con.
        p.oc()
        navboolf = False
        navboolp = False
        UmpleDgR()
        WindowState = FormWindowState.Maximized
        Panel1.Visible = True
        TabControl1.SelectedIndex = 1
        wbTop.Navigate(Application.StartupPath + "\Webpages\Banner\index.html")
        wbAdvert.Navigate(Application.StartupPath + "\Webpages\Footer\index_ro.html")
    End Sub
    
    ''' <summary>
    ''' Sets the forward flag, so UmpleLista reads the id from the row after the current row; the
    ''' binding position itself does not move here.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        navboolp = False
        navboolf = True
        If dg.RowCount > 0 Then
            UmpleLista()
        End If
    End Sub

    ''' <summary>
    ''' Moves BindingSource1 to the first row, then clears both flags so UmpleLista renders the row
    ''' that is now current.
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
    ''' Sets the back flag, so UmpleLista reads the id from the row before the current row.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        navboolf = False
        navboolp = True
        If dg.RowCount > 0 Then
            UmpleLista()
        End If
    End Sub

    ''' <summary>
    ''' Moves BindingSource1 to the last row and renders it as the current row.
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
    ''' Both flags are cleared first, because they persist between calls and a leftover forward or
    ''' back flag would render a neighbouring row.
    ''' </summary>
    Private Sub dg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dg.Click
        navboolf = False
        navboolp = False
        If dg.RowCount > 0 Then
            UmpleLista()
        End If
    End Sub

    ''' <summary>
    ''' Fires for keyboard and binding moves as well as clicks, so the sheet follows every change of
    ''' current cell; the RowCount check keeps an empty list from reaching UmpleLista.
    ''' </summary>
    Private Sub dg_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.CurrentCellChanged
        navboolf = False
        navboolp = False
        If dg.RowCount > 0 Then
            UmpleLista()
        End If
    End Sub

    ''' <summary>
    ''' An export disables the grid while its thread reads the list and the database. The two
    ''' strips follow the grid, so that no move, search, tick or second export runs beside it.
    ''' </summary>
    Private Sub dg_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.EnabledChanged
        BindingNavigator1.Enabled = dg.Enabled
        BindingNavigator2.Enabled = dg.Enabled
    End Sub

    ''' <summary>
    ''' The Cautare dialog in p.fc is reused while it exists; a new one is made only when p.fc is
    ''' Nothing or disposed. OrElse skips IsDisposed when p.fc is Nothing.
    ''' </summary>
    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton15.Click
        If IsNothing(p.fc) OrElse p.fc.IsDisposed Then
            p.fc = New Cautare
            p.fc.ShowDialog()
        Else
            p.fc.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Puts back the full list: flc False makes UmpleDgR run IncarcaFirme again, and the flags are
    ''' cleared for the next UmpleLista call.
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
    ''' The pattern groups thousands and shows no decimals, rounding the value; the group separator
    ''' of the current culture is then replaced with a dot. With comma grouping, 1234567.6 gives
    ''' "1,234,568" and then "1.234.568"; 0 gives "0". A database null cannot convert to Decimal and
    ''' throws.
    ''' </summary>
    Private Function FormatNumber(ByVal nr As Decimal) As String
        Return String.Format("{0:#,###0}", nr).Replace(",", ".")
    End Function

    ''' <summary>
    ''' Maps a legal-form code to its long name after trimming; the match is case-sensitive, so
    ''' "SRL" maps but "srl" does not. Any code not listed, including an empty one, gives "-".
    ''' </summary>
    Private Function FojuDescr(foju As String) As String
        Select Case foju.Trim
            Case "PF"
                Return "Comerciant persoana fizica"
            Case "AF"
                Return "Asociatie familiala"
            Case "SRL"
                Return "Societate cu raspundere limitata"
            Case "SNC"
                Return "Societate comerciala in nume colectiv"
            Case "SCS"
                Return "Societate comerciala in comandita simpla"
            Case "RA"
                Return "Regie autonoma"
            Case "OC1"
                Return "Cooperativa mestesugareasca"
            Case "OC2"
                Return "Cooperativa de consum"
            Case "OC3"
                Return "Cooperativa de credit"
            Case "OC4"
                Return "Societate cooperatista mestesugareasca"
            Case "OC5"
                Return "Societate comerciala cooperatista pe actiuni"
            Case "OC6"
                Return "Asociatie de organizatii cooperatiste mestesugaresti"
            Case "OC7"
                Return "Alte asociatii"
            Case "SA"
                Return "Societate pe actiuni"
            Case "CA"
                Return "Cooperativa agricola"
            Case "SC"
                Return "Societate cooperativa"
            Case Else
                Return "-"
        End Select
    End Function

    ''' <summary>
    ''' Renders the firm chosen by the navigation flags as an HTML page in the temp folder and shows
    ''' it in wb2. The page has a name heading, an address table, a legal table, a financial table
    ''' and, when vckba is True, an activity table. Each call overwrites the same file.
    ''' </summary>
    Sub UmpleLista()
        ' Declared before Try, so that Finally closes the sheet's file whatever stops the writing.
        Dim sw As StreamWriter = Nothing
        Try

            ' The same path is rewritten on every call, and ParentRo_FormClosed deletes it on
            ' close.
            sFile = FileIO.SpecialDirectories.Temp + "\file.htm"
            Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
            Dim bs As New BufferedStream(fs)
            ' FileMode.Create truncates an older sheet. Unicode writes UTF-16 with a byte order
            ' mark, so the browser reads the encoding from the file itself.
            sw = New StreamWriter(bs, System.Text.Encoding.Unicode)
            sw.WriteLine("<html>")

            sw.WriteLine("<head>")
            sw.WriteLine("<title></title>")
            ' The classes below are used by the tables: header styles the grey title row of each
            ' table, and left styles the fixed-width label cell of each row.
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

            com = New OleDbCommand("SpFirme", p.con)
            com.CommandType = CommandType.StoredProcedure
            ' The parameter is typed Integer; the string id given to it below is converted by the
            ' provider. The source column name matters only to data adapters, not to this direct
            ' ExecuteReader.
            com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "profir.id"))
            If navboolf = True Then 'Forward
                ' The id comes from hidden column 1 of the row one below the current row.
                com.Parameters("@id").Value = Convert.ToString(dg.Item(1, dg.CurrentRow.Index + 1).Value)
            ElseIf navboolp = True Then 'Previous
                com.Parameters("@id").Value = Convert.ToString(dg.Item(1, dg.CurrentRow.Index - 1).Value)
            ElseIf navboolf = False And navboolp = False Then 'Current
                ' The previous row is invalidated so dg repaints it before the new current row is
                ' recorded.
                If (oldRowIndex <> -1) Then
                    Me.dg.InvalidateRow(oldRowIndex)
                End If
                oldRowIndex = Me.dg.CurrentCellAddress.Y
                ' CurrentCellAddress.Y is -1 when dg has no current cell; row 0 is used then, so
                ' the first firm is shown.
                If oldRowIndex = -1 Then oldRowIndex = 0
                com.Parameters("@id").Value = Convert.ToString(dg.Item(1, oldRowIndex).Value)
            End If
            drc = com.ExecuteReader
            ' Only the first row of SpFirme is read. Its columns used below are 0 id, 1 name, 3
            ' registration number, 4 fiscal code, 5 employees, 6 capital, 7 turnover and 8 profit.
            drc.Read()
            id = drc(0).ToString.Trim


            vNumeFirma = drc(1).ToString.Trim
            ' The heading and rule are written only for a non-blank name.
            If vNumeFirma.Trim <> String.Empty Then
                sw.WriteLine("<b><span style='font-size:13pt;font-family:Verdana;color:#000000'>" & vNumeFirma & "<o:p></o:p></span></b>")
                sw.WriteLine("<hr>")
            End If
            sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
            ' The address table is opened before this test, so when vckbadr is False an empty
            ' table is written.
            If vckbadr = True Then
                com = New OleDbCommand("SpAdrese", p.con)
                com.CommandType = CommandType.StoredProcedure
                com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proreg.idf"))
                com.Parameters("@id").Value = id
                drsc = com.ExecuteReader
                ' A firm with no address row gets no address part.
                If drsc.Read() Then

                    vJudet = drsc(0).ToString
                    vLocal = drsc(1).ToString
                    vStr = drsc(2).ToString
                    vNr = drsc(3).ToString
                    vBl = drsc(4).ToString
                    vSc = drsc(5).ToString
                    vEt = drsc(6).ToString
                    vAp = drsc(7).ToString
                    vCodp = drsc(8).ToString.Trim
                    ' Pads the postal code with leading zeros to six characters: "7105" becomes
                    ' "007105". An empty code becomes "000000", so the last part of the address is
                    ' never empty after this loop.
                    While vCodp.Length < 6
                        vCodp = "0" & vCodp
                    End While

                    ' Each part is added only when it is non-blank after trimming, with its own
                    ' label or separator. Street S, number 5, apartment 3, locality L, county J
                    ' and code 12345 give "S Nr. 5 Ap. 3, L, J, 012345"; a blank street leaves the
                    ' line starting with " Nr.".
                    Dim vAdresa = _
                        IIf(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim()) & _
                        IIf(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " & vNr.Trim()) & _
                        IIf(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " & vBl.Trim()) & _
                        IIf(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " & vSc.Trim()) & _
                        IIf(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " & vEt.Trim()) & _
                        IIf(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " & vAp.Trim()) & _
                        IIf(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " & vLocal.Trim()) & _
                        IIf(String.IsNullOrEmpty(vJudet.Trim()), String.Empty, ", " & vJudet.Trim()) & _
                        IIf(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " & vCodp.Trim())


                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='header' colspan='2'>Coordonate</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left' width='220'>Adresa</td>")
                    sw.WriteLine("          <td>" & vAdresa & "</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>Telefon</td>")
                    ' Phone and fax are written as stored, only trimmed.
                    sw.WriteLine("          <td>" & drsc(9).ToString.Trim() & "</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>Fax</td>")
                    sw.WriteLine("          <td>" & drsc(10).ToString.Trim() & "</td>")
                    sw.WriteLine("      </tr>")

                    ' Spaces are removed and the column is split at ";", so "A; B" gives the items
                    ' "A" and "B", each written as a mailto link. An empty column still gives one
                    ' empty item, so one empty link is written.
                    Dim email = drsc(11).ToString.Trim().Replace(" ", "").Split(";")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>E-mail</td>")
                    sw.WriteLine("          <td>")
                    ' Marks that a link has been written, so "; " goes before every link but the
                    ' first.
                    Dim first = False
                    For Each value As String In email
                        If first = True Then
                            sw.WriteLine("; ")
                        End If
                        sw.Write("<a href='mailto:" & value & "'>" & value & "</a>")
                        first = True
                    Next
                    sw.WriteLine("</td>")
                    sw.WriteLine("      </tr>")

                    Dim web = drsc(12).ToString.Trim().Replace(" ", "").Split(";")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>Website</td>")
                    sw.WriteLine("          <td>")
                    first = False
                    For Each value As String In web
                        If first = True Then
                            sw.WriteLine("; ")
                        End If
                        sw.Write("<a href='http://" & value & "' target='_blank'>" & value & "</a>")
                        first = True
                    Next

                    sw.WriteLine("</td>")
                    sw.WriteLine("      </tr>")
                End If
                ' The address reader is closed before the next procedure runs on the same
                ' connection.
                drsc.Close()
            End If
            sw.WriteLine("  </table>")

            sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
            sw.WriteLine("      <tr>")
            sw.WriteLine("          <td class='header' colspan='2'>Informatii legale</td>")
            sw.WriteLine("      </tr>")
            vNrReg = drc(3).ToString
            ' A registration number of "/0/0/0" or blank gets no row; And evaluates both tests,
            ' which is harmless here.
            If vNrReg.Trim <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
                sw.WriteLine("      <tr>")
                sw.WriteLine("          <td class='left'>Nr. inregistrare</td>")
                sw.WriteLine("          <td>" & vNrReg.Trim & "</td>")
                sw.WriteLine("      </tr>")
            End If
            vCodFiscal = drc(4).ToString
            ' Only a fiscal code of exactly "0" after trimming is left out; a blank code still
            ' gets a row.
            If vCodFiscal.Trim <> "0" Then
                sw.WriteLine("      <tr>")
                sw.WriteLine("          <td class='left'>Cod fiscal</td>")
                sw.WriteLine("          <td>" & vCodFiscal & "</td>")
                sw.WriteLine("      </tr>")
            End If
            sw.WriteLine("  </table>")

            sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
            sw.WriteLine("      <tr>")
            ' The financial table is written whatever vckbdf holds; amounts are grouped by
            ' FormatNumber and followed by "RON".
            sw.WriteLine("          <td class='header' colspan='2'>Informatii financiare 2023</td>")
            sw.WriteLine("      </tr>")
            sw.WriteLine("      <tr>")
            sw.WriteLine("          <td class='left' width='220'>Capital social</td>")
            sw.WriteLine("          <td>" & FormatNumber(drc(6)) & " RON</td>")
            sw.WriteLine("      </tr>")
            sw.WriteLine("      <tr>")
            sw.WriteLine("          <td class='left'>Cifra de afaceri</td>")
            sw.WriteLine("          <td>" & FormatNumber(drc(7)) & " RON</td>")
            sw.WriteLine("      </tr>")
            sw.WriteLine("      <tr>")
            sw.WriteLine("          <td class='left'>Profit curent</td>")
            sw.WriteLine("          <td>" & FormatNumber(drc(8)) & " RON</td>")
            sw.WriteLine("      </tr>")
            sw.WriteLine("      <tr>")
            sw.WriteLine("          <td class='left'>Numar de angajati</td>")
            ' The employee count goes through FormatNumber too, so 1500 shows as "1.500" under
            ' comma grouping.
            sw.WriteLine("          <td>" & FormatNumber(drc(5)) & "</td>")
            sw.WriteLine("      </tr>")
            sw.WriteLine("  </table>")

            If vckba = True Then
                com = New OleDbCommand("SpActivitatiR", p.con)
                com.CommandType = CommandType.StoredProcedure
                com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proact.idf"))
                com.Parameters("@id").Value = id
                drsssc = com.ExecuteReader
                sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
                sw.WriteLine("      <tr>")
                sw.WriteLine("          <td class='header' colspan='2'>Domeniu activitate</td>")
                sw.WriteLine("      </tr>")
                sw.WriteLine("      <tr>")
                sw.WriteLine("          <td class='left' width='220'>Activitati (conform CAEN)</td>")
                ' Only the first activity row is shown, as "(column 0) column 1"; a firm with none
                ' gets a row with just the label cell.
                If drsssc.HasRows Then
                    drsssc.Read()
                    sw.WriteLine("          <td>(" & drsssc(0).ToString & ") " & drsssc(1).ToString & "</td>")
                End If
                sw.WriteLine("      </tr>")
                sw.WriteLine("  </table>")
                drsssc.Close()
            End If
            drc.Close()
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
            ' The writer is closed before Navigate, so the buffered page is on disk when wb2 loads
            ' it.
            sw.Close()
            wb2.Navigate(FileIO.SpecialDirectories.Temp + "\file.htm")
        Catch ex As Exception
            ' Errors are shown with their stack trace; Finally still closes the writer and
            ' readers.
            MessageBox.Show(ex.Message + ex.StackTrace)
        Finally
            ' A sheet that failed part way leaves neither its file nor its readers open.
            If sw IsNot Nothing Then sw.Close()
            ' These readers are fields and may already be closed above; closing a closed reader or
            ' writer again has no effect.
            If drc IsNot Nothing Then drc.Close()
            If drsc IsNot Nothing Then drsc.Close()
            If drsssc IsNot Nothing Then drsssc.Close()
        End Try
    End Sub
#Region "Export"
    ''' <summary>
    ''' Writes the ticked firms to vexp as plain text, one block per firm: name, a dashed rule,
    ''' tab-aligned address lines, registration and fiscal code, four financial lines, then the
    ''' first activity. Runs on MyThreadExport; every control change goes through Invoke or
    ''' BeginInvoke.
    ''' </summary>
    Sub umpleraporttxt()
        ' These locals hide the fields of the same names, so the lambdas below capture this
        ' thread's own counters.
        Dim i As Integer = 0
        Dim contor As Integer = 0
        ' The worker thread changes the window's controls through Invoke, on the window's thread.
        Invoke(New MethodInvoker(Sub()
        ToolStripProgressBar1.Value = 0
        exp.Text = "Exportate"
        din.Text = "din"
        ' With loose typing the integer 0 is turned into the text "0"; the Finally block later
        ' compares ii and it as numbers.
        ii.Text = 0
        it.Text = 0
        End Sub))
        Try
            Invoke(New MethodInvoker(Sub()
            ' EndEdit commits a tick that is still being edited before the rows are counted.
            ' Disabling dg also disables both navigators through dg_EnabledChanged.
            dg.EndEdit()
            dg.Enabled = False
            arata()
            Cursor = Cursors.WaitCursor
            End Sub))
            sFile = vexp
            Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
            Dim bs As New BufferedStream(fs)
            sw = New StreamWriter(bs, System.Text.Encoding.Unicode)
            Dim j As Integer
            ' The first pass counts the ticked rows to set the progress maximum and the total in
            ' it.Text; the second pass below writes them.
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    contor = contor + 1
                End If
            Next
            Invoke(New MethodInvoker(Sub()
            ToolStripProgressBar1.Minimum = 0
            ToolStripProgressBar1.Maximum = contor
            it.Text = contor
            End Sub))

            ' i counts written firms; it goes to the progress bar before the firm is written and
            ' to ii.Text after it.
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    i = i + 1
                    ' Invoke waits until the window's thread has run the lambda, so the bar shows
                    ' the i of this pass.
                    Invoke(New MethodInvoker(Sub() ToolStripProgressBar1.Value = i))

                    com = New OleDbCommand("SpFirme", p.con)
                    com.CommandType = CommandType.StoredProcedure
                    com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "profir.id"))
                    com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
                    drc = com.ExecuteReader
                    drc.Read()
                    id = drc(0).ToString.Trim


                    vNumeFirma = drc(1).ToString.Trim
                    If vNumeFirma.Trim <> String.Empty Then
                        ' A blank name gets neither the name line nor the 80-dash rule.
                        sw.WriteLine(vNumeFirma)
                        sw.WriteLine("--------------------------------------------------------------------------------")
                    End If
                    If vckbadr = True Then
                        com = New OleDbCommand("SpAdrese", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proreg.idf"))
                        com.Parameters("@id").Value = id
                        drsc = com.ExecuteReader
                        ' A firm with no address row gets no address part.
                        If drsc.Read() Then

                            vJudet = drsc(0).ToString
                            vLocal = drsc(1).ToString
                            vStr = drsc(2).ToString
                            vNr = drsc(3).ToString
                            vBl = drsc(4).ToString
                            vSc = drsc(5).ToString
                            vEt = drsc(6).ToString
                            vAp = drsc(7).ToString
                            vCodp = drsc(8).ToString.Trim
                            While vCodp.Length < 6
                                vCodp = "0" & vCodp
                            End While

                            Dim vAdresa = _
                                IIf(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim()) & _
                                IIf(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " & vNr.Trim()) & _
                                IIf(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " & vBl.Trim()) & _
                                IIf(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " & vSc.Trim()) & _
                                IIf(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " & vEt.Trim()) & _
                                IIf(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " & vAp.Trim()) & _
                                IIf(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " & vLocal.Trim()) & _
                                IIf(String.IsNullOrEmpty(vJudet.Trim()), String.Empty, ", " & vJudet.Trim()) & _
                                IIf(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " & vCodp.Trim())

                            sw.WriteLine("Adresa:" & vbTab & vbTab & vbTab & vAdresa)
                            sw.WriteLine("Telefon:" & vbTab & vbTab & drsc(9).ToString.Trim())
                            sw.WriteLine("Fax:" & vbTab & vbTab & vbTab & drsc(10).ToString.Trim())
                            ' Unlike the sheet, e-mail and web are written as stored, without
                            ' splitting at ";".
                            sw.WriteLine("E-mail:" & vbTab & vbTab & vbTab & drsc(11).ToString.Trim())
                            sw.WriteLine("Website:" & vbTab & vbTab & drsc(12).ToString.Trim())
                        End If
                        drsc.Close()
                    End If

                    sw.WriteLine(String.Empty)
                    vNrReg = drc(3).ToString
                    ' Same filters as the sheet: no registration line for "/0/0/0" or blank, no
                    ' fiscal code line for "0".
                    If vNrReg.Trim <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
                        sw.WriteLine("Nr. inregistrare:" & vbTab & vNrReg.Trim)
                    End If
                    vCodFiscal = drc(4).ToString
                    If vCodFiscal.Trim <> "0" Then
                        sw.WriteLine("Cod fiscal:" & vbTab & vbTab & vCodFiscal)
                    End If

                    sw.WriteLine(String.Empty)
                    sw.WriteLine("Capital social:" & vbTab & vbTab & FormatNumber(drc(6)) & " RON")
                    sw.WriteLine("Cifra de afaceri:" & vbTab & FormatNumber(drc(7)) & " RON")
                    sw.WriteLine("Profit curent:" & vbTab & vbTab & FormatNumber(drc(8)) & " RON")
                    sw.WriteLine("Numar de angajati:" & vbTab & FormatNumber(drc(5)))
                    ' The firm reader is closed before SpActivitatiR runs, since every drc value
                    ' has been read.
                    drc.Close()
                    If vckba = True Then
                        com = New OleDbCommand("SpActivitatiR", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proact.idf"))
                        com.Parameters("@id").Value = id
                        drsssc = com.ExecuteReader
                        sw.WriteLine(String.Empty)
                        If drsssc.HasRows Then
                            drsssc.Read()
                            sw.WriteLine("Activitati:" & vbTab & vbTab & "(" & drsssc(0).ToString & ") " & drsssc(1).ToString)
                        End If
                        drsssc.Close()
                    End If
                    ' Two blank lines separate one firm's block from the next.
                    sw.WriteLine(String.Empty)
                    sw.WriteLine(String.Empty)
                    ' ii.Text is raised only after the firm's block is complete, so after an abort
                    ' it counts finished firms.
                    Invoke(New MethodInvoker(Sub() ii.Text = i))
                End If
            Next
            sw.Close()
        Catch ex As Exception
            ' The file is closed, so that it keeps what was written and is free again.
            If sw IsNot Nothing Then sw.Close()
            ' An error other than the abort of Stop Export is shown with its cause. Only then does
            ' the thread wait for the window, since Stop Export waits for the thread.
            If Not TypeOf ex Is ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
            BeginInvoke(New MethodInvoker(Sub()
            Cursor = Cursors.Default
            dg.Enabled = True
            narata()
            End Sub))
        Finally
            ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
            BeginInvoke(New MethodInvoker(Sub()
            ' The run counts as complete when ii equals it; with five ticked firms and an abort
            ' after three, ii is 3 and it is 5, so "Export oprit" is shown. An error that stops
            ' the loop early takes the same branch.
            If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
                ' i is 0 only when no row was ticked; ToolStripButton8 already refuses to start
                ' then.
                If i = 0 Then
                    MessageBox.Show("Atentie! Pentru a realiza exportul trebuie sa selectati cel putin o firma", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Export reusit", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Cursor = Cursors.Default
                ' The thread field is cleared and the progress strip hidden only after a complete
                ' run; a stopped run has already called narata in stope_ButtonClick.
                MyThreadExport = Nothing
                narata()
            Else
                MessageBox.Show("Export oprit", ii.Text & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            dg.Enabled = True
            End Sub))
        End Try

    End Sub

    ''' <summary>
    ''' Exports the ticked firms into a new table of an Access file through a temp delimited file:
    ''' ADOX opens or creates the database and builds a table whose columns follow the options, each
    ''' firm becomes one quoted line in the temp file, and a Jet INSERT ... SELECT copies the file
    ''' into the table.
    ''' </summary>
    Sub umpleraportmdb()
        Dim i As Integer = 0
        Dim contor As Integer = 0

        ' The worker thread changes the window's controls through Invoke, on the window's thread.
        Invoke(New MethodInvoker(Sub()
        ToolStripProgressBar1.Value = 0
        exp.Text = "Exportate"
        din.Text = "din"
        ii.Text = 0
        it.Text = 0
        End Sub))
        Try
            Invoke(New MethodInvoker(Sub()
            dg.EndEdit()
            dg.Enabled = False
            arata()
            ' The temp file is made on the window's thread inside Invoke; File.CreateText
            ' overwrites an older ProBusiness.txt and writes UTF-8.
            tempTable = System.IO.File.CreateText(FileIO.SpecialDirectories.Temp & "\ProBusiness.txt")
            Cursor = Cursors.WaitCursor
            End Sub))

            Dim j As Integer
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    contor = contor + 1
                End If
            Next
            Invoke(New MethodInvoker(Sub()
            ToolStripProgressBar1.Minimum = 0
            ToolStripProgressBar1.Maximum = contor
            it.Text = contor
            End Sub))

            Dim CatalogA As New ADOX.Catalog()
            Dim TableA As New ADOX.Table()
            Dim sConnect As String
            sConnect = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cale
            ' An existing file is opened through the catalog's connection; otherwise
            ' Catalog.Create makes a new empty Jet database at cale.
            If System.IO.File.Exists(cale) = True Then
                CatalogA.ActiveConnection = sConnect 'connection
            Else
                CatalogA.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + cale)
            End If
            ' The table and the header line of the temp file are made only when vckbii is True.
            If vckbii = True Then
                TableA.Name = nt
                TableA.ParentCatalog = CatalogA
                With TableA
                    ' Each column is long Unicode text that accepts Null but not a zero-length
                    ' string.
                    TableA.Columns.Append("Nume_Firma", ADOX.DataTypeEnum.adLongVarWChar)
                    TableA.Columns("Nume_Firma").Properties("Jet OLEDB:Allow Zero Length").Value = False
                    TableA.Columns("Nume_Firma").Properties("Nullable").Value = True
                    TableA.Columns.Append("Forma_Juridica", ADOX.DataTypeEnum.adLongVarWChar)
                    TableA.Columns("Forma_Juridica").Properties("Jet OLEDB:Allow Zero Length").Value = False
                    TableA.Columns("Forma_Juridica").Properties("Nullable").Value = True
                    TableA.Columns.Append("Nr_Registru", ADOX.DataTypeEnum.adLongVarWChar)
                    TableA.Columns("Nr_Registru").Properties("Jet OLEDB:Allow Zero Length").Value = False
                    TableA.Columns("Nr_Registru").Properties("Nullable").Value = True
                    TableA.Columns.Append("Cod_Fiscal", ADOX.DataTypeEnum.adLongVarWChar)
                    TableA.Columns("Cod_Fiscal").Properties("Jet OLEDB:Allow Zero Length").Value = False
                    TableA.Columns("Cod_Fiscal").Properties("Nullable").Value = True
                    TableA.Columns.Append("Capital_Social", ADOX.DataTypeEnum.adLongVarWChar)
                    TableA.Columns("Capital_Social").Properties("Jet OLEDB:Allow Zero Length").Value = False
                    TableA.Columns("Capital_Social").Properties("Nullable").Value = True

                    ' The names in scols must come in the same order as the values appended to
                    ' srows further down; the delimited file is read back by these names.
                    scols = "Nume_Firma,Forma_Juridica,Nr_Registru,Cod_Fiscal,Capital_Social"
                    If vckbadr = True Then
                        .Columns.Append("Judet", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Judet").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Judet").Properties("Nullable").Value = True
                        .Columns.Append("Localitate", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Localitate").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Localitate").Properties("Nullable").Value = True
                        .Columns.Append("Adresa", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Adresa").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Adresa").Properties("Nullable").Value = True
                        .Columns.Append("Cod_Postal", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Cod_Postal").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Cod_Postal").Properties("Nullable").Value = True
                        .Columns.Append("Telefon", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Telefon").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Telefon").Properties("Nullable").Value = True
                        .Columns.Append("Fax", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Fax").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Fax").Properties("Nullable").Value = True
                        .Columns.Append("Email", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Email").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Email").Properties("Nullable").Value = True
                        .Columns.Append("Web", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Web").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Web").Properties("Nullable").Value = True
                        ' Eight address names are added in the order the address values are
                        ' appended below.
                        scols += ",Judet,Localitate,Adresa,Cod_Postal,Telefon,Fax,Email,Web"
                    End If
                    If vckbc = True Then
                        .Columns.Append("Persoane_de_Contact", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Persoane_de_Contact").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Persoane_de_Contact").Properties("Nullable").Value = True
                        scols += ",Persoane_de_Contact"
                    End If
                    If vckba = True Then
                        .Columns.Append("Activitati_Conform_CAEN", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Activitati_Conform_CAEN").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Activitati_Conform_CAEN").Properties("Nullable").Value = True
                        scols += ",Activitati_Conform_CAEN"
                    End If
                    If vckbdf = True Then
                        .Columns.Append("Cifra_de_Afaceri", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Cifra_de_Afaceri").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Cifra_de_Afaceri").Properties("Nullable").Value = True
                        .Columns.Append("Nr_Angajati", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Nr_Angajati").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Nr_Angajati").Properties("Nullable").Value = True
                        .Columns.Append("Profit_Brut", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Profit_Brut").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Profit_Brut").Properties("Nullable").Value = True
                        scols += ",Cifra_de_Afaceri,Nr_Angajati,Profit_Brut"
                    End If
                    If vckbpt = True Then
                        .Columns.Append("Clasat_In_Top_Judetean_Firme", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Clasat_In_Top_Judetean_Firme").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Clasat_In_Top_Judetean_Firme").Properties("Nullable").Value = True
                        .Columns.Append("Clasat_In_Top_National_Firme", ADOX.DataTypeEnum.adLongVarWChar)
                        .Columns("Clasat_In_Top_National_Firme").Properties("Jet OLEDB:Allow Zero Length").Value = False
                        .Columns("Clasat_In_Top_National_Firme").Properties("Nullable").Value = True
                        scols += ",Clasat_In_Top_Judetean_Firme,Clasat_In_Top_National_Firme"
                    End If

                End With
                ' The first line of the temp file is the column list; HDR=YES in the import makes
                ' the text driver take the column names from it.
                tempTable.writeline(scols)
                ' Appending the table to the catalog creates it in the database file.
                CatalogA.Tables.Append(TableA)
                TableA = Nothing
                CatalogA = Nothing
            End If

            ' The carried values are cleared once before the loop; the address ones are cleared
            ' again for each firm below.
            vproregtipadresaAc = String.Empty
            vproregnumetaraAc = String.Empty
            vJudetAc = String.Empty
            vLocalAc = String.Empty
            vStrAc = String.Empty
            vNrAc = String.Empty
            vBlAc = String.Empty
            vScAc = String.Empty
            vEtAc = String.Empty
            vApAc = String.Empty
            vCodpAc = String.Empty
            vTelAAc = String.Empty
            vFaxAAc = String.Empty
            vEmailAAc = String.Empty
            vWebAAc = String.Empty
            vtopAc = String.Empty
            vtopjAc = String.Empty
            vindmemAc = String.Empty
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    i = i + 1
                    Invoke(New MethodInvoker(Sub() ToolStripProgressBar1.Value = i))
                    ' The SpFirme columns fill the first five values of the row, and turnover,
                    ' profit, employees and the two rankings are held for later parts.
                    If vckbii = True Then
                        com = New OleDbCommand("SpFirme", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "profir.id"))
                        com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
                        drc = com.ExecuteReader
                        ' Every row returned is read and the last one's values are kept.
                        While drc.Read
                            id = drc(0).ToString.Trim
                            vNumeFirmaAc = drc(1).ToString.Trim
                            If vNumeFirmaAc.Trim = String.Empty Then
                                vNumeFirmaAc = String.Empty
                            Else
                                ' A double quote in the name is doubled, so it survives inside a
                                ' quoted field: a name written as A"B becomes A""B.
                                vNumeFirmaAc = vNumeFirmaAc.Replace("""", """""")
                            End If
                            vFoJuAc = drc(2).ToString
                            If vFoJuAc.Trim = String.Empty Then
                                vFoJuAc = String.Empty
                            End If
                            vNrRegAc = drc(3).ToString
                            ' Placeholder values become empty fields: "/0/0/0" for the
                            ' registration number and "0" for fiscal code, employees, capital,
                            ' turnover and profit.
                            If vNrRegAc.Trim = "/0/0/0" Then
                                vNrRegAc = String.Empty
                            End If
                            vCodFiscalAc = drc(4).ToString
                            If vCodFiscalAc.Trim = "0" Then
                                vCodFiscalAc = String.Empty
                            End If
                            vNrAngAc = drc(5).ToString
                            If vNrAngAc.Trim = "0" Then
                                vNrAngAc = String.Empty
                            End If
                            vcsAc = drc(6).ToString
                            If vcsAc.Trim = "0" Then
                                vcsAc = String.Empty
                            Else
                                ' A non-zero amount keeps its raw text and gets " RON " after it;
                                ' capital 100 becomes "100 RON ".
                                vcsAc = vcsAc & " RON "
                            End If
                            vcaAc = drc(7).ToString
                            If vcaAc.Trim = "0" Then
                                vcaAc = String.Empty
                            Else
                                vcaAc = vcaAc & " RON "
                            End If
                            vprbAc = drc(8).ToString
                            If vprbAc.Trim = "0" Then
                                vprbAc = String.Empty
                            Else
                                vprbAc = vprbAc & " RON "
                            End If
                            ' Column 10 goes to the county ranking and column 9 to the national
                            ' ranking, matching the order of the two ranking names in scols.
                            vtopjAc = drc(10).ToString
                            If vtopjAc.Trim = String.Empty Then
                                vtopjAc = String.Empty
                            Else
                                vtopjAc = vtopjAc.Replace("""", """""")
                            End If
                            vtopAc = drc(9).ToString
                            If vtopAc.Trim = String.Empty Then
                                vtopAc = String.Empty
                            Else
                                vtopAc = vtopAc.Replace("""", """""")
                            End If
                        End While
                        drc.Close()
                        ' Builds the first five quoted values, separated by ", ": name N, form
                        ' SRL, number R, code C and capital 100 give "N", "SRL", "R", "C", "100
                        ' RON ".
                        srows = """" & vNumeFirmaAc & """, """ & _
                        vFoJuAc & """, """ & _
                        vNrRegAc & """, """ & _
                        vCodFiscalAc & """, """ & _
                        vcsAc & """"
                    End If
                    If vckbadr = True Then
                        com = New OleDbCommand("SpAdrese", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proreg.idf"))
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
                        ' Every address row is read; each value is added after a tab, so the
                        ' values of several addresses share one field.
                        While drsc.Read
                            ' Each label is dropped when its column is blank, but the spaces
                            ' between the parts stay, so blank parts leave several spaces in a
                            ' row.
                            vNr = "Nr: " & drsc(3).ToString.Trim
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
                            vAdresaTAc = vAdresaTAc & vbTab & _
                            drsc(2).ToString.Trim & " " & vNr & " " & vBl & " " & vSc & " " & vEt & " " & vAp
                            vCodpAc = vCodpAc & vbTab & drsc(8).ToString.Trim
                            vPTAAc = vPTAAc & vbTab & drsc(9).ToString.Trim
                            vPFAAc = vPFAAc & vbTab & drsc(10).ToString.Trim
                            vEmailAAc = vEmailAAc & vbTab & drsc(11).ToString.Trim
                            vWebAAc = vWebAAc & vbTab & drsc(12).ToString.Trim
                        End While
                        drsc.Close()
                        ' Trim removes tabs too, so a field made only of tabs counts as empty;
                        ' otherwise Substring(1) drops the leading tab, so two counties J1 and J2
                        ' give J1, a tab, J2.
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
                        ' Phone values "/", "0/0", "0/" and "/0" count as empty; the test is made
                        ' on the whole joined text, so it applies when there is one address row.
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
                        'cream lista
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vJudetAc & _
                        """,""" & vLocalAc & """,""" & vAdresaTAc & """,""" & vCodpAc & """,""" & vPTAAc & _
                        """,""" & vPFAAc & """,""" & vEmailAAc & """,""" & vWebAAc & """"

                    End If
                    If vckbc = True Then
                        com = New OleDbCommand("SpContacteR", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "procont.idf"))
                        com.Parameters("@id").Value = id
                        drssc = com.ExecuteReader
                        vContactAc = ""
                        ' Only the contact's name and, when present, " - " plus its function go
                        ' into the field; several contacts are joined by tabs.
                        While drssc.Read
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
                        End While
                        drssc.Close()
                        If vContactAc.Trim = String.Empty Then
                            vContactAc = String.Empty
                        Else
                            vContactAc = vContactAc.Substring(1, vContactAc.Length - 1)
                        End If
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vContactAc & """"
                    End If
                    If vckba = True Then
                        com = New OleDbCommand("SpActivitatiR", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proact.idf"))
                        com.Parameters("@id").Value = id
                        drsssc = com.ExecuteReader
                        vActivitatiAc = ""
                        While drsssc.Read

                            ' Each activity becomes the code, a space, " - " plus column 1 and,
                            ' when column 2 is not empty, " : " plus column 2 with quotes doubled.
                            ' Code C, D and E give "C  - D : E", with two spaces after the code.
                            If drsssc(0).ToString = String.Empty Then
                                vCodCaenAc = String.Empty
                            Else
                                vCodCaenAc = drsssc(0).ToString.Trim
                            End If
                            vActivitateCaenCodAc = " - " & drsssc(1).ToString.Trim
                            vActivitateCaenDescAc = " : " & drsssc(2).ToString.Replace("""", """""")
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
                            vActivitatiAc = vActivitatiAc & vbTab & vCodCaenAc & " " & vActivitateCaenAc
                        End While
                        drsssc.Close()
                        If vActivitatiAc.Trim = String.Empty Then
                            vActivitatiAc = String.Empty
                        Else
                            vActivitatiAc = vActivitatiAc.Substring(1, vActivitatiAc.Length - 1)
                        End If
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vActivitatiAc & """"
                    End If
                    ' Turnover, employees and profit are appended as three fields, in the order of
                    ' their names in scols.
                    If vckbdf = True Then
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vcaAc & """"
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vNrAngAc & """"
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vprbAc & """"
                    End If
                    ' County ranking first, then national, as in scols.
                    If vckbpt = True Then
                        srows = srows.Substring(0, srows.Length - 1) & """,""" & vtopjAc & """,""" & vtopAc & """"
                    End If
                    ' One line per firm goes to the temp file; ii.Text follows once it is written.
                    tempTable.WriteLine(srows)
                    Invoke(New MethodInvoker(Sub() ii.Text = i))
                End If

            Next
            ' The temp file is closed first, so the text driver reads everything written to it.
            tempTable.Close()
            Dim Cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source =" & cale)
            ' The Text ISAM reads ProBusiness.txt as a delimited file from the temp folder;
            ' columns are picked by the names in its header line and inserted into the same names
            ' of table nt.
            s = "INSERT INTO " & nt & "(" & scols & ")SELECT " & scols & " FROM [Text;HDR=YES;FMT=Delimited;Database=" & FileIO.SpecialDirectories.Temp & "\].[ProBusiness.txt]"
            Cn.Open()
            Dim Ct As New OleDb.OleDbCommand(s, Cn)
            Ct.ExecuteNonQuery()
            Cn.Close()
        Catch ex As Exception
            ' The temp file is closed, so that it can be deleted and made again by the next export.
            If tempTable IsNot Nothing Then tempTable.Close()
            ' An error other than the abort of Stop Export is shown with its cause. Only then does
            ' the thread wait for the window, since Stop Export waits for the thread.
            If Not TypeOf ex Is ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
            BeginInvoke(New MethodInvoker(Sub()
            Cursor = Cursors.Default
            dg.Enabled = True
            narata()
            End Sub))
        Finally
            ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
            BeginInvoke(New MethodInvoker(Sub()
            If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
                If i = 0 Then
                    MessageBox.Show("Atentie! Pentru a realiza exportul trebuie sa selectati cel putin o firma ", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Export reusit ", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                dg.Enabled = True
                Cursor = Cursors.Default
                MyThreadExport = Nothing


                narata()
            Else
                MessageBox.Show("Export oprit ", ii.Text & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The temp file is deleted on the window's thread after the message; File.Delete
            ' raises no error when the file is already gone, as after stope_ButtonClick deleted
            ' it.
            System.IO.File.Delete(FileIO.SpecialDirectories.Temp & "\ProBusiness.txt")
            End Sub))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the ticked firms to vexp as one HTML table, a row per firm under thirteen headers:
    ''' name, five address cells, registration number, fiscal code, capital, turnover, profit,
    ''' employees and the first activity.
    ''' </summary>
    Sub umpleraportxls()
        Dim i As Integer = 0
        Dim contor As Integer = 0
        ' The worker thread changes the window's controls through Invoke, on the window's thread.
        Invoke(New MethodInvoker(Sub()
        ToolStripProgressBar1.Value = 0
        exp.Text = "Exportate"
        din.Text = "din"
        ii.Text = 0
        it.Text = 0
        End Sub))
        Try
            Invoke(New MethodInvoker(Sub()
            dg.EndEdit()
            dg.Enabled = False
            arata()
            Cursor = Cursors.WaitCursor
            End Sub))
            Dim j As Integer
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    contor = contor + 1
                End If
            Next
            Invoke(New MethodInvoker(Sub()
            ToolStripProgressBar1.Minimum = 0
            ToolStripProgressBar1.Maximum = contor
            it.Text = contor
            End Sub))
            sFile = vexp
            Dim fs As New FileStream(sFile, FileMode.Create, FileAccess.Write)
            Dim bs As New BufferedStream(fs)
            sw = New StreamWriter(bs, System.Text.Encoding.Unicode)
            sw.WriteLine("<html>")
            sw.WriteLine("<head>")
            sw.WriteLine("<title></title>")
            sw.WriteLine("</head>")
            sw.WriteLine("<body>")
            ' The header row lists thirteen columns in a fixed order. Each firm's row has a cell under
            ' every one of them, empty where the firm has no value.
            sw.WriteLine("<table border='1'>")
            sw.WriteLine("<tr>")
            sw.WriteLine("  <td>Nume Firma</td>")
            sw.WriteLine("  <td>Adresa</td>")
            sw.WriteLine("  <td>Telefon</td>")
            sw.WriteLine("  <td>Fax</td>")
            sw.WriteLine("  <td>E-mail</td>")
            sw.WriteLine("  <td>Website</td>")
            sw.WriteLine("  <td>Nr. inregistrare</td>")
            sw.WriteLine("  <td>Cod fiscal</td>")
            sw.WriteLine("  <td>Capital social</td>")
            sw.WriteLine("  <td>Cifra de afaceri</td>")
            sw.WriteLine("  <td>Profit curent</td>")
            sw.WriteLine("  <td>Numar de angajati</td>")
            sw.WriteLine("  <td>Activitati</td>")
            sw.WriteLine("</tr>")
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    i = i + 1
                    Invoke(New MethodInvoker(Sub() ToolStripProgressBar1.Value = i))

                    com = New OleDbCommand("SpFirme", p.con)
                    com.CommandType = CommandType.StoredProcedure
                    com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "profir.id"))
                    com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
                    drc = com.ExecuteReader
                    drc.Read()
                    id = drc(0).ToString.Trim


                    sw.WriteLine("<tr>")
                    vNumeFirma = drc(1).ToString.Trim
                    If vNumeFirma.Trim <> String.Empty Then
                        ' A blank name gets no cell.
                        sw.WriteLine("  <td>" & vNumeFirma & "</td>")
                    End If


                    If vckbadr = True Then
                        com = New OleDbCommand("SpAdrese", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proreg.idf"))
                        com.Parameters("@id").Value = id
                        drsc = com.ExecuteReader
                        ' A firm with no address row gets no address part.
                        If drsc.Read() Then

                            vJudet = drsc(0).ToString
                            vLocal = drsc(1).ToString
                            vStr = drsc(2).ToString
                            vNr = drsc(3).ToString
                            vBl = drsc(4).ToString
                            vSc = drsc(5).ToString
                            vEt = drsc(6).ToString
                            vAp = drsc(7).ToString
                            vCodp = drsc(8).ToString.Trim
                            While vCodp.Length < 6
                                vCodp = "0" & vCodp
                            End While

                            Dim vAdresa = _
                                IIf(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim()) & _
                                IIf(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " & vNr.Trim()) & _
                                IIf(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " & vBl.Trim()) & _
                                IIf(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " & vSc.Trim()) & _
                                IIf(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " & vEt.Trim()) & _
                                IIf(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " & vAp.Trim()) & _
                                IIf(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " & vLocal.Trim()) & _
                                IIf(String.IsNullOrEmpty(vJudet.Trim()), String.Empty, ", " & vJudet.Trim()) & _
                                IIf(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " & vCodp.Trim())

                            ' The address line is built as in UmpleLista; the four cells after it
                            ' hold phone, fax, e-mail and web as stored.
                            sw.WriteLine("<td>" & vAdresa & "</td>")
                            sw.WriteLine("<td>" & drsc(9).ToString.Trim() & "</td>")
                            sw.WriteLine("<td>" & drsc(10).ToString.Trim() & "</td>")
                            sw.WriteLine("<td>" & drsc(11).ToString.Trim() & "</td>")
                            sw.WriteLine("<td>" & drsc(12).ToString.Trim() & "</td>")
                        Else
                            ' Empty cells keep the later values under their own headers.
                            sw.WriteLine("<td></td><td></td><td></td><td></td><td></td>")
                        End If
                        drsc.Close()
                    Else
                        ' With addresses turned off, five empty cells keep the later values under
                        ' their headers.
                        sw.WriteLine("<td></td><td></td><td></td><td></td><td></td>")
                    End If

                    sw.WriteLine("")
                    vNrReg = drc(3).ToString
                    If vNrReg.Trim <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
                        ' Placeholder values "/0/0/0" and "0" get an empty cell rather than no
                        ' cell.
                        sw.WriteLine("<td>" & vNrReg.Trim & "</td>")
                    Else
                        sw.WriteLine("<td></td>")
                    End If
                    vCodFiscal = drc(4).ToString
                    If vCodFiscal.Trim <> "0" Then
                        sw.WriteLine("<td>" & vCodFiscal & "</td></td>")
                    Else
                        sw.WriteLine("<td></td>")
                    End If

                    sw.WriteLine(String.Empty)
                    ' Capital, turnover, profit and employees, in the order of their headers.
                    sw.WriteLine("<td>" & FormatNumber(drc(6)) & " RON</td>")
                    sw.WriteLine("<td>" & FormatNumber(drc(7)) & " RON</td>")
                    sw.WriteLine("<td>" & FormatNumber(drc(8)) & " RON</td>")
                    sw.WriteLine("<td>" & FormatNumber(drc(5)) & "</td>")
                    drc.Close()
                    If vckba = True Then
                        com = New OleDbCommand("SpActivitatiR", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proact.idf"))
                        com.Parameters("@id").Value = id
                        drsssc = com.ExecuteReader
                        sw.WriteLine(String.Empty)
                        If drsssc.HasRows Then
                            drsssc.Read()
                            ' Only the first activity row is written, as "(code) description"; no
                            ' row or vckba False gives an empty cell.
                            sw.WriteLine("<td>" & "(" & drsssc(0).ToString & ") " & drsssc(1).ToString & "</td>")
                        Else
                            sw.WriteLine("<td></td>")
                        End If
                        drsssc.Close()
                    Else
                        sw.WriteLine("<td></td>")
                    End If
                    sw.WriteLine("</tr>")
                    Invoke(New MethodInvoker(Sub() ii.Text = i))
                End If
            Next
            sw.WriteLine("</table>")
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
            sw.Close()
        Catch ex As Exception
            ' The file is closed, so that it keeps what was written and is free again.
            If sw IsNot Nothing Then sw.Close()
            ' An error other than the abort of Stop Export is shown with its cause. Only then does
            ' the thread wait for the window, since Stop Export waits for the thread.
            If Not TypeOf ex Is ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
            BeginInvoke(New MethodInvoker(Sub()
            Cursor = Cursors.Default
            dg.Enabled = True
            narata()
            End Sub))
        Finally
            ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
            BeginInvoke(New MethodInvoker(Sub()
            If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
                If i = 0 Then
                    MessageBox.Show("Atentie! Pentru a realiza exportul trebuie sa selectati cel putin o firma ", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Export reusit", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                dg.Enabled = True
                Cursor = Cursors.Default
                MyThreadExport = Nothing
                narata()
            Else
                ' ii.Text takes the count of rows written before the stop message shows it.
                ii.Text = i
                MessageBox.Show("Export oprit", ii.Text & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            End Sub))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the ticked firms to vexp as a styled HTML page, one block per firm laid out like the
    ''' UmpleLista sheet. ToolStripButton8 runs it for every extension other than txt, mdb and xls,
    ''' such as doc or html.
    ''' </summary>
    Sub umpleraport()
        Dim i As Integer = 0
        Dim contor As Integer = 0
        ' The worker thread changes the window's controls through Invoke, on the window's thread.
        Invoke(New MethodInvoker(Sub()
        ToolStripProgressBar1.Value = 0
        exp.Text = "Exportate"
        din.Text = "din"
        ii.Text = 0
        it.Text = 0
        End Sub))
        Try
            Invoke(New MethodInvoker(Sub()
            dg.EndEdit()
            dg.Enabled = False
            arata()
            Cursor = Cursors.WaitCursor
            End Sub))
            Dim j As Integer
            For j = 0 To dg.Rows.Count - 1
                If dg.Item(0, j).Value = True Then
                    contor = contor + 1
                End If
            Next
            Invoke(New MethodInvoker(Sub()
            ToolStripProgressBar1.Minimum = 0
            ToolStripProgressBar1.Maximum = contor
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
                ' The tick value is used directly as a condition, so it is converted to Boolean
                ' while the code runs.
                If dg.Item(0, j).Value Then
                    i = i + 1
                    Invoke(New MethodInvoker(Sub() ToolStripProgressBar1.Value = i))

                    com = New OleDbCommand("SpFirme", p.con)
                    com.CommandType = CommandType.StoredProcedure
                    com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "profir.id"))
                    com.Parameters("@id").Value = Convert.ToString(dg.Item(1, j).Value)
                    drc = com.ExecuteReader
                    drc.Read()
                    id = drc(0).ToString.Trim


                    vNumeFirma = drc(1).ToString.Trim
                    If Not vNumeFirma.Trim = String.Empty Then
                        sw.WriteLine("<b><span style='font-size:13pt;font-family:Verdana;color:#000000'>" & vNumeFirma & "<o:p></o:p></span></b>")
                        sw.WriteLine("<hr>")
                    End If
                    ' The address table opens before the vckbadr test, so an empty table is
                    ' written when addresses are off or the firm has none.
                    sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")

                    If vckbadr = True Then
                        com = New OleDbCommand("SpAdrese", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proreg.idf"))
                        com.Parameters("@id").Value = id
                        drsc = com.ExecuteReader
                        ' A firm with no address row gets no address part.
                        If drsc.Read() Then

                            vJudet = drsc(0).ToString
                            vLocal = drsc(1).ToString
                            vStr = drsc(2).ToString
                            vNr = drsc(3).ToString
                            vBl = drsc(4).ToString
                            vSc = drsc(5).ToString
                            vEt = drsc(6).ToString
                            vAp = drsc(7).ToString
                            vCodp = drsc(8).ToString.Trim
                            While vCodp.Length < 6
                                vCodp = "0" & vCodp
                            End While
                            Dim vAdresa = _
                                IIf(String.IsNullOrEmpty(vStr.Trim()), String.Empty, vStr.Trim()) & _
                                IIf(String.IsNullOrEmpty(vNr.Trim()), String.Empty, " Nr. " & vNr.Trim()) & _
                                IIf(String.IsNullOrEmpty(vBl.Trim()), String.Empty, " Bl. " & vBl.Trim()) & _
                                IIf(String.IsNullOrEmpty(vSc.Trim()), String.Empty, " Sc. " & vSc.Trim()) & _
                                IIf(String.IsNullOrEmpty(vEt.Trim()), String.Empty, " Et. " & vEt.Trim()) & _
                                IIf(String.IsNullOrEmpty(vAp.Trim()), String.Empty, " Ap. " & vAp.Trim()) & _
                                IIf(String.IsNullOrEmpty(vLocal.Trim()), String.Empty, ", " & vLocal.Trim()) & _
                                IIf(String.IsNullOrEmpty(vJudet.Trim()), String.Empty, ", " & vJudet.Trim()) & _
                                IIf(String.IsNullOrEmpty(vCodp.Trim()), String.Empty, ", " & vCodp.Trim())

                            sw.WriteLine("      <tr>")
                            sw.WriteLine("          <td class='header' colspan='2'>Coordonate</td>")
                            sw.WriteLine("      </tr>")

                            sw.WriteLine("      <tr>")
                            sw.WriteLine("          <td class='left' width='220'>Adresa</td>")
                            sw.WriteLine("          <td>" & vAdresa & "</td>")
                            sw.WriteLine("      </tr>")
                            sw.WriteLine("      <tr>")
                            sw.WriteLine("          <td class='left'>Telefon</td>")
                            sw.WriteLine("          <td>" & drsc(9).ToString.Trim() & "</td>")
                            sw.WriteLine("      </tr>")
                            sw.WriteLine("      <tr>")
                            sw.WriteLine("          <td class='left'>Fax</td>")
                            sw.WriteLine("          <td>" & drsc(10).ToString.Trim() & "</td>")
                            sw.WriteLine("      </tr>")
                            sw.WriteLine("      <tr>")
                            sw.WriteLine("          <td class='left'>E-mail</td>")
                            ' E-mail and web are written as plain text, not split into links as on
                            ' the sheet.
                            sw.WriteLine("          <td>" & drsc(11).ToString.Trim() & "</td>")
                            sw.WriteLine("      </tr>")
                            sw.WriteLine("      <tr>")
                            sw.WriteLine("          <td class='left'>Website</td>")
                            sw.WriteLine("          <td>" & drsc(12).ToString.Trim() & "</td>")
                            sw.WriteLine("      </tr>")

                        End If
                        drsc.Close()
                    End If
                    sw.WriteLine("</table>")
                    sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='header' colspan='2'>Informatii legale</td>")
                    sw.WriteLine("      </tr>")
                    vNrReg = drc(3).ToString
                    If vNrReg.Trim <> "/0/0/0" And vNrReg.Trim <> String.Empty Then
                        sw.WriteLine("      <tr>")
                        sw.WriteLine("          <td class='left'>Nr. inregistrare</td>")
                        sw.WriteLine("          <td>" & vNrReg.Trim & "</td>")
                        sw.WriteLine("      </tr>")
                    End If
                    vCodFiscal = drc(4).ToString
                    If vCodFiscal.Trim <> "0" Then
                        sw.WriteLine("      <tr>")
                        sw.WriteLine("          <td class='left'>Cod fiscal</td>")
                        sw.WriteLine("          <td>" & vCodFiscal & "</td>")
                        sw.WriteLine("      </tr>")
                    End If
                    sw.WriteLine("  </table>")

                    sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='header' colspan='2'>Informatii financiare 2023</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left' width='220'>Capital social</td>")
                    sw.WriteLine("          <td>" & FormatNumber(drc(6)) & " RON</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>Cifra de afaceri</td>")
                    sw.WriteLine("          <td>" & FormatNumber(drc(7)) & " RON</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>Profit curent</td>")
                    sw.WriteLine("          <td>" & FormatNumber(drc(8)) & " RON</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("      <tr>")
                    sw.WriteLine("          <td class='left'>Numar de angajati</td>")
                    sw.WriteLine("          <td>" & FormatNumber(drc(5)) & "</td>")
                    sw.WriteLine("      </tr>")
                    sw.WriteLine("  </table>")
                    drc.Close()

                    If vckba = True Then
                        com = New OleDbCommand("SpActivitatiR", p.con)
                        com.CommandType = CommandType.StoredProcedure
                        com.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer, 4, "proact.idf"))
                        com.Parameters("@id").Value = id
                        drsssc = com.ExecuteReader
                        sw.WriteLine("  <table class='info_table' border='1' cellpadding='0' cellspacing='0'>")
                        sw.WriteLine("      <tr>")
                        sw.WriteLine("          <td class='header' colspan='2'>Domeniu activitate</td>")
                        sw.WriteLine("      </tr>")
                        sw.WriteLine("      <tr>")
                        sw.WriteLine("          <td class='left' width='220'>Activitati (conform CAEN)</td>")
                        If drsssc.HasRows Then
                            drsssc.Read()
                            sw.WriteLine("          <td>(" & drsssc(0).ToString & ") " & drsssc(1).ToString & "</td>")
                        End If
                        sw.WriteLine("      </tr>")
                        sw.WriteLine("  </table>")
                        ' A line break follows the activity table, so blocks are spaced only when
                        ' activities are included.
                        sw.WriteLine("<br />")
                        drsssc.Close()
                    End If
                    Invoke(New MethodInvoker(Sub() ii.Text = i))
                End If
            Next
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
            sw.Close()
        Catch ex As Exception
            ' The file is closed, so that it keeps what was written and is free again.
            If sw IsNot Nothing Then sw.Close()
            ' An error other than the abort of Stop Export is shown with its cause. Only then does
            ' the thread wait for the window, since Stop Export waits for the thread.
            If Not TypeOf ex Is ThreadAbortException Then Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
            BeginInvoke(New MethodInvoker(Sub()
            Cursor = Cursors.Default
            dg.Enabled = True
            narata()
            End Sub))
        Finally
            ' BeginInvoke lets the thread end at once, so that Stop Export can wait for it.
            BeginInvoke(New MethodInvoker(Sub()
            If Convert.ToInt32(ii.Text) = Convert.ToInt32(it.Text) Then
                If i = 0 Then
                    MessageBox.Show("Atentie! Pentru a realiza exportul trebuie sa selectati cel putin o firma ", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Export reusit", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                dg.Enabled = True
                Cursor = Cursors.Default
                MyThreadExport = Nothing
                narata()
            Else
                MessageBox.Show("Export oprit", ii.Text & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            End Sub))
        End Try
    End Sub
#End Region
#Region "ToolStripButton8_ExportDate"
    ''' <summary>
    ''' Starts an export: commits a pending tick, refuses to start when nothing is ticked, asks for
    ''' a file name, then starts the writer that matches the last three characters of that name on a
    ''' new background thread.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ' Turns off the cross-thread check for every control, so the worker threads can read dg
        ' directly; their changes to controls still go through Invoke.
        Control.CheckForIllegalCrossThreadCalls = False
        Dim i As Integer = 0, j As Integer

        ' EndEdit commits a tick still being edited, so it is counted here and read by the worker.
        dg.EndEdit()
        For j = 0 To dg.Rows.Count - 1
            If dg.Item(0, j).Value = True Then
                i = i + 1
            End If
        Next
        If i = 0 Then
            MessageBox.Show("Atentie! Pentru a realiza exportul trebuie sa selectati cel putin o firma ", i & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        objSaveFileDialog = New SaveFileDialog()
        objSaveFileDialog.Filter = "Text Document (*.txt)|*.txt|Microsoft Word (*.doc)|*.doc|Web Page (*.html)|*.html|Microsoft Excel Workbook (*.xls)|*.xls"
        objSaveFileDialog.InitialDirectory = Application.StartupPath + "\salvari\"
        objSaveFileDialog.Title = "Exportarea datelor selectate"
        If objSaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                ToolStripProgressBar1.Visible = True
                ' The choice uses the last three characters, lowercased: "report.TXT" gives "txt";
                ' "report.html" gives "tml" and "report.doc" gives "doc", so both reach
                ' umpleraport in the last branch.
                If Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower = "txt" Then
                    MyThreadExport = New Thread(AddressOf umpleraporttxt)
                    ' The path is set before Start, so the worker reads the new vexp.
                    vexp = objSaveFileDialog.FileName
                    ' A background thread does not keep the process alive once the window closes.
                    MyThreadExport.IsBackground = True
                    MyThreadExport.Start()
                ElseIf Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower = "mdb" Then
                    MyThreadExport = New Thread(AddressOf umpleraportmdb)
                    ' The database branch uses cale and nt instead of vexp.
                    cale = objSaveFileDialog.FileName
                    ' The table name is the fixed prefix followed by the current month, day, hour,
                    ' minute and second, each written without padding. The clock is read once, so
                    ' that all five come from the same moment.
                    Dim acum = Now
                    nt = "ProBusiness2013" & acum.Month & acum.Day & acum.Hour & acum.Minute & acum.Second
                    MyThreadExport.IsBackground = True
                    MyThreadExport.Start()
                ElseIf Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower = "xls" Then
                    MyThreadExport = New Thread(AddressOf umpleraportxls)
                    vexp = objSaveFileDialog.FileName
                    MyThreadExport.IsBackground = True
                    MyThreadExport.Start()
                Else
                    MyThreadExport = New Thread(AddressOf umpleraport)
                    vexp = objSaveFileDialog.FileName
                    MyThreadExport.IsBackground = True
                    MyThreadExport.Start()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region
#Region "stope-STOP eXport"
    ''' <summary>
    ''' Stops the running export: hides the progress strip, aborts the worker and waits for it with
    ''' Join. For the database export it then imports whatever firms reached the temp file and
    ''' deletes that file; for the other writers it closes the output file and re-enables dg.
    ''' </summary>
    Private Sub stope_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles stope.ButtonClick
        Try
            narata()
            If Microsoft.VisualBasic.Right(objSaveFileDialog.FileName, 3).ToLower = "mdb" Then
                ' Abort raises ThreadAbortException in the worker; its Catch closes the temp file
                ' and shows no message, so Join below does not wait on this window.
                MyThreadExport.Abort()
                ' The thread is waited for, so that it no longer writes the temp file imported here.
                MyThreadExport.Join()
                MyThreadExport = Nothing

                ' Closing the writer a second time has no effect; the worker's Catch has already
                ' closed it.
                tempTable.Close()
                Dim Cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source =" & cale)
                ' SELECT * takes the columns in header order, which is the order of scols, so the
                ' values go into the matching columns.
                s = "INSERT INTO " & nt & "(" & scols & ")SELECT * FROM [Text;HDR=YES;FMT=Delimited;Database=" & FileIO.SpecialDirectories.Temp & "\].[ProBusiness.txt]"
                Cn.Open()
                Dim Ct As New OleDb.OleDbCommand(s, Cn)
                Ct.ExecuteNonQuery()
                Cn.Close()
                System.IO.File.Delete(FileIO.SpecialDirectories.Temp & "\ProBusiness.txt")
                ' The message and re-enabling happen here only when the run was cut short; a run
                ' that had finished leaves that to its own Finally.
                If Convert.ToInt32(ii.Text) <> Convert.ToInt32(it.Text) Then
                    MessageBox.Show("Export oprit", ii.Text & " inregistrari exportate ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dg.Enabled = True
                    Cursor = Cursors.Default
                End If
            Else
                MyThreadExport.Abort()
                MyThreadExport.Join()
                MyThreadExport = Nothing
                ' sw is closed after Join, so the worker is no longer writing when the file is
                ' flushed and released.
                sw.Close()
                dg.Enabled = True
                Cursor = Cursors.Default
            End If
            Me.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region
#Region "ToolStripComboBox1-Firme Selectate"
    ''' <summary>
    ''' Entry 0 ticks every row, entry 1 unticks every row, and entry 2 opens a new NrFirmeSel
    ''' dialog in p.nrfs.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        If ToolStripComboBox1.SelectedIndex = 0 Then
            Dim j As Integer
            For j = 0 To dg.Rows.Count - 1
                dg.Item(0, j).Value = True
            Next
        End If
        If ToolStripComboBox1.SelectedIndex = 1 Then
            Dim j As Integer
            For j = 0 To dg.Rows.Count - 1
                dg.Item(0, j).Value = False
            Next
        End If
        If ToolStripComboBox1.SelectedIndex = 2 Then
            p.nrfs = New NrFirmeSel
            p.nrfs.ShowDialog()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Prints the sheet shown in wb2 after a Yes answer.
    ''' </summary>
    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        Dim result As DialogResult = MessageBox.Show("Confirmati listarea", "Pro Business Romania 2011", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            wb2.Print()
        End If
    End Sub
    
    Private Sub dg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dg.KeyPress
        'cautare incremental
        Dim i As Integer, cuv As String, lu As Integer
        ' cuv holds the single lowercased key character, so lu is always 1.
        cuv = Char.ToLower(e.KeyChar)
        lu = cuv.Length
        ' The scan starts at the first row of dv for every key and stops at the first name whose
        ' trimmed, lowercased text starts with the key: pressing "B" moves to the first name
        ' starting with "b" or "B". The length test keeps Substring from failing on empty names.
        For i = 0 To dv.Count() - 1
            If dv(i)(2).ToString.Trim.ToLower.Length >= lu And dv(i)(2).ToString.Trim.ToLower.Substring(0, lu) = cuv Then
                BindingSource1.Position = i
                Exit For
            End If
        Next
    End Sub
End Class
