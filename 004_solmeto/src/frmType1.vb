Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Globalization

''' <summary>
''' Glavna forma: prati GPS poziciju i prikazuje tocku (lokaciju) u kojoj je korisnik, s gumbima
''' za galerije, info, kartu i postavke.
''' </summary>
Public Class frmType1

    ''' <summary>
    ''' Language code. Its number is sent to each GPS service call, and phraze reads the column
    ''' "lang_" plus this value: "2" reads lang_2.
    ''' </summary>
    Public lang As String
    ''' <summary>
    ''' Search margin. Tick passes it, after fu.decimalSepTocka, as both the x and the y margin of
    ''' the Data query, so latitude and longitude get the same range.
    ''' </summary>
    Public bigRange As String
    Public rootPath As String
    Public firstTime As String
    Public channel As String
    ''' <summary>
    ''' "1" plays a point's tts sound as soon as the point is shown. Any other value leaves that to
    ''' the play button.
    ''' </summary>
    Public tts As String
    Public templateId As String
    ''' <summary>
    ''' Compared as an integer with the server's getVersion in Load. A value that is not numeric
    ''' makes CInt throw there.
    ''' </summary>
    Public version As String
    ''' <summary>
    ''' "true" makes every tick reset the system idle timer, which keeps the device from going idle
    ''' while tracking.
    ''' </summary>
    Public lightOn As String
    ' picture folder of the GUI template, the client-pictures root of every screen
    Public rootClientImages As String
    ''' <summary>
    ''' The CodeBase URI turned into a local path. appFolder is where Load and the menus look for
    ''' mobyset.dll, lgui.dll and update.exe.
    ''' </summary>
    Public AppPath As String = New Uri([Assembly].GetExecutingAssembly().GetName().CodeBase).LocalPath
    Public appFolder As String = New FileInfo(AppPath).DirectoryName

    ' GPS
    Public hGPS As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Latitude and longitude of the last fix, as invariant-culture text. They stay "0" until the
    ''' first fix, and frmMap receives them as they are.
    ''' </summary>
    Public current_x As String = "0"
    Public current_y As String = "0"
    Public lblSatellites As String

    ' zadnja prikazana tocka
    Public zadnja_tocka As Integer = 0
    Public nazivTocke As String
    Public telTocke As String
    Public mailTocke As String
    Public webTocke As String
    Public dodInfoTocke As String
    Public Media_path As String
    ''' <summary>
    ''' Media file names of the point, separated by "|". Prikazi_tocku sorts them by extension, and
    ''' each gallery receives the whole string.
    ''' </summary>
    Public Media_array As String
    ''' <summary>
    ''' Name of the point's tts sound file, or "" when it has none. "" hides both tts buttons.
    ''' </summary>
    Public tts_file As String
    Private hSound As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Bits of dwValidFields. A position counts as a fix only when both bits are set.
    ''' </summary>
    Public Const GPS_VALID_LATITUDE As Integer = &H2
    Public Const GPS_VALID_LONGITUDE As Integer = &H4

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SYSTEMTIME
        Public wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds As Short
    End Structure

    ''' <summary>
    ''' Field order and types must match the native structure, because dwSize is set from the
    ''' marshaled size and GPSGetPosition fills it by reference.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure GPS_POSITION
        Public dwVersion, dwSize, dwValidFields, dwFlags As Integer
        Public stUTCTime As SYSTEMTIME
        Public dblLatitude, dblLongitude As Double
        Public flSpeed, flHeading As Single
        Public dblMagneticVariation As Double
        Public flAltitudeWRTSeaLevel, flAltitudeWRTEllipsoid As Single
        Public FixQuality, FixType, SelectionType As Integer
        Public flPositionDilutionOfPrecision, flHorizontalDilutionOfPrecision, flVerticalDilutionOfPrecision As Single
        Public dwSatelliteCount As Integer
        ''' <summary>
        ''' Each satellite array is marshaled inline as exactly 12 Integers, which keeps the
        ''' structure size fixed.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Public rgdwSatellitesUsedPRNs() As Integer
        Public dwSatellitesInView As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Public rgdwSatellitesInViewPRNs() As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Public rgdwSatellitesInViewElevation() As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Public rgdwSatellitesInViewAzimuth() As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Public rgdwSatellitesInViewSignalToNoiseRatio() As Integer
    End Structure

    ''' <summary>
    ''' Load passes zero for both event handles, so the position is polled by Timer1 rather than
    ''' signalled.
    ''' </summary>
    Public Declare Function GPSOpenDevice Lib "gpsapi.dll" (ByVal hNewLocationData As IntPtr, ByVal hDeviceStateChange As IntPtr, ByVal szDeviceName As IntPtr, ByVal dwFlags As Integer) As IntPtr
    Public Declare Function GPSGetPosition Lib "gpsapi.dll" (ByVal hGPSDevice As IntPtr, ByRef pGPSPosition As GPS_POSITION, ByVal dwMaximumAge As Integer, ByVal dwFlags As Integer) As Integer
    Public Declare Function GPSCloseDevice Lib "gpsapi.dll" (ByVal hGPSDevice As IntPtr) As Integer
    Public Declare Sub SystemIdleTimerReset Lib "coredll.dll" ()

    Public Sub New(ByVal lan As String, ByVal bigR As String, ByVal rootP As String, ByVal strFirstTime As String, ByVal chan As String, ByVal tt As String, ByVal templId As String, ByVal ver As String, ByVal strLightOn As String)
        MyBase.New()
        InitializeComponent()

        lang = lan
        bigRange = bigR
        rootPath = rootP
        firstTime = strFirstTime
        channel = chan
        tts = tt
        templateId = templId
        version = ver
        lightOn = strLightOn
        ' Every client picture path is built on this prefix. rootPath "R/" with templateId "7"
        ' gives "R/7/", so the back picture is read from "R/7/main/back.jpg". This needs rootPath
        ' to end with "/".
        rootClientImages = rootPath & templateId & "/"
    End Sub

    Private Sub frmType1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' prerun provjerava CF samo kod prvog pokretanja
        If firstTime = "true" Then
            Dim dsSet As New DataSet
            dsSet.ReadXml(appFolder & "\mobyset.dll")
            dsSet.Tables("settings").Rows(0).Item("firstTime") = "false"
            dsSet.WriteXml(appFolder & "\mobyset.dll")
            dsSet.Dispose()
            firstTime = "false"
        End If

        ' tekstovi
        Dim dsTrans As New DataSet
        dsTrans.ReadXml(appFolder & "\lgui.dll")
        lblTrackingMode.Text = phraze(dsTrans, "lbl_trackingMode")
        lblTrackingDesc.Text = phraze(dsTrans, "lbl_searching")
        lblSatellites = phraze(dsTrans, "lbl_satellites")
        lbl_Tsat.Text = lblSatellites & " 0"
        mi_Map.Text = phraze(dsTrans, "lbl_menuMap")
        mi_Menu.Text = phraze(dsTrans, "lbl_menu")
        mi_Settings.Text = phraze(dsTrans, "lbl_menuSettings")
        mi_Exit.Text = phraze(dsTrans, "lbl_menuExit")
        ' Read here because dsTrans is disposed before the version check needs the text.
        Dim newVersion As String = phraze(dsTrans, "lbl_newVersion")
        dsTrans.Dispose()

        ' GUI template: slike i boje
        PictureBox_back_image.Image = slika(rootClientImages & "main/back.jpg")
        pb_Search.Image = slika(rootClientImages & "main/search.jpg")
        pb_Image.Image = slika(rootClientImages & "main/pb_image.jpg")
        pb_Video.Image = slika(rootClientImages & "main/pb_video.jpg")
        pb_Sound.Image = slika(rootClientImages & "main/pb_sound.jpg")
        pbInfo.Image = slika(rootClientImages & "main/pb_info.jpg")
        pb_TTS_play.Image = slika(rootClientImages & "main/tts_play.jpg")
        pb_TTS_stop.Image = slika(rootClientImages & "main/tts_stop.jpg")

        Dim moby As New solmeto.settings.solmeto.www.settings
        ' Colours come as hex strings from the first row of the template. One service client
        ' serves both this call and getVersion, and it is disposed after both.
        Dim boje As DataRow = moby.getColorTemplate(templateId).Tables(0).Rows(0)
        lblTrackingMode.ForeColor = fu.hexToColor(boje("foreColor").ToString)
        lblTrackingDesc.ForeColor = lblTrackingMode.ForeColor
        lbl_Tsat.ForeColor = lblTrackingMode.ForeColor
        lblTitle.ForeColor = fu.hexToColor(boje("titleColor").ToString)
        txt_Tekst.BackColor = fu.hexToColor(boje("backColor").ToString)
        txt_Tekst.ForeColor = lblTrackingMode.ForeColor

        ' nova verzija
        Dim serverVersion As Integer = moby.getVersion()
        moby.Dispose()
        ' Paints the form before the modal question appears over it.
        Me.Refresh()
        ' Integer comparison: server 5 against local "4" asks the question, while 4 against "4"
        ' does not.
        If serverVersion > CInt(version) Then
            If MessageBox.Show(newVersion, "Solmeto", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' update.exe zavrsava ovaj proces
                Process.Start(appFolder & "\update.exe", Process.GetCurrentProcess().Id.ToString)
            End If
        End If

        ' The device is opened only after the update question, and the timer is started only after
        ' the handle exists. Only Load in this class enables Timer1.
        hGPS = GPSOpenDevice(IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, 0)
        Timer1.Enabled = True
    End Sub

    Private Sub frmType1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The timer stops before the handle is closed, so no tick can poll a closed handle.
        Timer1.Enabled = False
        If hGPS <> IntPtr.Zero Then GPSCloseDevice(hGPS)
        hGPS = IntPtr.Zero
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If lightOn = "true" Then SystemIdleTimerReset()

        Dim pos As New GPS_POSITION
        pos.dwVersion = 1
        ' dwVersion and dwSize must be set before every call, because the API reads them to know
        ' which layout it is filling.
        pos.dwSize = Marshal.SizeOf(pos)
        ' And evaluates both sides in order, so GPSGetPosition fills pos before its fields are
        ' tested. A fix needs return code 0 and both valid bits: dwValidFields &H6 is a fix, &H2
        ' is not. The maximum age is 500000 ms.
        Dim fix As Boolean = GPSGetPosition(hGPS, pos, 500000, 0) = 0 And (pos.dwValidFields And (GPS_VALID_LATITUDE Or GPS_VALID_LONGITUDE)) = (GPS_VALID_LATITUDE Or GPS_VALID_LONGITUDE)
        ' The satellite count is updated on every tick, even without a fix.
        lbl_Tsat.Text = lblSatellites & " " & pos.dwSatelliteCount
        lbl_Tsat.Refresh()
        ' nema pozicije: stanje pracenja
        If Not fix Then Exit Sub
        ' InvariantCulture keeps the dot separator whatever the device locale, so the service and
        ' the map get text such as "45.81".
        current_x = pos.dblLatitude.ToString(CultureInfo.InvariantCulture)
        current_y = pos.dblLongitude.ToString(CultureInfo.InvariantCulture)

        Try
            Dim gps As New appType1.Gps_info
            Dim dt As DataTable = gps.Data(current_x, current_y, CInt(lang), fu.decimalSepTocka(bigRange), fu.decimalSepTocka(bigRange)).Tables(0)
            gps.Dispose()
            ' The first column of the first row is the nearest point's id. Skipping the same id on
            ' later ticks keeps the page, and its tts sound, from being redrawn every tick.
            ' Prikazi_tocku runs inside this Try, so its failures are swallowed too.
            If dt.Rows.Count > 0 AndAlso (CInt(dt.Rows(0).Item(0)) <> zadnja_tocka OrElse pb_Search.Visible) Then Prikazi_tocku(CInt(dt.Rows(0).Item(0)))
        Catch ex As Exception
            ' servis nije dostupan: pracenje ide dalje
        End Try
    End Sub

    ''' <summary>
    ''' Prikazuje tocku: naslov, tekst, sliku i gumb za svaku vrstu medija koje ima.
    ''' </summary>
    Public Sub Prikazi_tocku(ByVal id As Integer)
        Dim gps As New appType1.Gps_info
        ' Takes row 0 of the answer. An empty answer throws here, which Tick's Catch swallows.
        Dim dot As DataRow = gps.Get_Dot_Info(id.ToString, CInt(lang)).Tables(0).Rows(0)
        gps.Dispose()

        ' Set first, so the next ticks compare against this point even if the rest of the display
        ' fails.
        zadnja_tocka = id
        nazivTocke = dot("title").ToString
        telTocke = dot("tel").ToString
        mailTocke = dot("mail").ToString
        webTocke = dot("web").ToString
        dodInfoTocke = dot("aditInfo").ToString
        Media_path = dot("mediaPath").ToString
        Media_array = dot("mediaList").ToString

        lblTitle.Text = nazivTocke
        lblTitle.Refresh()
        txt_Tekst.Text = dot("text").ToString
        ' An empty picture field clears the main image. Otherwise the picture is downloaded.
        PictureBox_main_image.Image = If(dot("picture").ToString <> "", slika(dot("picture").ToString), Nothing)

        ' vrste medija, kao sto ih galerije razvrstavaju
        Dim imaSlika, imaVideo, imaZvuk As Boolean
        tts_file = ""
        For Each File As String In Split(Media_array, "|")
            Dim mediaFile As New FileInfo(File)
            ' Extensions are lowercased, so ".JPG" counts as a picture. The "tts" name prefix
            ' below is case-sensitive, and when several tts files match, the last one in the list
            ' wins.
            Select Case mediaFile.Extension.ToLower
                Case ".jpg", ".gif", ".png"
                    imaSlika = True
                Case ".mpg", ".mpeg", ".wmv"
                    imaVideo = True
                Case ".mp3", ".wav"
                    If mediaFile.Name.StartsWith("tts") Then
                        tts_file = mediaFile.Name
                    Else
                        imaZvuk = True
                    End If
            End Select
        Next

        ' Hiding the search picture switches Tick to redisplaying only on a change of id.
        pb_Search.Visible = False
        lblTrackingMode.Visible = False
        lblTrackingDesc.Visible = False
        lbl_Tsat.Visible = False
        lblTitle.Visible = True
        PictureBox_main_image.Visible = True
        txt_Tekst.Visible = True
        pb_Image.Visible = imaSlika
        pb_Video.Visible = imaVideo
        pb_Sound.Visible = imaZvuk
        pbInfo.Visible = True
        pb_TTS_play.Visible = tts_file <> ""
        pb_TTS_stop.Visible = tts_file <> ""
        Me.Refresh()

        ' Runs after the refresh, so the page is on screen before the download and playback start.
        If tts = "1" And tts_file <> "" Then TTS_play()
    End Sub

    Private Sub pb_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Image.Click
        Beep()
        ' Stops polling so the point cannot change while the gallery is open. The same holds for
        ' the other gallery, info, map and settings handlers.
        Timer1.Enabled = False
        Dim frm As New frmGallery_Image(rootClientImages, zadnja_tocka, Media_path, Media_array, Me.MinimizeBox)
        frm.Owner = Me
        frm.Show()
    End Sub

    Private Sub pb_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Video.Click
        Beep()
        Timer1.Enabled = False
        Dim frm As New frmGallery_Video(rootClientImages, zadnja_tocka, Media_path, Media_array, Me.MinimizeBox)
        frm.Owner = Me
        frm.Show()
    End Sub

    Private Sub pb_Sound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_Sound.Click
        Beep()
        Timer1.Enabled = False
        Dim frm As New frmGallery_Sound(rootClientImages, zadnja_tocka, Media_path, Media_array, Me.MinimizeBox)
        frm.Owner = Me
        frm.Show()
    End Sub

    Private Sub pbInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbInfo.Click
        Beep()
        Timer1.Enabled = False
        Dim gps As New appType1.Gps_info
        ' Looks up the banner id by the point's id, with an empty second argument.
        Dim idBannera As String = gps.getBanner(zadnja_tocka.ToString, "")
        gps.Dispose()
        Dim frm As New frmInfo(idBannera, zadnja_tocka.ToString, nazivTocke, telTocke, mailTocke, webTocke, dodInfoTocke, rootPath, rootClientImages, Me.MinimizeBox)
        frm.Owner = Me
        frm.Show()
    End Sub

    Private Sub pb_TTS_play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_TTS_play.Click
        Beep()
        TTS_play()
    End Sub

    Private Sub pb_TTS_stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_TTS_stop.Click
        Beep()
        TTS_stop()
    End Sub

    ''' <summary>Skida tts zvuk tocke u korijen uredaja i pusta ga.</summary>
    Private Sub TTS_play()
        ' The sound is saved at the device root under its own name, overwriting any earlier copy:
        ' "tts_1.mp3" becomes "\tts_1.mp3".
        Dim local As String = "\" & tts_file
        Dim res As Net.WebResponse = Net.WebRequest.Create(Media_path & tts_file).GetResponse()
        Dim fs As New FileStream(local, FileMode.Create)
        res.GetResponseStream().CopyTo(fs)
        fs.Close()
        res.Close()
        ' The previous sound is stopped before a new one is opened, so its handle is not
        ' overwritten while it is still playing.
        TTS_stop()
        frmGallery_Sound.SndOpen(local, hSound)
        frmGallery_Sound.SndPlayAsync(hSound, 0)
    End Sub

    Private Sub TTS_stop()
        frmGallery_Sound.SndClose(hSound)
        frmGallery_Sound.SndStop(frmGallery_Sound.SND_SCOPE_PROCESS, hSound)
        ' Zero marks that no sound is open.
        hSound = IntPtr.Zero
    End Sub

    Private Sub mi_Map_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Map.Click
        Timer1.Enabled = False
        ' Before the first fix the map receives "0", "0".
        Dim frm As New frmMap(lang, current_x, current_y, rootClientImages, Me)
        frm.Show()
    End Sub

    Private Sub mi_Settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Settings.Click
        Timer1.Enabled = False
        Dim frm As New frmSettings(appFolder & "\lgui.dll", appFolder & "\mobyset.dll", lang, False)
        frm.Owner = Me
        frm.Show()
    End Sub

    Private Sub mi_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Exit.Click
        Me.Close()
    End Sub

    Private Function phraze(ByVal ds As DataSet, ByVal name As String) As String
        ' Selects the row whose phraze column equals name, then reads the current language column.
        ' A phrase that is missing makes the (0) index throw.
        Return ds.Tables("lgui").Select("phraze='" & name & "'")(0).Item("lang_" & lang).ToString
    End Function

    Private Shared Function slika(ByVal url As String) As Image
        ' The Bitmap is built straight from the response stream, and the response is closed
        ' afterwards.
        Dim res As Net.WebResponse = Net.WebRequest.Create(url).GetResponse()
        Dim img As Image = New Bitmap(res.GetResponseStream())
        res.Close()
        Return img
    End Function

End Class
