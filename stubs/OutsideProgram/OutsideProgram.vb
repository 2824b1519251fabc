' Stand-in for the outside programs the main window starts: the database programs (Databases
' menu, paths set in Database Options) and the Rock Classification Wizard (windows\wrwizard.exe).
' They are other programs, not to be had here; this one only says which file it was started as.
Module OutsideProgram
    Sub Main()
        Dim self As String = Reflection.Assembly.GetEntryAssembly().Location
        MsgBox("Stand-in for an outside program, started as:" & vbCrLf & self, MsgBoxStyle.Information, IO.Path.GetFileName(self))
    End Sub
End Module
