Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Runs the windows for the tests on one thread of their own, on a database made from the
''' program's schema script and firms.sql, and answers the dialogs and message boxes they open.
''' </summary>
Public Module Ui
    Private marshal As Control
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "pbr-tests-" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' The default instances of the windows, which are kept per thread: read them in Run only.
    ''' </summary>
    Public ReadOnly Property Ro As ParentRo
        Get
            Return My.MyProject.Forms.ParentRo
        End Get
    End Property

    Public ReadOnly Property En As ParentEn
        Get
            Return My.MyProject.Forms.ParentEn
        End Get
    End Property

    Private Sub Start()
        Directory.CreateDirectory(Folder)
        ' Mono's file dialog opens in the desktop folder when the program's salvari folder is missing (the
        ' test host's) and the folder it last used is gone, and its Save button refuses any name if that is missing too.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Dim database = Path.Combine(Folder, "ProBusiness.mdb")
        Using con As New SqliteConnection("Data Source=" & database)
            con.Open()
            For Each script In {"ProBusiness.sql", "firms.sql"}
                Using command As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, script)), con)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 marshal = New Control()
                                 marshal.CreateControl()
                                 ' Each window opens its own connection in its Load.
                                 p.con = Connection(database)
                                 Ro.Show()
                                 p.con = Connection(database)
                                 En.Show()
                                 ready.Set()
                                 Application.Run()
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>
    ''' A Jet connection to the file, of the program's own OleDb type.
    ''' </summary>
    Public Function Connection(ByVal file As String) As Object
        Return Activator.CreateInstance(GetType(p).GetField("con").FieldType, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
    End Function

    ''' <summary>
    ''' Runs act on the windows' thread. Each message box that opens meanwhile is closed and its
    ''' text returned, or answered with the button named answer; each other modal form is handed to
    ''' onDialog.
    ''' </summary>
    Public Function Run(ByVal act As Action, Optional ByVal onDialog As Action(Of Form) = Nothing, Optional ByVal answer As String = Nothing) As List(Of String)
        SyncLock Folder
            If marshal Is Nothing Then Start()
        End SyncLock
        Dim messages As New List(Of String)
        Dim failure As Exception = Nothing
        marshal.Invoke(Sub()
                           Dim seen As New HashSet(Of Form)
                           Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                           AddHandler timer.Tick, Sub()
                                                      For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                                          If seen.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                                          seen.Add(f)
                                                          Dim dialog = f
                                                          ' Answered after this tick, so that the timer goes on for what the answer opens.
                                                          f.BeginInvoke(New MethodInvoker(Sub()
                                                                                              Try
                                                                                                  If dialog.GetType.Name = "MessageBoxForm" Then
                                                                                                      messages.Add(dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
                                                                                                      Dim button = Descendants(dialog).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer)
                                                                                                      If button Is Nothing Then dialog.Close() Else button.PerformClick()
                                                                                                  ElseIf onDialog IsNot Nothing Then
                                                                                                      onDialog(dialog)
                                                                                                  Else
                                                                                                      dialog.Close()
                                                                                                  End If
                                                                                              Catch ex As Exception
                                                                                                  failure = ex
                                                                                                  dialog.Close()
                                                                                              End Try
                                                                                          End Sub))
                                                      Next
                                                  End Sub
                           timer.Start()
                           Try
                               act()
                           Catch ex As Exception
                               failure = ex
                           Finally
                               timer.Stop()
                           End Try
                       End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return messages
    End Function

    ''' <summary>
    ''' Calls a private member of a form, as its own events do.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>
    ''' Ticks the firms in the whole list of one window, sets the fields that ToolStripButton8 sets
    ''' (name, value, ...) and runs the export method; returns the messages it shows.
    ''' </summary>
    Public Function Export(ByVal english As Boolean, ByVal method As String, ByVal firms() As String, ParamArray fields() As String) As List(Of String)
        Return Run(Sub()
                       Dim window As Form = If(english, CType(En, Form), Ro)
                       Dim grid = If(english, En.dg, Ro.dg)
                       CallPrivate(window, "ToolStripButton16_Click", window, EventArgs.Empty)
                       Tick(grid, firms)
                       For i = 0 To fields.Length - 1 Step 2
                           SetField(window, fields(i), fields(i + 1))
                       Next
                       ' The export runs on a thread of its own, as ToolStripButton8 starts it; its last
                       ' steps come back to this thread when the thread ends.
                       Dim worker As New Thread(Sub() CallPrivate(window, method))
                       worker.Start()
                       Do While worker.IsAlive
                           Application.DoEvents()
                       Loop
                       Application.DoEvents()
                   End Sub)
    End Function

    ''' <summary>
    ''' The sheet of the current firm, as UmpleLista last wrote it.
    ''' </summary>
    Public Function Sheet() As String
        Return File.ReadAllText(Path.Combine(FileIO.SpecialDirectories.Temp, "file.htm"))
    End Function

    ''' <summary>
    ''' The names of the firms the grid of a window lists, in its order.
    ''' </summary>
    Public Function Names(ByVal grid As DataGridView) As String()
        Return Enumerable.Range(0, grid.Rows.Count).Select(Function(j) CStr(grid.Item(2, j).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Ticks exactly the rows of the grid with the given names.
    ''' </summary>
    Public Sub Tick(ByVal grid As DataGridView, ParamArray names() As String)
        For j = 0 To grid.Rows.Count - 1
            grid.Item(0, j).Value = names.Contains(CStr(grid.Item(2, j).Value))
        Next
    End Sub

    ''' <summary>
    ''' Answers a save dialog with the file name, as a user types it and presses Save.
    ''' </summary>
    Public Sub SaveAs(ByVal dialog As Form, ByVal file As String)
        Dim all = Descendants(dialog)
        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
    End Sub

    Private Function Descendants(ByVal parent As Control) As List(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c))).ToList()
    End Function
End Module
