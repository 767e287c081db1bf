Imports System.Text.RegularExpressions

''' <summary>The rules and error paths that the update rests on.</summary>
Public Class UpdateRuleTests

    ''' <summary>
    ''' Builds an edit for Workshop that replaces one identifier's whole line in the radar file.
    ''' Multiline makes ^ and $ match at each line, so only that line changes. For example,
    ''' Replace("F194", "24 60 67 99 99 20 20") rewrites only the F194 line.
    ''' </summary>
    Private Shared Function Replace(ByVal identifier As String, ByVal bytes As String) As Func(Of String, String)
        Return Function(radar) Regex.Replace(radar, "^" & identifier & " [0-9A-F ]*$", identifier & " " & bytes, RegexOptions.Multiline)
    End Function

    <Fact>
    Public Sub APartNumberOutsideTheListIsNotUpdated()
        ' The rewritten F1F0 line carries a part number that the update refuses, as the message
        ' below shows.
        Using bench As New Workshop(Replace("F1F0", "01 02 03 04 05 06 10 10 12 34 56 78 90 12 00 00 00 00 40 08 71 59 90 00 00 00 00 00")), answers As New DialogAnswerer()
            Dim original As String = bench.RadarText
            Dim main As frmMain = bench.Main
            main.btnStartProcess.PerformClick()

            Assert.Equal({"This part number should not receive this update."}, answers.Messages)
            ' The refusal closes the main window and leaves the radar file exactly as it was.
            Assert.True(main.IsDisposed)
            Assert.Equal(original, bench.RadarText)
        End Using
    End Sub

    <Fact>
    Public Sub AnUnsupportedRadarSoftwareIsNotUpdated()
        ' The changed F194 bytes give a software part number that the update does not support.
        Using bench As New Workshop(Replace("F194", "24 60 67 99 99 20 20")), answers As New DialogAnswerer()
            Dim main As frmMain = bench.Main
            main.btnStartProcess.PerformClick()

            Assert.StartsWith("TOOLBOX 12.0 does not support the OnGuard radar software", answers.Messages(0))
            Assert.True(main.IsDisposed)
            ' No BEFORE parameter file exists, so the refusal happens before any parameters are
            ' saved.
            Assert.False(File.Exists(Path.Combine(bench.Folder, Workshop.TheVIN & "_BEFORE.par")))
        End Using

        ' The same radar left by a failed reflash (F1A0 unreadable) is not changed either.
        Dim unreadable As Func(Of String, String) = Function(radar) Regex.Replace(Replace("F194", "24 60 67 99 99 20 20")(radar), "^F1A0 [0-9A-F ]*\n", "", RegexOptions.Multiline)
        Using bench As New Workshop(unreadable), answers As New DialogAnswerer()
            Dim original As String = bench.RadarText
            bench.Main.btnStartProcess.PerformClick()

            Assert.StartsWith("TOOLBOX 12.0 does not support the OnGuard radar software", answers.Messages(0))
            Assert.Equal(original, bench.RadarText)
        End Using

        ' A radar with the old version 1.60.1.6.1.5 is sent back.
        Using bench As New Workshop(Replace("F195", "4F 6E 47 75 61 72 64 50 4C 55 53 20 31 2E 36 30 2E 31 2E 36 2E 31 2E 35 20 20 20 20 20 20 20 20")), answers As New DialogAnswerer()
            Dim original As String = bench.RadarText
            bench.Main.btnStartProcess.PerformClick()

            Assert.StartsWith("Please contact Solmeza MIRABEX!!!", answers.Messages(0))
            Assert.Equal(original, bench.RadarText)
        End Using
    End Sub

    <Fact>
    Public Sub AnABSE4NeedingAnUpdateIsReportedAndTheUpdateGoesOn()
        Using bench As New Workshop(), answers As New DialogAnswerer()
            ' Overwrites the ABS.ecu that Workshop wrote. The changed F1F4 line and the MEM line
            ' at 0019 lead to the ABS update message, yet the run still reaches COMPLETE.
            File.WriteAllText(Path.Combine(bench.Folder, "ABS.ecu"), "F1F4 08 00 02 00" & vbLf & "MEM 0019 08 00" & vbLf)
            bench.Main.btnStartProcess.PerformClick()

            Assert.StartsWith("The ABS ECU will require an update, please run TOOLWrench 2_16_1", answers.Messages(0))
            Assert.Equal("COMPLETE", bench.Main.btnStartProcess.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AFlashThatCannotStartEndsTheUpdate()
        Using bench As New Workshop(), answers As New DialogAnswerer()
            ' Replaces the hex file with a single Intel HEX end-of-file record, after which the
            ' reflash reports a failure.
            File.WriteAllText(Path.Combine(bench.Folder, "DPL1_CMS_2460671602_246067962_A.hex"), ":00000001FF" & vbCrLf)
            Dim main As frmMain = bench.Main
            main.btnStartProcess.PerformClick()

            Assert.Contains("A failure occurred during reflash. Please power down vehicle in order to try again.", answers.Messages)
            Assert.True(main.IsDisposed)
            ' F101 and 0106 still begin with 00, the values they hold before an update; a full run
            ' changes F101 to start with BA 00.
            Assert.StartsWith("00", bench.Radar("F101"))
            Assert.StartsWith("00", bench.Radar("0106"))
        End Using

        ' A pre-flash parameter file that is not saved ends the update before the radar is changed.
        Using bench As New Workshop(), answers As New DialogAnswerer()
            ' With AnswerYes False, the save dialog is answered No and the VIN form is then
            ' closed, so the BEFORE file is never written.
            answers.AnswerYes = False
            bench.Main.btnStartProcess.PerformClick()

            Assert.Contains("Unable to save pre-flash parameters. Please cycle power and restart process.", answers.Messages)
            ' No byte is stored at &H54, the same as when a radar is already current; a full run
            ' writes eight bytes there.
            Assert.Equal("--", bench.Memory(&H54, 1))
            Assert.StartsWith("00", bench.Radar("F101"))
        End Using
    End Sub
End Class
