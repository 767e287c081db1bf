Option Explicit On

Public Class frmSaveParameters

    Public Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        'Save the parameters to a file.
        intParSaved = SaveParams(SaveFileDialog1)
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        'Do not save paramters to a file
        Me.Close()
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads every data identifier from the ECU and writes them to a .par file named from VIN.
    ''' Returns 1 on success, and also when no file name applies; returns 0 when security access or
    ''' the DataID list load fails.
    ''' </summary>
    Function SaveParams(ByVal FileSaveDialog As CommonDialog) As Integer
        Dim temparray()    As Byte         'Temporary raw data from ECU - one element in one parameter
        Dim HexParameters() As String      'Temporary hex representation of parameters - one element in one parameter
        Dim j              As Integer      'Loop counter variable
        Dim i              As Integer      'Loop counter variable
        Dim Status         As Long         'Status of check sum or ECU access or operation success
        Dim ParSave        As IO.StreamWriter  'Streamwriter for saving parameters
        Dim sPath          As String
        Dim intStatus       As Integer

        sPath = ""
        intStatus = 1
        ' Preprogramming takes precedence: _BEFORE is used whenever blnPreProg is set, and _AFTER
        ' only when the reflash status is 1.
        If blnPreProg = True Then
            sPath = gsPath & "\" & VIN & "_BEFORE.par"
        ElseIf gReflashStatus = 1 Then
            sPath = gsPath & "\" & VIN & "_AFTER.par"
        End If
        SaveFileDialog1.FileName = sPath
        ' With neither condition the path stays empty, so nothing is read or written and 1 is
        ' still returned.
        If Len(SaveFileDialog1.FileName) <> 0 Then
            Status = -1
            Status = GainSecurityAccess(&H60)
            If Status < 0 Then
                ' Clearing gReflashStatus means a later save without blnPreProg gets an empty path
                ' and writes nothing.
                gReflashStatus = 0
                MsgBox("Unable to gain EOL security access to ECU to save parameters.")
                intStatus = 0
            Else
                ParSave = New System.IO.StreamWriter(SaveFileDialog1.FileName)

                lblTitle.Text = "Saving parameters to file..."
                lblTitle.ForeColor = Color.Blue

                btnYes.Visible = False
                btnNo.Visible = False
                ProgressBarSave.Visible = True

                'Read the fields of every data identifier and write to a file.
                Status = -1
                Dim strHOB As String = ""
                Dim strLOB As String = ""

                'Load Data Identifiers
                If SWPartNumberVerifier = "2460677002" Then     'ECR0 OnGuardProgramming Software
                    ' A part number matching neither branch leaves Status at -1, which reports the
                    ' DataID load error below.
                    Status = LoadDataIDs()
                ElseIf SWPartNumberVerifier = "2460671262" Or SWPartNumberVerifier = "2460671602" Then  'ECR1 Software
                    Status = LoadDataIDsECR1()
                End If
                If Status <> 0 Then
                    ParSave.Close()
                    MsgBox("Error loading the DataID list.")
                    intStatus = 0
                Else
                    ParSave.WriteLine(";OnGuard Programming Tool 3.0.0.3")
                    ParSave.WriteLine(";Contoso Systems OnGuard Parameters for Unit: " & gBarcode)
                    ParSave.WriteLine(";Save Date:   " & Now())
                    ParSave.WriteLine()
                    ' Using UBound as Maximum lets Value = j fill the bar on the last identifier;
                    ' for example, 50 entries give Maximum 49.
                    ProgressBarSave.Maximum = UBound(DataID)
                    For j = 0 To UBound(DataID)
                        ' Repaint on every pass, because the loop blocks the message pump and the
                        ' bar would otherwise not update.
                        Refresh()
                        ProgressBarSave.Value = j
                        If DataID(j).intSize <> 0 Then          ' 0 for preprogram fields
                            ' Sized to exactly intSize bytes, at indexes 0 to intSize - 1.
                            ReDim temparray(0 To DataID(j).intSize - 1)
                            Status = ReadDataByID(DataID(j).intSize, temparray(0), DataID(j).HOB, DataID(j).LOB)
                            ' An identifier that the ECU does not answer is left out of the file.
                            If Status < 0 Then Continue For
                            Call TwoDigitHex(strHOB, Hex(DataID(j).HOB))
                            Call TwoDigitHex(strLOB, Hex(DataID(j).LOB))
                            ' Each identifier starts a new line: the HOB and LOB hex text, a
                            ' space, then each byte's hex text followed by a space.
                            ParSave.WriteLine()
                            ParSave.Write(strHOB & strLOB & " ")
                            ReDim HexParameters(0 To UBound(temparray))
                            For i = 0 To UBound(temparray)
                                Call TwoDigitHex(HexParameters(i), Hex(temparray(i)))
                                ParSave.Write(HexParameters(i) & " ")
                            Next i
                        End If
                    Next j

                    ' Closing flushes the buffered writes, so the file is incomplete until this
                    ' runs.
                    ParSave.Close()
                    frmMain.lblStatus.Text = "Parameters have been saved!"
                    btnOK.Visible = True
                    ' frmEnterVIN is closed only after the file has been written.
                    frmEnterVIN.Close()
                End If
            End If
        End If
        SaveParams = intStatus
    End Function
End Class
