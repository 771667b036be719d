' Reads a firstTime flag from the XML file mobyset.dll beside the executable, then starts
' solmeto.exe from the same folder. On a first run it first checks for Compact Framework 3.5, in
' the registry value names and in the running runtime version. If neither shows 3.5, it warns the
' user and opens netCFv35.cab instead.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Public Class frmStart

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Shared Sub main()
        Dim sPath As String
        Dim sSolmeto As String
        Dim sFirstTime As String
        Dim myFolder As System.IO.FileInfo
        Dim ds As Data.DataSet
        Dim runtimeVersion As String
        Dim installedCFs() As String
        Dim CFinstalled As Boolean
        Dim cfKey As Microsoft.Win32.RegistryKey

        ' CodeBase is a URI, so Uri.LocalPath turns it into a file-system path whose directory
        ' locates the sibling files.
        sPath = New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath
        Dim myFpath As System.IO.FileInfo
        myFpath = New System.IO.FileInfo(sPath)

        Dim fn As String = myFpath.DirectoryName + "\mobyset.dll"

        ds = New Data.DataSet
        ds.ReadXml(fn)
        ' Only the first row of the "settings" table is read. The comparison below is
        ' case-sensitive, so only the exact text "true" triggers the check.
        sFirstTime = CType(ds.Tables("settings").Rows(0).Item("firstTime"), String)
        ds.Dispose()
        myFolder = New System.IO.FileInfo(sPath)
        sSolmeto = myFolder.DirectoryName + "\solmeto.exe"
        If sFirstTime = "true" Then
            CFinstalled = False
            cfKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\.NETCompactFramework", False)
            If cfKey IsNot Nothing Then
                installedCFs = cfKey.GetValueNames()
                ' One value name starting with "3.5" is enough. The loop keeps going but cannot
                ' reset the flag.
                For i = 0 To installedCFs.GetUpperBound(0)
                    If installedCFs(i).StartsWith("3.5") Then
                        CFinstalled = True
                    End If
                Next
            End If
            runtimeVersion = System.Environment.Version().ToString()
            If runtimeVersion.StartsWith("3.5") Then
                CFinstalled = True
            End If
            If CFinstalled = False Then
                MsgBox("It looks that CF v3.5 is not installed on Your device. " & _
                       "It will be installed now..." & Chr(13) & Chr(10) & _
                       "After that, start application again...", , "Check CF")
                Dim cabFolder As System.IO.FileInfo
                cabFolder = New System.IO.FileInfo(sPath)
                Dim sCab As String = cabFolder.DirectoryName + "\netCFv35.cab"
                ' solmeto.exe is not started on this path, which is why the message asks the user
                ' to start the application again after installing.
                Process.Start(sCab, "")
            Else
                Process.Start(sSolmeto, "")
            End If
        Else
            Process.Start(sSolmeto, "")
        End If
    End Sub

    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
