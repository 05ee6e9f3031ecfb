' Stand-in for Windows Explorer, which is not on this machine. It only prints the arguments it was
' given, such as /select,"<file>".
Module Explorer
    Sub Main(ByVal args() As String)
        Console.WriteLine("explorer.exe " + String.Join(" ", args))
    End Sub
End Module
