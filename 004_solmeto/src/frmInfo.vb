' Shows a contact-details screen for one location and, optionally, an attached advertisement, with
' tappable icons to call, email or browse. The constructor stores the location's details and URL
' roots in public fields, and Load downloads the background and icon images over HTTP, then
' fetches the ad's record and banner when a banner id is present. The icon images downloaded for
' the location are reused for the matching ad icons, so the ad section depends on the location
' section having run first. The click handlers read the stored fields to dial, start an email or
' open a modal browser, and Closing re-enables the owner's timer unless the form was opened from
' the map.
Imports System.Net
Public Class frmInfo
    Public idData As String
    Public nazivData As String
    Public telData As String
    Public mailData As String
    Public webData As String
    Public dodInfo As String
    Public idBannera As String
    Public rootPath As String
    Public rootClientImages As String

    ''' <summary>
    ''' Filled only in Load; phone_image, email_image and www_image stay Nothing when the matching
    ''' contact value is empty.
    ''' </summary>
    Public client_back_image As Image
    Public phone_image As Image
    Public email_image As Image
    Public www_image As Image

    Public adTitle As String
    Public adAditInfo As String
    Public adPhone As String
    Public adEmail As String
    Public adWeb As String

    ''' <summary>
    ''' When False, the owner is expected to be a frmType1, because Closing casts Owner to that
    ''' type.
    ''' </summary>
    Public commingFromMap As Boolean

    ''' <summary>
    ''' Restarts the owner's Timer1 on close, so the owner's timed work resumes only after this form
    ''' goes away.
    ''' </summary>
    Private Sub frmInfo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Me.commingFromMap = False Then
            Dim ftype1 As frmType1 = Me.Owner
            ftype1.Timer1.Enabled = True
        End If

    End Sub

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblTitle.Text = nazivData
        Me.lblAditInfo.Text = dodInfo

        Dim sPath As String
        ' Each download blocks the UI thread, and a failing request or unreadable image throws out
        ' of Load.
        sPath = rootClientImages & "info/back.jpg"
        Dim objRequest As HttpWebRequest
        Dim objResponse As HttpWebResponse
        objRequest = WebRequest.Create(sPath)
        objResponse = objRequest.GetResponse
        client_back_image = New Bitmap(objResponse.GetResponseStream)
        objResponse.Close()
        pb_back.Image = client_back_image

        ' In VB a String compared with Nothing is treated as empty, so both Nothing and "" skip
        ' the icon download and leave the icon hidden.
        If Me.telData <> Nothing Then
            Dim sPath1 As String
            sPath1 = rootClientImages & "info/pb_phone.jpg"
            Dim objRequest1 As HttpWebRequest
            Dim objResponse1 As HttpWebResponse
            objRequest1 = WebRequest.Create(sPath1)
            objResponse1 = objRequest1.GetResponse
            phone_image = New Bitmap(objResponse1.GetResponseStream)
            objResponse1.Close()
            pb_phone.Image = phone_image
            pb_phone.Visible = True
        End If

        If Me.mailData <> Nothing Then
            Dim sPath2 As String
            sPath2 = rootClientImages & "info/pb_email.jpg"
            Dim objRequest2 As HttpWebRequest
            Dim objResponse2 As HttpWebResponse
            objRequest2 = WebRequest.Create(sPath2)
            objResponse2 = objRequest2.GetResponse
            email_image = New Bitmap(objResponse2.GetResponseStream)
            objResponse2.Close()
            pb_email.Image = email_image
            pb_email.Visible = True
        End If

        If Me.webData <> Nothing Then
            Dim sPath3 As String
            sPath3 = rootClientImages & "info/pb_web.jpg"
            Dim objRequest3 As HttpWebRequest
            Dim objResponse3 As HttpWebResponse
            objRequest3 = WebRequest.Create(sPath3)
            objResponse3 = objRequest3.GetResponse
            www_image = New Bitmap(objResponse3.GetResponseStream)
            objResponse3.Close()
            pb_web.Image = www_image
            pb_web.Visible = True
        End If
        ' Repaints now so the location details appear before the slower banner lookup and
        ' download.
        Me.Refresh()

        ' Nothing also equals "" here, so a missing banner id skips the whole ad section.
        If Me.idBannera <> "" Then

            Dim dsBanner As DataSet
            Dim gps_info As New appType1.Gps_info
            dsBanner = gps_info.getBannerData(Me.idBannera)
            gps_info.Dispose()

            ' Only the first row of the first table is read; ToString turns DBNull into an empty
            ' string, which the checks below then treat as absent.
            Me.adTitle = dsBanner.Tables(0).Rows(0).Item("title").ToString
            Me.adPhone = dsBanner.Tables(0).Rows(0).Item("tel").ToString
            Me.adEmail = dsBanner.Tables(0).Rows(0).Item("mail").ToString
            Me.adWeb = dsBanner.Tables(0).Rows(0).Item("web").ToString
            Me.adAditInfo = dsBanner.Tables(0).Rows(0).Item("aditInfo").ToString


            Dim sPath4 As String
            ' For idBannera "17" the banner is fetched from rootPath & "baners/17.jpg".
            sPath4 = rootPath & "baners/" & Me.idBannera & ".jpg"
            Dim objRequest4 As HttpWebRequest
            Dim objResponse4 As HttpWebResponse
            Dim bannerImage As Image
            objRequest4 = WebRequest.Create(sPath4)
            objResponse4 = objRequest4.GetResponse
            bannerImage = New Bitmap(objResponse4.GetResponseStream)
            objResponse4.Close()
            Me.pbAd.Image = bannerImage
            Me.pbAd.SizeMode = PictureBoxSizeMode.StretchImage
            Me.pbAd.Visible = True
            Me.Refresh()

            If Me.adTitle <> Nothing Then
                Me.lblAdTitle.Text = Me.adTitle
                Me.lblAdInfo.Text = "Ad info:"
                Me.lblAdInfo.Visible = True
                Me.lblAdTitle.Visible = True
            End If

            If Me.adAditInfo <> Nothing Then
                Me.lblAdAditInfo.Text = Me.adAditInfo
                Me.lblAdAditInfo.Visible = True
            End If

            If Me.adPhone <> Nothing Then
                ' Reuses the location's phone icon, so if telData was empty this icon is shown
                ' with no image.
                Me.pb_ad_phone.Image = Me.phone_image
                Me.pb_ad_phone.Visible = True

            End If

            If Me.adEmail <> Nothing Then
                Me.pb_ad_email.Image = Me.email_image
                Me.pb_ad_email.Visible = True
            End If


            If Me.adWeb <> Nothing Then
                Me.pb_ad_web.Image = Me.www_image
                Me.pb_ad_web.Visible = True
            End If

        End If

        ' Resets the cursor and hides it, ending any wait cursor left by the caller.
        Cursor.Current = Cursors.Default
        Cursor.Hide()

    End Sub

    ''' <summary>
    ''' Argument order differs from field order: idBan goes to idBannera and idTocke to idData.
    ''' </summary>
    Public Sub New(ByVal idBan As String, ByVal idTocke As String, ByVal naziv As String, ByVal telefon As String, ByVal email As String, ByVal web As String, ByVal dodatniInfo As String, ByVal root As String, ByVal rootImages As String, ByVal commingFromMap_old As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.idData = idTocke
        Me.nazivData = naziv
        Me.telData = telefon
        Me.mailData = email
        Me.webData = web
        Me.dodInfo = dodatniInfo
        Me.idBannera = idBan
        Me.rootPath = root
        Me.rootClientImages = rootImages
        Me.commingFromMap = commingFromMap_old

    End Sub

    ''' <summary>
    ''' Dials the location's number; the True argument asks the phone to prompt before calling.
    ''' </summary>
    Private Sub pb_phone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_phone.Click
        Microsoft.VisualBasic.Beep()
        Dim phone As New Microsoft.WindowsMobile.Telephony.Phone
        phone.Talk(Me.telData, True)


    End Sub

    Private Sub pb_email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_email.Click
        Microsoft.VisualBasic.Beep()
        ' Builds a mailto URI with a fixed subject and lets the shell hand it to the mail client.
        System.Diagnostics.Process.Start("mailto:" & Me.mailData & "?subject=Caldevan Contact Form", Nothing)

    End Sub

    Private Sub pb_web_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_web.Click
        Microsoft.VisualBasic.Beep()
        ' Opens the location's site in a modal browser owned by this form, blocking until it
        ' closes.
        Dim frmBrowse As New frmBrowse(Me.webData)
        frmBrowse.Owner = Me
        frmBrowse.ShowDialog()

    End Sub


    ''' <summary>
    ''' Ad handlers mirror the location ones but use the values loaded from the banner record.
    ''' </summary>
    Private Sub pb_ad_phone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_ad_phone.Click
        Microsoft.VisualBasic.Beep()
        Dim phone As New Microsoft.WindowsMobile.Telephony.Phone
        phone.Talk(Me.adPhone, True)


    End Sub

    Private Sub pb_ad_email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_ad_email.Click
        Microsoft.VisualBasic.Beep()
        System.Diagnostics.Process.Start("mailto:" & Me.adEmail & "?subject=Caldevan Contact Form", Nothing)

    End Sub

    Private Sub pb_ad_web_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_ad_web.Click
        Microsoft.VisualBasic.Beep()
        Dim frmBrowse As New frmBrowse(Me.adWeb)
        frmBrowse.Owner = Me
        frmBrowse.ShowDialog()
    End Sub
End Class
