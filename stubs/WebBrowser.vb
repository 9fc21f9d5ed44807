' Stand-in for the WebBrowser control and the printer, which Mono (whose WebBrowser has no engine
' and no Print) and this machine lack. It shows nothing, as Mono's own control shows nothing;
' Navigate keeps the page it is given, and Print prints that page by copying it, as it is, to
' print.htm in the temp folder, which stands for the printed sheet.
Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Private page As String

        Public Property Url As Uri

        Public Property ScrollBarsEnabled As Boolean = True

        Public Sub Navigate(ByVal urlString As String)
            page = urlString
        End Sub

        Public Sub Print()
            If page Is Nothing Then Return
            IO.File.Copy(page, IO.Path.Combine(FileIO.SpecialDirectories.Temp, "print.htm"), True)
        End Sub
    End Class
End Namespace
