Public Class FaultCodeTests

    <Fact>
    Public Sub ReadFaultsListsExplainsReportsAndClearsTheRadarsFaults()
        Dim rows() As String = Nothing
        Dim failureName As String = Nothing
        Dim reportPath As String = Nothing
        Dim rowsAfterClear As Integer = -1
        Dim review As Action(Of Form) = Sub(form)
                                            Dim faults As frmDTCs = DirectCast(form, frmDTCs)
                                            rows = faults.ListDTCs.Items.Cast(Of String)().ToArray()
                                            faults.ListDTCs.SelectedIndex = 1
                                            failureName = faults.lblNameofFailure.Text
                                            faults.btnOutput.PerformClick()
                                            reportPath = faults.lblReportFilePath.Text
                                            faults.btnClearFaults.PerformClick()
                                            rowsAfterClear = faults.ListDTCs.Items.Count
                                            faults.Close()
                                        End Sub
        Using bench As New Workshop(), answers As New DialogAnswerer(other:=review)
            bench.Main.btnReadFaults.PerformClick()

            Dim tab2 As String = vbTab & vbTab
            Assert.Equal({"3606" & tab2 & "Stored" & tab2 & "1590" & tab2 & "09" & tab2 & "CAN Time Out ACC1",
                          "9F13" & tab2 & "Active" & tab2 & "5023" & tab2 & "19" & tab2 & "CAN Out of Range for signal ACC2_ACTV_DEMAND"},
                         rows.Take(2).ToArray())
            Assert.StartsWith("1234" & tab2 & "Stored" & tab2, rows(2))
            Assert.EndsWith(tab2 & "Not found. Contact Fabrikam Support at 555-0100 for further assistance.", rows(2))
            Assert.Equal("WBCCAN_OR_ACC2_ACTV_DEMAND", failureName)

            Assert.Equal("Fault Report saved to:  C:\OnGuardReflash\FaultReports\.txt", reportPath)
            Dim report() As String = File.ReadAllLines(Path.Combine(bench.Folder, "C:", "OnGuardReflash", "FaultReports", ".txt"))
            Assert.Equal({"3606", "9F13", "1234"}, report.Skip(Array.IndexOf(report, "") + 1).Where(Function(l) l <> "").Skip(3).Select(Function(l) l.Substring(0, 4)).ToArray())

            Assert.Equal(0, rowsAfterClear)
            Assert.DoesNotContain(vbLf & "DTC ", bench.RadarText)
        End Using
    End Sub
End Class
