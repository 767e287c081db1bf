''' <summary>
''' Test helper: answers the program's message boxes and dialogs while a test runs through them,
''' as a workshop technician would. Message boxes are answered Yes (or OK) and their texts kept;
''' frmEnterVIN gets the VIN (unless it is Nothing); frmSaveParameters is answered Yes, then OK. With AnswerYes False,
''' message boxes and frmSaveParameters are answered No, and the VIN form is then closed. Any other form goes to
''' the test's own handler.
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public AnswerYes As Boolean = True
    Private ReadOnly vin As String
    Private ReadOnly other As Action(Of Form)
    Private ReadOnly done As New HashSet(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub New(Optional ByVal vin As String = Workshop.TheVIN, Optional ByVal other As Action(Of Form) = Nothing)
        Me.vin = vin
        Me.other = other
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not form.Visible OrElse form.IsDisposed Then Continue For
            Dim key As String = form.GetHashCode().ToString()
            Select Case form.GetType().Name
                Case "MessageBoxForm"
                    If Not done.Add(key) Then Continue For
                    Dim type As Type = form.GetType()
                    Messages.Add(CStr(type.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)))
                    Dim buttons As MessageBoxButtons = CType(type.GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), MessageBoxButtons)
                    form.DialogResult = If(buttons = MessageBoxButtons.YesNo, If(AnswerYes, DialogResult.Yes, DialogResult.No), DialogResult.OK)
                Case "frmEnterVIN"
                    Dim enter As frmEnterVIN = DirectCast(form, frmEnterVIN)
                    If vin IsNot Nothing AndAlso enter.txtVIN.Text = "" AndAlso done.Add(key) Then
                        enter.txtVIN.Text = vin
                        form.BeginInvoke(New MethodInvoker(AddressOf enter.btnSave.PerformClick))
                    ElseIf Not AnswerYes AndAlso enter.txtVIN.Text <> "" AndAlso Not Application.OpenForms.OfType(Of frmSaveParameters)().Any(Function(f) f.Visible) Then
                        form.BeginInvoke(New MethodInvoker(AddressOf enter.Close))
                    End If
                Case "frmSaveParameters"
                    Dim save As frmSaveParameters = DirectCast(form, frmSaveParameters)
                    If save.btnOK.Visible Then
                        If done.Add(key & "OK") Then form.BeginInvoke(New MethodInvoker(AddressOf save.btnOK.PerformClick))
                    ElseIf save.btnYes.Visible AndAlso done.Add(key & "Yes") Then
                        Dim answer As Button = If(AnswerYes, save.btnYes, save.btnNo)
                        form.BeginInvoke(New MethodInvoker(AddressOf answer.PerformClick))
                    End If
                Case "frmMain", "ProgramRadar"
                Case Else
                    If other IsNot Nothing AndAlso done.Add(key) Then form.BeginInvoke(New MethodInvoker(Sub() other(form)))
            End Select
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub
End Class
