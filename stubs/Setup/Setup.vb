' Stand-in for the newest version's installer, a host program that is not rebuilt: the update
' stand-in server (stubs/update) offers it, and Evvibex runs it when it closes after an update.
' It installs nothing; it says that it ran, with the arguments it was given.
Module Setup
    Sub Main(ByVal args() As String)
        Console.WriteLine("Evvibex setup (stand-in) ran: " & String.Join(" ", args))
    End Sub
End Module
