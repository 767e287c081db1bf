''' <summary>
''' Checks ConnectToECU against the bench radar. A full answer leaves gReflashStatus at 1, fills in
''' both part numbers, the barcode and the software version, and lets security access for mode
''' &amp;H60 succeed. When the F194 line is removed, the run sets gReflashStatus to 0 and shows a
''' single message.
''' </summary>
Public Class ConnectTests

    <Fact>
    Public Sub ConnectToECUIdentifiesTheRadarAndGainsSecurityAccess()
        Using bench As New Workshop()
            bench.Main.ConnectToECU()

            Assert.Equal(1, gReflashStatus)
            Assert.Equal("2460671602", SWPartNumberVerifier)
            Assert.Equal("4008715100", gPartNumber)
            Assert.Equal("123456789012", gBarcode)
            Assert.Contains("1.126.3.11.4.2", gSWVersion)
            Assert.True(GainSecurityAccess(&H60) >= 0)
        End Using

        ' A software part number that cannot be read is a failed connection.
        Using bench As New Workshop(Function(radar) radar.Replace(vbLf & "F194 24 60 67 16 02 20 20" & vbLf, vbLf)), answers As New DialogAnswerer()
            bench.Main.ConnectToECU()

            Assert.Equal(0, gReflashStatus)
            Assert.Equal({"Unable to read ECU information (SW Part Number)."}, answers.Messages)
        End Using
    End Sub
End Class
