''' <summary>
''' Asks for the vehicle's VIN, which names the parameter file, and then offers to save it.
''' </summary>
Public Class frmEnterVIN

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtVIN.Text = "" Then
            MsgBox("Please enter the vehicle's VIN.")
            Exit Sub
        End If
        VIN = txtVIN.Text
        ' SaveParams writes <VIN>_BEFORE.par or <VIN>_AFTER.par and closes this form. Mono ignores
        ' that Close while this form is disabled under the dialog, so it is closed again here.
        frmSaveParameters.ShowDialog()
        If intParSaved = 1 Then Me.Close()
    End Sub
End Class
