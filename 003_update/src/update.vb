Imports System.Reflection
Imports System.IO
Imports System.Net
Imports System.ComponentModel


Partial Public Class update
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The assembly's CodeBase URI is turned into an ordinary file path, and its folder is the base
    ''' for every local file this form reads, writes or starts.
    ''' </summary>
    Public AppPath As String = New Uri(Assembly.GetExecutingAssembly.GetName().CodeBase).LocalPath
    ''' <summary>
    ''' This file and mobyset.dll are read with DataSet.ReadXml, so they must hold XML despite the
    ''' extension.
    ''' </summary>
    Public xmlLanUrlSet As String = (New FileInfo(AppPath)).DirectoryName & "\lgui.dll"
    Public xmlFileUrlSet As String = (New FileInfo(AppPath)).DirectoryName & "\mobyset.dll"
    Public updatePath As String = "http://downloads.example/mobile/update/"

    Public lang As String
    Public installedVersion As String
    ''' <summary>
    ''' This holds a process id; zero means no process was passed on the command line, so none is
    ''' killed.
    ''' </summary>
    Public idPoziv As Integer = 0

    Dim lblText As String

    ''' <summary>
    ''' Main reads the language code and installed version from the first "settings" row. It then
    ''' looks up the wait text in the column named "lang_" plus that code, for example "lang_en"
    ''' when lang is "en". These values go to the form before the message loop starts.
    ''' </summary>
    Public Shared Sub Main(ByVal cmdArgs As String())
        Dim AppPath As String = New Uri(Assembly.GetExecutingAssembly.GetName().CodeBase).LocalPath
        Dim xmlLanUrlSet As String = (New FileInfo(AppPath)).DirectoryName & "\lgui.dll"
        Dim xmlFileUrlSet As String = (New FileInfo(AppPath)).DirectoryName & "\mobyset.dll"
        Dim args, lang, lblText, verzija As String

        args = ""
        If (cmdArgs.Length > 0) Then
            args = cmdArgs(0)
        End If

        Dim ds_settings As New DataSet()
        Dim ds_lang As DataSet

        ds_settings.ReadXml(xmlFileUrlSet)
        lang = ds_settings.Tables("settings").Rows(0).Item("lang")
        verzija = ds_settings.Tables("settings").Rows(0).Item("version")
        ds_settings.Dispose()

        '' ---------------------
        ds_lang = New DataSet()

        ds_lang.ReadXml(xmlLanUrlSet)

        Dim rows As DataRow() = ds_lang.Tables("lgui").Select("phraze='lbl_plsWaitConn'")
        lblText = rows(0).Item("lang_" & lang)

        ds_lang.Dispose()

        Application.Run(New update(args, lang, lblText, verzija))
    End Sub


    Public Sub New(ByVal args As String, ByVal lan As String, ByVal lblTex As String, ByVal verzija As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This converts the text to Integer implicitly, so a non-numeric first argument throws
        ' here.
        If args <> "" Then idPoziv = args
        lang = lan
        lblText = lblTex
        installedVersion = verzija
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim Url As String = "http://downloads.example/mobile/updateing.jpg"

            Dim objRequest As HttpWebRequest = CType(HttpWebRequest.Create(Url), HttpWebRequest)
            Dim oImage As Image
            Using objResponse As HttpWebResponse = CType(objRequest.GetResponse(), HttpWebResponse)
                oImage = New Bitmap(objResponse.GetResponseStream)
            End Using

            PictureBox_back_image.Image = oImage

            lbl_update.Text = lblText


            Me.Refresh()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' The timer is started only after loading, so the form can be shown before the blocking
        ' update work begins in Timer1_Tick.
        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turning the timer off first makes the whole update run once, not on every interval.
        Timer1.Enabled = False
        Dim downOK As Boolean = True
        Dim ds_lang As New DataSet()
        ds_lang.ReadXml(xmlLanUrlSet)

        Dim rows As DataRow() = ds_lang.Tables("lgui").Select("phraze='lbl_plsWaitConn'")

        lbl_update.Text = rows(0).Item("lang_" & lang)
        ' The work below runs on the UI thread without returning to the message loop, so each
        ' Refresh is what repaints the label.
        Me.Refresh()
        If idPoziv <> 0 Then
            ' The process named by the id passed at startup is ended before any file in the folder
            ' is replaced. GetProcessById throws if no process has that id.
            Dim callingProcess As Process = System.Diagnostics.Process.GetProcessById(idPoziv)
            callingProcess.Kill()
        End If


        '' dohvati datoteku sa liste
        rows = ds_lang.Tables("lgui").Select("phraze='lbl_downloadingFile'")
        Dim dwload_lan As String = rows(0).Item("lang_" & lang)
        Dim lista As String
        Dim listService As New settings.settings

        lista = listService.getUpdate(installedVersion)
        listService.Dispose()


        ' The list is split on ";". A trailing or doubled separator yields empty entries, which
        ' are skipped, but they still count in the total. For "a.dll;b.dll;" the label shows "1/3"
        ' and "2/3".
        Dim arrayLista As ArrayList = New ArrayList(lista.Split(";"c))

        For I As Integer = 0 To arrayLista.Count - 1
            If arrayLista(I) <> "" Then

                '' download one by one
                Dim request As HttpWebRequest = Nothing
                Dim response As HttpWebResponse = Nothing
                Dim outputstream As Stream = Nothing
                Dim writestream As FileStream = Nothing
                Dim updateURL As String = updatePath & arrayLista(I)
                Dim LocalPath As String = (New FileInfo(AppPath)).DirectoryName & "\" & arrayLista(I)

                pb1.Value = 0

                Try
                    ' A name such as "..\x.exe" resolves outside the program folder, so an
                    ' IOException is thrown. That file is then reported and skipped, and the rest
                    ' of the list is still processed.
                    If Not IsInsideFolder((New FileInfo(AppPath)).DirectoryName, LocalPath) Then
                        Throw New IOException("File name outside the application folder: " & arrayLista(I).ToString())
                    End If

                    'get the file first
                    Dim fileI As String = arrayLista(I)
                    ' Names longer than 15 characters are shortened to the first 6 and last 7
                    ' characters. For example, "abcdefghijklmnopqrst" becomes "abcdef...nopqrst".
                    If (Len(fileI) > 15) Then
                        fileI = fileI.Substring(0, 6) & "..." & fileI.Substring(Len(fileI) - 7, 7)
                    End If

                    lbl_update.Text = (dwload_lan & " " & (I + 1) & "/" & arrayLista.Count & " (" & fileI & ")")
                    Me.Refresh()

                    request = CType(WebRequest.Create(updateURL), HttpWebRequest)
                    request.Method = "GET"

                    response = CType(request.GetResponse(), HttpWebResponse)

                    outputstream = response.GetResponseStream()

                    'finally write the stream
                    Dim length As Long = response.ContentLength

                    ' written beside the program file, which is replaced only once the whole file has come
                    writestream = New FileStream(LocalPath & ".new", FileMode.Create)

                    Dim bytesize As Integer
                    ' The array has 4097 elements, but each read asks for at most 4096 bytes.
                    Dim readarray(4096) As Byte
                    bytesize = outputstream.Read(readarray, 0, 4096)

                    While bytesize > 0
                        writestream.Write(readarray, 0, bytesize)
                        bytesize = outputstream.Read(readarray, 0, 4096)

                        If length > 0 AndAlso pb1.Maximum > pb1.Value Then
                            ' This is a floating-point ratio rounded to Integer. With 2048 of 8192
                            ' bytes and Maximum 100, it gives 25. It is skipped when ContentLength
                            ' is unknown (-1) or once the bar is full.
                            pb1.Value = CType(writestream.Length() / length * pb1.Maximum, Integer)
                        End If
                    End While
                    ' A ContentLength of -1 skips this check. Otherwise a short download throws
                    ' before the old file is touched.
                    If length >= 0 AndAlso writestream.Length <> length Then
                        Throw New IOException("The connection closed after " & writestream.Length & " of " & length & " bytes.")
                    End If
                    writestream.Close()
                    ' The old file is deleted first, because File.Move will not overwrite an
                    ' existing target.
                    File.Delete(LocalPath)
                    File.Move(LocalPath & ".new", LocalPath)
                Catch ex As Exception
                    rows = ds_lang.Tables("lgui").Select("phraze='lbl_downFail'")
                    downOK = False
                    ' A failure in one file clears downOK, but the loop goes on with the next
                    ' file.
                    MessageBox.Show(ex.Message, rows(0).Item("lang_" & lang))
                Finally
                    If response IsNot Nothing Then response.Close()
                    If outputstream IsNot Nothing Then outputstream.Close()
                    If writestream IsNot Nothing Then
                        writestream.Close()
                        ' After a successful move the ".new" file no longer exists and File.Delete
                        ' does nothing. After a failure it removes the partial download.
                        File.Delete(LocalPath & ".new")
                    End If
                End Try
            End If
        Next


        rows = ds_lang.Tables("lgui").Select("phraze='lbl_downFail'")
        ' The failure text is the default final message and is replaced only when every file
        ' succeeded.
        Dim zavrs_lan As String = rows(0).Item("lang_" & lang)

        If downOK Then

            rows = ds_lang.Tables("lgui").Select("phraze='lbl_plsWaitUpdate'")
            lbl_update.Text = rows(0).Item("lang_" & lang)
            Me.Refresh()

            Dim versionService As New settings.settings
            Dim version_i As String = versionService.getVersion()
            versionService.Dispose()

            Dim ds_settings As New DataSet()
            ds_settings.ReadXml(xmlFileUrlSet)

            ' The stored version is updated only when all downloads succeeded. The value comes
            ' from getVersion, not from the list that was downloaded.
            ds_settings.Tables("settings").Rows(0).Item("version") = version_i

            ds_settings.WriteXml(xmlFileUrlSet)

            ds_settings.Dispose()

            rows = ds_lang.Tables("lgui").Select("phraze='lbl_updateFinish'")
            zavrs_lan = rows(0).Item("lang_" & lang)
            Me.Refresh()
        End If

        lbl_update.Text = zavrs_lan
        Me.Refresh()

        ds_lang.Dispose()

        Dim xmlsolmeto As String = (New FileInfo(AppPath)).DirectoryName & "\solmeto.exe"
        ' solmeto.exe in the program folder is started whether the update succeeded or not, and
        ' then this application exits.
        Process.Start(xmlsolmeto, "")

        Application.Exit()

    End Sub

    Private Shared Function IsInsideFolder(ByVal baseDir As String, ByVal candidate As String) As Boolean
        Dim root As String = Path.GetFullPath(baseDir)
        ' Adding the trailing separator stops a sibling folder such as "C:\app2" from matching the
        ' root "C:\app".
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar
        End If
        ' GetFullPath resolves ".." segments before the prefix test, which ignores letter case.
        Dim full As String = Path.GetFullPath(candidate)
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
