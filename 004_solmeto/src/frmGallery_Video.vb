''' <summary>
''' Lists the .mpg, .mpeg and .wmv entries of a location's media list, downloads the one the user
''' selects over HTTP into the device root and hands that copy to wmplayer through Process.Start.
''' The constructor fills Video_list and ListView1 in the same order, so the index that the
''' selection handler stores in Actual_Video_index picks the matching Video_list entry in the Play
''' handler. Closing deletes the downloaded root copies and, unless the form was opened from the
''' map, re-enables Timer1 on the owning frmType1.
''' </summary>
Public Class frmGallery_Video

    Inherits System.Windows.Forms.Form

    Public Actual_Video_index As Integer
    Public Video_list As New ArrayList
    Public client_back_image As System.Drawing.Image
    Public remoteFileUrl As String
    Public Selected_VIDEO_FILE As String
    ''' <summary>
    ''' When False, the owner must be a frmType1, since closing converts Owner to that type.
    ''' </summary>
    Public commingFromMap As Boolean

    Private Sub frmGallery_Video_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' delete all video gallery files from device
        For i = 0 To Video_list.Count - 1
            Try
                ' Uses the same root path as the Play handler. Files that are missing or cannot be
                ' deleted throw and are skipped.
                IO.File.Delete("\" & IO.Path.GetFileName(Video_list(i).ToString))
            Catch ex As Exception
            End Try
        Next

        If commingFromMap = False Then
            Dim frm As frmType1 = Me.Owner
            frm.Timer1.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Downloads the selected entry to the root under its file name and starts wmplayer on it only
    ''' if the download succeeded. The form does not wait for the player to finish.
    ''' </summary>
    Private Sub pb_Play_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Play.Click

        Beep()

        If DownloadFile(Video_list(Actual_Video_index).ToString, "\" & IO.Path.GetFileName(Video_list(Actual_Video_index).ToString)) = True Then
            Selected_VIDEO_FILE = "\" & IO.Path.GetFileName(Video_list(Actual_Video_index).ToString)
            ' The player receives the root path, for example \clip.wmv, as its argument.
            Process.Start("wmplayer", Selected_VIDEO_FILE)

        End If

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        ' Clearing the selection leaves the previous index in Actual_Video_index.
        If ListView1.SelectedIndices.Count > 0 Then
            Actual_Video_index = ListView1.SelectedIndices(0)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites any existing root file of the same name; shows any exception and returns False.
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

            Dim buffer(4095) As Byte
            Dim read As Integer


            ' A server that does not know the length sends -1; the bar then keeps its maximum.
            If res.ContentLength >= 0 Then Me.pProgress.Maximum = Convert.ToInt32(res.ContentLength)
            ' With ContentLength 5000, the reads are 4096, 904 and 0, so the bar shows 4096 and
            ' then 5000, and the final empty read ends the loop.
            Do

                read = sr.Read(buffer, 0, buffer.Length)
                Progress += read
                fs.Write(buffer, 0, read)
                

                ' Clamps the bar when the length is unknown and the previous maximum is smaller
                ' than the data.
                If Me.pProgress.Value + read <= Me.pProgress.Maximum Then
                    Me.pProgress.Value += read
                Else
                    Me.pProgress.Value = Me.pProgress.Maximum
                End If

               
            Loop While read <> 0
            ' A short body, say 3000 of 5000 bytes, throws, so the Catch shows the message and the
            ' video is not started. The partial file stays in the root until closing deletes it.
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
            ' Also releases the file and the response on any failure.
            If fs IsNot Nothing Then fs.Close()
            If res IsNot Nothing Then res.Close()
        End Try
    End Function

    ''' <summary>
    ''' Downloads the background and the play icon from vidPath plus gallery_video/; this form sets
    ''' only a play button.
    ''' </summary>
    Public Sub New(ByVal vidPath As String, ByVal ID_zadnje_prikazane_lokacije As Integer, ByVal Media_path_zadnje_prikazane_lokacije As String, ByVal Media_array_zadnje_prikazane_lokacije As String, ByVal commingFromMap_old As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.commingFromMap = commingFromMap_old


        'Add any initialization after the InitializeComponent() call.

        Dim Source_back_image = vidPath & "gallery_video/back.jpg"
        Dim Req_back_image As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(Source_back_image), System.Net.HttpWebRequest)
        Dim Res_back_image As System.Net.HttpWebResponse = DirectCast(Req_back_image.GetResponse(), System.Net.HttpWebResponse)
        client_back_image = New System.Drawing.Bitmap(Res_back_image.GetResponseStream())
        Res_back_image.Close()

        Dim icon_play = vidPath & "gallery_video/navigation_play.jpg"
        Dim req_play_image As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(icon_play), System.Net.HttpWebRequest)
        Dim res_play_image As System.Net.HttpWebResponse = DirectCast(req_play_image.GetResponse(), System.Net.HttpWebResponse)
        Dim play_image As System.Drawing.Image = New System.Drawing.Bitmap(res_play_image.GetResponseStream())
        res_play_image.Close()

        PictureBox_back_image.Image = client_back_image

        pb_Play.Image = play_image
        Refresh()

        Dim mediaFile As IO.FileInfo
        Dim File As String
        Dim Rec_to_show As ListViewItem
        ' list all files of the location
        For Each File In Split(Media_array_zadnje_prikazane_lokacije, "|", -1, CompareMethod.Binary)
            mediaFile = New IO.FileInfo(File)

            ' Extensions are compared in lowercase, so CLIP.WMV is listed; names starting with tts
            ' are not filtered out here.
            If mediaFile.Extension.ToLower = ".mpg" Or mediaFile.Extension.ToLower = ".mpeg" Or mediaFile.Extension.ToLower = ".wmv" Then
                ' Only the name part is appended to Media_path_zadnje_prikazane_lokacije, dropping
                ' any folder in the list entry.
                Video_list.Add(Media_path_zadnje_prikazane_lokacije & mediaFile.Name)
                Rec_to_show = New ListViewItem
                Rec_to_show.Text = mediaFile.Name
                Me.ListView1.Items.Add(Rec_to_show)
            End If
        Next

        ' prvo nastavimo na index 0
        Actual_Video_index = 0

        ' Restores the default cursor once loading is done and then hides it.
        Cursor.Current = Cursors.Default
        System.Windows.Forms.Cursor.Hide()

    End Sub

End Class
