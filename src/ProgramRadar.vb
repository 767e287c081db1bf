''' <summary>
''' Downloads the hex file that InitializeDownload prepared into the radar, block by block, and
''' leaves the answer to the end of the transfer in intFlashStatus (119 is a finished flash).
''' </summary>
Public Class ProgramRadar

    Private Sub ProgramRadar_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intBlocks As Integer
        Dim intBlock As Integer

        Refresh()
        intBlocks = RequestDownload(3, gMemSize(0))
        If intBlocks < 0 Then
            intFlashStatus = intBlocks
        Else
            ProgressBarFlash.Maximum = intBlocks
            For intBlock = 1 To intBlocks
                If TransferData(intBlock) < 0 Then Exit For
                ProgressBarFlash.Value = intBlock
                lblProgress.Text = "Transferring block " & intBlock & " of " & intBlocks
                Refresh()
            Next
            ' The ECU answers &H77 only when the whole file arrived.
            intFlashStatus = RequestTransferExit()
        End If
        bProgComp = True
        Me.Close()
    End Sub
End Class
