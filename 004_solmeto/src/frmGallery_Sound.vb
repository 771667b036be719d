''' <summary>
''' Lists the .mp3 and .wav entries of a location's media list, downloads the one the user picks
''' over HTTP into the device root and plays it through the aygshell sound functions. The
''' constructor fills Sound_list and ListView1 in the same order, so a ListView index is also a
''' Sound_list index. The selection handler stores that index in Actual_Sound_index, and the Play
''' handler downloads and plays that entry. hSound is the open sound handle shared by Play_sound and
''' Stop_sound, and the Play handler stops the previous sound before opening the next. Closing stops
''' playback, deletes the downloaded root copies and, unless the form was opened from the map,
''' re-enables the owner's Timer1.
''' </summary>
Public Class frmGallery_Sound

    Inherits System.Windows.Forms.Form

    Public Actual_Sound_index As Integer
    Public Sound_list As New ArrayList
    Public client_back_image As System.Drawing.Image
    Public remoteFileUrl As String

    ''' <summary>
    ''' Filled by SndOpen in Play_sound and set back to IntPtr.Zero after each stop.
    ''' </summary>
    Private hSound As IntPtr = Nothing
    ''' <summary>
    ''' Passed as SoundScope to SndStop; the note in the Play handler requires it to stay 1.
    ''' </summary>
    Public Const SND_SCOPE_PROCESS As Integer = 1
    ''' <summary>
    ''' Local root path of the last downloaded sound, for example \a.mp3, which Play_sound opens.
    ''' </summary>
    Public Selected_AUDIO_FILE As String
    ''' <summary>
    ''' When False, closing re-enables Timer1 on the owner, which must then be a frmType1.
    ''' </summary>
    Public commingFromMap As Boolean

    Public Declare Function SndOpen Lib "aygshell.dll" (ByVal pszSoundFile As String, ByRef phSound As IntPtr) As IntPtr
    Public Declare Function SndPlayAsync Lib "aygshell.dll" (ByVal hSound As IntPtr, ByVal dwFlags As UInt32) As IntPtr
    Public Declare Function SndClose Lib "aygshell.dll" (ByVal hSound As IntPtr) As IntPtr
    Public Declare Function SndStop Lib "aygshell.dll" (ByVal SoundScope As Integer, ByVal hSound As IntPtr) As IntPtr

    Private Sub frmGallery_Sound_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Stop_sound()

        ' Rebuilds the same root path the Play handler saved to. Entries that were never
        ' downloaded, or files that cannot be deleted, raise exceptions that are ignored, so the
        ' remaining files are still tried.
        For i = 0 To Sound_list.Count - 1
            Try
                IO.File.Delete("\" & IO.Path.GetFileName(Sound_list(i).ToString))
            Catch ex As Exception
            End Try
        Next

        If commingFromMap = False Then
            ' Owner is converted implicitly, so an owner of another type raises
            ' InvalidCastException here.
            Dim frm As frmType1 = Me.Owner
            frm.Timer1.Enabled = True


        End If

    End Sub

    ''' <summary>
    ''' Downloads the selected entry to the root under its file name, so a source ending in
    ''' /media/a.mp3 becomes \a.mp3. It plays the file only if the download succeeded, and a failed
    ''' download leaves the current sound playing.
    ''' </summary>
    Private Sub pb_Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Play.Click

        Beep()

        ' IN THIS CASE SND_SCOPE_PROCESS must be SET TO 1


        If DownloadFile(Sound_list(Actual_Sound_index).ToString, "\" & IO.Path.GetFileName(Sound_list(Actual_Sound_index).ToString)) = True Then

            Selected_AUDIO_FILE = "\" & IO.Path.GetFileName(Sound_list(Actual_Sound_index).ToString)

            ' The previous handle must be closed before Play_sound overwrites hSound, or it would
            ' be lost while still open.
            Stop_sound()
            Play_sound()
        End If

    End Sub

    Private Sub pb_Stop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pb_Stop.Click

        Beep()

        Stop_sound()
    End Sub

    ''' <summary>
    ''' SndOpen fills hSound through its ByRef argument, and SndPlayAsync with flags 0 starts
    ''' playback without waiting for it to end.
    ''' </summary>
    Private Sub Play_sound()

        ' initialization
        hSound = IntPtr.Zero

        ' open and play sound 
        SndOpen(Selected_AUDIO_FILE, hSound)
        SndPlayAsync(hSound, 0)

    End Sub

    ''' <summary>
    ''' Closes the handle, stops sounds in process scope and clears hSound so a later stop or play
    ''' does not reuse the closed handle.
    ''' </summary>
    Private Sub Stop_sound()

        ' stop play sound 
        SndClose(hSound)
        SndStop(SND_SCOPE_PROCESS, hSound)

        hSound = IntPtr.Zero
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        ' When the selection clears, Count is 0 and the last chosen index stays in
        ' Actual_Sound_index.
        If ListView1.SelectedIndices.Count > 0 Then
            Actual_Sound_index = ListView1.SelectedIndices(0)
        End If

    End Sub

    ''' <summary>
    ''' Downloads the background and the play and stop icons from sPath plus gallery_sound/. It then
    ''' keeps only the .mp3 and .wav names from the |-separated
    ''' Media_array_zadnje_prikazane_lokacije, matched case-insensitively, that do not start with
    ''' lowercase tts.
    ''' </summary>
    Public Sub New(ByVal sPath As String, ByVal ID_zadnje_prikazane_lokacije As Integer, ByVal Media_path_zadnje_prikazane_lokacije As String, ByVal Media_array_zadnje_prikazane_lokacije As String, ByVal commingFromMap_old As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.commingFromMap = commingFromMap_old

        'Add any initialization after the InitializeComponent() call.

        Dim Source_back_image = sPath & "gallery_sound/back.jpg"
        Dim Req_back_image As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(Source_back_image), System.Net.HttpWebRequest)
        Dim Res_back_image As System.Net.HttpWebResponse = DirectCast(Req_back_image.GetResponse(), System.Net.HttpWebResponse)
        client_back_image = New System.Drawing.Bitmap(Res_back_image.GetResponseStream())
        Res_back_image.Close()

        Dim icon_stop = sPath & "gallery_sound/navigation_stop.jpg"
        Dim req_stop_image As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(icon_stop), System.Net.HttpWebRequest)
        Dim res_stop_image As System.Net.HttpWebResponse = DirectCast(req_stop_image.GetResponse(), System.Net.HttpWebResponse)
        Dim stop_image As System.Drawing.Image = New System.Drawing.Bitmap(res_stop_image.GetResponseStream())
        res_stop_image.Close()

        Dim icon_play = sPath & "gallery_sound/navigation_play.jpg"
        Dim req_play_image As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(icon_play), System.Net.HttpWebRequest)
        Dim res_play_image As System.Net.HttpWebResponse = DirectCast(req_play_image.GetResponse(), System.Net.HttpWebResponse)
        Dim play_image As System.Drawing.Image = New System.Drawing.Bitmap(res_play_image.GetResponseStream())
        res_play_image.Close()


        PictureBox_back_image.Image = client_back_image

        pb_Stop.Image = stop_image
        pb_Play.Image = play_image

        ' Repaints the downloaded images before the file list is built.
        Refresh()

        Dim mediaFile As IO.FileInfo
        Dim File As String
        Dim Rec_to_show As ListViewItem
        ' list all files of the location
        For Each File In Split(Media_array_zadnje_prikazane_lokacije, "|", -1, CompareMethod.Binary)
            ' Only the file name of each entry is kept and appended to
            ' Media_path_zadnje_prikazane_lokacije, so an entry x/a.mp3 is stored as that path
            ' followed by a.mp3.
            mediaFile = New IO.FileInfo(File)

            If mediaFile.Extension.ToLower = ".mp3" Or mediaFile.Extension.ToLower = ".wav" Then
                If Not mediaFile.Name.StartsWith("tts") Then
                    Sound_list.Add(Media_path_zadnje_prikazane_lokacije & mediaFile.Name)
                    Rec_to_show = New ListViewItem
                    Rec_to_show.Text = mediaFile.Name
                    Me.ListView1.Items.Add(Rec_to_show)
                End If
            End If
        Next

        ' prvo nastavimo na index 0
        Actual_Sound_index = 0
        ' Restores the default cursor after loading and then hides it.
        Cursor.Current = System.Windows.Forms.Cursors.Default
        System.Windows.Forms.Cursor.Hide()
    End Sub

    ''' <summary>
    ''' Saves to the root folder under the file name only, so sources with the same name share one
    ''' local file, which FileMode.Create overwrites. Shows any exception and returns False.
    ''' </summary>
    Private Function DownloadFile(ByVal source_File_url As String, ByVal save_to As String) As Boolean
        Dim req As System.Net.HttpWebRequest = Nothing
        Dim res As System.Net.WebResponse = Nothing
        Dim sr As System.IO.Stream = Nothing
        Dim fs As System.IO.FileStream = Nothing
        ' The bar restarts at 0 for each download.
        Me.pProgress.Value = 0

        Dim Progress As Integer

        Try
            req = System.Net.HttpWebRequest.Create(source_File_url)
            req.KeepAlive = False
            res = req.GetResponse()
            sr = res.GetResponseStream()
            fs = New System.IO.FileStream(save_to, IO.FileMode.Create)
            Progress = 0

            ' Reads 4096 bytes at a time. A ContentLength above Int32.MaxValue makes
            ' Convert.ToInt32 below throw OverflowException, which ends in the Catch and returns
            ' False.
            Dim buffer(4095) As Byte
            Dim read As Integer


            ' A server that does not know the length sends -1; the bar then keeps its maximum.
            If res.ContentLength >= 0 Then Me.pProgress.Maximum = Convert.ToInt32(res.ContentLength)
            ' With ContentLength 10000, the reads are 4096, 4096, 1808 and 0, so the bar shows
            ' 4096, 8192 and 10000, and the last pass writes nothing.
            Do

                read = sr.Read(buffer, 0, buffer.Length)
                Progress += read
                fs.Write(buffer, 0, read)


                ' Clamps the bar when the old maximum is smaller than the data. For example,
                ' Maximum 5000 with reads of 4096 and 4096 shows 4096 and then 5000.
                If Me.pProgress.Value + read <= Me.pProgress.Maximum Then
                    Me.pProgress.Value += read
                Else
                    Me.pProgress.Value = Me.pProgress.Maximum
                End If


            Loop While read <> 0
            ' A body that ends early, say after 6000 of 10000 bytes, counts as a failure, so the
            ' caller does not play it.
            If res.ContentLength >= 0 AndAlso Progress <> res.ContentLength Then
                Throw New IO.IOException("The connection closed after " & Progress & " of " & res.ContentLength & " bytes.")
            End If
            fs.Close()
            res.Close()
            req.Abort()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        Finally
            ' Repeats the closes of the success path and also releases both the file and the
            ' response on failure.
            If fs IsNot Nothing Then fs.Close()
            If res IsNot Nothing Then res.Close()
        End Try
    End Function

End Class
