''' <summary>
''' Launches solmeto.exe from this assembly's own folder: on load it resolves that folder, waits one
''' second, starts the program, then exits.
''' </summary>
Public Class LauncherForm
    Public AppPath As String = System.Reflection.Assembly.GetExecutingAssembly().GetName.CodeBase
    Public Shared Sub Main()
        Application.Run(LauncherForm)
    End Sub

    Private Sub LauncherForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LocalPath As String = AppPath
        ' CodeBase gives a file: URI, so Uri.LocalPath converts it to a plain path that FileInfo
        ' can parse.
        If LocalPath IsNot Nothing AndAlso LocalPath.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then
            LocalPath = New Uri(LocalPath).LocalPath
        End If
        Dim FInfo As New System.IO.FileInfo(LocalPath)
        Dim Path As String = FInfo.DirectoryName & "\solmeto.exe"
        System.Threading.Thread.Sleep(1000)
        Process.Start(Path, "")
        System.Windows.Forms.Application.Exit()

    End Sub


End Class
