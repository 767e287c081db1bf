''' <summary>
''' The state that the forms and modules share during one run of the tool.
''' </summary>
Module modGlobalVariables

    ''' <summary>
    ''' One data identifier of the ECU: group byte, item byte, payload size in bytes and label.
    ''' </summary>
    Public Structure DataIdentifier
        Public HOB As Short
        Public LOB As Short
        Public intSize As Short
        Public strLabel As String
    End Structure

    ' 1 while every step succeeds, 0 after a failure, 2 after a connection failure.
    Public gReflashStatus As Integer
    ' 0 stops, 1 runs the full update, 2 means the software is already current.
    Public gintSWVerStatus As Integer
    ' 2 connects to the radar, 3 to the ABS ECU.
    Public gintConnectMode As Integer
    ' 1 once SaveParams wrote the parameter file, 0 otherwise.
    Public intParSaved As Integer
    ' The answer to the end of the transfer; 119 (&H77) is a finished flash.
    Public intFlashStatus As Integer

    Public gPartNumber As String
    Public gHexFileName As String
    Public SWPartNumberVerifier As String
    Public gsPath As String
    Public cAccessSample As String
    Public parametersText As String
    Public gSWVersion As String
    Public gsAdapterVendorName As String
    Public gBarcode As String
    Public gVIN As String
    Public VIN As String

    Public glConnSpeed As Integer
    Public parametersSplit() As String
    ' The memory size to request for the download, three bytes.
    Public gMemSize(2) As Byte

    Public blnPreProg As Boolean
    Public gblnReadAPAR As Boolean
    Public blnF1F0Byte8Correct As Boolean
    Public bProgComp As Boolean

    Public aryDTCErrors(435) As Object
    Public aryExplainedErrors(435) As Object
    Public apiLastException As Exception

    Public DataID() As DataIdentifier

End Module
