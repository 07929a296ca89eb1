''' <summary>
''' Stand-in for Process.Start(path) of a written document: it hands the file to the desktop's
''' viewer. Windows does that through its file association; under Mono, Process.Start of a document
''' fails, so on other systems the path goes to xdg-open.
''' </summary>
Public Class Process
    Public Shared Sub Start(ByVal fileName As String)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Global.System.Diagnostics.Process.Start(fileName)
        Else
            Global.System.Diagnostics.Process.Start("xdg-open", """" & fileName.Replace("\", "/") & """")
        End If
    End Sub
End Class
