' Stand-in for the device's browser (iexplore.exe), which the registration dialog's shop link
' starts: it prints the address it was given.
Module iexplore
    Sub Main(ByVal args() As String)
        System.Console.WriteLine("iexplore: " & String.Join(" ", args))
    End Sub
End Module
