' Shows a satellite map centred on a given position, with nearby locations marked and listed, and
' restores the calling form's controls when it closes. The constructor loads localized labels from
' an XML file next to the executable, and Load downloads a background image and draws the first
' map at zoom 17. Popuni_mapu is the only drawing path: it sizes a search window from the zoom,
' fetches location rows from appType1.Gps_info, builds a static-map URL with one marker per row,
' and rebuilds the zoom and location lists. Zoom choices and place searches redraw around
' cordinata_X/Y, while current_x/current_y keep the starting position as the first marker.
Imports System.IO
Imports System.Text
Imports System.Resources

Public Class frmMap
    ''' <summary>
    ''' Form that opened this one; it is set in the constructor and used on close and when a
    ''' location is picked.
    ''' </summary>
    Dim callingform As frmType1
    ''' <summary>
    ''' Centre of the map being shown; geocoding replaces it, and zoom changes redraw around it.
    ''' </summary>
    Public cordinata_X As String
    Public cordinata_Y As String
    Public zoom As Integer
    Public faktor_pomaka_x As Double
    Public faktor_pomaka_y As Double
    ''' <summary>
    ''' Starting position, set only in Load; it is always the first marker, so searching elsewhere
    ''' still marks where the user was.
    ''' </summary>
    Public current_x As String
    Public current_y As String
    ''' <summary>
    ''' Bounds of the search window, centre minus or plus the offset factors; assigned from Doubles,
    ''' so they hold culture-formatted text.
    ''' </summary>
    Public cord_x_big_range_min As String
    Public cord_x_big_range_max As String
    Public cord_y_big_range_min As String
    Public cord_y_big_range_max As String
    Public dt As Data.DataTable
    Public Odabrani_jezik As Integer
    Public Google_static_map_URL As String
    Public rooth_client_images As String
    Public Settings_Beep As Boolean
    Public client_back_image As Image

    'map api

    Public API_key As String = "YOUR_GOOGLE_MAPS_API_KEY"
    Public x As Double
    Public y As Double
    Public points_list As String
    Public ukupno_tocaka As Integer
    Public point_no As Integer
    Public marker_oznaka As String
    Public marker_boja_no As Integer
    ''' <summary>
    ''' Colour names indexed by marker_boja_no; Popuni_mapu fills slots 0 to 3.
    ''' </summary>
    Public marker_boja(4) As String
    'for gui
    Public lang As String
    Public koordX As String
    Public koordY As String
    Public zoomLevel As String
    Public street As String
    Public city As String
    Public region As String
    Public enterLoc As String
    Public AppPath As String = New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName.CodeBase).LocalPath
    ''' <summary>
    ''' The label table is read as XML from this file, not loaded as an assembly.
    ''' </summary>
    Public xmlFileUrl As String = New IO.FileInfo(AppPath).DirectoryName & "\lgui.dll"

    ''' <summary>
    ''' Gives control back to the calling form: restarts its timer, shows its tracking controls and
    ''' hides its content controls. This undoes the MinimizeBox = True set when a location is
    ''' picked.
    ''' </summary>
    Private Sub frmMap_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        callingform.MinimizeBox = False
        callingform.Timer1.Enabled = True
        callingform.pb_Search.Visible = True
        callingform.lbl_Tsat.Visible = True
        callingform.lblTrackingDesc.Visible = True
        callingform.lblTrackingMode.Visible = True
        callingform.PictureBox_main_image.Visible = False

        callingform.txt_Tekst.Visible = False
        callingform.pb_Image.Visible = False
        callingform.pb_Video.Visible = False
        callingform.pb_Sound.Visible = False
        callingform.pbInfo.Visible = False
        callingform.pb_TTS_play.Visible = False
        callingform.pb_TTS_stop.Visible = False
        callingform.lblTitle.Visible = False


        callingform.Activate()
        callingform.Focus()

    End Sub
    ''' <summary>
    ''' Stores the inputs and looks up the five labels before Load runs, because Load and popuniView
    ''' use enterLoc and the zoom names. If a phrase row is missing, foundRows(0) throws and the
    ''' form is not created.
    ''' </summary>
    Public Sub New(ByVal lan As String, ByVal korX As String, ByVal korY As String, ByVal rootCLientImg As String, ByVal newCallingForm As frmType1)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        lang = lan
        koordX = korX
        koordY = korY
        rooth_client_images = rootCLientImg
        callingform = newCallingForm
        Dim foundRows() As DataRow
        Dim dsLang As New DataSet
        dsLang.ReadXml(xmlFileUrl)
        foundRows = dsLang.Tables("lgui").Select("phraze='street'")
        ' Each label is read from the column named "lang_" plus the language code, so that column
        ' must exist in the table.
        street = CType(foundRows(0)("lang_" & lang), String)
        foundRows = dsLang.Tables("lgui").Select("phraze='city'")
        city = CType(foundRows(0)("lang_" & lang), String)
        foundRows = dsLang.Tables("lgui").Select("phraze='region'")
        region = CType(foundRows(0)("lang_" & lang), String)
        foundRows = dsLang.Tables("lgui").Select("phraze='zoom_level'")
        zoomLevel = CType(foundRows(0)("lang_" & lang), String)
        foundRows = dsLang.Tables("lgui").Select("phraze='enterLoc'")
        enterLoc = CType(foundRows(0)("lang_" & lang), String)
        foundRows = Nothing
        dsLang.Dispose()

    End Sub

    Private Sub frmMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim url As String = rooth_client_images & "map/back.jpg" 'button bg

        Dim request As System.Net.HttpWebRequest = _
        System.Net.HttpWebRequest.Create(url)
        ' Synchronous download; a failure here throws out of Load, because nothing catches it.
        Dim response As System.Net.HttpWebResponse = request.GetResponse()
        client_back_image = New Bitmap(response.GetResponseStream())
        response.Close()

        Me.PictureBox_back_image.Image = client_back_image

        Me.TextBox1.Text = Me.enterLoc
        Me.Refresh()

        cordinata_X = koordX
        cordinata_Y = koordY
        current_x = koordX
        current_y = koordY

        ' Converts the language string to an Integer, so a non-numeric code throws here.
        Odabrani_jezik = lang
        ' 17 matches the street entry that popuniView offers, so the first view starts at street
        ' level.
        zoom = 17
        Popuni_mapu(zoom, fu.decimalSepTocka(cordinata_X), fu.decimalSepTocka(cordinata_Y)) 'centriranje mape na odabranog korisnika
        Cursor.Current = Cursors.Default
        Cursor.Hide()
    End Sub
    ''' <summary>
    ''' Rebuilds the zoom list with a header entry (id 0) followed by the levels other than the
    ''' current one. Selecting index 0 raises cbZoom_SelectedIndexChanged, which returns at once for
    ''' the header.
    ''' </summary>
    Sub popuniView(ByVal razina As Integer)
        cbZoom.Items.Clear()

        Dim headerItem As New cmb_Item
        headerItem.text = Me.zoomLevel
        headerItem.id = 0
        cbZoom.Items.Add(headerItem)
        If razina <> 17 Then
            Dim streetItem As New cmb_Item
            streetItem.id = 17
            streetItem.text = Me.street
            cbZoom.Items.Add(streetItem)
        End If
        If razina <> 14 Then
            Dim cityItem As New cmb_Item
            cityItem.id = 14
            cityItem.text = Me.city
            cbZoom.Items.Add(cityItem)
        End If
        If razina <> 11 Then
            Dim regionItem As New cmb_Item
            regionItem.id = 11
            regionItem.text = Me.region
            cbZoom.Items.Add(regionItem)
        End If
        cbZoom.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Centres the map on the given point at the given zoom. Every exception is swallowed, so a
    ''' failed lookup or download keeps the old image, but Finally always hides the cursor and
    ''' rebuilds the zoom list.
    ''' </summary>
    Sub Popuni_mapu(ByVal zom As Integer, ByVal centar_X As String, ByVal centar_Y As String)
        Try


            ' Draws nothing when either coordinate is exactly the text "0", which is the value for
            ' an unknown position.
            If centar_X <> "0" And centar_Y <> "0" Then


                Dim gps_info As appType1.Gps_info

                Dim myImage As System.Drawing.Image
                Dim uriaddress As System.Uri

                ' Offsets halve with each zoom step. For example, at zoom 17 with a 320-pixel-high
                ' box: 180 / 131072 / (360 / 320) ≈ 0.00122 degrees.
                Me.faktor_pomaka_x = 180 / Math.Pow(2, zom) / (360 / Me.picMapa.Height) 'vertical
                Me.faktor_pomaka_y = 90 / Math.Pow(2, zom) / (127 / Me.picMapa.Width) 'horizontal
                Me.cord_x_big_range_min = Convert.ToDouble(fu.decimalSep(centar_X)) - Convert.ToDouble(fu.decimalSep(faktor_pomaka_x))
                Me.cord_x_big_range_max = Convert.ToDouble(fu.decimalSep(centar_X)) + Convert.ToDouble(fu.decimalSep(faktor_pomaka_x))
                Me.cord_y_big_range_min = Convert.ToDouble(fu.decimalSep(centar_Y)) - Convert.ToDouble(fu.decimalSep(faktor_pomaka_y))
                Me.cord_y_big_range_max = Convert.ToDouble(fu.decimalSep(centar_Y)) + Convert.ToDouble(fu.decimalSep(faktor_pomaka_y))


                gps_info = New appType1.Gps_info
                dt = gps_info.Data(fu.decimalSepTocka(centar_X), fu.decimalSepTocka(centar_Y), Me.Odabrani_jezik, fu.decimalSepTocka(Me.faktor_pomaka_x), fu.decimalSepTocka(Me.faktor_pomaka_y)).Tables(0)
                gps_info.Dispose()

                points_list = ""
                ' Counts the user marker as point 1; with the exit test below, at most 36 rows are
                ' drawn.
                ukupno_tocaka = 1
                ' Character code for "1"; labels run 1 to 9, then restart at 1 in the next colour,
                ' so 36 rows use four colours.
                point_no = 49
                marker_oznaka = ""
                marker_boja(0) = "blue"
                marker_boja(1) = "orange"
                marker_boja(2) = "green"
                marker_boja(3) = "yellow"
                marker_boja_no = 0

                Me.cmb_Lista_lokacija.Items.Clear()
                ' Commas become dots so that decimal coordinates from any culture suit the URL.
                points_list = Replace(current_x, ",", ".") & "," & Replace(current_y, ",", ".") 'korisnik

                Dim locationRow As DataRow
                For Each locationRow In dt.Rows
                    ukupno_tocaka += 1
                    If ukupno_tocaka > 37 Then Exit For

                    ' Marker goes at the middle of the row's range. For example, columns 1 and 2
                    ' of 45.80 and 45.82 give x = 45.80 + 0.02 / 2 = 45.81.
                    x = Convert.ToDouble(fu.decimalSep(locationRow.Item(1))) + ((Convert.ToDouble(fu.decimalSep(locationRow.Item(2)))) - Convert.ToDouble(fu.decimalSep(locationRow.Item(1)))) / 2
                    y = Convert.ToDouble(fu.decimalSep(locationRow.Item(3))) + ((Convert.ToDouble(fu.decimalSep(locationRow.Item(4)))) - Convert.ToDouble(fu.decimalSep(locationRow.Item(3)))) / 2
                    If point_no > 57 Then
                        point_no = 49
                        marker_boja_no += 1
                        If marker_boja_no > 9 Then
                            marker_boja_no = 0
                        End If
                    End If
                    marker_oznaka = Chr(point_no)
                    'sastavljanje liste kooridnata lokacija
                    Me.points_list = Me.points_list & "|" & Replace(x, ",", ".") & "," & Replace(y, ",", ".") & "," & marker_boja(marker_boja_no) & marker_oznaka
                    point_no += 1


                    Dim item As New cmb_Item
                    ' The list text repeats the marker label and colour, so an entry can be
                    ' matched to its pin; column 5 supplies the name.
                    item.text = marker_oznaka & " - " & marker_boja(marker_boja_no) & " | " & locationRow.Item(5).ToString
                    ' Column 0 is the row id, later passed to the calling form's Prikazi_tocku.
                    item.id = locationRow.Item(0)
                    Me.cmb_Lista_lokacija.Items.Add(item)

                Next

                ' The image size equals picMapa's size, so the picture fills the box exactly.
                Me.Google_static_map_URL = "http://maps.google.com/staticmap?center=" & Replace(centar_X, ",", ".") & "," & Replace(centar_Y, ",", ".") & _
                "&zoom=" & zom & _
                "&size=" & Me.picMapa.Width & "x" & Me.picMapa.Height & _
                "&maptype=satellite&format=jpg&sensor=true&markers=" & Me.points_list & _
                "&key=" & Me.API_key

                uriaddress = New System.Uri(Me.Google_static_map_URL)
                Dim wc_response As System.Net.HttpWebResponse = System.Net.HttpWebRequest.Create(uriaddress).GetResponse()
                myImage = New Bitmap(wc_response.GetResponseStream())
                wc_response.Close()
                Me.picMapa.Image = myImage

            End If
        Catch ex As Exception
        Finally
            Cursor.Current = Cursors.Default
            Cursor.Hide()
            Call popuniView(zom)
        End Try

    End Sub

    Private Sub cbZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbZoom.SelectedIndexChanged
        Dim zoomItem As cmb_Item

        If Me.cbZoom.SelectedIndex = 0 Then Exit Sub
        Beep()
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        zoomItem = Me.cbZoom.Items.Item(Me.cbZoom.SelectedIndex)
        ' Redraws around the current centre (the last geocoded place, if any) at the chosen
        ' level's id.
        Call popuni_mapu(zoomItem.id, fu.decimalSepTocka(Me.cordinata_X), fu.decimalSepTocka(Me.cordinata_Y))
    End Sub

    Public Sub cmb_Lista_lokacija_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Lista_lokacija.SelectedIndexChanged
        Dim item As cmb_Item

        ' Clearing the list in Popuni_mapu leaves no entry selected.
        If Me.cmb_Lista_lokacija.SelectedIndex < 0 Then Exit Sub
        Beep()
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        item = Me.cmb_Lista_lokacija.Items.Item(Me.cmb_Lista_lokacija.SelectedIndex)
        ' Hands the chosen location's id to the calling form, then brings that form to the front
        ' with its minimize box enabled.
        callingform.Prikazi_tocku(item.id)
        callingform.MinimizeBox = True
        callingform.Activate()
        callingform.Focus()

    End Sub

    ''' <summary>
    ''' Looks up the text typed in TextBox1 and redraws the map there. The CSV reply is read as
    ''' status, accuracy, latitude, longitude.
    ''' </summary>
    Sub GeoCoding_map()
        ' A failed request or an unexpected reply is taken as a place not found.
        On Error GoTo notFound
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Show()
        Dim uriaddress As System.Uri
        Dim cord As String

        uriaddress = New System.Uri("http://maps.google.com/maps/geo?q=" & Uri.EscapeDataString(Me.TextBox1.Text) & "&key=" & Me.API_key & "&output=csv")

        Dim wc_response As System.Net.HttpWebResponse = System.Net.HttpWebRequest.Create(uriaddress).GetResponse
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(wc_response.GetResponseStream())

        cord = sr.ReadToEnd
        sr.Close()
        wc_response.Close()

        ' Also fails if the reply is shorter than three characters; Substring then throws and
        ' control jumps to notFound.
        If cord.Substring(0, 3) = "200" Then
            Dim replyFields() As String
            Dim accuracyZooms As String
            Dim zoomByAccuracy As Array
            replyFields = cord.Split(",")
            accuracyZooms = "2,4,7,8,10,15,17,18,18,18,18"
            zoomByAccuracy = accuracyZooms.Split(",")
            ' The accuracy value picks a zoom from accuracyZooms, e.g. accuracy 5 gives 15 and
            ' accuracy 8 gives 18.
            zoom = zoomByAccuracy.GetValue(System.Convert.ToInt32(replyFields.GetValue(1).ToString))
            ' Changing the centre here makes later zoom changes redraw around the found place.
            Me.cordinata_X = replyFields.GetValue(2).ToString
            Me.cordinata_Y = replyFields.GetValue(3).ToString

            Call popuni_mapu(zoom, fu.decimalSepTocka(Me.cordinata_X), fu.decimalSepTocka(Me.cordinata_Y))
            Exit Sub
        Else
' Reached both by a non-200 status and by any runtime error above.
notFound:
            MessageBox.Show("Sorry, but application can't find location !")
            Cursor.Current = Cursors.Default
            Cursor.Hide()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' Shows the on-screen keyboard and clears the prompt text, so the user types over an empty
        ' box.
        Me.InputPanel1.Enabled = True
        Me.TextBox1.Text = ""
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Me.InputPanel1.Enabled = False

    End Sub


    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter starts the search, just as the Go button does.
                Call GeoCoding_map()
        End Select
    End Sub

    Private Sub pbGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbGo.Click
        Beep()
        ' Hides the keyboard first so it does not cover the map while the search runs.
        Me.InputPanel1.Enabled = False
        Call GeoCoding_map()

    End Sub
End Class
