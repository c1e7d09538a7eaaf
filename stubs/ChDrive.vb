' Stand-in for the VB run-time's ChDrive, which throws under Mono for the first letter of a
' Linux path ("/"). Where paths have drive letters (Windows) it hands on to the run-time's ChDrive;
' elsewhere there is no drive to change.
Module ChDriveStub
    Public Sub ChDrive(ByVal Drive As String)
        If System.IO.Path.VolumeSeparatorChar = ":"c Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub
End Module
