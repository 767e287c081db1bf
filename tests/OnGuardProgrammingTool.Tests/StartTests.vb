''' <summary>
''' Starts the real application through MyApplication.Run, which blocks in the message loop until
''' the main form closes. A timer polls every 100 ms for a visible frmMain. When it finds one, it
''' records the title and status text, stops itself and closes the form. Closing the form ends Run,
''' so the assertions can then read the recorded values.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TheProgramStartsOnTheMainWindow()
        Dim title As String = Nothing
        Dim status As String = Nothing
        Dim look As New Timer With {.Interval = 100}
        AddHandler look.Tick, Sub()
                                  For Each form As Form In Application.OpenForms
                                      If TypeOf form Is frmMain AndAlso form.Visible Then
                                          title = form.Text
                                          status = DirectCast(form, frmMain).lblStatus.Text
                                          look.Stop()
                                          form.Close()
                                          Exit For
                                      End If
                                  Next
                              End Sub
        look.Start()
        Dim program As New Global.OnGuardProgrammingTool.My.MyApplication()
        program.Run(New String() {})
        look.Dispose()

        Assert.Equal("OnGuard Programming Tool 3.0.0.3", title)
        Assert.Equal("Select the button above to start!", status)
    End Sub
End Class
