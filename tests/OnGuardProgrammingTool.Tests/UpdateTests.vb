Imports System.Text.RegularExpressions

Public Class UpdateTests

    ''' <summary>
    ''' Returns the bytes on one identifier's line of a parameter file. The lazy group, the optional
    ''' space and the optional \r drop a trailing space and a Windows line end, so the result can be
    ''' compared with Workshop.Radar, which trims. For example, "F101 00 00 \r" gives "00 00".
    ''' </summary>
    Private Shared Function ParLine(ByVal text As String, ByVal identifier As String) As String
        Return Regex.Match(text, "^" & identifier & " ([0-9A-F ]*?) ?\r?$", RegexOptions.Multiline).Groups(1).Value
    End Function

    <Fact>
    Public Sub UpdateRunsFromStartToComplete()
        ' A radar that does not answer for F1CE.
        Using bench As New Workshop(Function(radar) Regex.Replace(radar, "^F1CE [0-9A-F ]*\n", "", RegexOptions.Multiline)), answers As New DialogAnswerer()
            bench.Main.btnStartProcess.PerformClick()

            Assert.Equal("COMPLETE", bench.Main.btnStartProcess.Text)
            Dim before As String = File.ReadAllText(Path.Combine(bench.Folder, Workshop.TheVIN & "_BEFORE.par"))
            Dim after As String = File.ReadAllText(Path.Combine(bench.Folder, Workshop.TheVIN & "_AFTER.par"))
            ' F101 starts with 00 00 before the flash and with BA 00 after it, and the BEFORE and
            ' AFTER files record each state.
            Assert.Equal("00 00", ParLine(before, "F101").Substring(0, 5))
            Assert.Equal("BA 00", ParLine(after, "F101").Substring(0, 5))
            ' With no F1CE answer, that identifier is left out of the saved file and the run still
            ' finishes.
            Assert.DoesNotMatch("(?m)^F1CE", before)
            ' Every part's parameter file is a copy of 4008715100_A.par, so each identifier
            ' checked must hold that file's bytes after the parameters are written.
            Dim parameters As String = File.ReadAllText(Path.Combine(bench.Folder, "Par File", "4008715100_A.par"))
            For Each identifier As String In {"0106", "0510", "FD33", "FE00"}
                Assert.Equal(ParLine(parameters, identifier), bench.Radar(identifier))
            Next
            Assert.StartsWith("BA 00", bench.Radar("F101"))
            ' Byte 8 of F1F0 (index 7) becomes 20 after the update; btnWrite30 in
            ' HiddenButtonTests puts 30 there instead.
            Assert.Equal("20", bench.Radar("F1F0").Split(" "c)(7))
            ' The eight bytes at &H54 begin with the same seven bytes as the F194 line of a
            ' supported radar.
            Assert.Equal("24 60 67 16 02 20 20 44", bench.Memory(&H54, 8))
            Assert.Equal("03 00 04", bench.Memory(&H7E, 3))
            Assert.Equal("00 00 1D 0F 00 00 1D 0F", bench.Memory(&H1516, 8))
        End Using

        ' The other radar software's parameter file holds both 0107 and 0503.
        Assert.Equal(0, LoadDataIDs())
        Assert.Contains(DataID, Function(d) d.HOB = 1 AndAlso d.LOB = 7 AndAlso d.intSize = 16)
        Assert.Contains(DataID, Function(d) d.HOB = 5 AndAlso d.LOB = 3 AndAlso d.intSize = 19)
    End Sub

    <Fact>
    Public Sub ARadarAlreadyCurrentOnlySavesItsParameterFile()
        ' An F101 of 200 bytes that starts with BA marks the radar as current. The run then saves
        ' only the AFTER file and writes nothing at &H54.
        Dim complete As String = "F101 BA" & String.Concat(Enumerable.Repeat(" 00", 199))
        Using bench As New Workshop(Function(radar) Regex.Replace(radar, "^F101 [0-9A-F ]*$", complete, RegexOptions.Multiline)), answers As New DialogAnswerer()
            bench.Main.btnStartProcess.PerformClick()

            Assert.Equal("COMPLETE", bench.Main.btnStartProcess.Text)
            Assert.Contains(answers.Messages, Function(m) m.StartsWith("This radar already has the latest application software"))
            Assert.False(File.Exists(Path.Combine(bench.Folder, Workshop.TheVIN & "_BEFORE.par")))
            Assert.True(File.Exists(Path.Combine(bench.Folder, Workshop.TheVIN & "_AFTER.par")))
            Assert.Equal("--", bench.Memory(&H54, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ARadarLeftByAFailedReflashIsFlashedWithoutAPreFlashSave()
        ' Without F1A0, the run skips the BEFORE save but still flashes F101 to BA 00.
        Using bench As New Workshop(Function(radar) Regex.Replace(radar, "^F1A0 [0-9A-F ]*\n", "", RegexOptions.Multiline)), answers As New DialogAnswerer()
            bench.Main.btnStartProcess.PerformClick()

            Assert.Equal("COMPLETE", bench.Main.btnStartProcess.Text)
            Assert.False(File.Exists(Path.Combine(bench.Folder, Workshop.TheVIN & "_BEFORE.par")))
            Assert.True(File.Exists(Path.Combine(bench.Folder, Workshop.TheVIN & "_AFTER.par")))
            Assert.StartsWith("BA 00", bench.Radar("F101"))
        End Using
    End Sub

    <Fact>
    Public Sub TheSecondPartNumberOfAPairGetsThePairsParameters()
        Using bench As New Workshop(), answers As New DialogAnswerer()
            Dim pairFile As String = Path.Combine(bench.Folder, "Par File", "4008715110_A.par")
            ' The pair's file gets a 0510 line starting with AB, unlike every other copy, so the
            ' write below shows which file was used.
            File.WriteAllText(pairFile, File.ReadAllText(pairFile).Replace(vbLf & "0510 7F ", vbLf & "0510 AB "))
            ' Set by hand because only ConnectToECU runs here, not the whole process.
            gsPath = CurDir()
            bench.Main.ConnectToECU()
            ' Set after ConnectToECU, which reads 4008715100 from the radar. Part 4008715130 has
            ' no file of its own in Par File, so its parameters must come from 4008715110_A.par.
            gPartNumber = "4008715130"

            Assert.Equal(1, writeApplicationParameters())
            Assert.Equal(ParLine(File.ReadAllText(pairFile), "0510"), bench.Radar("0510"))
            Assert.StartsWith("AB", bench.Radar("0510"))
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyVINIsAskedForAgain()
        ' Passing vin:=Nothing stops DialogAnswerer from typing a VIN, so the Save click meets an
        ' empty box.
        Using bench As New Workshop(), answers As New DialogAnswerer(vin:=Nothing)
            VIN = Nothing
            Dim enter As frmEnterVIN = Global.OnGuardProgrammingTool.My.MyProject.Forms.frmEnterVIN
            enter.Show()
            enter.btnSave.PerformClick()

            Assert.Equal({"Please enter the vehicle's VIN."}, answers.Messages)
            ' The empty-box check exits before VIN is set and before frmSaveParameters is shown,
            ' so the form stays ready for another try.
            Assert.Null(VIN)
            Assert.True(enter.Visible)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmSaveParameters)
        End Using
    End Sub
End Class
