Imports System.IO
Imports NUnit.Framework
Imports Main = solmeto.frmType1

''' <summary>
''' Drives solmeto's main form and its child forms, reading and changing controls only through Ui,
''' Invoke or BeginInvoke so the form's own thread does the work.
''' </summary>
Public Class MainFormTests
    Inherits ProgramTest

    ''' <summary>
    ''' Track lines carry three space-separated fields; the tracking test uses lines starting "- -"
    ''' with no position and expects the third field in the satellite label, e.g. "- - 2" gives
    ''' "Sateliti: 2".
    ''' </summary>
    Private Const PlaceOne As String = "45.8130 15.9775 5"
    Private Const PlaceTwo As String = "45.8145 15.9797 6"

    ''' <summary>solmeto.exe's start with these settings and GPS track lines; its main form once loaded.</summary>
    Private Shared Function Solmeto(ByVal track() As String, ByVal ParamArray pairs() As String) As Main
        ' Every call writes a new temp file and points GPS_TRACK at it; nothing here deletes those
        ' files.
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, track)
        Environment.SetEnvironmentVariable("GPS_TRACK", file)
        ' Defaults come first and the caller's pairs are appended; tests that pass "version","1"
        ' or "firstTime","true" rely on the later pair taking effect.
        Dim all As New List(Of String)(New String() {"version", "3", "firstTime", "false"})
        all.AddRange(pairs)
        Settings(all.ToArray())
        Start(AddressOf Global.solmeto.prerun.Main)
        Return Find(Of Main)()
    End Function

    ''' <summary>
    ''' Polls until the title label is visible with the wanted text; on timeout Assert.Fail throws
    ''' with the current title and satellite text, so a False result never returns.
    ''' </summary>
    Private Shared Function Shown(ByVal f As Main, ByVal title As String) As Boolean
        If Until(Function() Ui(f, Function() f.lblTitle.Visible AndAlso f.lblTitle.Text = title)) Then Return True
        Assert.Fail("shown: " & Ui(f, Function() f.lblTitle.Text & " / " & f.lbl_Tsat.Text))
    End Function

    ''' <summary>
    ''' BeginInvoke queues the click instead of waiting for it, because a menu item may open a modal
    ''' form that would block the test thread until closed.
    ''' </summary>
    Private Shared Sub Menu(ByVal f As Main, ByVal item As MenuItem)
        f.BeginInvoke(New Action(AddressOf item.PerformClick))
    End Sub

    ''' <summary>
    ''' ListViewItems give their Text and anything else its ToString; an empty list yields an empty
    ''' string.
    ''' </summary>
    Private Shared Function Items(ByVal list As IEnumerable) As String
        Dim texts As New List(Of String)
        For Each item As Object In list
            texts.Add(If(TypeOf item Is ListViewItem, CType(item, ListViewItem).Text, item.ToString()))
        Next
        Return String.Join(";", texts.ToArray())
    End Function

    ''' <summary>Whether this process still holds the file open.</summary>
    Private Shared Function Held(ByVal file As String) As Boolean
        ' Reads the symlinks in this process's /proc fd directory, so it works only on Linux and
        ' matches only the exact absolute path passed in.
        Dim ls As Process = Process.Start(New ProcessStartInfo("ls", "-l /proc/" & Process.GetCurrentProcess().Id & "/fd") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return ls.StandardOutput.ReadToEnd().Contains("-> " & file)
    End Function

    <Test>
    Public Sub Tracking_shows_the_searching_state_then_each_place_the_user_is_in()
        ' Three searching lines, two fixes at PlaceOne, then PlaceTwo, so the form passes through
        ' searching, the first place and the second place in that order.
        Dim f = Solmeto(New String() {"- - 2", "- - 2", "- - 3", PlaceOne, PlaceOne, PlaceTwo}, "firstTime", "true")
        Assert.IsTrue(Until(Function() Ui(f, Function() f.pb_Search.Visible AndAlso f.lbl_Tsat.Text = "Sateliti: 2")))
        Assert.AreEqual("false", Setting("firstTime"))
        Assert.AreEqual(Color.FromArgb(204, 51, 0).ToArgb(), Ui(f, Function() f.lblTitle.ForeColor.ToArgb()))

        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
        Assert.AreEqual("Glavni zagrebački trg.", Ui(f, Function() f.txt_Tekst.Text))
        ' Search icon hidden and image, video, sound, info and speech buttons shown for the first
        ' place; the second place below keeps only image and info.
        Assert.AreEqual("False True True True True True", Ui(f, Function() String.Join(" ", f.pb_Search.Visible, f.pb_Image.Visible, f.pb_Video.Visible, f.pb_Sound.Visible, f.pbInfo.Visible, f.pb_TTS_play.Visible)))

        Assert.IsTrue(Shown(f, "Katedrala"))
        Assert.AreEqual("True False False True False", Ui(f, Function() String.Join(" ", f.pb_Image.Visible, f.pb_Video.Visible, f.pb_Sound.Visible, f.pbInfo.Visible, f.pb_TTS_play.Visible)))
        ' Without the tts and lightOn settings the spoken-text test passes, the device log must
        ' show no playback and no light call.
        Assert.IsFalse(File.ReadAllText(DeviceLog).Contains("sound: play"))
        Assert.IsFalse(File.ReadAllText(DeviceLog).Contains("light:"))
    End Sub

    <Test>
    Public Sub A_place_without_pictures_has_no_picture_button()
        Dim f = Solmeto(New String() {}, "lang", "2")
        ' An empty track keeps the form in search, so the point is shown by calling Prikazi_tocku
        ' on the UI thread; with lang 2 its title is expected in English.
        f.Invoke(New Action(Sub() f.Prikazi_tocku(3)))
        Assert.IsTrue(Shown(f, "Stone Gate"))
        Assert.AreEqual("False True True True False", Ui(f, Function() String.Join(" ", f.pb_Image.Visible, f.pb_Video.Visible, f.pb_Sound.Visible, f.pbInfo.Visible, f.pb_TTS_play.Visible)))
    End Sub

    <Test>
    Public Sub A_newer_version_is_offered_and_update_exe_started()
        Dim f = Solmeto(New String() {}, "version", "1")
        ' Answering Yes to the offer must start update.exe.
        StringAssert.Contains("Postoji nova verzija", Answer(DialogResult.Yes))
        Assert.IsTrue(Started("update.exe"))
    End Sub

    <Test>
    Public Sub Spoken_text_plays_by_itself_and_stops_and_the_light_is_kept_on()
        ' With tts 1 the speech plays as soon as the place shows; lightOn true makes stopping it
        ' also reset the light's idle timer.
        Dim f = Solmeto(New String() {PlaceOne}, "tts", "1", "lightOn", "true")
        Assert.IsTrue(Logged("sound: play \tts1.wav"))
        Click(f.pb_TTS_stop)
        Assert.IsTrue(Logged("sound: stop"))
        Assert.IsTrue(Logged("light: idle timer reset"))
    End Sub

    <Test>
    Public Sub Info_shows_the_place_and_its_banner_and_its_buttons_reach_phone_and_browser()
        Dim f = Solmeto(New String() {PlaceOne})
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
        Click(f.pbInfo)
        Dim info = Find(Of Global.solmeto.frmInfo)()
        ' Opening a child form pauses the main form's Timer1; closing it turns the timer back on,
        ' as the check after the closes shows.
        Assert.IsFalse(Ui(f, Function() f.Timer1.Enabled))
        Assert.AreEqual("Trg bana Jelačića|Otvoreno cijeli dan.|Kavana Trg|True True True True", Ui(info, Function() String.Join("|", info.lblTitle.Text, info.lblAditInfo.Text, info.lblAdTitle.Text, String.Join(" ", info.pbAd.Visible, info.pb_phone.Visible, info.pb_email.Visible, info.pb_ad_web.Visible))))

        ' Console output is captured to see the dial command; the writer stays set for the rest of
        ' the test.
        Dim out As New StringWriter
        Console.SetOut(out)
        Click(info.pb_phone)
        Assert.IsTrue(Until(Function() out.ToString().Contains("phone: dial +38511234567")))
        Click(info.pb_web)
        Dim browse = Find(Of Global.solmeto.frmBrowse)()
        browse.Invoke(New Action(AddressOf browse.Close))
        info.Invoke(New Action(AddressOf info.Close))
        Assert.IsTrue(Ui(f, Function() f.Timer1.Enabled))

        ' Point 2 has no banner, phone or web link, so those buttons must be hidden.
        f.Invoke(New Action(Sub() f.Prikazi_tocku(2)))
        Click(f.pbInfo)
        info = Find(Of Global.solmeto.frmInfo)()
        Assert.AreEqual("False False False", Ui(info, Function() String.Join(" ", info.pbAd.Visible, info.pb_phone.Visible, info.pb_web.Visible)))
    End Sub

    <Test>
    Public Sub Image_gallery_steps_through_the_pictures_and_enlarges_one()
        Dim f = Solmeto(New String() {PlaceOne})
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
        Click(f.pb_Image)
        Dim g = Find(Of Global.solmeto.frmGallery_Image)()
        Assert.AreEqual("False True", Ui(g, Function() g.pb_Left.Enabled & " " & g.pb_Right.Enabled))
        ' With Nothing passed, the next picture's load fails: the message is dismissed and the
        ' index stays 0 with the buttons unchanged.
        Through(Nothing, Sub()
                             Click(g.pb_Right)
                             Answer(DialogResult.OK)
                         End Sub)
        Assert.AreEqual("False True 0", Ui(g, Function() g.pb_Left.Enabled & " " & g.pb_Right.Enabled & " " & g.Actual_Image_index))
        Click(g.pb_Right)
        ' The second picture is the last one, so the right button turns off and the left one on.
        Assert.IsTrue(Until(Function() Ui(g, Function() g.pb_Left.Enabled AndAlso Not g.pb_Right.Enabled AndAlso g.Actual_Image_index = 1)))
        Click(g.PictureBox1)
        Assert.IsTrue(Until(Function() Ui(g, Function() g.pb_Full_Image.Visible)))
        Click(g.pb_Full_Image)
        Assert.IsTrue(Until(Function() Ui(g, Function() Not g.pb_Full_Image.Visible)))
        g.Invoke(New Action(AddressOf g.Close))
        Assert.IsTrue(Ui(f, Function() f.Timer1.Enabled))
    End Sub

    <Test>
    Public Sub Video_gallery_hands_a_downloaded_video_to_the_player_and_deletes_it_on_closing()
        Dim f = Solmeto(New String() {PlaceOne})
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
        Click(f.pb_Video)
        Dim g = Find(Of Global.solmeto.frmGallery_Video)()
        Assert.AreEqual("trg.mpg", Ui(g, Function() Items(g.ListView1.Items)))
        Click(g.pb_Play)
        ' The video is downloaded to /trg.mpg, 15 bytes here, and handed to the player.
        Assert.IsTrue(Logged("wmplayer: /trg.mpg, 15 bytes"))
        Assert.IsTrue(File.Exists("/trg.mpg"))
        ' Clearing the log makes the next Logged match only the replay made without a length.
        File.WriteAllText(DeviceLog, "")
        Through(AddressOf NoLength, Sub()
                                        Click(g.pb_Play)
                                        Assert.IsTrue(Logged("wmplayer: /trg.mpg, 15 bytes"), "not played without a length")
                                    End Sub)
        ' After a dropped download and its message, the file must not stay open in this process,
        ' and closing the gallery must delete it.
        Through(Dropped("trg.mpg"), Sub()
                                        Click(g.pb_Play)
                                        Answer(DialogResult.OK)
                                    End Sub)
        Assert.IsFalse(Held("/trg.mpg"))
        g.Invoke(New Action(AddressOf g.Close))
        Assert.IsFalse(File.Exists("/trg.mpg"))
    End Sub

    <Test>
    Public Sub Sound_gallery_plays_and_stops_a_sound_but_lists_no_spoken_text()
        Dim f = Solmeto(New String() {PlaceOne})
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
        Click(f.pb_Sound)
        Dim g = Find(Of Global.solmeto.frmGallery_Sound)()
        ' Only the sound file is listed; the place's spoken text does not appear.
        Assert.AreEqual("zvono.mp3", Ui(g, Function() Items(g.ListView1.Items)))
        Click(g.pb_Play)
        Assert.IsTrue(Logged("sound: play \zvono.mp3"))
        Click(g.pb_Stop)
        Assert.IsTrue(Logged("sound: stop"))
        ' Stop must both stop playback and close the file; closing the gallery then deletes the
        ' downloaded copy.
        Assert.IsTrue(Logged("sound: close \zvono.mp3"))
        g.Invoke(New Action(AddressOf g.Close))
        Assert.IsFalse(File.Exists("/zvono.mp3"))
        Assert.IsTrue(Ui(f, Function() f.Timer1.Enabled))
    End Sub

    <Test>
    Public Sub Map_lists_the_places_around_shows_a_picked_one_finds_a_typed_place_and_gives_tracking_back()
        ' A position close to both places, repeated so the track keeps giving fixes while the map
        ' is open.
        Dim here As String = "45.8134 15.9784 5"
        Dim f = Solmeto(New String() {here, here, here, here})
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
        Menu(f, f.mi_Map)
        Dim map = Find(Of Global.solmeto.frmMap)()
        Assert.IsFalse(Ui(f, Function() f.Timer1.Enabled))
        Assert.IsNotNull(Ui(map, Function() map.picMapa.Image))
        ' Place entries read "number - colour | title", e.g. "2 - blue | Katedrala".
        StringAssert.Contains("2 - blue | Katedrala", Ui(map, Function() Items(map.cmb_Lista_lokacija.Items)))
        Assert.AreEqual("Uvećanje;Grad;Regija", Ui(map, Function() Items(map.cbZoom.Items)))

        ' Picking a place in the map list shows it on the main form and turns the main form's
        ' MinimizeBox on.
        map.Invoke(New Action(Sub() map.cmb_Lista_lokacija.SelectedIndex = 1))
        Assert.IsTrue(Shown(f, "Katedrala"))
        Assert.IsTrue(Ui(f, Function() f.MinimizeBox))
        map.Invoke(New Action(Sub() map.cmb_Lista_lokacija.SelectedIndex = 0))
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))

        map.Invoke(New Action(Sub() map.TextBox1.Text = "Split"))
        Click(map.pbGo)
        ' A known place name sets cordinata_X; an unknown one, and any search under Through with
        ' Nothing, gives the not-found message.
        Assert.IsTrue(Until(Function() Ui(map, Function() map.cordinata_X = "43.5081")))
        map.Invoke(New Action(Sub() map.TextBox1.Text = "Atlantida"))
        Click(map.pbGo)
        StringAssert.Contains("can't find location", Answer(DialogResult.OK))
        Through(Nothing, Sub()
                             Click(map.pbGo)
                             StringAssert.Contains("can't find location", Answer(DialogResult.OK))
                         End Sub)

        map.Invoke(New Action(AddressOf map.Close))
        ' Closing the map hands tracking back: MinimizeBox off, timer on, and the form back in
        ' search with the title hidden until the next fix shows the place again.
        Assert.AreEqual("False True True False", Ui(f, Function() String.Join(" ", f.MinimizeBox, f.Timer1.Enabled, f.pb_Search.Visible, f.lblTitle.Visible)))
        Assert.IsTrue(Shown(f, "Trg bana Jelačića"))
    End Sub

    <Test>
    Public Sub Settings_lists_channels_and_templates_checks_a_code_and_saves()
        Dim f = Solmeto(New String() {})
        Menu(f, f.mi_Settings)
        Dim s = Find(Of Global.solmeto.frmSettings)()
        ' Public channels, their templates and the default template, each list joined with
        ' semicolons.
        Assert.AreEqual("Zagreb;Split|Plavi;Zeleni|Plavi", Ui(s, Function() Items(s.cb_publicChannel.Items) & "|" & Items(s.cb_GUI.Items) & "|" & s.cb_GUI.Text))

        ' An empty code, an unknown code and a known code each give their own message; a found
        ' code replaces the template list with its single private template.
        Click(s.btnCheck)
        StringAssert.Contains("Upišite kod kanala.", Answer(DialogResult.OK))
        s.Invoke(New Action(Sub() s.txtEnterCode.Text = "NEMA"))
        Click(s.btnCheck)
        StringAssert.Contains("Kanal ne postoji.", Answer(DialogResult.OK))
        s.Invoke(New Action(Sub() s.txtEnterCode.Text = "KOD123"))
        Click(s.btnCheck)
        StringAssert.Contains("Kanal je pronađen.", Answer(DialogResult.OK))
        Assert.AreEqual("Privatni", Ui(s, Function() Items(s.cb_GUI.Items)))

        Click(s.btnSave)
        ' Declining the restart still saves the four settings, closes the settings form and
        ' restarts the main timer.
        StringAssert.Contains("Ponovno pokrenuti", Answer(DialogResult.No))
        Assert.AreEqual("KOD123 4 http://content.example/private/ 1", String.Join(" ", Setting("channelName"), Setting("templateId"), Setting("rootPath"), Setting("typeOfApp")))
        Assert.IsTrue(Until(Function() s.IsDisposed))
        Assert.IsTrue(Ui(f, Function() f.Timer1.Enabled))

        Menu(f, f.mi_Settings)
        s = Find(Of Global.solmeto.frmSettings)()
        ' Reopening shows the saved channel and template; saving again with Yes must start a new
        ' main form and close the old settings form.
        Assert.AreEqual("KOD123|Privatni", Ui(s, Function() s.cb_publicChannel.Text & "|" & s.cb_GUI.Text))
        s.Invoke(New Action(Sub() s.cbLight.Checked = True))
        Click(s.btnSave)
        Answer(DialogResult.Yes)
        Assert.IsTrue(MainFormStarted())
        Assert.IsTrue(Until(Function() s.IsDisposed), "the old program did not end")
    End Sub

    <Test>
    Public Sub Exit_closes_the_main_form()
        Dim f = Solmeto(New String() {})
        ' Exit goes through BeginInvoke like the other menu items and must dispose the main form.
        Menu(f, f.mi_Exit)
        Assert.IsTrue(Until(Function() f.IsDisposed))
    End Sub
End Class
