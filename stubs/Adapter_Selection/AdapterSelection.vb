' STAND-IN for the adapter maker's selection tool, Adapter_Selection.exe, which can't be had
' here. It selects the stand-in adapter of stubs/J1939Diag_UDS by storing its name as Vendor,
' where the program's Get_LastVendor reads it.
Module AdapterSelection
    Sub Main()
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Solmeza MIRABEX\Solmeza MIRABEX PC Diagnostics\", "Vendor", "STAND-IN ADAPTER")
        Console.WriteLine("Adapter selected: STAND-IN ADAPTER")
    End Sub
End Module
