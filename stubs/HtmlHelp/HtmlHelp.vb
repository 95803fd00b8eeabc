' Stand-in for hh.exe, the Windows HTML Help viewer: it does not render the help file, it only
' writes which help file was asked for to the standard output and exits.

''' <summary>
''' hh.exe stand-in: hh.exe helpfile.
''' </summary>
Module HtmlHelp

    ''' <summary>
    ''' Writes the help file named on the command line to the standard output.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Console.WriteLine("hh.exe: help file " & String.Join(" ", args))
    End Sub

End Module
