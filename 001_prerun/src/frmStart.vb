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
        Dim sCon As String
        Dim sSetFile As String
        Dim myFolder As System.IO.FileInfo
        Dim ds As Data.DataSet
        Dim compacstr As String
        Dim installedCFs() As String
        Dim CFinstalled As Boolean
        Dim compacProc As Process
        Dim myMapi As Microsoft.Win32.RegistryKey

        sPath = New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath
        Dim myFpath As System.IO.FileInfo
        myFpath = New System.IO.FileInfo(sPath)

        Dim fn As String = myFpath.DirectoryName + "\mobyset.dll"

        ds = New Data.DataSet
        ds.ReadXml(fn)
        ' The file must hold a "settings" table with at least one row, or this throws.
        sSetFile = CType(ds.Tables("settings").Rows(0).Item("firstTime"), String)
        ds.Dispose()
        myFolder = New System.IO.FileInfo(sPath)
        sCon = myFolder.DirectoryName + "\solmeto.exe"
        ' Only the exact, case-sensitive text "true" runs the framework check; any other value
        ' starts the main application directly.
        If sSetFile = "true" Then
            CFinstalled = False
            myMapi = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\.NETCompactFramework", False)
            If myMapi IsNot Nothing Then
                installedCFs = myMapi.GetValueNames()
                For i = 0 To installedCFs.GetUpperBound(0)
                    ' Any value name beginning with "3.5" counts as installed; a missing key
                    ' leaves the flag False.
                    If installedCFs(i).StartsWith("3.5") Then
                        CFinstalled = True
                    End If
                Next
            End If
            ' The runtime running this launcher also counts, even without a registry entry.
            compacstr = System.Environment.Version().ToString()
            If compacstr.StartsWith("3.5") Then
                CFinstalled = True
            End If
            If CFinstalled = False Then
                MsgBox("It looks that CF v3.5 is not installed on Your device. " & _
                       "It will be installed now..." & Chr(13) & Chr(10) & _
                       "After that, start application again...", , "Check CF")
                Dim imageFolder As System.IO.FileInfo
                imageFolder = New System.IO.FileInfo(sPath)
                Dim s1 As String = imageFolder.DirectoryName + "\netCFv35.cab"
                ' Only the installer starts here, not the main application, so the user must
                ' launch again afterwards.
                compacProc = Process.Start(s1, "")
            Else
                Process.Start(sCon, "")
            End If
        Else
            Process.Start(sCon, "")
        End If
    End Sub

    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
