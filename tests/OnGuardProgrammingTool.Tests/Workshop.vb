Imports System.Text.RegularExpressions

''' <summary>
''' Test helper: a run folder laid out like the start command's (the program's installation files
''' from stubs/install and the stand-in radar), made the working folder, with the stand-in adapter
''' selected and the program's shared state as at a fresh start.
''' </summary>
Friend Class Workshop
    Implements IDisposable

    Public Const TheVIN As String = "1FUJGLDR5CLBP8834"
    Public ReadOnly Folder As String

    Public Sub New(Optional ByVal radarEdit As Func(Of String, String) = Nothing)
        Dim install As String = Path.GetDirectoryName(GetType(Workshop).Assembly.Location)
        Do Until Directory.Exists(Path.Combine(install, "stubs", "install"))
            install = Path.GetDirectoryName(install.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        install = Path.Combine(install, "stubs", "install")
        Folder = Path.Combine(Path.GetTempPath(), "onguard-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "Par File"))
        Directory.CreateDirectory(Path.Combine(Folder, "E8 File"))
        Directory.CreateDirectory(Path.Combine(Folder, "E4 File"))
        Directory.CreateDirectory(Path.Combine(Folder, "C:", "OnGuardReflash", "FaultReports"))
        For Each f As String In Directory.GetFiles(install, "*", SearchOption.AllDirectories)
            File.Copy(f, Path.Combine(Folder, f.Substring(install.Length + 1)))
        Next
        For Each part As String In {"4008715110", "4008715200", "4008715210", "4008715300", "4008715510", "4008715520", "4008715610", "4008715620"}
            File.Copy(Path.Combine(Folder, "Par File", "4008715100_A.par"), Path.Combine(Folder, "Par File", part & "_A.par"))
        Next
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(Workshop).Assembly.Location), "J1939Diag_UDS.dll"), Path.Combine(Folder, "J1939Diag_UDS.dll"))
        ' Only checked for by the installation check.
        For Each name As String In {"Adapter_Selection.exe", Path.Combine("E8 File", "E8 Parameter Programming Tool.exe")}
            File.WriteAllText(Path.Combine(Folder, name), "")
        Next
        If radarEdit IsNot Nothing Then RadarText = radarEdit(RadarText)
        ' An ABS ECU that needs neither the E8 tool nor the E4 check.
        File.WriteAllText(Path.Combine(Folder, "ABS.ecu"), "F1F4 08 00 01 00" & vbLf)
        ChDir(Folder)
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Solmeza MIRABEX\Solmeza MIRABEX PC Diagnostics\", "Vendor", "STAND-IN ADAPTER")
        gsPath = Nothing
        gPartNumber = Nothing
        SWPartNumberVerifier = Nothing
        gBarcode = Nothing
        gSWVersion = ""
        cAccessSample = ""
        intParSaved = 0
        intFlashStatus = 0
        gReflashStatus = 0
        gintSWVerStatus = 0
    End Sub

    ''' <summary>The program's own main window, shown.</summary>
    Public ReadOnly Property Main As frmMain
        Get
            Dim form As frmMain = Global.OnGuardProgrammingTool.My.MyProject.Forms.frmMain
            If Not form.Visible Then form.Show()
            Return form
        End Get
    End Property

    Public Property RadarText As String
        Get
            Return File.ReadAllText(Path.Combine(Folder, "Radar.ecu"))
        End Get
        Set(ByVal value As String)
            File.WriteAllText(Path.Combine(Folder, "Radar.ecu"), value)
        End Set
    End Property

    ''' <summary>The bytes that the stand-in radar holds for a data identifier, as "HH HH …".</summary>
    Public Function Radar(ByVal identifier As String) As String
        Dim m As Match = Regex.Match(RadarText, "^" & identifier & " ([0-9A-F ]*)$", RegexOptions.Multiline)
        Return If(m.Success, m.Groups(1).Value.Trim(), Nothing)
    End Function

    ''' <summary>The radar's memory bytes from an address on, as "HH HH …".</summary>
    Public Function Memory(ByVal address As Integer, ByVal count As Integer) As String
        Dim bytes As New Dictionary(Of Integer, String)
        For Each m As Match In Regex.Matches(RadarText, "^MEM ([0-9A-F]{4}) ([0-9A-F ]*)$", RegexOptions.Multiline)
            Dim start As Integer = Convert.ToInt32(m.Groups(1).Value, 16)
            Dim values() As String = m.Groups(2).Value.Trim().Split(" "c)
            For i As Integer = 0 To values.Length - 1
                bytes(start + i) = values(i)
            Next
        Next
        Return String.Join(" ", Enumerable.Range(address, count).Select(Function(a) If(bytes.ContainsKey(a), bytes(a), "--")))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Disconnect()
        With Global.OnGuardProgrammingTool.My.MyProject.Forms
            .frmMain = Nothing
            .frmEnterVIN = Nothing
            .frmSaveParameters = Nothing
            .frmDTCs = Nothing
            .ProgramRadar = Nothing
        End With
        ChDir(Path.GetTempPath())
    End Sub
End Class
