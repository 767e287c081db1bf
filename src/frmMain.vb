''' <summary>
''' Drives a diagnostic session that reflashes a radar ECU and checks an ABS ECU through an adapter
''' library, with UI updates on the same thread. Every step shares module-level state:
''' gReflashStatus (1 ok, 0 failed, 2 adapter connect failed) plus path, part-number, version and
''' security-selector globals. btnStartProcess_Click is the main path: it checks installed files,
''' connects to the radar, reads its identity, saves pre-flash parameters, checks the ABS ECU, then
''' reconnects to flash, write parameters, clear stored data, verify and save post-flash parameters.
''' Stages are button handlers chained with PerformClick, and the caller reads gReflashStatus after
''' each stage. The other handlers run single stages by hand.
''' </summary>
Public Class frmMain

#Region "Starting the Process Locally"

    ''' <summary>
    ''' Resets gHexFileName to the radar hex file, since btnStartProcess_Click reuses that global as
    ''' a scratch path for its file checks and leaves it pointing at the last file checked. gsPath
    ''' must already be set, which btnStartProcess_Click does from the current directory. The result
    ''' is reported through gReflashStatus, which btnStartStep2_Click reads after this returns.
    ''' </summary>
    Public Function StartReflashProcess() As Int32
        ' This is the directory for the hex file...
        gHexFileName = gsPath + "\DPL1_CMS_2460671602_246067962_A.hex"

        'Set memory Size
        gMemSize(0) = 18
        gMemSize(1) = 124
        gMemSize(2) = 194

        StartActualFlashing()

    End Function
    Public Function StartActualFlashing() As Int32
        Dim lngErrorCode As Int32 = -1

        If btnStart.Text = "Start Flash" Then   'if button label equals Start Flash then...

            ' Cleared at the start of each run so a value left from an earlier run is not carried
            ' over.
            bProgComp = False

            lblStatus.Text = "Erasing Flash, Please Wait..."
            System.Windows.Forms.Application.DoEvents()
            EraseFlash()
            lblStatus.Text = "Initializing file for download.  Please wait 30 seconds for programming to begin..."
            System.Windows.Forms.Application.DoEvents()
            lngErrorCode = InitializeDownload(Len(gHexFileName), gHexFileName)
            If lngErrorCode < 0 Then
                gReflashStatus = 0
                lblStatus.Text = "Unable to initialize the file for application download." + vbCr + vbCr + "Please power down, close this program, and start again."
                System.Windows.Forms.Application.DoEvents()
                Exit Function
            Else
                lblStatus.Text = "Initialized file for application download, Please Wait...."
                System.Windows.Forms.Application.DoEvents()
                lblStatus.Text = "Gaining Security Access..."
                System.Windows.Forms.Application.DoEvents()

                ' **************************** TEMPORARY SECURITY ALGO ***********************************
                If SWPartNumberVerifier = "2460677002" Then
                    ' Only the three software part numbers stored in SWPartNumberVerifier by
                    ' ConnectToECU reach these assignments. For any other value, cAccessSample
                    ' keeps what ConnectToECU left: "C", unless it was already "D".
                    cAccessSample = "D"
                ElseIf SWPartNumberVerifier = "2460671262" Or SWPartNumberVerifier = "2460671602" Then
                    cAccessSample = "D"
                End If
                ' ****************************************************************************************

                lngErrorCode = GainSecurityAccess(99)
                ' A failed security request sets gReflashStatus to 0, and btnStartStep2_Click
                ' checks that after this method returns.
                If lngErrorCode < 0 Then
                    gReflashStatus = 0
                    lblStatus.Text = "Unable to gain security access to ECU." + vbCr + vbCr + "Please power down, close this program, and start again."
                    System.Windows.Forms.Application.DoEvents()
                End If

                lblStatus.Text = "Flashing Application Software, Please Wait......"
                System.Windows.Forms.Application.DoEvents()

                ' Show is non-modal, so control returns at once. The code pumps messages, waits
                ' 500 ms and pumps again before it reads intFlashStatus.
                ProgramRadar.Show()
                ' Changing the caption makes the next pass through this method take the Close
                ' branch.
                btnStart.Text = "Close"
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(500)
                System.Windows.Forms.Application.DoEvents()

                ' Only the value 119 counts as a good flash here. Any other value marks the run
                ' failed, but does not otherwise stop the flow.
                If intFlashStatus <> 119 Then
                    gReflashStatus = 0
                End If
            End If
        Else
            ' Reached when the caption is no longer "Start Flash", that is after a flash attempt
            ' has run.
            Me.Close()
        End If

    End Function
#End Region

#Region "Cab Tech Reflash Process"

    Private Sub btnStartStep2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStep2.Click
        Dim Check As Int32

        lblStatus.Text = "Starting download of software application to radar, Please Wait...."
        System.Windows.Forms.Application.DoEvents()
        StartReflashProcess()
        ' Short pause after the flash call before its outcome is judged.
        System.Threading.Thread.Sleep(500)

        ' Only 1 is success, so both 0 (step failure) and 2 (adapter failure) end the run here.
        If gReflashStatus <> 1 Then
            MsgBox("A failure occurred during reflash. Please power down vehicle in order to try again.")
            MsgBox("This program will now close.  Ensure vehicle was reset, then restart this program.")
            Me.Close()
            Exit Sub
        End If

        lblStatus.Text = "Radar programming successful. Please wait for parameters to save... after loading new parameters"
        System.Windows.Forms.Application.DoEvents()

        lblStatus.Text = "Software Reset after flashing, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        Check = -1
        ' A negative result means the reset request failed. After a good reset, the 2 s sleep
        ' gives the ECU time to restart before the caller disconnects.
        Check = ResetECU(2)
        If Check < 0 Then
            MsgBox("Unable to perform software reset, please manually power down.")
            Me.Close()
            Exit Sub
        End If
        System.Threading.Thread.Sleep(2000)

    End Sub

    ''' <summary>
    ''' Saves the post-flash parameter file through frmEnterVIN. If the VIN box already holds text,
    ''' for example from the pre-flash save in btnStartStep1_Click, the form is shown non-modally
    ''' and its Save button is clicked in code, so no typing is needed. Otherwise the box is enabled
    ''' and the form is shown modally. The outcome is read from intParSaved afterwards.
    ''' </summary>
    Private Sub btnStartStep3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStep3.Click

        ' False marks this as the post-flash save. btnStartProcess_Click sets it True before the
        ' pre-flash save.
        blnPreProg = False

        If Not frmEnterVIN.txtVIN.Text = "" Then
            frmEnterVIN.Show()
            frmEnterVIN.btnSave.PerformClick()
        Else
            frmEnterVIN.txtVIN.Enabled = True
            frmEnterVIN.ShowDialog()
        End If


        ' An intParSaved of 0 is taken as a failed save, which marks the run failed and closes the
        ' form.
        If intParSaved = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to save post-flash parameters. Cycle power and restart this program. You will be prompted to save the parameter file.")
            Me.Close()
        Else
            frmSaveParameters.Close()
            ' A topmost form can cover message boxes, so TopMost is cleared before the final
            ' messages.
            Me.TopMost = False
            ' Status 2 comes from PreFlashCheckPartNum (software already current), so the message
            ' names only the VIN-based _AFTER.par file saved in this pass.
            If gintSWVerStatus = 2 Then
                MsgBox(frmEnterVIN.txtVIN.Text + "_AFTER.par has been saved to the same directory as this application.")
            Else
                MsgBox("The radar has been reprogrammed successfully! You may now power down. Please ensure that the parameter files are emailed to toolbox@radar-support.example.")
            End If
            ' Disabling the start button keeps a finished run from being restarted from this form.
            btnStartProcess.Text = "COMPLETE"
            btnStartProcess.Enabled = False
            lblStatus.Text = "Please email the 2 parameter files to toolbox@radar-support.example." + vbCr + vbCr + _
                           "The files are saved in the same location as this program."

            System.Windows.Forms.Application.DoEvents()
        End If

        If gReflashStatus = 0 Then
            Me.TopMost = False
            MsgBox("It appears that there were issues saving the parameter file." + vbCr + vbCr + _
                   "Power down the radar and wait 10 seconds.")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A result of 0 from verify is failure and closes the form. Any other value lets the run go on
    ''' to the post-flash save.
    ''' </summary>
    Private Sub btnStartVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartVerify.Click
        If verify() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If
    End Sub

#End Region

#Region "Connect to E8 Reflash Process"


    ''' <summary>
    ''' gReflashStatus starts at 1 so that the first status check in btnStartProcess_Click reflects
    ''' only steps actually taken.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        gReflashStatus = 1
        Me.Text = Me.Text + " 3.0.0.3"
        lblStatus.Text = "Select the button above to start!"
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Main run. After the installation checks it connects to the radar, then takes one of three
    ''' routes: no identity read (go straight to flashing), software already current (jump to
    ''' Finish), or a normal reflash (save pre-flash parameters first). It then switches to the ABS
    ''' ECU and branches on its system config. Finally it reconnects to the radar to write
    ''' boot-loader settings, flash, write application and calibration parameters, and reaches
    ''' Finish for clearing, verification and the post-flash save. Each stage can end the run by
    ''' setting gReflashStatus or by closing the form.
    ''' </summary>
    Private Sub btnStartProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartProcess.Click

        Dim sBuff(119) As Byte
        Dim Check As Int32
        Dim blnExists As Boolean

        blnPreProg = True
        ' DoEvents calls below let queued clicks run, so the button is disabled to stop a second
        ' click from starting a parallel run.
        btnStartProcess.Enabled = False
        ' Every path checked below is built from the process's current directory, so these checks
        ' and later tool launches look only there.
        gsPath = CurDir()

        ' Asks to make sure that files exist in the same directory

        'Verify hex file
        gHexFileName = gsPath + "\DPL1_CMS_2460671602_246067962_A.hex"
        ' gHexFileName is reused as a scratch path for each check, and StartReflashProcess sets it
        ' back before flashing. The first missing file shows its message and closes the form, so
        ' later files are not checked.
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("DPL1_CMS_2460671602_246067962_A.hex file to download to radar not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify DLL File
        gHexFileName = gsPath + "\J1939Diag_UDS.dll"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("J1939Diag_UDS.dll not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Adapter_Selection file
        gHexFileName = gsPath + "\Adapter_Selection.exe"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Adapter_Selection.exe not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715100_A.par"
        ' Application parameter files are expected in the "Par File" subfolder; the same existence
        ' check repeats for each listed file.
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715100_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715110_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715110_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715200_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715200_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715210_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715210_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715300_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715300_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715510_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715510_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715520_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715520_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715610_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715610_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify Application Parameters file
        gHexFileName = gsPath + "\Par File\4008715620_A.par"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("Application Parameters file 4008715620_A.par not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify E8 Parameter Programming Tool
        gHexFileName = gsPath + "\E8 File\E8 Parameter Programming Tool.exe"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("E8 Parameter Programming Tool.exe not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify E8 Hex File
        gHexFileName = gsPath + "\E8 File\NA_Flashware_DPL2_1_83_1_21-2460035052L.hex"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("NA_Flashware_DPL2_1_83_1_21-2460035052L.hex file to download to E8 not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        'Verify TOOLWrench2_16_1 Enable HRW file
        gHexFileName = gsPath + "\E4 File\TOOLWrench 2_16_1 Enable HRW.exe"
        blnExists = FileExists(gHexFileName)
        If blnExists = False Then
            MsgBox("TOOLWrench 2_16_1 Enable HRW.exe file to download to E4 not found in same directory as this application." + vbCr + vbCr + _
                        "Please fix your installation (refer to TP bulletin).")
            Me.Close()
            Exit Sub
        End If

        lblStatus.Text = "Connecting to radar, Please Wait......"
        System.Windows.Forms.Application.DoEvents()

        ' ConnectToECU reports through gReflashStatus, not its return value. It also fills
        ' gPartNumber, gSWVersion and SWPartNumberVerifier, which the steps below use.
        ConnectToECU()
        If gReflashStatus <> 1 Then
            MsgBox("Errors connecting to radar ECU.  Please check connections, cycle power, and begin again.")
            ' This exit leaves the form open with the start button disabled.
            Exit Sub
        Else
            lblStatus.Text = "Connected to radar."
            System.Windows.Forms.Application.DoEvents()
        End If

        Check = -1
        Check = ReadDataByID(120, sBuff(0), &HF1, &HA0)

        lblStatus.Text = "Reading radar data, Please Wait...."
        System.Windows.Forms.Application.DoEvents()

        ' Failure route: skips the part-number check and the pre-flash save, and forces the "D"
        ' security selector, which ConnectToECU will not overwrite on later connects.
        If Check < 0 Then
            lblStatus.Text = "Radar identified to have failed prior reflash.  Starting reflash process."
            System.Windows.Forms.Application.DoEvents()
            gblnReadAPAR = False
            cAccessSample = "D"
        Else
            gblnReadAPAR = True
            lblStatus.Text = "Reading radar part number, Please Wait...."
            System.Windows.Forms.Application.DoEvents()

            ' The result is 0 (stop), 1 (reflash needed) or 2 (software already current). It stays
            ' in gintSWVerStatus, and btnStartStep3_Click later uses it to choose its final
            ' message.
            gintSWVerStatus = PreFlashCheckPartNum()

            lblStatus.Text = "Radar part number:  " + gPartNumber
            System.Windows.Forms.Application.DoEvents()

            If gintSWVerStatus = 0 Then
                Me.Close()
                Exit Sub
            ElseIf gintSWVerStatus = 2 AndAlso gblnReadAPAR = True Then
                If MsgBox("This radar already has the latest application software, so there is no need to reflash." + vbCrLf + _
                          vbCrLf + "Would you like to save the radar parameter file?" + vbCrLf + _
                          vbCrLf + "Hint:  If you just updated this radar, you SHOULD save the parameter file.", vbQuestion + vbYesNo) = vbYes Then
                    ' For an already-current radar the run skips the ABS checks and all flashing.
                    ' gReflashStatus is forced to 1 so that ClearErrorStorage at Finish runs, and
                    ' blnPreProg is set False so the save is treated as post-flash.
                    blnPreProg = False
                    lblStatus.Text = "Reading ECU data.  Please wait..."
                    System.Windows.Forms.Application.DoEvents()
                    gReflashStatus = 1
                    GoTo Finish
                Else
                    Me.Close()
                    Exit Sub
                End If
            Else
                ' Status 1 route: saves the pre-flash parameters. That handler sets gReflashStatus
                ' to 0 on failure, which is checked on the next line.
                btnStartStep1.PerformClick()
                If gReflashStatus <> 1 Then Exit Sub
            End If
        End If

        lblStatus.Text = "Disconnecting from Radar and connecting to ABS, Please Wait..."
        System.Windows.Forms.Application.DoEvents()
        ' The radar session is closed before connecting to the ABS ECU, with a 1 s pause between
        ' the two.
        Disconnect()
        System.Threading.Thread.Sleep(1000)

        If gintConnectMode <> 1 Then gintConnectMode = 3
        Dim Vendor As String
        Dim SystemConfig() As Byte
        Dim stringValue As String
        Dim DWORDValue As Integer
        Dim oRead As Microsoft.Win32.RegistryKey

        ' An empty vendor name means no adapter was chosen. The sub exits without closing the
        ' form.
        Vendor = Get_LastVendor()
        If Vendor = "" Then
            MsgBox("Ensure that adapter is selected in COM Port settings.", vbOKOnly, "Communication Error")
            Exit Sub
        End If
        glConnSpeed = 250
        gsAdapterVendorName = Vendor

        Check = -1
        ' Same connect sequence as ConnectToECU, but a failure here closes the form instead of
        ' opening adapter selection.
        Check = Connect(Len(gsAdapterVendorName), gsAdapterVendorName, glConnSpeed, gintConnectMode)
        If Check < 0 Then
            gReflashStatus = 2
            MsgBox("Unable to connect to adapter.")
            Me.Close()
            Exit Sub
        End If

        Check = -1
        Check = StartDiagSession(1)
        If Check < 0 Then
            gReflashStatus = 2
            MsgBox("Unable to connect to ABS ECU.")
            Me.Close()
            Exit Sub
        End If

        ' The array has 31 bytes but only 4 are requested. The branch below uses bytes 0 and 2.
        ReDim SystemConfig(30)
        Check = -1
        Check = ReadDataByID(4, SystemConfig(0), &HF1, &HF4)

        ' One retry after 500 ms before giving up.
        If Check < 0 Then
            System.Threading.Thread.Sleep(500)
            Check = ReadDataByID(4, SystemConfig(0), &HF1, &HF4)
        End If

        If Check < 0 Then
            MsgBox("Unable to read System Config.  Ensure good connections to ECU and key ON.")
            Me.Close()
            Exit Sub
        End If

        lblStatus.Text = "Checking ABS ECU for update, Please Wait..."
        System.Windows.Forms.Application.DoEvents()

        If SystemConfig(0) = 8 And SystemConfig(2) = 3 Then 'ABS-E8 So Go Update E8
            lblStatus.Text = "Updating ABS-E8, Please Wait..."
            System.Windows.Forms.Application.DoEvents()

            ' WaitForExit blocks the UI thread until the tool closes, with no DoEvents while it
            ' runs.
            Dim myProcess As Process = System.Diagnostics.Process.Start _
                 (gsPath + "\E8 File\E8 Parameter Programming Tool.exe") ' Running E8 Software
            myProcess.WaitForExit()

            ' These defaults match none of the three outcome tests below. A missing key or
            ' unexpected values therefore let the run continue as if nothing happened.
            stringValue = "Default3"
            DWORDValue = 3
            ' After the tool exits, its outcome is taken from AppName and Version under
            ' HKLM\Software\AppReg, opened read-only. Without the key the defaults above stay.
            oRead = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\AppReg")
            If oRead IsNot Nothing Then
                stringValue = oRead.GetValue("AppName")
                DWORDValue = oRead.GetValue("Version")
                oRead.Close()
            End If

            ' A "fail" result needs both AppName "fail" and Version 0. It ends the run.
            If stringValue = "fail" And DWORDValue = 0 Then
                lblStatus.Text = "Fail software update"
                System.Windows.Forms.Application.DoEvents()
                MsgBox("fail")
                Disconnect()
                Me.Close()
                Exit Sub

            ElseIf stringValue = "pass" And DWORDValue = 1 Then
                lblStatus.Text = "Pass software update"
                System.Windows.Forms.Application.DoEvents()
                Disconnect()

            ElseIf stringValue = "RegApp" Or DWORDValue = 2 Then
                lblStatus.Text = "Defult Value no software update"
                System.Windows.Forms.Application.DoEvents()
                MsgBox("it fail to started/others ")
                Disconnect()
                Me.Close()
                Exit Sub
            End If

        ElseIf SystemConfig(0) = 8 And SystemConfig(2) = 2 Then  'Connect to E4
            lblStatus.Text = "Checking ABS-E4, Please Wait..."
            System.Windows.Forms.Application.DoEvents()
            Dim need As Byte
            Dim CheckSum(1) As Byte
            ' Reads two bytes into CheckSum. Only bit 2 of the first byte decides the outcome.
            Check = ReadMemoryByAddr(2, CheckSum(0), &H0, &H19, &H20)
            If Check < 0 Then
                MsgBox("Unable to read Memory By addr h19. ")
                Me.Close()
                Exit Sub
            End If

            ' Masks bit 2 and scales it to 0 or 1. For example, a first byte of &H0C gives 4, then
            ' 1 (no update), while &H08 gives 0, then 0 (update needed, run continues).
            need = CheckSum(0) And 4
            need = need / 4

            If need = 0 Then
                ' The form is hidden while the message is shown and then shown again. The run goes
                ' on after OK.
                Me.Hide()
                MsgBox("The ABS ECU will require an update, please run TOOLWrench 2_16_1 Enable HRW to activate High Resolution Wheel Speed (HRW) after completing the OnGuard update. Click - OK - to Continue with OnGuard Update ")
                Me.Show()
            ElseIf need = 1 Then
                lblStatus.Text = "No ABS ECU Update Required, Please Wait..."
                System.Windows.Forms.Application.DoEvents()
            Else
                Me.Hide()
                MsgBox("Unable to verify ABS ECU, may not be compatible with this version of OnGuard. Please obtain the ABS ECU EEPROM data, ABS ECU DTC report, and contact ValsaNor 1-555-0100 for further assistance.")
                Me.Close()
                Exit Sub
            End If

        End If
        ' Closes the ABS session on every route that reaches this point.
        Disconnect()


        lblStatus.Text = "Connecting to OnGuard, Please Wait..."
        System.Windows.Forms.Application.DoEvents()
        ' ConnectToECU sets gReflashStatus back to 1 on entry, so the status checked next reflects
        ' only this connection. It also reads the part number again and appends to gSWVersion.
        ConnectToECU()
        If gReflashStatus <> 1 Then Exit Sub
        System.Windows.Forms.Application.DoEvents()

        lblStatus.Text = "Setting all Boot Loader Parameters File, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ' The order is fixed: boot-loader writes under security level 0x60 and a reset, then the
        ' flash, then a reconnect before application parameters. Each PerformClick runs its
        ' handler to completion before returning, and a failed step ends the run.
        btnStartStepECR.PerformClick()
        If gReflashStatus <> 1 Then Exit Sub
        btnStartStep2.PerformClick()
        If gReflashStatus <> 1 Then Exit Sub

        lblStatus.Text = "Disconnecting from the Radar after loading the software, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ' A 3 s gap between disconnecting and reconnecting after the flash stage.
        Disconnect()
        System.Threading.Thread.Sleep(3000)

        lblStatus.Text = "Connecting to the Radar after loading the software, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ConnectToECU()
        If gReflashStatus <> 1 Then Exit Sub

        lblStatus.Text = "Writing all Application Parameters file, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ' On failure that handler sets gReflashStatus to 0 and closes the form.
        btnStartParameterSet.PerformClick()

        lblStatus.Text = "Resetting Software, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ' Software reset with argument 2, the same as after the other write stages. Its result is
        ' not checked.
        ResetECU(2)

        lblStatus.Text = "Setting DPL evel parameters file and XCP Configuration, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ' Writes F200 then F203, followed by a 5 s pause before the calibration write.
        btnWriteF200.PerformClick()
        System.Threading.Thread.Sleep(5000)

        lblStatus.Text = "Set Calib_Speed_Thres Hold Parameter file, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        btnCalibSpeedThresHold.PerformClick()
        ResetECU(2)


Finish:
        If gReflashStatus = 1 Then
            ClearErrorStorage()
        End If

        lblStatus.Text = "Verifying Parameter file, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        ' Verification and then the post-flash save run regardless of the clearing outcome. Each
        ' reports failure through its own message and Close.
        btnStartVerify.PerformClick()

        lblStatus.Text = "Saving post-flash parameter file, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        btnStartStep3.PerformClick()

    End Sub

    Private Sub btnStartStep1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStep1.Click

        frmEnterVIN.ShowDialog()
        If intParSaved = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to save pre-flash parameters. Please cycle power and restart process.")
            Me.Close()
        Else
            frmSaveParameters.Close()
            lblStatus.Text = "Pre-flash parameter file saved, Please Wait...."
            System.Windows.Forms.Application.DoEvents()

            lblStatus.Text = "Writing parameters, Please Wait......"
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
    Private Sub btnStartStepECR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStepECR.Click

        Dim Check As Int32 = -1

        Check = GainSecurityAccess(&H60)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain MIRABEXProg security access.")
            Exit Sub
        End If

        If WriteVersion() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (F1F0) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If

        If WriteToAddress0054() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (0054) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If


        If WriteToAddress005C() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (005C) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If

        If WriteToAddress006B() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (006B) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If

        If WriteToAddress007E() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (007E) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If

        lblStatus.Text = "Software Resetting, Please Wait......"
        System.Windows.Forms.Application.DoEvents()
        Check = -1
        Check = ResetECU(2)
        If Check >= 0 Then
            System.Threading.Thread.Sleep(2000)
        End If

    End Sub

    ''' <summary>
    ''' Checks gPartNumber after Trim against 18 accepted part numbers. Any other value shows a
    ''' message, closes the form and returns the default 0. For an accepted part it reads 200 bytes,
    ''' compares their first two with BA 00 to get a completeness flag, then searches gSWVersion
    ''' with InStr. The result is 2 if the version text contains "1.126.3.11.4.2" and the flag is
    ''' set; 0 with gReflashStatus 0 for the blocked version pattern; otherwise 1. For example,
    ''' version "1.126.3.11.4.2" with the flag clear returns 1, so it is reflashed.
    ''' </summary>
    Public Function PreFlashCheckPartNum() As Int32
        Dim lngErrorCode As Int32
        Dim i As Integer
        Dim result As Integer

        If Not Trim(gPartNumber) = "4008715100" And Not Trim(gPartNumber) = "4008715110" And Not Trim(gPartNumber) = "4008715200" And _
               Not Trim(gPartNumber) = "4008715210" And Not Trim(gPartNumber) = "4008715300" And Not Trim(gPartNumber) = "4008715510" And _
               Not Trim(gPartNumber) = "4008715520" And Not Trim(gPartNumber) = "4008715610" And _
               Not Trim(gPartNumber) = "4008715620" And Not Trim(gPartNumber) = "4008715120" And Not Trim(gPartNumber) = "4008715130" And _
               Not Trim(gPartNumber) = "4008715220" And Not Trim(gPartNumber) = "4008715230" And Not Trim(gPartNumber) = "4008715320" And _
               Not Trim(gPartNumber) = "4008715530" And Not Trim(gPartNumber) = "4008715540" And _
               Not Trim(gPartNumber) = "4008715630" And Not Trim(gPartNumber) = "4008715640" Then

            'This part number should not receive this update.
            MsgBox("This part number should not receive this update.")
            Me.Close()
            Exit Function
        Else
            'Completeness State
            PreFlashCheckPartNum = 0
            Dim sBuff1(199) As Byte
            Dim sBuff2(199) As Byte

            ' Only byte 0 is set, so the expected pattern is &HBA followed by the default 0.
            sBuff2(0) = &HBA
            lngErrorCode = ReadDataByID(200, sBuff1(0), &HF1, &H1)

            If lngErrorCode < 0 Then
                MsgBox("Unable to read ECU information (SWVer Complet State).")
                gReflashStatus = 0
                Exit Function
            Else
                'Check for complete state
                For i = 0 To 1
                    ' Compares bytes 0 and 1 only. The first mismatch jumps ahead with result 0,
                    ' and a full match falls through to result 1.
                    If sBuff2(i) <> sBuff1(i) Then
                        result = 0
                        GoTo CheckVersion
                    End If
                Next
                result = 1

CheckVersion:
                ' InStr returns a 1-based position or 0, so "> 0" means "contains". Matching
                ' anywhere is needed because ConnectToECU appends to gSWVersion on each connect,
                ' so it can hold several readings.
                If (InStr(gSWVersion, "1.126.3.11.4.2") > 0) And (result = 1) Then
                    PreFlashCheckPartNum = 2
                ElseIf (InStr(gSWVersion, "1.126.3.11") <= 0 AndAlso _
                        InStr(gSWVersion, "1.126.3.10") <= 0 AndAlso _
                        InStr(gSWVersion, "1.60.1.6.1.9.4.3.1.4") <= 0 AndAlso _
                        InStr(gSWVersion, "1.60.1.6.1.9.4.3.1.3") <= 0 AndAlso _
                        InStr(gSWVersion, "1.60.1.6.1.9.4.3.1.2") <= 0 AndAlso _
                        InStr(gSWVersion, "1.60.1.6.1.8") <= 0 AndAlso _
                        InStr(gSWVersion, "1.60.1.6.1.5") > 0) Then

                    ' This block covers text containing "1.60.1.6.1.5" and none of the six listed
                    ' strings. Such a radar gets status 0 and a return of 0, so the caller closes
                    ' the form.
                    gReflashStatus = 0
                    MsgBox("Please contact Solmeza MIRABEX!!!" + vbCr + _
                           vbCr + "This radar currently has software version:  " + gSWVersion + vbCr + _
                           vbCr + "Please return this radar ECU to Solmeza MIRABEX in Sampletown.", vbOKOnly + vbExclamation)
                    Exit Function
                Else
                    PreFlashCheckPartNum = 1
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Opens the adapter and a diagnostic session, then reads the software part number, production
    ''' data and version name into globals. It first sets gReflashStatus to 1 and the mode to 2, and
    ''' forces cAccessSample to "C" unless it is already "D". The known software part numbers select
    ''' a 28- or 26-byte production read; any other closes the form with status 0. The barcode comes
    ''' from bytes 8-13 and the part number from bytes 18-22. An adapter connect failure sets status
    ''' 2, runs the adapter-selection program and then calls this method again. Callers read
    ''' gReflashStatus, not the Boolean result.
    ''' </summary>
    Public Function ConnectToECU() As Boolean
        Dim Check As Int64
        Dim i As Integer
        Dim sBuff() As Byte
        Dim Vendor As String
        Dim SWpartnumber() As String
        Dim SWversionname() As Byte

        gintConnectMode = 2
        gReflashStatus = 1

        System.Threading.Thread.Sleep(1000) 'To prevent RS-232 hardware kerfuffle

        If gintConnectMode <> 1 Then gintConnectMode = 2
        If cAccessSample <> "D" Then
            cAccessSample = "C"
        End If

        Vendor = Get_LastVendor()
        If Vendor = "" Then
            MsgBox("Ensure that adapter is selected in COM Port settings.", vbOKOnly, "Communication Error")
            Exit Function
        End If
        glConnSpeed = 250
        gsAdapterVendorName = Vendor

        Check = -1
        ' 250 is passed as the connection speed, the same value used for the ABS connection.
        Check = Connect(Len(gsAdapterVendorName), gsAdapterVendorName, glConnSpeed, gintConnectMode)
        If Check < 0 Then
            gReflashStatus = 2
            MsgBox("Unable to connect to adapter.")
            ' Skips all reads and goes to the adapter-selection retry at the end.
            GoTo SelectAdapter
        End If

        Check = -1
        Check = StartDiagSession(1)
        If Check < 0 Then
            gReflashStatus = 2
            MsgBox("Unable to connect to OnGuard ECU.")
            Me.Close()
            Exit Function
        End If

        Check = -1
        'SW Part Number
        ReDim SWpartnumber(6)
        ReDim sBuff(6)
        ' Seven bytes are read, but only the first five form SWPartNumberVerifier. Each byte goes
        ' through TwoDigitHex with its Hex text before joining.
        Check = ReadDataByID(7, sBuff(0), &HF1, &H94)
        If Check < 0 Then
            MsgBox("Unable to read ECU information (SW Part Number).")
            gReflashStatus = 0
            Exit Function
        Else
            For i = 0 To 6
                TwoDigitHex(SWpartnumber(i), Hex(sBuff(i)))
            Next
        End If

        SWPartNumberVerifier = SWpartnumber(0) + SWpartnumber(1) + SWpartnumber(2) + SWpartnumber(3) + SWpartnumber(4)

        Check = -1

        ' This part number has a 28-byte production record; the others below read 26 bytes with
        ' the same field positions. If the read fails, the array entries stay Nothing, so gBarcode
        ' and gPartNumber come out empty. PreFlashCheckPartNum then rejects the empty part number.
        If SWPartNumberVerifier = "2460677002" Then
            Dim ProductionData(27) As Byte
            Dim ProductionDataHex(27) As String

            Check = ReadDataByID(28, ProductionData(0), &HF1, &HF0)

            If Check >= 0 Then
                For i = 0 To 27
                    TwoDigitHex(ProductionDataHex(i), Hex(ProductionData(i)))
                Next
            End If

            gBarcode = ProductionDataHex(8) + ProductionDataHex(9) + ProductionDataHex(10) + ProductionDataHex(11) + ProductionDataHex(12) + ProductionDataHex(13)
            gPartNumber = ProductionDataHex(18) + ProductionDataHex(19) + ProductionDataHex(20) + ProductionDataHex(21) + ProductionDataHex(22)

        ElseIf SWPartNumberVerifier = "2460671262" Then
            Dim ProductionData(25) As Byte
            Dim ProductionDataHex(25) As String

            Check = ReadDataByID(26, ProductionData(0), &HF1, &HF0)
            If Check >= 0 Then
                For i = 0 To 25
                    TwoDigitHex(ProductionDataHex(i), Hex(ProductionData(i)))
                Next
            End If

            gBarcode = ProductionDataHex(8) + ProductionDataHex(9) + ProductionDataHex(10) + ProductionDataHex(11) + ProductionDataHex(12) + ProductionDataHex(13)
            gPartNumber = ProductionDataHex(18) + ProductionDataHex(19) + ProductionDataHex(20) + ProductionDataHex(21) + ProductionDataHex(22)

        ElseIf SWPartNumberVerifier = "2460671602" Then
            Dim ProductionData(25) As Byte
            Dim ProductionDataHex(25) As String

            Check = ReadDataByID(26, ProductionData(0), &HF1, &HF0)

            If Check >= 0 Then
                For i = 0 To 25
                    TwoDigitHex(ProductionDataHex(i), Hex(ProductionData(i)))
                Next
            End If

            gBarcode = ProductionDataHex(8) + ProductionDataHex(9) + ProductionDataHex(10) + ProductionDataHex(11) + ProductionDataHex(12) + ProductionDataHex(13)
            gPartNumber = ProductionDataHex(18) + ProductionDataHex(19) + ProductionDataHex(20) + ProductionDataHex(21) + ProductionDataHex(22)

        ElseIf SWPartNumberVerifier = "FFFFFFFFFF" Or SWPartNumberVerifier = "0707070707" Then
            Dim ProductionData(25) As Byte
            Dim ProductionDataHex(25) As String

            Check = ReadDataByID(26, ProductionData(0), &HF1, &HF0)

            If Check >= 0 Then
                For i = 0 To 25
                    TwoDigitHex(ProductionDataHex(i), Hex(ProductionData(i)))
                Next
            End If

            gBarcode = ProductionDataHex(8) + ProductionDataHex(9) + ProductionDataHex(10) + ProductionDataHex(11) + ProductionDataHex(12) + ProductionDataHex(13)
            gPartNumber = ProductionDataHex(18) + ProductionDataHex(19) + ProductionDataHex(20) + ProductionDataHex(21) + ProductionDataHex(22)

        Else
            ' Unsupported software: status 0 and the form closes, so no read below runs.
            MessageBox.Show("TOOLBOX 12.0 does not support the OnGuard radar software installed on this truck.  Please obtain latest TOOLBOX software or Contact Solmeza ValsaNor at 1-555-0100 for further assistance.", _
            "Important Note", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            gReflashStatus = 0
            Me.Close()
            Exit Function
        End If

        Check = -1
        ReDim SWversionname(31)
        ' Each of the 32 bytes is appended to gSWVersion as one character. The global is not
        ' cleared here, so repeated connects lengthen it.
        Check = ReadDataByID(32, SWversionname(0), &HF1, &H95)

        If Check < 0 Then
            MsgBox("Unable to read ECU information (SW Version Name).")
            gReflashStatus = 0
            Exit Function
        Else
            For i = 0 To 31
                gSWVersion = gSWVersion + Chr(SWversionname(i))
            Next
        End If

        ' Timer1 starts with a 1.5 s interval only after a full connection and all reads have
        ' succeeded.
        Timer1.Interval = 1500
        Timer1.Start()

SelectAdapter:
        ' A successful run also falls into this label but skips the block because its status is 1.
        ' For status 2, Shell with Wait True blocks until the selection program exits, with
        ' TopMost lowered so that program's window can come to the front. The recursive call then
        ' sets status back to 1 and tries again.
        If gReflashStatus = 2 Then
            MsgBox("Ensure that the correct adapter is selected in the following window, then retry connecting to the ECU.")
            Me.TopMost = False
            Shell(CurDir() + "\Adapter_Selection.exe", vbNormalFocus, True)
            Me.TopMost = True
            ConnectToECU()
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Clears stored event data on the radar in a fixed sequence: a 5 s settle, security level
    ''' &amp;H60, a reset call, two routine-control requests, then three write-and-read-back checks.
    ''' The checks write 171 bytes of &amp;HFF, 4 zero bytes, and 171 bytes of &amp;HFF to three
    ''' data identifiers, with routine requests between them. A routine failure only shows a
    ''' message. A read-back that differs from the written bytes returns False at once and skips the
    ''' rest. A failed write or read skips its comparison and moves on, so True means no comparison
    ''' found a mismatch.
    ''' </summary>
    Public Function ClearErrorStorage() As Boolean
        Dim sBuf1(3) As Byte
        Dim sBuff(2) As Byte
        Dim Check As Int32
        Dim i As Integer
        Dim iii As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim jj As Integer
        Dim k As Integer
        Dim sBuff2(170) As Byte
        Dim sBuff22(170) As Byte
        Dim sBuff0(3) As Byte
        Dim sBuff01(3) As Byte

        ClearErrorStorage = False

        ' 5 s wait after the preceding reset before security access is requested.
        System.Threading.Thread.Sleep(5000)
        Check = -1
        Check = GainSecurityAccess(&H60)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access.")
            Exit Function
        End If

        'AEBS
        System.Threading.Thread.Sleep(100)
        ResetECU(&H70)
        System.Threading.Thread.Sleep(100)

        sBuf1(0) = &H1
        sBuf1(1) = &HFE
        sBuf1(2) = &H2
        sBuf1(3) = &H3
        System.Threading.Thread.Sleep(200)
        ' This routine request sends 4 bytes, and its result is not checked.
        RoutineControl(4, sBuf1(0), sBuff(0))
        System.Threading.Thread.Sleep(200)

        ' ReDim without Preserve discards the old contents, so all three bytes are set again.
        ReDim sBuf1(2)
        sBuf1(0) = &H1
        sBuf1(1) = &HFE
        sBuf1(2) = &H3
        System.Threading.Thread.Sleep(500)
        Check = RoutineControl(3, sBuf1(0), sBuff(0))
        System.Threading.Thread.Sleep(500)
        If Check < 0 Then
            MsgBox("Unable to reset AEBS event frame.")
        End If

        For i = 0 To 170
            sBuff2(i) = &HFF
        Next
        System.Threading.Thread.Sleep(100)
        ' The first argument matches the buffer's element count, 171 bytes for indices 0-170.
        Check = WriteDataByID(171, sBuff2(0), &H6, &H0)
        System.Threading.Thread.Sleep(100)
        If Check >= 0 Then
            System.Threading.Thread.Sleep(200)
            Check = ReadDataByID(171, sBuff22(0), &H6, &H0)
            System.Threading.Thread.Sleep(200)
            If Check >= 0 Then
                ' UBound is 170, so all 171 bytes are compared. Any difference jumps to
                ' ExitFunction with the result still False.
                For iii = 0 To UBound(sBuff2)
                    If sBuff22(iii) <> sBuff2(iii) Then GoTo ExitFunction
                Next
            End If
        End If

        'EventCounter
        sBuf1(0) = &H1
        ' sBuf1 keeps its three-byte size; only the last byte changes, to &H4.
        sBuf1(1) = &HFE
        sBuf1(2) = &H4
        System.Threading.Thread.Sleep(500)
        Check = RoutineControl(3, sBuf1(0), sBuff(0))
        System.Threading.Thread.Sleep(500)
        If Check < 0 Then
            MsgBox("Unable to reset event frame counter.")
        End If

        For j = 0 To 3
            sBuff0(j) = 0
        Next
        System.Threading.Thread.Sleep(100)
        ' Writes four zero bytes, then reads them back and compares them like the block above.
        Check = WriteDataByID(4, sBuff0(0), &H6, &H2)
        System.Threading.Thread.Sleep(100)
        If Check >= 0 Then
            System.Threading.Thread.Sleep(200)
            Check = ReadDataByID(4, sBuff01(0), &H6, &H2)
            System.Threading.Thread.Sleep(200)
            If Check >= 0 Then
                For ii = 0 To UBound(sBuff0)
                    If sBuff01(ii) <> sBuff0(ii) Then GoTo ExitFunction
                Next
            End If
        End If

        'APAR1
        For jj = 0 To 170
            sBuff2(jj) = &HFF
        Next
        System.Threading.Thread.Sleep(100)
        ' Same &HFF pattern as the first block, now written to the identifier with low byte &H1.
        Check = WriteDataByID(171, sBuff2(0), &H6, &H1)
        System.Threading.Thread.Sleep(100)
        If Check >= 0 Then
            System.Threading.Thread.Sleep(200)
            Check = ReadDataByID(171, sBuff22(0), &H6, &H1)
            System.Threading.Thread.Sleep(200)
            If Check >= 0 Then
                For k = 0 To UBound(sBuff2)
                    If sBuff22(k) <> sBuff2(k) Then GoTo ExitFunction
                Next
            End If
        End If

        ' Reached only when none of the three read-back comparisons found a difference.
        ClearErrorStorage = True

ExitFunction:

    End Function

    ''' <summary>
    ''' Runs the clearing sequence on its own outside the main run. It only reports a False result.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim blnEraseStorage As Boolean
        blnEraseStorage = ClearErrorStorage()
        If blnEraseStorage = False Then
            MsgBox("Errors completing STEP 3.  Please cycle power and restart STEP 3.")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Manual handler: after level &amp;H60 access it writes the version data through
    ''' WriteWrongVersion and reports the outcome.
    ''' </summary>
    Private Sub btnWrite30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite30.Click
        Dim Check As Int32 = -1

        Check = GainSecurityAccess(&H60)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access.")
            Exit Sub
        End If

        If WriteWrongVersion() = 0 Then
            MsgBox("Unable to write incorrect data")
        Else
            MsgBox("Wrote incorrect 0x30 data into ECU!")
        End If
    End Sub
    ''' <summary>
    ''' Manual handler for the same version write used by the boot-loader stage, under the same
    ''' &amp;H60 level.
    ''' </summary>
    Private Sub btnWrite20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite20.Click
        Dim Check As Int32 = -1

        Check = GainSecurityAccess(&H60)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access.")
            Exit Sub
        End If

        If WriteVersion() = 0 Then
            MsgBox("Unable to write correct 0x20 data")
        Else
            MsgBox("Wrote correct 0x20 data into ECU!")
        End If
    End Sub
    ''' <summary>
    ''' The security result is replaced by the reset result, so the failure check below tests the
    ''' reset. A good reset is followed by a 5 s wait before the 0054 write.
    ''' </summary>
    Private Sub btnWrite0054_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite0054.Click
        Dim Check As Integer = -1
        Check = GainSecurityAccess(&H63)
        Check = -1
        Check = ResetECU(2)
        If Check >= 0 Then
            System.Threading.Thread.Sleep(5000)
        End If
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain MIRABEXProg security access for 0x0054.")
            Exit Sub
        End If

        If WriteToAddress0054() = 0 Then
            MsgBox("Unable to write correct 0x0054 data = " & Check)
        Else
            MsgBox("Wrote correct 0x0054 data into ECU!")
        End If
    End Sub
    ''' <summary>
    ''' Single-address write under access level &amp;H63. On a failed write, the message shows
    ''' Check, which still holds the security result.
    ''' </summary>
    Private Sub btnWrite005C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite005C.Click
        Dim Check As Integer = -1

        Check = GainSecurityAccess(&H63)

        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access.")
            Exit Sub
        End If

        If WriteToAddress005C() = 0 Then
            MsgBox("Unable to write correct 0x005C data = " & Check)
        Else
            MsgBox("Wrote correct 0x005C data into ECU!")
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the 005C handler, for address 006B.
    ''' </summary>
    Private Sub btnWrite006B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite006B.Click
        Dim Check As Integer = -1

        Check = GainSecurityAccess(&H63)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access.")
            Exit Sub
        End If

        If WriteToAddress006B() = 0 Then
            MsgBox("Unable to write correct 0x006B data = " & Check)
        Else
            MsgBox("Wrote correct 0x006B data into ECU!")
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the 005C handler, for address 007E.
    ''' </summary>
    Private Sub btnWrite007E_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite007E.Click
        Dim Check As Integer = -1

        Check = GainSecurityAccess(&H63)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access.")
            Exit Sub
        End If

        If WriteToAddress007E() = 0 Then
            MsgBox("Unable to write correct 0x007E data = " & Check)
        Else
            MsgBox("Wrote correct 0x007E data into ECU!")
        End If

    End Sub
    ''' <summary>
    ''' Same pattern for F203, under level &amp;H63.
    ''' </summary>
    Private Sub btnWriteF203_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteF203.Click
        Dim Check As Integer = -1

        Check = GainSecurityAccess(&H63)
        If Check < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain MIRABEXProg security access.")
            Exit Sub
        End If
        If WriteToAddressF203() = 0 Then
            MsgBox("Unable to write correct 0xF203 data = " & Check)
        Else
            MsgBox("Wrote correct 0xF203 data into ECU!")
        End If
    End Sub
    ''' <summary>
    ''' Called by PerformClick in the main run. Unlike the single-write buttons, it requests no
    ''' security access itself. F200 must succeed before F203 is tried, and either failure sets
    ''' status 0 and closes the form.
    ''' </summary>
    Private Sub btnWriteF200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteF200.Click

        If WriteToAddressF200() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (F200) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If

        If WriteToAddressF203() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (F203) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If

    End Sub

    'STEP 4

    Public Function WriteACCThrottleParams() As Int32
        ' Returns 1 when nothing is needed (a part number other than the two listed, or both
        ' parameters already 1) or when both writes verify. Returns 0 on any failure. Each
        ' parameter is written as one byte with value 1 and read back for comparison. If the first
        ' parameter fails, the second is not touched.
        Dim i As Integer
        Dim sBuff(0) As Byte
        Dim sBuff0(0) As Byte
        Dim lngError As Int64
        Dim lngPAV As Int32 = 0
        Dim intAlreadyModified As Integer

        If Not Trim(gPartNumber) = "4008710100" And _
           Not Trim(gPartNumber) = "4008710200" Then

            'This part number should not receive this update.
            lngPAV = 1
            GoTo ExitFunction
        End If

        ' Returns 1 only when both parameters already read back as 1. A read failure returns the
        ' default 0, so the writes are attempted.
        intAlreadyModified = CheckIfAlreadyModified()
        If intAlreadyModified = 1 Then
            'Already modified.
            lngPAV = 1
            GoTo ExitFunction
        End If

        'APP_DRVDMDSR
        sBuff(0) = 1
        lngError = WriteDataByID(1, sBuff(0), 5, &H43)
        If lngError < 0 Then
            MsgBox("Unable to write APP_DRVDMDSR parameter.")
            GoTo ExitFunction
        Else
            lngError = ReadDataByID(1, sBuff0(0), 5, &H43)
            If lngError < 0 Then
                MsgBox("Unable to read APP_DRVDMDSR parameter from the ECU.")
                GoTo ExitFunction
            Else
                For i = 0 To UBound(sBuff)
                    ' With one-byte buffers, UBound is 0, so this loop compares a single byte.
                    If sBuff0(i) <> sBuff(i) Then
                        MsgBox("Unable to successfully write APP_DRVDMDSR parameter to ECU.")
                        GoTo ExitFunction
                    End If
                Next
            End If
        End If

        'APP_DLO
        sBuff(0) = 1
        lngError = WriteDataByID(1, sBuff(0), &HFD, &H33)
        If lngError < 0 Then
            MsgBox("Unable to set APP_DLO parameter.")
            GoTo ExitFunction
        Else
            lngError = ReadDataByID(1, sBuff0(0), &HFD, &H33)
            If lngError < 0 Then
                MsgBox("Unable to read APP_DLO parameter from the ECU.")
                GoTo ExitFunction
            Else
                For i = 0 To UBound(sBuff)
                    If sBuff0(i) <> sBuff(i) Then
                        MsgBox("Unable to successfully set APP_DLO parameter in ECU.")
                        GoTo ExitFunction
                    End If
                Next
            End If
        End If
        ' Reached only when both parameters were written and read back as 1.
        lngPAV = 1

ExitFunction:

        WriteACCThrottleParams = lngPAV
    End Function

    ''' <summary>
    ''' Reads the two one-byte parameters and compares each with 1. A mismatch returns 0. A read
    ''' failure shows a message and returns the default 0, so callers cannot tell it from a
    ''' mismatch.
    ''' </summary>
    Public Function CheckIfAlreadyModified() As Int32
        Dim i As Integer
        Dim sBuff(0) As Byte
        Dim lngError As Int64
        Dim sBuff0(0) As Byte

        'APP_DRVDMDSR
        sBuff(0) = 1
        lngError = ReadDataByID(1, sBuff0(0), 5, &H43)
        If lngError < 0 Then
            MsgBox("Unable to read APP_DRVDMDSR parameter from the ECU.")
            Exit Function
        Else
            For i = 0 To UBound(sBuff)
                If sBuff0(i) <> sBuff(i) Then
                    'Does not match.
                    CheckIfAlreadyModified = 0
                    Exit Function
                End If
            Next

        End If

        ' Then check that APP_DLO is set to one.
        sBuff(0) = 1
        lngError = ReadDataByID(1, sBuff0(0), &HFD, &H33)
        If lngError < 0 Then
            MsgBox("Unable to read APP_DLO parameter from the ECU.")
            Exit Function
        Else
            For i = 0 To UBound(sBuff)
                If sBuff0(i) <> sBuff(i) Then
                    'Does not match.
                    CheckIfAlreadyModified = 0
                    Exit Function
                End If
            Next
        End If
        CheckIfAlreadyModified = 1

    End Function
    ''' <summary>
    ''' Requests the VIN message and retries by recursion while the result is negative and numTries
    ''' is below 3. Starting from 0, that is up to four requests before jumping to NOVIN with False.
    ''' The result is used as a count: bytes 0 to Check-2 become characters, so a result of 18 gives
    ''' a 17-character VIN, and a result of 0 or 1 gives an empty one. The text is stored in gVIN
    ''' and shown.
    ''' </summary>
    Public Function ReadVIN(ByVal numTries As Integer) As Boolean
        Dim sBuff(50) As Byte
        Dim i As Integer
        Dim Check As Integer
        Dim VIN As String = ""


        ReadVIN = False
        Check = RequestPGN(0, &HFE, &HEC, sBuff(0))
        If Check < 0 And numTries < 3 Then
            numTries = numTries + 1
            Return ReadVIN(numTries)
        ElseIf Check < 0 Then
            'READ VIN FAILURE
            GoTo NOVIN
        End If

        ' Convert the bytes to a String
        For i = 0 To (Check - 2)
            VIN = VIN + Chr(sBuff(i))
        Next
        gVIN = VIN
        MsgBox("VIN is:  " + gVIN)
        ReadVIN = True

NOVIN:

    End Function
    ''' <summary>
    ''' Connects first and opens the fault dialog only if the connection left status 1. It
    ''' disconnects after the dialog closes.
    ''' </summary>
    Private Sub btnReadFaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadFaults.Click
        ConnectToECU()
        If gReflashStatus = 1 Then
            frmDTCs.ShowDialog()
            Disconnect()
        End If
    End Sub
    Private Sub btnConnectToRadar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectToRadar.Click
        ConnectToECU()
    End Sub
    Private Sub btnReadVIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadVIN.Click
        ReadVIN(0)

    End Sub
    ''' <summary>
    ''' Repeats ConnectToECU's production-data and version reads using the 28-byte layout. It does
    ''' not connect, so a session must already be open. Like ConnectToECU, it appends to gSWVersion
    ''' and reports failure through gReflashStatus.
    ''' </summary>
    Public Function ConnectPart2() As Boolean
        Dim Check As Int32 = -1
        Dim i As Integer
        Dim ProductionData(27) As Byte
        Dim ProductionDataHex(27) As String
        Dim SWversionnumber(31) As Byte

        Check = ReadDataByID(28, ProductionData(0), &HF1, &HF0)
        If Check < 0 Then
            MsgBox("Unable to read ECU production data.")
            gReflashStatus = 0
            Exit Function
        Else
            For i = 0 To 27
                TwoDigitHex(ProductionDataHex(i), Hex(ProductionData(i)))
            Next

            'BarCode
            gBarcode = ProductionDataHex(8) + ProductionDataHex(9) + ProductionDataHex(10) + ProductionDataHex(11) + ProductionDataHex(12) + ProductionDataHex(13)

            'PartNumber
            gPartNumber = ProductionDataHex(18) + ProductionDataHex(19) + ProductionDataHex(20) + ProductionDataHex(21) + ProductionDataHex(22)

        End If
        Check = -1
        Check = ReadDataByID(32, SWversionnumber(0), &HF1, &H95)

        If Check < 0 Then
            MsgBox("Unable to read ECU information (SW Version Name).")
            gReflashStatus = 0
            Exit Function
        Else
            For i = 0 To 31
                gSWVersion = gSWVersion + Chr(SWversionnumber(i))
            Next
        End If

    End Function
    Private Sub btnConnectPart2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectPart2.Click
        ConnectPart2()
    End Sub
    ''' <summary>
    ''' Called by PerformClick in the main run after reconnecting. A 0 result from
    ''' writeApplicationParameters ends the run.
    ''' </summary>
    Private Sub btnStartParameterSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartParameterSet.Click
        If writeApplicationParameters() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (Application parameters) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Called by PerformClick in the main run, followed by a reset. A 0 result ends the run.
    ''' </summary>
    Private Sub btnCalibSpeedThresHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalibSpeedThresHold.Click
        If CalibSpeedThresHold() = 0 Then
            gReflashStatus = 0
            MsgBox("Unable to complete process. (Calib Speed Thres Hold) Please cycle power and restart process.")
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Requests access level &amp;H63 and reports only through gReflashStatus and the status label.
    ''' The Int32 result is not assigned.
    ''' </summary>
    Public Function GainMIRABEXFlashAccess() As Int32
        Dim lngError As Int64 = -1
        lngError = GainSecurityAccess(&H63)
        If lngError < 0 Then
            gReflashStatus = 0
            lblStatus.Text = "Unable to gain flash security access to ECU."
            System.Windows.Forms.Application.DoEvents()
        Else
            lblStatus.Text = "Successfully gained flash security access to ECU."
            System.Windows.Forms.Application.DoEvents()

        End If

    End Function

#End Region


End Class
