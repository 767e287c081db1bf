<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDTCs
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
        Me.ListDTCs = New System.Windows.Forms.ListBox
        Me.btnOutput = New System.Windows.Forms.Button
        Me.btnClearFaults = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblDTC = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblError = New System.Windows.Forms.Label
        Me.lblFailureName = New System.Windows.Forms.Label
        Me.lblNameofFailure = New System.Windows.Forms.Label
        Me.lblSPN = New System.Windows.Forms.Label
        Me.lblFMI = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.lblReportFilePath = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ListDTCs
        '
        Me.ListDTCs.BackColor = System.Drawing.SystemColors.Window
        Me.ListDTCs.FormattingEnabled = True
        Me.ListDTCs.HorizontalScrollbar = True
        Me.ListDTCs.Location = New System.Drawing.Point(54, 140)
        Me.ListDTCs.Name = "ListDTCs"
        Me.ListDTCs.Size = New System.Drawing.Size(707, 173)
        Me.ListDTCs.TabIndex = 0
        '
        'btnOutput
        '
        Me.btnOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOutput.Location = New System.Drawing.Point(102, 469)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(156, 24)
        Me.btnOutput.TabIndex = 1
        Me.btnOutput.Text = "Generate Fault Report"
        Me.btnOutput.UseVisualStyleBackColor = True
        '
        'btnClearFaults
        '
        Me.btnClearFaults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearFaults.Location = New System.Drawing.Point(327, 469)
        Me.btnClearFaults.Name = "btnClearFaults"
        Me.btnClearFaults.Size = New System.Drawing.Size(156, 24)
        Me.btnClearFaults.TabIndex = 2
        Me.btnClearFaults.Text = "Clear Faults"
        Me.btnClearFaults.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(554, 469)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(156, 24)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblDTC
        '
        Me.lblDTC.AutoSize = True
        Me.lblDTC.BackColor = System.Drawing.SystemColors.Window
        Me.lblDTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDTC.Location = New System.Drawing.Point(55, 116)
        Me.lblDTC.Name = "lblDTC"
        Me.lblDTC.Size = New System.Drawing.Size(32, 13)
        Me.lblDTC.TabIndex = 4
        Me.lblDTC.Text = "DTC"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Window
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(148, 116)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(43, 13)
        Me.lblStatus.TabIndex = 5
        Me.lblStatus.Text = "Status"
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.BackColor = System.Drawing.SystemColors.Window
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.Location = New System.Drawing.Point(437, 116)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(34, 13)
        Me.lblError.TabIndex = 6
        Me.lblError.Text = "Error"
        '
        'lblFailureName
        '
        Me.lblFailureName.AutoSize = True
        Me.lblFailureName.BackColor = System.Drawing.SystemColors.Window
        Me.lblFailureName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailureName.Location = New System.Drawing.Point(72, 342)
        Me.lblFailureName.Name = "lblFailureName"
        Me.lblFailureName.Size = New System.Drawing.Size(85, 13)
        Me.lblFailureName.TabIndex = 7
        Me.lblFailureName.Text = "Failure Name:"
        '
        'lblNameofFailure
        '
        Me.lblNameofFailure.AutoSize = True
        Me.lblNameofFailure.BackColor = System.Drawing.SystemColors.Window
        Me.lblNameofFailure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameofFailure.ForeColor = System.Drawing.Color.Blue
        Me.lblNameofFailure.Location = New System.Drawing.Point(159, 341)
        Me.lblNameofFailure.Name = "lblNameofFailure"
        Me.lblNameofFailure.Size = New System.Drawing.Size(0, 13)
        Me.lblNameofFailure.TabIndex = 8
        '
        'lblSPN
        '
        Me.lblSPN.AutoSize = True
        Me.lblSPN.BackColor = System.Drawing.SystemColors.Window
        Me.lblSPN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSPN.Location = New System.Drawing.Point(246, 116)
        Me.lblSPN.Name = "lblSPN"
        Me.lblSPN.Size = New System.Drawing.Size(32, 13)
        Me.lblSPN.TabIndex = 9
        Me.lblSPN.Text = "SPN"
        '
        'lblFMI
        '
        Me.lblFMI.AutoSize = True
        Me.lblFMI.BackColor = System.Drawing.SystemColors.Window
        Me.lblFMI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFMI.Location = New System.Drawing.Point(341, 116)
        Me.lblFMI.Name = "lblFMI"
        Me.lblFMI.Size = New System.Drawing.Size(28, 13)
        Me.lblFMI.TabIndex = 10
        Me.lblFMI.Text = "FMI"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "txt"
        Me.SaveFileDialog1.Title = "Generate Fault Report"
        '
        'lblReportFilePath
        '
        Me.lblReportFilePath.AutoSize = True
        Me.lblReportFilePath.ForeColor = System.Drawing.Color.Blue
        Me.lblReportFilePath.Location = New System.Drawing.Point(26, 518)
        Me.lblReportFilePath.Name = "lblReportFilePath"
        Me.lblReportFilePath.Size = New System.Drawing.Size(0, 13)
        Me.lblReportFilePath.TabIndex = 11
        '
        'frmDTCs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(817, 561)
        Me.Controls.Add(Me.lblReportFilePath)
        Me.Controls.Add(Me.lblFMI)
        Me.Controls.Add(Me.lblSPN)
        Me.Controls.Add(Me.lblNameofFailure)
        Me.Controls.Add(Me.lblFailureName)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblDTC)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnClearFaults)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.ListDTCs)
        Me.Name = "frmDTCs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Diagnostic Trouble Codes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListDTCs As System.Windows.Forms.ListBox
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents btnClearFaults As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblDTC As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblFailureName As System.Windows.Forms.Label
    Friend WithEvents lblNameofFailure As System.Windows.Forms.Label
    Friend WithEvents lblSPN As System.Windows.Forms.Label
    Friend WithEvents lblFMI As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblReportFilePath As System.Windows.Forms.Label
End Class
