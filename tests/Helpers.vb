Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports NUnit.Framework

''' <summary>
''' Runs the programs from the folder beside the test assembly, with the stand-ins that tests/run
''' starts, and drives their forms on the threads their own starts run them on.
''' </summary>
Public MustInherit Class ProgramTest

    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared ReadOnly Repo As String = Path.GetFullPath(Folder & "../../")
    Public Shared ReadOnly DeviceLog As String = Environment.GetEnvironmentVariable("DEVICE_LOG")

    ''' <summary>Lays down the shipped mobyset.dll and lgui.dll, with the given settings changed.</summary>
    Public Shared Sub Settings(ByVal ParamArray pairs() As String)
        File.Copy(Repo & "004_solmeto/src/lgui.dll", Folder & "lgui.dll", True)
        Dim ds As New DataSet
        ds.ReadXml(Repo & "004_solmeto/src/mobyset.dll")
        For i As Integer = 0 To pairs.Length - 1 Step 2
            ds.Tables("settings").Rows(0)(pairs(i)) = pairs(i + 1)
        Next
        ds.WriteXml(Folder & "mobyset.dll")
        File.WriteAllText(DeviceLog, "")
    End Sub

    Public Shared Function Setting(ByVal name As String) As String
        Dim ds As New DataSet
        ds.ReadXml(Folder & "mobyset.dll")
        Return ds.Tables("settings").Rows(0)(name).ToString()
    End Function

    ''' <summary>Runs a program's entry point on a thread of its own, as its start does.</summary>
    Public Shared Function Start(ByVal entry As ThreadStart) As Thread
        Dim t As New Thread(entry)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Shared Function Until(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do
            Try
                If condition() Then Return True
            Catch ex As Exception
            End Try
            Thread.Sleep(100)
        Loop While Now < limit
        Return False
    End Function

    Private Shared Function Open(ByVal typeName As String) As Form
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = typeName AndAlso Not f.IsDisposed AndAlso f.Visible Then Return f
        Next
        Return Nothing
    End Function

    ''' <summary>The open form of that type, once it has loaded.</summary>
    Public Shared Function Find(Of T As Form)() As T
        Dim found As Form = Nothing
        Assert.IsTrue(Until(Function()
                              found = Open(GetType(T).Name)
                              Return found IsNot Nothing AndAlso found.IsHandleCreated
                          End Function), GetType(T).Name & " did not open")
        Thread.Sleep(300)
        Return CType(found, T)
    End Function

    Public Shared Function Ui(Of R)(ByVal f As Form, ByVal fn As Func(Of R)) As R
        Return CType(f.Invoke(fn), R)
    End Function

    ''' <summary>Clicks a control on its form's thread, without waiting for what the click opens.</summary>
    Public Shared Sub Click(ByVal c As Control)
        c.BeginInvoke(New Action(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})))
    End Sub

    ''' <summary>Answers the message box the program shows and returns its caption and text.</summary>
    Public Shared Function Answer(ByVal result As DialogResult) As String
        Dim box As Form = Nothing
        Assert.IsTrue(Until(Function()
                              box = Open("MessageBoxForm")
                              Return box IsNot Nothing
                          End Function), "no message box")
        Dim text As String = box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        box.Invoke(New Action(Sub() box.DialogResult = result))
        Until(Function() box.IsDisposed OrElse Not box.Visible, 5)
        Return text
    End Function

    ''' <summary>Whether a program of this folder was started; it is ended at once.</summary>
    Public Shared Function Started(ByVal exe As String, Optional ByVal seconds As Integer = 20) As Boolean
        Return Until(Function()
                         For Each dir As String In Directory.GetDirectories("/proc")
                             Dim cmd As String = ""
                             Try
                                 cmd = File.ReadAllText(dir & "/cmdline").Replace(ChrW(0), " ")
                             Catch ex As Exception
                             End Try
                             If cmd.Contains(exe) AndAlso cmd.Contains(Folder.TrimEnd("/"c)) Then
                                 Process.GetProcessById(CInt(Path.GetFileName(dir))).Kill()
                                 Return True
                             End If
                         Next
                         Return False
                     End Function, seconds)
    End Function

    ''' <summary>Whether a solmeto.exe of this folder was started and its main form ticks (its light
    ''' line, with lightOn "true"); it is ended then.</summary>
    Public Shared Function MainFormStarted() As Boolean
        Return Logged("light: idle timer reset", 40) And Started("solmeto.exe")
    End Function

    Public Shared Function Logged(ByVal text As String, Optional ByVal seconds As Integer = 20) As Boolean
        Return Until(Function() File.ReadAllText(DeviceLog).Contains(text), seconds)
    End Function

    ''' <summary>Runs steps with the programs' requests going through a proxy of its own, which
    ''' hands each one to the stand-in server and passes its answer on as change makes it (given
    ''' the address and the answer); with no change, the network is down.</summary>
    Public Shared Sub Through(ByVal change As Func(Of String, Byte(), Byte()), ByVal steps As Action)
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Uri(Environment.GetEnvironmentVariable("http_proxy"))
        Dim old As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & If(change Is Nothing, 1, CType(listener.LocalEndpoint, IPEndPoint).Port))
        Start(Sub()
                  Try
                      Do
                          Using client As TcpClient = listener.AcceptTcpClient(), upstream As New TcpClient(server.Host, server.Port)
                              Dim s As NetworkStream = client.GetStream()
                              Dim head As String = ""
                              While Not head.EndsWith(vbCrLf & vbCrLf)
                                  head &= ChrW(s.ReadByte())
                              End While
                              If head.Contains("Expect: 100-continue") Then s.Write(Text.Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf), 0, 25)
                              Dim length As Integer = 0
                              For Each line As String In head.Split(New String() {vbCrLf}, StringSplitOptions.None)
                                  If line.StartsWith("Content-Length:") Then length = CInt(line.Substring(15))
                              Next
                              Dim request(length - 1) As Byte
                              For got As Integer = 0 To length - 1
                                  request(got) = CByte(s.ReadByte())
                              Next
                              Dim u As NetworkStream = upstream.GetStream()
                              Dim headBytes() As Byte = Text.Encoding.ASCII.GetBytes(head.Replace("Expect: 100-continue" & vbCrLf, ""))
                              u.Write(headBytes, 0, headBytes.Length)
                              u.Write(request, 0, length)
                              Dim answer As New MemoryStream
                              u.CopyTo(answer)
                              Dim changed() As Byte = change(head.Split(" "c)(1), answer.ToArray())
                              s.Write(changed, 0, changed.Length)
                          End Using
                      Loop
                  Catch ex As Exception
                  End Try
              End Sub)
        Try
            steps()
        Finally
            WebRequest.DefaultWebProxy = old
            listener.Stop()
        End Try
    End Sub

    ''' <summary>An answer without its length, as a server that does not know it sends it.</summary>
    Public Shared Function NoLength(ByVal address As String, ByVal answer() As Byte) As Byte()
        Dim latin As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Return latin.GetBytes(New Text.RegularExpressions.Regex("Content-Length: \d+\r\n").Replace(latin.GetString(answer), "", 1))
    End Function

    ''' <summary>The named file's answer cut before its last 8 bytes, where the connection drops.</summary>
    Public Shared Function Dropped(ByVal name As String) As Func(Of String, Byte(), Byte())
        Return Function(address, answer)
                   If address.EndsWith(name) Then Array.Resize(answer, answer.Length - 8)
                   Return answer
               End Function
    End Function

    ''' <summary>Closes what a test left open, the forms opened last first, as a user would.</summary>
    <TearDown>
    Public Sub CloseForms()
        Dim forms As New ArrayList(Application.OpenForms)
        forms.Reverse()
        For Each f As Form In forms
            Try
                f.BeginInvoke(New Action(AddressOf f.Close))
            Catch ex As Exception
            End Try
        Next
        Until(Function() Application.OpenForms.Count = 0, 5)
    End Sub
End Class
