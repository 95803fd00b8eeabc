' Stand-in for the web browser that an http link is handed to: it does not fetch the page, it only
' writes which link was asked for to the standard output and exits. Mono runs it under the link's
' own name, so its program path is the current folder followed by the link.

''' <summary>
''' Web browser stand-in, run as CurrentFolder/http://host/page.
''' </summary>
Module WebBrowser

    ''' <summary>
    ''' Writes the link (this program's path less the current folder) to the standard output.
    ''' </summary>
    Sub Main()
        Dim sPath As String = Environment.GetCommandLineArgs()(0)
        Console.WriteLine("Web browser: link " & sPath.Substring(Environment.CurrentDirectory.Length + 1))
    End Sub

End Module
