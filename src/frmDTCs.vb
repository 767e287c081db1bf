' Reads the stored fault codes from the ECU, decodes each 4-byte record into a DTC key, SPN, FMI
' and Stored/Active status, and lists them in ListDTCs with an explanation looked up through the
' DTCs collection. Each row is one tab-separated string, and the selection handler and the report
' writer both parse that same layout back into fields. Clearing faults reruns the load handler so
' the list is rebuilt from a fresh read.
Option Strict On

Imports System.IO

Public Class frmDTCs

    ''' <summary>
    ''' Maps a DTC key (four hex characters followed by the FMI) to an index into aryDTCErrors and
    ''' aryExplainedErrors; it is rebuilt on every load.
    ''' </summary>
    Public DTCs As Collection
    ''' <summary>
    ''' Parallel arrays with one entry per fault, all indexed by the same line counter during load.
    ''' </summary>
    Dim lstDTC() As String
    Dim lstSPN() As String
    Dim lstFMI() As String
    Dim lstStatus() As String  'raw status from uC, byte value
    Dim lstStatusWord() As String 'status as Stored, Active, etc.

    Private Sub frmDTCs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intStored As Integer, intLine As Integer, intActive As Integer, intPos As Integer
        Dim strStatus As String
        Dim bytFaults(0 To 68) As Byte
        Dim intRet As Integer
        Dim blnFound As Boolean
        Dim lngCtr As Integer
        Dim strExplainedErrors As String
        Dim intBytes As Integer = 4 'each fault is 4 bytes

        intStored = 0
        'Break up faults into strings of one DTC each and compare it to aryDTC's to get error number
        intActive = 0
        ListDTCs.Items.Clear()
        lblNameofFailure.Text = ""

        'Get faults from ECU
        Do
            ' intRet is a fault count, so its byte size is intRet * 4; the buffer grows only on a
            ' retry. For example, 20 faults need 80 bytes, which is more than the first 69-byte
            ' buffer, so it becomes 0 to 79 and the next read fits.
            If intRet * intBytes > UBound(bytFaults) Then
                'make array larger
                ReDim bytFaults(0 To (intRet * intBytes) - 1)
            End If
            Threading.Thread.Sleep(100) 'give processor time to process
            ' A zero or negative result still leaves the loop, because the byte-size test is false
            ' for those values.
            intRet = ReadAllFaults(UBound(bytFaults), bytFaults(0))
            'message box will appear if intRet is 0 or negative to show error
            If intRet < 0 Then
                MsgBox("Unable to read ECU faults.")
            ElseIf intRet = 0 Then
                MsgBox("No faults detected.")
            End If
        Loop While intRet * intBytes > UBound(bytFaults) + 1

        ' Only a read failure stops here. With zero faults the arrays below are empty and the
        ' decode loop never runs, so the list stays empty.
        If intRet < 0 Then Exit Sub

        'Load colletion of DTC's and Errors
        DTCs = New Collection

        LoadDTCs(DTCs)

        ReDim lstDTC(0 To intRet - 1)
        ReDim lstStatus(0 To intRet - 1)
        ReDim lstSPN(0 To intRet - 1)
        ReDim lstFMI(0 To intRet - 1)
        ReDim lstStatusWord(0 To intRet - 1)

        Dim strTmp As String = ""
        ' The body advances intPos by 3 and Next adds 1, so each pass consumes one 4-byte record:
        ' three DTC bytes and then one status byte.
        For intPos = 0 To (intRet * intBytes) - 1
            lstDTC(intLine) = TwoDigitHex(strTmp, Hex(bytFaults(intPos)))
            lstDTC(intLine) &= TwoDigitHex(strTmp, Hex(bytFaults(intPos + 1)))
            lstDTC(intLine) &= TwoDigitHex(strTmp, Hex(bytFaults(intPos + 2)))
            'status bit
            lstStatus(intLine) = TwoDigitHex(strTmp, Hex(bytFaults(intPos + 3)))
            ConvertDTCToSPNFMI(lstDTC(intLine), lstSPN(intLine), lstFMI(intLine))
            ' Rebuilds the key from the first four hex characters plus the FMI, which is the form
            ' used to look up DTCs and is rebuilt again in ListDTCs_SelectedIndexChanged.
            lstDTC(intLine) = Mid(lstDTC(intLine), 1, 4) & lstFMI(intLine)
            strStatus = Mid(lstStatus(intLine), 2, 1)
            ' An even second hex digit means Stored and an odd one means Active, which is bit 0.
            ' For example, &H24 is Stored and &H25 is Active; &H04 is Stored too.
            If strStatus = "0" Or strStatus = "2" Or strStatus = "4" Or strStatus = "6" Or strStatus = "8" Or strStatus = "A" Or strStatus = "C" Or strStatus = "E" Then
                lstStatusWord(intLine) = "Stored"
                intStored = intStored + 1
            Else
                lstStatusWord(intLine) = "Active"
                intActive = intActive + 1
            End If
            ' CollItemExists sets blnFound, which avoids a lookup error when the key is missing
            ' from the collection.
            CollItemExists(DTCs, lstDTC(intLine), blnFound)
            If blnFound = True Then
                'Load collection of errors
                LoadDTCErrors(aryDTCErrors)
                LoadExplainedErrors(aryExplainedErrors)
                ' The collection value is an index into aryExplainedErrors.
                lngCtr = CInt(DTCs(lstDTC(intLine)))
                strExplainedErrors = CStr(aryExplainedErrors(lngCtr))
            Else
                strExplainedErrors = "Not found. Contact Fabrikam Support at 555-0100 for further assistance."
            End If
            ' The fields are separated by double tabs in a fixed order: DTC, status, SPN, FMI and
            ' explanation. ListDTCs_SelectedIndexChanged and SaveDTCs split rows on these
            ' separators, so changing the order or the separator breaks both.
            ListDTCs.Items.Add(Mid(lstDTC(intLine), 1, 4) & vbTab & vbTab & lstStatusWord(intLine) & vbTab & vbTab & lstSPN(intLine) & vbTab & vbTab & lstFMI(intLine) & vbTab & vbTab & strExplainedErrors)

            intLine += 1
            intPos += 3
        Next intPos
    End Sub

    Private Sub ListDTCs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListDTCs.SelectedIndexChanged
        Dim strDisplay As String
        Dim strTmp1 As String
        Dim intPos1 As Integer, intPos2 As Integer
        Dim strTmp2 As String
        Dim strSearchDTC As String

        strDisplay = ListDTCs.Text
        ' Rebuilds the lookup key from the row text: the first four characters plus the FMI field,
        ' which sits between the last two double-tab separators.
        strTmp1 = Mid(strDisplay, 1, 4)
        intPos1 = InStrRev(strDisplay, vbTab & vbTab)
        ' No row is selected while the list is cleared or refilled.
        If intPos1 = 0 Then Exit Sub
        intPos2 = InStrRev(strDisplay, vbTab & vbTab, intPos1)
        strTmp2 = Mid(strDisplay, intPos2 + 2, intPos1 - (intPos2 + 2))
        ' A one-character FMI is padded, so "5" joins as "1A2B05".
        If Len(strTmp2) = 1 Then
            strTmp2 = "0" & strTmp2
        End If
        strSearchDTC = strTmp1 & strTmp2
        Try
            ' A missing key or an index outside aryDTCErrors throws, and the Catch below turns
            ' that into the fallback label.
            lblNameofFailure.Text = CStr(aryDTCErrors(CInt(DTCs(strSearchDTC))))
        Catch
            lblNameofFailure.Text = "UNKNOWN ERROR!"
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub listDTCs_Click()
        On Error GoTo err_listbox
        Dim intRet As Integer
        Dim strSelection As String

        intRet = -1

        strSelection = ListDTCs.Text

        strSelection = Mid(strSelection, 1, 6)
        If InStr(6, strSelection, " ") > 0 Then
            strSelection = "0" & strSelection
        End If

        Exit Sub
err_listbox:
    End Sub

    Private Sub btnClearFaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFaults.Click
        Dim intRet As Integer
        intRet = -1

        'clear faults
        intRet = ClearDiagnosticInformation()
        ' Only a return of &H54 counts as success; any other value leaves the list as it was.
        If intRet = &H54 Then
            MsgBox("Faults have been cleared." & vbCr & vbCr & "Fault list will now refresh.")
            ' Rerunning the load handler clears and refills the list from a new read, so codes
            ' that are still active show up again.
            frmDTCs_Load(Me, New System.EventArgs)
        Else
            MsgBox("Unable to clear fault information.")
        End If

        'Determine if DTCs are still active.  If so, error will appear again.
        'Otherwise, ListBox will be empty
    End Sub

    Private Sub btnOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutput.Click
        'Create a text file display DTC's, status, and status word, write DTC and Status word to text file
        SaveDTCs(SaveFileDialog1)
    End Sub

    Private Sub SaveDTCs(ByVal FileSaveDialog As System.Windows.Forms.CommonDialog)
        Dim strDTCText As String
        Dim i As Integer
        Dim intPos1 As Integer, intPos2 As Integer
        Dim strTmp1 As String, strTmp2 As String
        Dim strTmp3 As String, strTmp4 As String
        Dim strTmp5 As String
        Dim strFileName As String

        ' The name typed in the dialog goes into a fixed folder with ".txt" added; that folder
        ' must already exist or the writer throws.
        strFileName = "C:\OnGuardReflash\FaultReports\" & SaveFileDialog1.FileName & ".txt"

        If Len(strFileName) <> 0 Then
            Dim objWriter As New System.IO.StreamWriter(strFileName)
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine("Fabrikam OnGuard Radar Diagnostics Fault Report")
            objWriter.WriteLine("Report Date:  " & Now)
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine()
            objWriter.WriteLine("DTC" & vbTab & "STATUS" & vbTab & vbTab & "SPN" & vbTab & "FMI" & vbTab & "DESCRIPTION")
            objWriter.WriteLine()
            For i = 0 To ListDTCs.Items.Count - 1
                strDTCText = CStr(ListDTCs.Items.Item(i))
                ' Selecting each row in turn raises SelectedIndexChanged, so lblNameofFailure ends
                ' up showing the last row's failure name.
                ListDTCs.SetSelected(i, True)
                strTmp1 = Mid(strDTCText, 1, 4)
                ' Walks the double-tab separators from left to right, taking the status, SPN and
                ' FMI fields between them and the explanation after the fourth separator.
                intPos1 = InStr(strDTCText, vbTab & vbTab)
                intPos2 = InStr(intPos1 + 2, strDTCText, vbTab & vbTab)
                strTmp2 = Mid(strDTCText, intPos1 + 2, intPos2 - intPos1 - 2)
                intPos1 = InStr(intPos2 + 2, strDTCText, vbTab & vbTab)
                strTmp3 = Mid(strDTCText, intPos2 + 2, intPos1 - intPos2 - 2)
                intPos2 = InStr(intPos1 + 2, strDTCText, vbTab & vbTab)
                strTmp4 = Mid(strDTCText, intPos1 + 2, intPos2 - intPos1 - 2)
                strTmp5 = Mid(strDTCText, intPos2 + 2)
                ' The output uses single tabs, with a double tab after the status, to line up with
                ' the header written above.
                objWriter.WriteLine(strTmp1 & vbTab & strTmp2 & vbTab & vbTab & strTmp3 & vbTab & strTmp4 & vbTab & strTmp5)
            Next i
            lblReportFilePath.Text = "Fault Report saved to:  " & strFileName
            objWriter.Close()
        Else
            Return
        End If
    End Sub

End Class
