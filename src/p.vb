''' <summary>
''' The shared state of the program: the database connection and the dialogs that the other forms
''' reach, and the start.
''' </summary>
Public Module p
    Public con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\ProBusiness.mdb")
    Public fc As Cautare
    Public fcEn As CautareEn
    Public nrfs As NrFirmeSel
    Public nrfsEn As NrFirmeSelEn

    Public Sub oc()
        con.Open()
    End Sub

    Public Sub cc()
        con.Close()
    End Sub

    ''' <summary>
    ''' The argument "en" starts the English window, anything else the Romanian one.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        If args.Length > 0 AndAlso args(0) = "en" Then
            Application.Run(ParentEn)
        Else
            Application.Run(ParentRo)
        End If
    End Sub
End Module
