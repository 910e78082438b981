''' <summary>
''' Starts the program by running a message loop on a new frmMain until it closes.
''' </summary>
Module mdlMain
    Sub Main()
        Application.Run(New frmMain)
    End Sub
End Module
