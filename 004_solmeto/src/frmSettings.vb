' Lets the user pick an interface language, a public or private channel, a display template and
' two on/off options, then writes them into the first row of the "settings" table of an XML
' settings file. The constructor stores the file paths, language number and origin flag that Load
' needs. Load fills the labels from a phrase table in the other XML file and fills the channel
' list from the settings service. Selecting a channel calls getDesignList, which fills the
' template list. Saving asks the service for the channel's app type and root path, rewrites the
' file, and then either starts res.exe beside the executable and exits, or just closes.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel

Public Class frmSettings

    '###   GLOBALS
    Public xmlFileUrl As String
    Public xmlFileUrlSet As String
    ''' <summary>
    ''' Phrase table: Load looks up rows of "lgui" by the "phraze" column and reads the column named
    ''' "lang_" plus the current language number.
    ''' </summary>
    Public dsTrans As New DataSet
    Public dsSet As New DataSet

    Public lang As String
    Public selectedIndexLang As String
    Public lbl_restart As String
    Public lbl_closeNow As String
    ''' <summary>
    ''' Saved template id, read in Load before the channel selection fires getDesignList, which uses
    ''' it to preselect a template.
    ''' </summary>
    Public templateId As String

    Public ttsSet As Boolean
    Public lightOn As Boolean

    Public lbl_noChannel As String
    Public channelOk As String
    Public channelNotOk As String

    ''' <summary>
    ''' Local path of the running assembly; btnSave takes its directory to find res.exe.
    ''' </summary>
    Public AppPath As String = New Uri([Assembly].GetExecutingAssembly().GetName().CodeBase).LocalPath

    Public commingFromMap As Boolean

    Private Sub frmSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' When the form was not opened from the map, its owner must be a frmType1, and that form's
        ' timer is restarted here. After Yes to the restart, Application.Exit may already have
        ' closed the owner, and then there is nothing to restart.
        If commingFromMap = False AndAlso Me.Owner IsNot Nothing Then

            Dim newcall As frmType1 = CType(Me.Owner, frmType1)
            newcall.Timer1.Enabled = True

        End If


    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        dsTrans.ReadXml(xmlFileUrl)

        '###   LABELS
        Dim foundRows() As DataRow

        '###   CB JEZICI
        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_menuLanguages'"))
        ' Each lookup takes the first matching row, so a phrase missing from the file raises an
        ' index error here.
        lblLang.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_langAvail'"))
        Dim lang_avail As String
        lang_avail = foundRows(0).Item("lang_" + lang)

        ' The available languages come as one comma-separated phrase, and item ids are 1-based
        ' positions: "A,B,C" gives ids 1, 2 and 3.
        Dim tempArray As ArrayList = New ArrayList(lang_avail.Split(","))
        Dim language As cmb_Item
        Dim i As Integer
        For i = 0 To tempArray.Count - 1

            language = New cmb_Item
            language.text = tempArray(i)
            language.id = i + 1

            cbLang.Items.Add(language)


        Next
        ' lang must be a number that matches that list's order, so lang "2" selects index 1, the
        ' second name.
        cbLang.SelectedIndex = CDbl(lang) - 1

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_check'"))
        btnCheck.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_choosePublic'"))
        lblChoosePublic.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_enterChannel'"))
        lbl_enterChannel.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_GUI'"))
        lbl_GUI.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_autoTTS'"))
        cbTTS.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_btnSave'"))
        btnSave.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_pleaseNote'"))
        lblNote.Text = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_lightOn'"))
        cbLight.Text = foundRows(0).Item("lang_" + lang)

        ' Repaints so the translated labels show before the settings-service calls below.
        Me.Refresh()

        dsSet.ReadXml(xmlFileUrlSet)

        Dim publicChannel As String = dsSet.Tables("settings").Rows(0).Item("channelName")
        templateId = dsSet.Tables("settings").Rows(0).Item("templateId")
        ttsSet = dsSet.Tables("settings").Rows(0).Item("tts")
        lightOn = dsSet.Tables("settings").Rows(0).Item("lightOn")

        Dim moby As New solmeto.settings.solmeto.www.settings
        Dim ds As DataSet = moby.publicChannels()
        Dim publicRow As DataRow

        Dim mode As Integer = -1
        Dim c As Integer = 0

        ' Each row gives the id in column 0 and the name in column 1; mode records the index of
        ' the row whose name equals the saved channel.
        For Each publicRow In ds.Tables(0).Rows

            Dim myItem As New cmb_Item
            myItem.text = publicRow(1).ToString
            If publicRow(1).ToString = publicChannel.ToString Then
                mode = c
            End If
            myItem.id = publicRow(0)
            cb_publicChannel.Items.Add(myItem)
            c = c + 1

        Next

        ' A saved channel that is not in the public list is appended as a private one at index c,
        ' the count so far. With three public rows and no match, it lands at index 3.
        If mode = -1 Then

            Dim myItem As New cmb_Item
            myItem.id = moby.checkPrivateChannel(publicChannel)
            myItem.text = publicChannel
            cb_publicChannel.Items.Add(myItem)

            mode = c
        End If

        ' Setting the index raises SelectedIndexChanged, which clears the typed code and loads the
        ' templates for this channel. templateId must already be set above for the right template
        ' to be preselected.
        cb_publicChannel.SelectedIndex = (mode)

        ds.Dispose()
        moby.Dispose()

        ' TTS
        cbTTS.Checked = ttsSet
        cbLight.Checked = lightOn

        '###   LABELS
        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_restart'"))
        lbl_restart = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_noChannel'"))
        lbl_noChannel = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_channelOk'"))
        channelOk = foundRows(0).Item("lang_" + lang)

        foundRows = (dsTrans.Tables("lgui").Select("phraze='lbl_channelNotOk'"))
        channelNotOk = foundRows(0).Item("lang_" + lang)

        '   MEMORY
        foundRows = Nothing

        ' Both sets are released at the end of Load, so btnSave reads the settings file anew
        ' instead of reusing dsSet.
        dsSet.Dispose()
        dsTrans.Dispose()

        Cursor.Current = Cursors.Default
        Cursor.Hide()

    End Sub
    ''' <summary>
    ''' Load reads these values, so they must be set here before the form is shown.
    ''' </summary>
    Sub New(ByVal xmlFileUrl_old As String, ByVal xmlFileUrlSet_old As String, ByVal lang_old As String, ByVal commingFromMap_old As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        xmlFileUrl = xmlFileUrl_old
        xmlFileUrlSet = xmlFileUrlSet_old
        lang = lang_old
        commingFromMap = commingFromMap_old

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        ' The saved language id is the 1-based position in the list, the same number Load later
        ' turns back into an index.
        Dim selectedLang As cmb_Item = CType(cbLang.Items(cbLang.SelectedIndex), cmb_Item)

        Dim langSolmeto As String = selectedLang.id.ToString

        Dim channelName As String = ""

        ' A typed code is used only if the service recognizes it with a nonzero id. Otherwise the
        ' channel selected in the list is saved, with no message to the user.
        If Me.txtEnterCode.Text <> "" Then

            Dim mobyChannel As Integer
            Dim moby As New solmeto.settings.solmeto.www.settings()
            mobyChannel = moby.checkPrivateChannel(Me.txtEnterCode.Text)
            moby.Dispose()

            If mobyChannel Then
                channelName = Me.txtEnterCode.Text
            Else
                Dim selected_Channel As cmb_Item = CType(cb_publicChannel.Items(cb_publicChannel.SelectedIndex), cmb_Item)
                channelName = selected_Channel.text

            End If

        Else
            Dim selected_Channel As cmb_Item = CType(cb_publicChannel.Items(cb_publicChannel.SelectedIndex), cmb_Item)
            channelName = selected_Channel.text

        End If


        ' The template id comes from the list that getDesignList last filled, for either the
        ' selected channel or a checked code.
        Dim selected_Template As cmb_Item = CType(cb_GUI.Items(cb_GUI.SelectedIndex), cmb_Item)
        Dim templateNo As String = selected_Template.id.ToString

        Dim tts As String

        ' tts is stored as "1" or "0" and lightOn as "true" or "false"; Load reads both back
        ' through implicit conversion to Boolean.
        If cbTTS.Checked = True Then
            tts = "1"
        Else
            tts = "0"
        End If

        Dim lightOn As String

        If cbLight.Checked = True Then
            lightOn = "true"
        Else
            lightOn = "false"
        End If

        Dim moby3 As New solmeto.settings.solmeto.www.settings()
        ' App type and root path depend on the final channel name, so they are looked up only
        ' after the channel choice is settled.
        Dim typeOfApp As String = moby3.checkTypeOfApp(channelName)
        Dim rootPath As String = moby3.checkRootPath(channelName)
        moby3.Dispose()

        Dim ds_new As New DataSet

        ds_new.ReadXml(xmlFileUrlSet)

        ' Only these columns of the first settings row change; every other value read from the
        ' file is written back as it was.
        ds_new.Tables("settings").Rows(0).Item("channelName") = channelName
        ds_new.Tables("settings").Rows(0).Item("lang") = langSolmeto
        ds_new.Tables("settings").Rows(0).Item("templateId") = templateNo
        ds_new.Tables("settings").Rows(0).Item("tts") = tts
        ds_new.Tables("settings").Rows(0).Item("lightOn") = lightOn
        ds_new.Tables("settings").Rows(0).Item("typeOfApp") = typeOfApp
        ds_new.Tables("settings").Rows(0).Item("rootPath") = rootPath

        ds_new.WriteXml(xmlFileUrlSet)
        ds_new.Dispose()

        Cursor.Current = Cursors.Default
        Cursor.Hide()

        ' No is the default button. Yes starts res.exe from the executable's folder and ends the
        ' application, while No just closes this form.
        If MessageBox.Show(lbl_restart, "Solmeto", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            Dim myPath As String = New FileInfo(AppPath).DirectoryName
            Dim pathExe As String = myPath + "\res.exe"

            Process.Start(pathExe, "")
            Application.Exit()

        Else

            Me.Close()
        End If


    End Sub

    Private Sub cb_publicChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_publicChannel.SelectedIndexChanged

        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        ' Clearing the code makes btnSave use this list selection rather than a private channel
        ' typed earlier.
        txtEnterCode.Text = ""

        Dim selected_Channel As cmb_Item = CType(cb_publicChannel.Items(cb_publicChannel.SelectedIndex), cmb_Item)

        getDesignList(selected_Channel.id.ToString)

        Cursor.Current = Cursors.Default
        Cursor.Hide()

    End Sub

    ''' <summary>
    ''' Checks the typed code against the service without saving anything. On success the template
    ''' list is reloaded for the private channel's id, while the channel list keeps its current
    ''' selection.
    ''' </summary>
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click

        If Me.txtEnterCode.Text = "" Then
            MsgBox(lbl_noChannel)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        Dim moby2 As New solmeto.settings.solmeto.www.settings()
        Dim mobyChannel As Integer
        mobyChannel = moby2.checkPrivateChannel(Me.txtEnterCode.Text)

        ' Zero from checkPrivateChannel means the code was not recognized.
        If mobyChannel = 0 Then
            Cursor.Current = Cursors.Default
            Cursor.Hide()
            MsgBox(channelNotOk)
            moby2.Dispose()
            Exit Sub

        End If

        getDesignList(mobyChannel.ToString)
        Cursor.Current = Cursors.Default
        Cursor.Hide()

        MsgBox(channelOk)

        moby2.Dispose()

    End Sub

    ''' <summary>
    ''' Refills the template list for a channel id from the service, whose rows give the template id
    ''' in column 0 and the name in column 1. mode starts at 0, so when nothing matches the first
    ''' template is selected. For example, templateId "5" with row ids 3, 5 and 7 gives index 1.
    ''' </summary>
    Sub getDesignList(ByVal idKanala As String)

        Dim moby As New solmeto.settings.solmeto.www.settings
        Dim ds As DataSet = moby.templates(idKanala)
        Dim templateRow As DataRow

        Dim mode As Integer = 0
        Dim c As Integer = 0

        cb_GUI.Items.Clear()

        For Each templateRow In ds.Tables(0).Rows

            Dim myItem As New cmb_Item
            myItem.text = templateRow(1).ToString
            myItem.id = templateRow(0)

            If templateRow(0).ToString = templateId.ToString Then
                mode = c
            End If

            cb_GUI.Items.Add(myItem)
            c = c + 1

        Next

        cb_GUI.SelectedIndex = (mode)

        ds.Dispose()
        moby.Dispose()

    End Sub
End Class
