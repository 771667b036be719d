' Stand-in for the handheld's runtime installer (netCFv35.cab): it registers version 3.5 of the
' Compact Framework in the registry, where prerun.exe looks for it on the first start.
Imports Microsoft.Win32

Module Installer
    Sub Main()
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\.NETCompactFramework")
        key.SetValue("3.5.7283.00", 1)
        key.Close()
        Console.WriteLine("netCFv35: registered 3.5.7283.00")
    End Sub
End Module
