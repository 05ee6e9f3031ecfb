' Stand-in for Windows' regsvr32.exe, which registers and unregisters COM servers and is not on
' this machine. It only prints the arguments it was given.
Module Regsvr32
    Sub Main(ByVal args() As String)
        Console.WriteLine("regsvr32.exe " + String.Join(" ", args))
    End Sub
End Module
