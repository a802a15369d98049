''' <summary>
''' Entry point that passes the command-line arguments to a NoteView form, then runs it.
''' </summary>
Module Noterrific
    Public Sub Main(ByVal CmdArgs() As String)
        Dim frmMain As New NoteView()
        frmMain.CommandLineArgs = CmdArgs
        Application.Run(frmMain)
    End Sub
End Module
