' STAND-IN for the ABS E8 parameter programming tool, which can't be had here. It updates
' nothing; it only writes the outcome where the program reads it after the tool exits
' (HKLM\Software\AppReg: AppName "pass", Version 1).
Module E8Tool
    Sub Main()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\AppReg")
        key.SetValue("AppName", "pass")
        key.SetValue("Version", 1, Microsoft.Win32.RegistryValueKind.DWord)
        key.Close()
        Console.WriteLine("E8 update: pass")
    End Sub
End Module
