''' <summary>
''' Clicks Read Faults on a radar that has one extra fault. The fault window is then driven by the
''' review handler, which DialogAnswerer calls once frmDTCs opens. The handler reads the list,
''' selects a row, writes a report, clears the faults and writes a second report. It stores each
''' result in a local, and the assertions check those locals after the button click returns.
''' </summary>
Public Class FaultCodeTests

    <Fact>
    Public Sub ReadFaultsListsExplainsReportsAndClearsTheRadarsFaults()
        Dim rows() As String = Nothing
        Dim failureName As String = Nothing
        Dim reportPath As String = Nothing
        Dim rowsAfterClear As Integer = -1
        Dim reportFile As String = Nothing
        Dim firstReport() As String = Nothing
        Dim secondReportPath As String = Nothing
        Dim secondReportError As Exception = Nothing
        ' Runs through BeginInvoke while frmDTCs is open. firstReport is read before Clear Faults,
        ' because the second report later overwrites the same file.
        Dim review As Action(Of Form) = Sub(form)
                                            Dim faults As frmDTCs = DirectCast(form, frmDTCs)
                                            rows = faults.ListDTCs.Items.Cast(Of String)().ToArray()
                                            ' Index 1 is the second row, 9F13, so the failure name
                                            ' checked below belongs to that fault.
                                            faults.ListDTCs.SelectedIndex = 1
                                            failureName = faults.lblNameofFailure.Text
                                            faults.btnOutput.PerformClick()
                                            reportPath = faults.lblReportFilePath.Text
                                            firstReport = File.ReadAllLines(reportFile)
                                            faults.btnClearFaults.PerformClick()
                                            rowsAfterClear = faults.ListDTCs.Items.Count
                                            ' The exception is caught and stored so the form still
                                            ' closes, and Assert.Null then reports a second report
                                            ' that failed.
                                            Try
                                                faults.btnOutput.PerformClick()
                                            Catch ex As Exception
                                                secondReportError = ex
                                            End Try
                                            secondReportPath = faults.lblReportFilePath.Text
                                            faults.Close()
                                        End Sub
        ' Pulls the fault codes out of a report. It takes the lines after the first empty line,
        ' drops blank lines, skips three header lines and keeps the first four characters of each
        ' remaining line. For the first report this gives 3606, 9F13, 1234 and 5678.
        Dim faultCodes As Func(Of String(), String()) = Function(report) report.Skip(Array.IndexOf(report, "") + 1).Where(Function(l) l <> "").Skip(3).Select(Function(l) l.Substring(0, 4)).ToArray()
        ' A fourth fault, stored with a status below &H10.
        Using bench As New Workshop(Function(radar) radar.Replace(vbLf & "DTC 12 34 0F 24" & vbLf, vbLf & "DTC 12 34 0F 24" & vbLf & "DTC 56 78 05 04" & vbLf)), answers As New DialogAnswerer(other:=review)
            ' The report name is empty before ".txt", which matches the label checked below. The
            ' file lies in the run folder's C: directory, which Workshop creates.
            reportFile = Path.Combine(bench.Folder, "C:", "OnGuardReflash", "FaultReports", ".txt")
            bench.Main.btnReadFaults.PerformClick()

            Dim tab2 As String = vbTab & vbTab
            ' Each row holds code, status, SPN, FMI and description, each followed by two tabs, in
            ' the column order the report header names.
            Assert.Equal({"3606" & tab2 & "Stored" & tab2 & "1590" & tab2 & "09" & tab2 & "CAN Time Out ACC1",
                          "9F13" & tab2 & "Active" & tab2 & "5023" & tab2 & "19" & tab2 & "CAN Out of Range for signal ACC2_ACTV_DEMAND"},
                         rows.Take(2).ToArray())
            ' Fault 1234 has no known description, so its row ends in the not-found text. The
            ' added fault 5678 is listed as Stored.
            Assert.StartsWith("1234" & tab2 & "Stored" & tab2, rows(2))
            Assert.EndsWith(tab2 & "Not found. Contact Fabrikam Support at 555-0100 for further assistance.", rows(2))
            Assert.StartsWith("5678" & tab2 & "Stored" & tab2, rows(3))
            Assert.Equal("WBCCAN_OR_ACC2_ACTV_DEMAND", failureName)

            Assert.Equal("Fault Report saved to:  C:\OnGuardReflash\FaultReports\.txt", reportPath)
            Assert.Equal({"3606", "9F13", "1234", "5678"}, faultCodes(firstReport))

            Assert.Equal(0, rowsAfterClear)
            ' Clear Faults empties the list and also removes every DTC line from the radar file.
            Assert.DoesNotContain(vbLf & "DTC ", bench.RadarText)

            ' A second report after Clear Faults goes to the same file: the header and no fault rows.
            Assert.Null(secondReportError)
            Assert.Equal(reportPath, secondReportPath)
            Dim secondReport() As String = File.ReadAllLines(reportFile)
            Assert.Contains("DTC" & vbTab & "STATUS" & vbTab & vbTab & "SPN" & vbTab & "FMI" & vbTab & "DESCRIPTION", secondReport)
            Assert.Empty(faultCodes(secondReport))
        End Using
    End Sub
End Class
