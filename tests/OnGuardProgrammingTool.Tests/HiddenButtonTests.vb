''' <summary>
''' Makes the main window's four hidden buttons visible and enabled, then clicks them in order:
''' connect, read VIN, finish connecting, and write 30 into byte 8 of F1F0. A second round, with the
''' VIN's PGN line renamed, shows the earlier gVIN kept and no new message added.
''' </summary>
Public Class HiddenButtonTests

    <Fact>
    Public Sub TheHiddenTestButtonsRunTheProgramsFunctions()
        Using bench As New Workshop(), answers As New DialogAnswerer()
            Dim main As frmMain = bench.Main
            For Each button As Button In {main.btnConnectToRadar, main.btnReadVIN, main.btnConnectPart2, main.btnWrite30}
                button.Visible = True
                button.Enabled = True
            Next
            main.btnConnectToRadar.PerformClick()
            main.btnReadVIN.PerformClick()
            ' Cleared so that the part number checked below must come from btnConnectPart2.
            gPartNumber = Nothing
            main.btnConnectPart2.PerformClick()
            main.btnWrite30.PerformClick()

            Assert.Equal(Workshop.TheVIN, gVIN)
            Assert.Equal("4008715100", gPartNumber)
            Assert.Equal("30", bench.Radar("F1F0").Split(" "c)(7))
            Assert.Equal({"VIN is:  " & Workshop.TheVIN, "Wrote incorrect 0x30 data into ECU!"}, answers.Messages)

            ' A vehicle that never answers for its VIN: no VIN is read after the retries.
            Disconnect()
            ' Renaming the PGN FEEC line takes away the radar's answer to the VIN request.
            bench.RadarText = bench.RadarText.Replace(vbLf & "PGN FEEC ", vbLf & "PGN FEED ")
            main.btnConnectToRadar.PerformClick()
            main.btnReadVIN.PerformClick()

            Assert.Equal(Workshop.TheVIN, gVIN)
            Assert.Equal(2, answers.Messages.Count)
        End Using
    End Sub
End Class
