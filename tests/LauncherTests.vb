Imports System.IO
Imports Microsoft.Win32
Imports NUnit.Framework

Public Class LauncherTests
    Inherits ProgramTest

    ''' <summary>
    ''' Removes the runtime's registry key tree from LocalMachine; the False argument makes the call
    ''' return quietly when the key is already gone, so a test can call it whatever state an earlier
    ''' test left.
    ''' </summary>
    Private Shared Sub ForgetRuntime()
        Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\.NETCompactFramework", False)
    End Sub

    <Test>
    Public Sub Prerun_first_start_without_the_runtime_starts_the_installer_then_the_next_start_goes_on()
        ' With firstTime true the launcher checks for the runtime key; the later-start test shows
        ' that with firstTime false the same missing key does not stop it.
        Settings("firstTime", "true", "version", "3", "lightOn", "true")
        ForgetRuntime()
        ' Runs on its own thread because the check raises a modal message; Answer closes it with
        ' OK and returns its text for the assertion.
        Dim t = Start(AddressOf Global.prerun.frmStart.main)
        StringAssert.StartsWith("Check CF: It looks that CF v3.5 is not installed", Answer(DialogResult.OK))
        ' After OK the first run must end within 20 seconds, the runtime key must appear again,
        ' and solmeto.exe must not be started by this run.
        Assert.IsTrue(t.Join(20000))
        Assert.IsTrue(Until(Function() Registry.LocalMachine.OpenSubKey("Software\Microsoft\.NETCompactFramework") IsNot Nothing))
        Assert.IsFalse(Started("solmeto.exe", 2))

        ' Called directly, not on a thread: with the key back, no message is expected to block, so
        ' the call should go on to the main form.
        Global.prerun.frmStart.main()
        Assert.IsTrue(MainFormStarted())
    End Sub

    <Test>
    Public Sub Prerun_later_start_starts_solmeto_at_once()
        Settings("firstTime", "false", "version", "3", "lightOn", "true")
        ForgetRuntime()
        ' Direct call with no Answer, so any message here would hang the test; firstTime false
        ' must skip the runtime check even though the key was removed.
        Global.prerun.frmStart.main()
        Assert.IsTrue(MainFormStarted())
    End Sub

    <Test>
    Public Sub Res_restarts_solmeto_and_exits()
        Settings("firstTime", "false", "version", "3", "lightOn", "true")
        ' The launcher has to both bring up the main form and return within 10 seconds.
        Dim t = Start(AddressOf Global.res.LauncherForm.Main)
        Assert.IsTrue(MainFormStarted())
        Assert.IsTrue(t.Join(10000))
    End Sub

    <Test>
    Public Sub Update_ends_the_caller_downloads_the_newer_files_and_stores_the_version()
        Settings("version", "1", "firstTime", "false", "lightOn", "true")
        ' The sleep process's id is the only argument; update must end that process before the
        ' main form comes up.
        Dim caller = Process.Start("sleep", "60")
        Dim t = Start(Sub() Global.update.update.Main(New String() {caller.Id.ToString()}))
        Assert.IsTrue(MainFormStarted())
        Assert.IsTrue(caller.HasExited)
        ' Version 1 becomes 3, help_en.txt is replaced with the newer text and pomoc_hr.txt is
        ' downloaded as a new file.
        Assert.AreEqual("3", Setting("version"))
        Assert.AreEqual("Help, version 3.", File.ReadAllText(Folder & "help_en.txt").Trim())
        Assert.IsTrue(File.Exists(Folder & "pomoc_hr.txt"))
        Assert.IsTrue(t.Join(10000))

        ' Second round with no caller id, help_en.txt deleted and the NoLength hook active, so the
        ' download must succeed without a length from the server.
        Settings("version", "2", "firstTime", "false", "lightOn", "true")
        File.Delete(Folder & "help_en.txt")
        Through(AddressOf NoLength, Sub()
                                        Start(Sub() Global.update.update.Main(New String() {}))
                                        Assert.IsTrue(MainFormStarted(), "the update without lengths failed")
                                    End Sub)
        Assert.AreEqual("3", Setting("version"))
        Assert.AreEqual("Help, version 3.", File.ReadAllText(Folder & "help_en.txt").Trim())
    End Sub

    <Test>
    Public Sub Update_with_a_failed_download_says_so_and_keeps_the_version()
        Settings("version", "2")
        Dim served As String = Repo & "stubs/server/www/downloads.example/mobile/update/help_en.txt"
        ' Taking the served file away makes its download fail; Finally puts it back so later tests
        ' find the server as before.
        File.Move(served, served & ".away")
        Try
            Dim t = Start(Sub() Global.update.update.Main(New String() {}))
            StringAssert.StartsWith("Preuzimanje nije uspjelo: ", Answer(DialogResult.OK))
            Assert.IsTrue(Started("solmeto.exe"))
            Assert.AreEqual("2", Setting("version"))
        Finally
            File.Move(served & ".away", served)
        End Try

        ' A local help file with older text must survive a dropped download unchanged; unlike the
        ' first test, the comparison below has no Trim, so the text must match exactly.
        File.WriteAllText(Folder & "help_en.txt", "Help, version 2.")
        Through(Dropped("help_en.txt"), Sub()
                                            Start(Sub() Global.update.update.Main(New String() {}))
                                            StringAssert.StartsWith("Preuzimanje nije uspjelo: ", Answer(DialogResult.OK))
                                            Assert.IsTrue(Started("solmeto.exe"))
                                        End Sub)
        Assert.AreEqual("Help, version 2.", File.ReadAllText(Folder & "help_en.txt"))
        Assert.AreEqual("2", Setting("version"))
    End Sub
End Class
