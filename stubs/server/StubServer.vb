' Stand-in for the servers the programs call, which are not on this machine: the settings web
' service (ws.example and ws.solmeto.example/settings.asmx), the GPS web service
' (ws.example/gps_info.asmx), the content and download servers (files under www/<host>/) and the
' map server (maps.google.com: a blank picture for the static map, the place search from the geo
' table). The programs reach it as their HTTP proxy (http_proxy=http://127.0.0.1:<port>).
' The answers are computed from data.xml; a request it cannot answer gets an HTTP error.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml

Module StubServer
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory & "../"
    Private ReadOnly Db As New DataSet
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8099)
        Db.ReadXml(Folder & "data.xml")
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("stand-in server on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim head As String = ReadHead(stream)
            If head = "" Then Return
            Dim lines() As String = head.Split(New String() {vbCrLf}, StringSplitOptions.None)
            Dim parts() As String = lines(0).Split(" "c)
            Dim host As String = "", length As Integer = 0
            For Each line As String In lines
                If line.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = line.Substring(5).Trim()
                If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(line.Substring(15).Trim())
                If line.StartsWith("Expect: 100-continue", StringComparison.OrdinalIgnoreCase) Then stream.Write(Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf), 0, 25)
            Next
            ' Request bodies are read only by Content-Length. A chunked body, which a real
            ' HTTP/1.1 server must accept, is read here as empty.
            Dim body(length - 1) As Byte
            Dim got As Integer = 0
            While got < length
                Dim n As Integer = stream.Read(body, got, length - got)
                If n = 0 Then Exit While
                got += n
            End While
            Dim url As Uri = If(parts(1).StartsWith("http://"), New Uri(parts(1)), New Uri("http://" & host & parts(1)))
            Dim status As Integer = 200, type As String = "text/plain", answer() As Byte
            Try
                answer = Route(parts(0), url, Encoding.UTF8.GetString(body), type)
                If answer Is Nothing Then status = 404 : answer = Encoding.UTF8.GetBytes("not found")
            Catch ex As Exception
                status = 500
                type = "text/xml; charset=utf-8"
                answer = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & System.Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault></soap:Body></soap:Envelope>")
            End Try
            Console.WriteLine(parts(0) & " " & url.ToString() & " " & status)
            ' Every answer closes the connection, so each request needs a new one. Real HTTP/1.1
            ' servers keep connections open by default.
            Dim reply As String = "HTTP/1.1 " & status & If(status = 200, " OK", " Error") & vbCrLf & "Content-Type: " & type & vbCrLf & "Content-Length: " & answer.Length & vbCrLf & "Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf
            Dim replyHead() As Byte = Encoding.ASCII.GetBytes(reply)
            stream.Write(replyHead, 0, replyHead.Length)
            stream.Write(answer, 0, answer.Length)
            ' let the client read the whole answer before the connection goes
            client.Client.Shutdown(SocketShutdown.Send)
            client.ReceiveTimeout = 2000
            Try
                While stream.ReadByte() >= 0
                End While
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Function ReadHead(ByVal stream As Stream) As String
        Dim sb As New StringBuilder
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return ""
            sb.Append(ChrW(b))
        Loop Until sb.Length >= 4 AndAlso sb.ToString(sb.Length - 4, 4) = vbCrLf & vbCrLf
        Return sb.ToString(0, sb.Length - 4)
    End Function

    ''' <summary>Answers one request; Nothing means not found.</summary>
    Private Function Route(ByVal method As String, ByVal url As Uri, ByVal body As String, ByRef type As String) As Byte()
        If method = "POST" AndAlso url.AbsolutePath.EndsWith(".asmx") Then
            type = "text/xml; charset=utf-8"
            Return Encoding.UTF8.GetBytes(Soap(url.Host & url.AbsolutePath, body))
        End If
        If url.Host = "maps.google.com" AndAlso url.AbsolutePath = "/staticmap" Then
            ' Only the size parameter is read. The real Static Maps service draws the map for its
            ' center, zoom and markers, all of which are ignored here.
            Dim size() As String = Query(url, "size").Split("x"c)
            Using map As New Bitmap(CInt(size(0)), CInt(size(1))), ms As New MemoryStream
                Graphics.FromImage(map).Clear(Color.White)
                map.Save(ms, Imaging.ImageFormat.Jpeg)
                type = "image/jpeg"
                Return ms.ToArray()
            End Using
        End If
        If url.Host = "maps.google.com" AndAlso url.AbsolutePath = "/maps/geo" Then
            Dim found() As DataRow = Db.Tables("geo").Select("name = '" & Text(Query(url, "q")) & "'")
            If found.Length = 0 Then Return Encoding.ASCII.GetBytes("602,0,0,0")
            Return Encoding.ASCII.GetBytes("200," & found(0)("accuracy").ToString() & "," & found(0)("lat").ToString() & "," & found(0)("lon").ToString())
        End If
        Dim file As String = Path.GetFullPath(Folder & "www/" & url.Host & Uri.UnescapeDataString(url.AbsolutePath))
        If method <> "GET" OrElse Not file.StartsWith(Path.GetFullPath(Folder & "www/")) OrElse Not IO.File.Exists(file) Then Return Nothing
        type = If(file.EndsWith(".jpg"), "image/jpeg", "application/octet-stream")
        Return IO.File.ReadAllBytes(file)
    End Function

    Private Function Query(ByVal url As Uri, ByVal name As String) As String
        For Each pair As String In url.Query.TrimStart("?"c).Split("&"c)
            Dim kv() As String = pair.Split(New Char() {"="c}, 2)
            If kv(0) = name AndAlso kv.Length = 2 Then Return Uri.UnescapeDataString(kv(1).Replace("+", " "))
        Next
        Return ""
    End Function

    ''' <summary>One SOAP call of the settings or the GPS service, answered in the wrapped literal style.</summary>
    Private Function Soap(ByVal service As String, ByVal body As String) As String
        Dim doc As New XmlDocument
        doc.LoadXml(body)
        Dim op As XmlElement = CType(doc.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0).FirstChild, XmlElement)
        Dim p As New Dictionary(Of String, String)
        For Each child As XmlNode In op.ChildNodes
            p(child.LocalName) = child.InnerText
        Next
        Dim result As Object
        If service.EndsWith("/settings.asmx") AndAlso service.StartsWith("ws.") Then
            result = Settings(op.LocalName, p)
        ElseIf service = "ws.example/gps_info.asmx" Then
            result = Gps(op.LocalName, p)
        Else
            Throw New ArgumentException("no such service: " & service)
        End If
        Dim sb As New StringBuilder
        Using w As XmlWriter = XmlWriter.Create(sb)
            w.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
            w.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
            w.WriteStartElement(op.LocalName & "Response", op.NamespaceURI)
            w.WriteStartElement(op.LocalName & "Result", op.NamespaceURI)
            If TypeOf result Is DataSet Then
                CType(result, DataSet).WriteXmlSchema(w)
                CType(result, DataSet).WriteXml(w, XmlWriteMode.DiffGram)
            Else
                w.WriteString(Convert.ToString(result, Inv))
            End If
            w.WriteEndDocument()
        End Using
        Return sb.ToString()
    End Function

    Private Function Settings(ByVal op As String, ByVal p As Dictionary(Of String, String)) As Object
        Select Case op
            Case "publicChannels"
                Return Pick("channel", "public = 'true'", "id", "name")
            Case "templates"
                Return Pick("template", "idChannel = '" & Number(p("idChannel")) & "'", "id", "name")
            Case "checkPrivateChannel"
                Dim found() As DataRow = Db.Tables("channel").Select("public = 'false' AND name = '" & Text(p("channelName")) & "'")
                Return If(found.Length = 0, 0, CInt(found(0)("id")))
            Case "checkTypeOfApp"
                Return One("channel", "name = '" & Text(p("channelName")) & "'")("typeOfApp")
            Case "checkRootPath"
                Return One("channel", "name = '" & Text(p("channelName")) & "'")("rootPath")
            Case "getUpdate"
                Dim names As New List(Of String)
                For Each row As DataRow In Db.Tables("updateFile").Rows
                    If CInt(row("version")) > CInt(Number(p("verzija"))) Then names.Add(row("name").ToString())
                Next
                Return String.Join(";", names.ToArray())
            Case "getVersion"
                Dim newest As Integer = 0
                For Each row As DataRow In Db.Tables("updateFile").Rows
                    newest = Math.Max(newest, CInt(row("version")))
                Next
                Return newest
            Case "getColorTemplate"
                Return Pick("template", "id = '" & Number(p("idTemplate")) & "'", "foreColor", "titleColor", "backColor")
        End Select
        Throw New ArgumentException("no such operation: " & op)
    End Function

    Private Function Gps(ByVal op As String, ByVal p As Dictionary(Of String, String)) As Object
        Select Case op
            Case "Data"
                Dim x As Double = Double.Parse(p("cord_x"), Inv), y As Double = Double.Parse(p("cord_y"), Inv)
                Dim dx As Double = Double.Parse(p("pomakX"), Inv), dy As Double = Double.Parse(p("pomakY"), Inv)
                Dim ds As DataSet = Pick("place", "id = 'none'", "id", "xFrom", "xTo", "yFrom", "yTo")
                Dim t As DataTable = ds.Tables(0)
                t.Columns.Add("name")
                For Each row As DataRow In Db.Tables("place").Rows
                    If Val(row("xFrom")) <= x + dx AndAlso Val(row("xTo")) >= x - dx AndAlso Val(row("yFrom")) <= y + dy AndAlso Val(row("yTo")) >= y - dy Then
                        t.Rows.Add(row("id"), row("xFrom"), row("xTo"), row("yFrom"), row("yTo"), PlaceText(row("id").ToString(), p("ID_jezik"))("title"))
                    End If
                Next
                Return ds
            Case "Get_Dot_Info"
                Dim place As DataRow = One("place", "id = '" & Number(p("ID_tocke")) & "'")
                Dim txt As DataRow = PlaceText(place("id").ToString(), p("Odabrani_jezik"))
                Dim ds As DataSet = Pick("placeText", "idPlace = 'none'", "title", "text", "aditInfo")
                Dim t As DataTable = ds.Tables(0)
                For Each c As String In New String() {"picture", "tel", "mail", "web", "mediaPath", "mediaList"}
                    t.Columns.Add(c)
                Next
                t.Rows.Add(txt("title"), txt("text"), txt("aditInfo"), place("picture"), place("tel"), place("mail"), place("web"), place("mediaPath"), place("mediaList"))
                Return ds
            Case "getBanner"
                Return One("place", "id = '" & Number(p("idTocke")) & "'")("banner")
            Case "getBannerData"
                Return Pick("banner", "id = '" & Number(p("idBannera")) & "'", "title", "tel", "mail", "web", "aditInfo")
        End Select
        Throw New ArgumentException("no such operation: " & op)
    End Function

    Private Function PlaceText(ByVal id As String, ByVal lang As String) As DataRow
        Return One("placeText", "idPlace = '" & id & "' AND lang = '" & Number(lang) & "'")
    End Function

    ''' <summary>The columns asked for of the rows of a table that pass the filter, as a new DataSet.</summary>
    Private Function Pick(ByVal table As String, ByVal filter As String, ByVal ParamArray columns() As String) As DataSet
        Dim ds As New DataSet("NewDataSet")
        ds.Tables.Add(New DataView(Db.Tables(table), filter, "", DataViewRowState.CurrentRows).ToTable(table, False, columns))
        Return ds
    End Function

    Private Function One(ByVal table As String, ByVal filter As String) As DataRow
        Dim found() As DataRow = Db.Tables(table).Select(filter)
        If found.Length = 0 Then Throw New ArgumentException("nothing in " & table & " for " & filter)
        Return found(0)
    End Function

    Private Function Number(ByVal value As String) As String
        Return CInt(value).ToString(Inv)
    End Function

    Private Function Text(ByVal value As String) As String
        Return value.Replace("'", "''")
    End Function
End Module
