''' <summary>
''' Shows a one-at-a-time gallery of images fetched over HTTP, with left and right buttons to step
''' through them. The constructor downloads the background and the two arrow images from fixed paths
''' under pathDoImg. It then builds Image_list from the '|'-separated media names that have an image
''' extension and shows the first entry. The two click handlers keep Actual_Image_index and the
''' buttons' Enabled states in step, changing them only after the new image has downloaded. Clicking
''' the main picture shows the same image in pb_Full_Image until that is clicked, and on closing the
''' owner's Timer1 is re-enabled unless commingFromMap is set.
''' </summary>
Public Class frmGallery_Image
    ''' <summary>
    ''' Index into Image_list of the image shown in PictureBox1; the button states keep it between 0
    ''' and Image_list.Count - 1.
    ''' </summary>
    Public Actual_Image_index As Integer
    ''' <summary>
    ''' Holds full image URLs as strings, built once in the constructor and read by both navigation
    ''' handlers.
    ''' </summary>
    Public Image_list As New ArrayList
    Public client_back_image As Image

    ''' <summary>
    ''' Set from the constructor; when False, closing expects Owner to be a frmType1.
    ''' </summary>
    Public commingFromMap As Boolean

    Private Sub frmGallery_Image_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If commingFromMap = False Then
            ' The cast needs Owner to be a frmType1 whenever commingFromMap is False.
            Dim cli_owner As frmType1 = Owner
            cli_owner.Timer1.Enabled = True
        End If
        
    End Sub

    Private Sub pb_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Left.Click
        Beep()
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        ' pb_Left is enabled only when the index is above 0, so index - 1 stays in range.
        Dim strActual_Image As String = Me.Image_list(actual_Image_index - 1).ToString
        Dim newImage As Image

        ' The image is downloaded again on every step. A failed request is shown and leaves the
        ' image, its index and the buttons as they were.
        Try
            Dim request As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(strActual_Image), Net.HttpWebRequest)
            Dim response As Net.HttpWebResponse = CType(request.GetResponse, Net.HttpWebResponse)
            newImage = New Bitmap(response.GetResponseStream)
            response.Close()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Cursor.Hide()
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Example with 3 images at index 1: the index becomes 0, so pb_Left is disabled and
        ' pb_Right is enabled because 0 < 2.
        Me.Actual_Image_index = Me.Actual_Image_index - 1
        If Me.Actual_Image_index = 0 Then
            Me.pb_Left.Enabled = False
        Else
            Me.pb_Left.Enabled = True
        End If

        If Me.Actual_Image_index < Me.Image_list.Count - 1 Then
            Me.pb_Right.Enabled = True
        Else
            Me.pb_Right.Enabled = False
        End If

        ' The previous image is disposed only after its replacement has loaded.
        Me.PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = newImage

        Cursor.Current = Cursors.Default
        Cursor.Hide()
    End Sub

    Private Sub pb_right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Right.Click
        Beep()
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        ' pb_Right is enabled only below the last index, so index + 1 stays in range.
        Dim strActual_Image As String = Me.Image_list(actual_Image_index + 1).ToString
        Dim newImage As Image

        Try
            Dim request As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(strActual_Image), Net.HttpWebRequest)
            Dim response As Net.HttpWebResponse = CType(request.GetResponse, Net.HttpWebResponse)
            newImage = New Bitmap(response.GetResponseStream)
            response.Close()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Cursor.Hide()
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Me.Actual_Image_index = Me.Actual_Image_index + 1
        ' Example with 3 images at index 1: the index becomes 2, which equals Count - 1, so
        ' pb_Right is disabled and pb_Left is enabled.
        If Me.Actual_Image_index = Me.Image_list.Count - 1 Then
            Me.pb_Right.Enabled = False
        Else
            Me.pb_Right.Enabled = True
        End If

        If Me.Actual_Image_index > 0 Then
            Me.pb_Left.Enabled = True
        Else
            Me.pb_Left.Enabled = False
        End If

        Me.PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = newImage
        Cursor.Current = Cursors.Default
        Cursor.Hide()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Assigns the same Image object as PictureBox1, shown centred in a 240 by 268 box.
        Me.pb_Full_Image.Image = Me.PictureBox1.Image
        Me.pb_Full_Image.SizeMode = PictureBoxSizeMode.CenterImage
        Me.pb_Full_Image.Width = 240
        Me.pb_Full_Image.Height = 268
        Me.pb_Full_Image.Visible = True
    End Sub

    Private Sub pb_Full_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Full_Image.Click
        ' Hiding it returns to the normal view; the image reference stays set.
        Me.pb_Full_Image.Visible = False
    End Sub

    Public Sub New(ByVal pathDoImg As String, ByVal ID_zadnje_prikazane_lokacije As Integer, ByVal Media_path_zadnje_prikazane_lokacije As String, ByVal Media_array_zadnje_prikazane_lokacije As String, ByVal commingFromMap_old As Boolean)
        InitializeComponent()

        Me.commingFromMap = commingFromMap_old

        Dim src_back As String
        ' The file names are appended directly to pathDoImg, so pathDoImg needs its trailing
        ' separator.
        src_back = pathDoImg & "gallery_image/back.jpg"

        Dim Request_back As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(src_back), Net.HttpWebRequest)
        Dim Response_back As Net.HttpWebResponse = CType(Request_back.GetResponse, Net.HttpWebResponse)
        Me.client_back_image = New Bitmap(Response_back.GetResponseStream)
        Response_back.Close()

        Dim src_left As String = pathDoImg & "gallery_image/navigation_left.jpg"
        Dim Request_left As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(src_left), Net.HttpWebRequest)
        Dim Response_left As Net.HttpWebResponse = CType(Request_left.GetResponse, Net.HttpWebResponse)
        Dim New_Image_left As Image = New Bitmap(Response_left.GetResponseStream)
        Response_left.Close()

        Dim src_right As String = pathDoImg & "gallery_image/navigation_right.jpg"
        Dim Request_right As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(src_right), Net.HttpWebRequest)
        Dim Response_right As Net.HttpWebResponse = CType(Request_right.GetResponse, Net.HttpWebResponse)
        Dim New_Image_right As Image = New Bitmap(Response_right.GetResponseStream)
        Response_right.Close()

        Me.PictureBox_back_image.Image = Me.client_back_image
        Me.pb_Left.Image = New_Image_left
        Me.pb_Right.Image = New_Image_right

        ' Repaints so the downloaded background and arrows show before the media images are
        ' fetched below.
        Me.Refresh()

        Dim Array_media() As String
        ' Example: with entries 'a.jpg|b.txt|c.PNG', only a.jpg and c.PNG are kept, each as
        ' Media_path_zadnje_prikazane_lokacije followed by the file name. The extension test
        ' ignores case, and FileInfo.Name drops any folder part.
        Array_media = Split(Media_array_zadnje_prikazane_lokacije, "|")
        Dim media As String
        Dim New_File_istance As System.IO.FileInfo
        For Each media In Array_media
            New_File_istance = New System.IO.FileInfo(media)
            If New_File_istance.Extension.ToLower = ".jpg" Or _
                New_File_istance.Extension.ToLower = ".gif" Or _
                 New_File_istance.Extension.ToLower = ".png" _
                            Then
                Image_list.Add(Media_path_zadnje_prikazane_lokacije & New_File_istance.Name)
            End If
        Next

        Me.Actual_Image_index = 0

        ' At least one entry must have passed the extension filter, since index 0 is read here.
        Dim src_first As String = Me.Image_list(actual_Image_index).ToString
        Dim Request_first As Net.HttpWebRequest = CType(System.Net.WebRequest.Create(src_first), Net.HttpWebRequest)
        Dim Response_first As Net.HttpWebResponse = CType(Request_first.GetResponse, Net.HttpWebResponse)
        Dim New_Image_first As Image = New Bitmap(Response_first.GetResponseStream)
        Response_first.Close()


        Me.PictureBox1.Image = New_Image_first
        ' Both buttons start disabled; pb_Right is enabled only when there is a second image to
        ' move to.
        Me.pb_Left.Enabled = False
        Me.pb_Right.Enabled = False
        If Me.Image_list.Count > 1 Then
            Me.pb_Right.Enabled = True
        End If

        ' Stays hidden until PictureBox1 is clicked.
        Me.pb_Full_Image.Visible = False

        Cursor.Current = Cursors.Default
        Cursor.Hide()

    End Sub

End Class
