''' <summary>
''' The diagnostic adapter's DLL, J1939Diag_UDS.dll, which must lie beside the program. A negative
''' return is a failure.
''' </summary>
Module DLLFunctions

    Public Enum VEHICLE_TYPE As Integer
        HEAVY_DUTY = 0
    End Enum

    Public Declare Function Connect Lib "J1939Diag_UDS.dll" (ByVal NameLength As Integer, ByVal AdapterName As String, ByVal Speed As Integer, ByVal Mode As Integer) As Integer
    Public Declare Function Disconnect Lib "J1939Diag_UDS.dll" () As Integer
    Public Declare Function StartDiagSession Lib "J1939Diag_UDS.dll" (ByVal SessionType As Integer) As Integer
    Public Declare Function RequestSecurityAccess4B Lib "J1939Diag_UDS.dll" (ByVal SecurityMode As Byte, ByRef Seed As UInt32) As Integer
    Public Declare Function CalcPassword4BytesCSample Lib "J1939Diag_UDS.dll" (ByVal SecurityMode As Byte, ByVal Seed As UInt32, ByRef Key As UInt32) As Integer
    Public Declare Function CalcPassword4BytesDSample Lib "J1939Diag_UDS.dll" (ByVal SecurityMode As Byte, ByVal Seed As UInt32, ByRef Key As UInt32) As Integer
    Public Declare Function CalcPassword4BytesOGECR13 Lib "J1939Diag_UDS.dll" (ByVal SecurityMode As Byte, ByVal Seed As UInt32, ByRef Key As UInt32) As Integer
    ' Spreads the key over the array whose first element is given, one byte in each of elements 1 to 4.
    Public Declare Function ConvertPassword Lib "J1939Diag_UDS.dll" (ByRef KeyArray As UInt32, ByVal Key As UInt32) As Integer
    Public Declare Function SendKey4B Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte) As Integer
    Public Declare Function ReadDataByID Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte, ByVal IdHOB As Byte, ByVal IdLOB As Byte) As Integer
    Public Declare Function WriteDataByID Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte, ByVal IdHOB As Byte, ByVal IdLOB As Byte) As Integer
    Public Declare Function ReadMemoryByAddr Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte, ByVal AddrHOB As Byte, ByVal AddrLOB As Byte, ByVal Vehicle As VEHICLE_TYPE) As Integer
    Public Declare Function WriteMemoryByAddr Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte, ByVal AddrHOB As Byte, ByVal AddrLOB As Byte, ByVal Vehicle As VEHICLE_TYPE) As Integer
    Public Declare Function RoutineControl Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte, ByRef Response As Byte) As Integer
    Public Declare Function ResetECU Lib "J1939Diag_UDS.dll" (ByVal ResetType As Integer) As Integer
    Public Declare Function EraseFlash Lib "J1939Diag_UDS.dll" () As Integer
    Public Declare Function InitializeDownload Lib "J1939Diag_UDS.dll" (ByVal PathLength As Integer, ByVal HexFilePath As String) As Integer
    ' UDS 34: requests the download of the initialized file into a memory of the size given in
    ' three bytes; returns the count of blocks to transfer.
    Public Declare Function RequestDownload Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef MemorySize As Byte) As Integer
    ' UDS 36: transfers block BlockNumber (1 to the count) of the initialized file.
    Public Declare Function TransferData Lib "J1939Diag_UDS.dll" (ByVal BlockNumber As Integer) As Integer
    ' UDS 37: ends the transfer; &H77 is the positive answer.
    Public Declare Function RequestTransferExit Lib "J1939Diag_UDS.dll" () As Integer
    ' Returns the count of bytes read.
    Public Declare Function RequestPGN Lib "J1939Diag_UDS.dll" (ByVal Destination As Integer, ByVal PgnHOB As Byte, ByVal PgnLOB As Byte, ByRef Data As Byte) As Integer
    ' Returns the count of faults, four bytes each.
    Public Declare Function ReadAllFaults Lib "J1939Diag_UDS.dll" (ByVal Length As Integer, ByRef Data As Byte) As Integer
    ' Returns &H54 when the faults were cleared.
    Public Declare Function ClearDiagnosticInformation Lib "J1939Diag_UDS.dll" () As Integer

End Module
