<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnStartStep2 = New System.Windows.Forms.Button
        Me.btnStartStep3 = New System.Windows.Forms.Button
        Me.btnStartProcess = New System.Windows.Forms.Button
        Me.btnStartStep1 = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnWrite30 = New System.Windows.Forms.Button
        Me.btnWrite20 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnStartParameterSet = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.btnReadVIN = New System.Windows.Forms.Button
        Me.btnConnectToRadar = New System.Windows.Forms.Button
        Me.btnConnectPart2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnWrite0054 = New System.Windows.Forms.Button
        Me.btnWrite005C = New System.Windows.Forms.Button
        Me.btnWrite006B = New System.Windows.Forms.Button
        Me.btnWrite007E = New System.Windows.Forms.Button
        Me.btnStartStepECR = New System.Windows.Forms.Button
        Me.btnWriteF203 = New System.Windows.Forms.Button
        Me.btnWriteF200 = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnCalibSpeedThresHold = New System.Windows.Forms.Button
        Me.btnStartVerify = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnReadFaults = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnStartStep2
        '
        Me.btnStartStep2.BackColor = System.Drawing.Color.White
        Me.btnStartStep2.Location = New System.Drawing.Point(496, 152)
        Me.btnStartStep2.Name = "btnStartStep2"
        Me.btnStartStep2.Size = New System.Drawing.Size(128, 30)
        Me.btnStartStep2.TabIndex = 0
        Me.btnStartStep2.Text = "Start Step 2"
        Me.btnStartStep2.UseVisualStyleBackColor = False
        '
        'btnStartStep3
        '
        Me.btnStartStep3.BackColor = System.Drawing.Color.White
        Me.btnStartStep3.Location = New System.Drawing.Point(492, 346)
        Me.btnStartStep3.Name = "btnStartStep3"
        Me.btnStartStep3.Size = New System.Drawing.Size(128, 30)
        Me.btnStartStep3.TabIndex = 1
        Me.btnStartStep3.Text = "Start Step 3"
        Me.btnStartStep3.UseVisualStyleBackColor = False
        '
        'btnStartProcess
        '
        Me.btnStartProcess.BackColor = System.Drawing.Color.White
        Me.btnStartProcess.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartProcess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnStartProcess.Location = New System.Drawing.Point(167, 153)
        Me.btnStartProcess.Name = "btnStartProcess"
        Me.btnStartProcess.Size = New System.Drawing.Size(137, 129)
        Me.btnStartProcess.TabIndex = 12
        Me.btnStartProcess.Text = "UPDATE RADAR SOFTWARE"
        Me.btnStartProcess.UseVisualStyleBackColor = False
        '
        'btnStartStep1
        '
        Me.btnStartStep1.BackColor = System.Drawing.Color.White
        Me.btnStartStep1.Location = New System.Drawing.Point(494, 0)
        Me.btnStartStep1.Name = "btnStartStep1"
        Me.btnStartStep1.Size = New System.Drawing.Size(128, 30)
        Me.btnStartStep1.TabIndex = 14
        Me.btnStartStep1.Text = "Start Step 1"
        Me.btnStartStep1.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(492, 304)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(128, 30)
        Me.btnDelete.TabIndex = 17
        Me.btnDelete.Text = "Delete: Test Clearing"
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.btnDelete.Visible = False
        '
        'btnWrite30
        '
        Me.btnWrite30.Location = New System.Drawing.Point(494, 30)
        Me.btnWrite30.Name = "btnWrite30"
        Me.btnWrite30.Size = New System.Drawing.Size(69, 30)
        Me.btnWrite30.TabIndex = 18
        Me.btnWrite30.Text = "Write 0x30"
        Me.btnWrite30.UseVisualStyleBackColor = True
        Me.btnWrite30.Visible = False
        '
        'btnWrite20
        '
        Me.btnWrite20.Location = New System.Drawing.Point(564, 30)
        Me.btnWrite20.Name = "btnWrite20"
        Me.btnWrite20.Size = New System.Drawing.Size(69, 30)
        Me.btnWrite20.TabIndex = 19
        Me.btnWrite20.Text = "Write 0x20"
        Me.btnWrite20.UseVisualStyleBackColor = True
        Me.btnWrite20.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(53, 302)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Status:"
        '
        'btnStartParameterSet
        '
        Me.btnStartParameterSet.Location = New System.Drawing.Point(628, 181)
        Me.btnStartParameterSet.Name = "btnStartParameterSet"
        Me.btnStartParameterSet.Size = New System.Drawing.Size(128, 30)
        Me.btnStartParameterSet.TabIndex = 23
        Me.btnStartParameterSet.Text = "Start Parameter Set"
        Me.btnStartParameterSet.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(53, 322)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 25
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'btnReadVIN
        '
        Me.btnReadVIN.Enabled = False
        Me.btnReadVIN.Location = New System.Drawing.Point(332, 198)
        Me.btnReadVIN.Name = "btnReadVIN"
        Me.btnReadVIN.Size = New System.Drawing.Size(118, 23)
        Me.btnReadVIN.TabIndex = 26
        Me.btnReadVIN.Text = "Read VIN"
        Me.btnReadVIN.UseVisualStyleBackColor = True
        Me.btnReadVIN.Visible = False
        '
        'btnConnectToRadar
        '
        Me.btnConnectToRadar.Enabled = False
        Me.btnConnectToRadar.Location = New System.Drawing.Point(332, 227)
        Me.btnConnectToRadar.Name = "btnConnectToRadar"
        Me.btnConnectToRadar.Size = New System.Drawing.Size(118, 31)
        Me.btnConnectToRadar.TabIndex = 27
        Me.btnConnectToRadar.Text = "Connect to Radar"
        Me.btnConnectToRadar.UseVisualStyleBackColor = True
        Me.btnConnectToRadar.Visible = False
        '
        'btnConnectPart2
        '
        Me.btnConnectPart2.Enabled = False
        Me.btnConnectPart2.Location = New System.Drawing.Point(332, 264)
        Me.btnConnectPart2.Name = "btnConnectPart2"
        Me.btnConnectPart2.Size = New System.Drawing.Size(118, 31)
        Me.btnConnectPart2.TabIndex = 28
        Me.btnConnectPart2.Text = "Connect Part 2"
        Me.btnConnectPart2.UseVisualStyleBackColor = True
        Me.btnConnectPart2.Visible = False
        '
        'Label2
        '
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(338, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 29)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Hidden Buttons for Testing Only!"
        Me.Label2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.OnGuardLogo
        Me.PictureBox1.Location = New System.Drawing.Point(96, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(291, 69)
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(92, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(305, 33)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "PROGRAMMING TOOL"
        '
        'btnWrite0054
        '
        Me.btnWrite0054.Location = New System.Drawing.Point(568, 61)
        Me.btnWrite0054.Name = "btnWrite0054"
        Me.btnWrite0054.Size = New System.Drawing.Size(95, 30)
        Me.btnWrite0054.TabIndex = 33
        Me.btnWrite0054.Text = "Write 0x0054"
        Me.btnWrite0054.UseVisualStyleBackColor = True
        '
        'btnWrite005C
        '
        Me.btnWrite005C.Location = New System.Drawing.Point(663, 61)
        Me.btnWrite005C.Name = "btnWrite005C"
        Me.btnWrite005C.Size = New System.Drawing.Size(95, 30)
        Me.btnWrite005C.TabIndex = 34
        Me.btnWrite005C.Text = "Write 0x005C"
        Me.btnWrite005C.UseVisualStyleBackColor = True
        '
        'btnWrite006B
        '
        Me.btnWrite006B.Location = New System.Drawing.Point(568, 92)
        Me.btnWrite006B.Name = "btnWrite006B"
        Me.btnWrite006B.Size = New System.Drawing.Size(95, 30)
        Me.btnWrite006B.TabIndex = 35
        Me.btnWrite006B.Text = "Write 0x006B"
        Me.btnWrite006B.UseVisualStyleBackColor = True
        '
        'btnWrite007E
        '
        Me.btnWrite007E.Location = New System.Drawing.Point(663, 92)
        Me.btnWrite007E.Name = "btnWrite007E"
        Me.btnWrite007E.Size = New System.Drawing.Size(95, 30)
        Me.btnWrite007E.TabIndex = 36
        Me.btnWrite007E.Text = "Write 0x007E"
        Me.btnWrite007E.UseVisualStyleBackColor = True
        '
        'btnStartStepECR
        '
        Me.btnStartStepECR.BackColor = System.Drawing.Color.White
        Me.btnStartStepECR.Location = New System.Drawing.Point(630, 121)
        Me.btnStartStepECR.Name = "btnStartStepECR"
        Me.btnStartStepECR.Size = New System.Drawing.Size(128, 30)
        Me.btnStartStepECR.TabIndex = 37
        Me.btnStartStepECR.Text = "Start Step ECR"
        Me.btnStartStepECR.UseVisualStyleBackColor = False
        '
        'btnWriteF203
        '
        Me.btnWriteF203.Location = New System.Drawing.Point(661, 245)
        Me.btnWriteF203.Name = "btnWriteF203"
        Me.btnWriteF203.Size = New System.Drawing.Size(95, 30)
        Me.btnWriteF203.TabIndex = 38
        Me.btnWriteF203.Text = "Write 0xF203"
        Me.btnWriteF203.UseVisualStyleBackColor = True
        '
        'btnWriteF200
        '
        Me.btnWriteF200.Location = New System.Drawing.Point(661, 213)
        Me.btnWriteF200.Name = "btnWriteF200"
        Me.btnWriteF200.Size = New System.Drawing.Size(95, 30)
        Me.btnWriteF200.TabIndex = 39
        Me.btnWriteF200.Text = "Write 0xF200"
        Me.btnWriteF200.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(493, 228)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(128, 30)
        Me.btnStart.TabIndex = 40
        Me.btnStart.Text = "Start Flash"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnCalibSpeedThresHold
        '
        Me.btnCalibSpeedThresHold.Location = New System.Drawing.Point(628, 276)
        Me.btnCalibSpeedThresHold.Name = "btnCalibSpeedThresHold"
        Me.btnCalibSpeedThresHold.Size = New System.Drawing.Size(128, 30)
        Me.btnCalibSpeedThresHold.TabIndex = 41
        Me.btnCalibSpeedThresHold.Text = "Calib Speed ThresHold"
        Me.btnCalibSpeedThresHold.UseVisualStyleBackColor = True
        '
        'btnStartVerify
        '
        Me.btnStartVerify.BackColor = System.Drawing.Color.White
        Me.btnStartVerify.Location = New System.Drawing.Point(628, 325)
        Me.btnStartVerify.Name = "btnStartVerify"
        Me.btnStartVerify.Size = New System.Drawing.Size(128, 30)
        Me.btnStartVerify.TabIndex = 42
        Me.btnStartVerify.Text = "Verify"
        Me.btnStartVerify.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial Black", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label4.Location = New System.Drawing.Point(155, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(178, 33)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "RALVOMEX 500kb"
        '
        'btnReadFaults
        '
        Me.btnReadFaults.BackColor = System.Drawing.Color.White
        Me.btnReadFaults.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadFaults.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnReadFaults.Location = New System.Drawing.Point(310, 153)
        Me.btnReadFaults.Name = "btnReadFaults"
        Me.btnReadFaults.Size = New System.Drawing.Size(137, 129)
        Me.btnReadFaults.TabIndex = 44
        Me.btnReadFaults.Text = "READ FAULTS"
        Me.btnReadFaults.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(464, 377)
        Me.Controls.Add(Me.btnReadFaults)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnStartVerify)
        Me.Controls.Add(Me.btnCalibSpeedThresHold)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnWriteF200)
        Me.Controls.Add(Me.btnWriteF203)
        Me.Controls.Add(Me.btnStartStepECR)
        Me.Controls.Add(Me.btnWrite007E)
        Me.Controls.Add(Me.btnWrite006B)
        Me.Controls.Add(Me.btnWrite005C)
        Me.Controls.Add(Me.btnWrite0054)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnConnectPart2)
        Me.Controls.Add(Me.btnConnectToRadar)
        Me.Controls.Add(Me.btnReadVIN)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnStartParameterSet)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnWrite20)
        Me.Controls.Add(Me.btnWrite30)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnStartStep1)
        Me.Controls.Add(Me.btnStartProcess)
        Me.Controls.Add(Me.btnStartStep3)
        Me.Controls.Add(Me.btnStartStep2)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(480, 415)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(480, 415)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OnGuard Programming Tool"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStartStep2 As System.Windows.Forms.Button
    Friend WithEvents btnStartStep3 As System.Windows.Forms.Button
    Friend WithEvents btnStartProcess As System.Windows.Forms.Button
    Friend WithEvents btnStartStep1 As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnWrite30 As System.Windows.Forms.Button
    Friend WithEvents btnWrite20 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnStartParameterSet As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnReadVIN As System.Windows.Forms.Button
    Friend WithEvents btnConnectToRadar As System.Windows.Forms.Button
    Friend WithEvents btnConnectPart2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnWrite0054 As System.Windows.Forms.Button
    Friend WithEvents btnWrite005C As System.Windows.Forms.Button
    Friend WithEvents btnWrite006B As System.Windows.Forms.Button
    Friend WithEvents btnWrite007E As System.Windows.Forms.Button
    Friend WithEvents btnStartStepECR As System.Windows.Forms.Button
    Friend WithEvents btnWriteF203 As System.Windows.Forms.Button
    Friend WithEvents btnWriteF200 As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnCalibSpeedThresHold As System.Windows.Forms.Button
    Friend WithEvents btnStartVerify As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnReadFaults As System.Windows.Forms.Button

End Class
