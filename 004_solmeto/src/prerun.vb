Imports System.IO
Imports System.Reflection
Imports solmeto.settings.solmeto.www
Imports Microsoft.Win32
'ovaj dio koda samo provjerava i ucitava koju aplikaciju pokrenuti, ovisno o zadani u mobyset-u
Public Class prerun
    ''' <summary>
    ''' Reads the settings file next to the executable and opens the main form. Application.Run
    ''' blocks until that form closes.
    ''' </summary>
    Public Shared Sub Main()
        Dim instalationPath As String = New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath
        ' FileInfo needs CodeBase to be a plain file path.
        Dim appFile As New FileInfo(instalationPath)
        Dim rootPath As String = appFile.DirectoryName & "\" ' locirani path
        Dim setPath As String = rootPath & "mobyset.dll" ' locirani path od settings fajla
        Dim setDB As New DataSet ' kreiramo set-ove
        ' The settings file is XML despite its extension. ReadXml throws if the file is missing or
        ' malformed.
        setDB.ReadXml(setPath) ' ucitavamo settings file sa fajla
        Dim bigRange, channel, lang, rootP, templateId, tts, app, version, strLightOn As String
        ' Only the first row is read. An empty table or a missing column throws, and a DBNull
        ' value cannot be converted to String.
        Dim strFirstTime As String = setDB.Tables("settings").Rows(0)("firstTime")
        channel = setDB.Tables("settings").Rows(0)("channelName")
        lang = setDB.Tables("settings").Rows(0)("lang")
        bigRange = setDB.Tables("settings").Rows(0)("bigRange")
        rootP = setDB.Tables("settings").Rows(0)("rootPath")
        tts = setDB.Tables("settings").Rows(0)("tts")
        templateId = setDB.Tables("settings").Rows(0)("templateId")
        app = setDB.Tables("settings").Rows(0)("typeOfApp")
        version = setDB.Tables("settings").Rows(0)("version")
        strLightOn = setDB.Tables("settings").Rows(0)("lightOn")
        ' Every value is already held in a String, so the DataSet can be released before the form
        ' starts.
        setDB.Dispose()

        ' Check for which program should we run
        Select Case app
            Case "1"
                Application.Run(New frmType1(lang, bigRange, rootP, strFirstTime, channel, tts, templateId, version, strLightOn))
            Case "2"
            Case Else
                Application.Run(New frmType1(lang, bigRange, rootP, strFirstTime, channel, tts, templateId, version, strLightOn))
        End Select
        'finish of type check
    End Sub
End Class
