''' <summary>
''' Shared routines for an end-of-line ECU programming tool. They cover small conversion helpers,
''' file and registry reads, and sequences that talk to the ECU through DLLFunctions. Most ECU
''' sequences follow one pattern: GainSecurityAccess opens a diagnostic session, exchanges a seed
''' and key and writes a fingerprint; a routine then writes a fixed or file-derived byte block by
''' data identifier or memory address, reads it back and compares the bytes. Module-level state
''' drives the flow: SWPartNumberVerifier picks the branch in most write routines, cAccessSample
''' picks the key routine inside GainSecurityAccess, and most communication failures clear
''' gReflashStatus to 0. Success is reported as 1 or a non-negative code, failure as 0 or a negative
''' code, usually with a message box for the operator.
''' </summary>
Module modGlobalFunctions
    ''' <summary>
    ''' Left-pads a one-character hex string with "0" so each byte contributes exactly two digits:
    ''' "C" becomes "0C" while "1B" is kept as it is. The padded text is both stored in HexString
    ''' and returned, so callers may pass a throwaway variable for HexString. An empty digit string
    ''' is returned unchanged.
    ''' </summary>
    Function TwoDigitHex(ByRef HexString As String, ByVal digit As String) As String
        If Len(digit) = 1 Then
            HexString = "0" & digit
        Else
            HexString = digit
        End If
        TwoDigitHex = HexString
    End Function
    ''' <summary>
    ''' Splits a six-hex-digit DTC into SPN and FMI, both returned through ByRef strings. The three
    ''' bytes are read left to right as byte1, byte2 and byte3. FMI is the low five bits of byte3,
    ''' and the SPN is built from the top three bits of byte3 placed above byte2, which sits above
    ''' byte1. Example: "6E0C03" gives byte1 &amp;H6E, byte2 &amp;H0C and byte3 &amp;H03, so FMI is
    ''' "03" and SPN is &amp;H0C6E = 3182.
    ''' </summary>
    Function ConvertDTCToSPNFMI(ByVal strDTC As String, ByRef SPN As String, ByRef FMI As String) As Integer
        Dim strByte1 As String
        Dim strByte2 As String
        Dim strByte3 As String
        Dim lngSPNDec As Long
        Dim intSPNHexBinary As Byte
        Dim strPadByte1 As String
        Dim strPadByte2 As String
        strPadByte1 = ""
        strPadByte2 = ""
        ' Only the first six characters are used; anything after them is dropped.
        strDTC = Mid(strDTC, 1, 6)
        ' Searching from position 6 finds a space only when the sixth character is one, which
        ' marks a five-digit code. Prefixing "0" realigns it: "12345 " becomes "012345 ", so the
        ' byte reads below see 01, 23 and 45.
        If (InStr(6, strDTC, " ") > 0) Then strDTC = "0" & strDTC
        ' Each byte is parsed as hex but stored as decimal text in a String variable. The later
        ' Hex() calls convert that text back to a number implicitly. A pair that is not valid hex
        ' makes CLng throw.
        strByte1 = CLng("&H" & Mid(strDTC, 1, 2))
        strByte2 = CLng("&H" & Mid(strDTC, 3, 2))
        strByte3 = CLng("&H" & Mid(strDTC, 5, 2))
        ' FMI is byte3 masked to the range 0–31 and padded to two digits. For byte3 &HE5 the
        ' result is 5, returned as "05".
        FMI = CLng(strByte3) And 31
        If Len(FMI) = 1 Then FMI = "0" & FMI
        ' Mask 224 keeps bits 5–7 of byte3, and dividing by 32 gives a value from 0 to 7; for &HE5
        ' that is &HE0 / 32 = 7. The division is exact because the masked value is always a
        ' multiple of 32.
        intSPNHexBinary = CLng(strByte3) And 224
        intSPNHexBinary = intSPNHexBinary / 32
        ' The SPN hex text is that 0–7 digit followed by byte2 and byte1 as two digits each, so
        ' the result equals top * 65536 + byte2 * 256 + byte1. With byte3 &HE5, byte2 &H0C and
        ' byte1 &H6E the text is "70C6E", which is 461934.
        lngSPNDec = CLng("&H" & Hex(intSPNHexBinary) & TwoDigitHex(strPadByte2, Hex(strByte2)) & TwoDigitHex(strPadByte1, Hex(strByte1)))
        SPN = lngSPNDec
    End Function
    ''' <summary>
    ''' Reports through blnExists whether the collection holds an item under the key strMessage.
    ''' Callers must read blnExists, because the function's own Integer result is not assigned. A
    ''' missing key makes Item raise an error, and On Error sends that to the label, which sets
    ''' False.
    ''' </summary>
    Function CollItemExists(ByVal CollectionName As Collection, ByVal strMessage As String, ByRef blnExists As Boolean) As Integer
        On Error GoTo Err_CollItemExists
        ' VarType equals vbInteger only for a 16-bit Integer value. An item stored as a Long or
        ' String therefore also falls through to the label and reports False, even though its key
        ' exists.
        If VarType(CollectionName.Item(strMessage)) = vbInteger Then
            blnExists = True
            Exit Function
        End If
Err_CollItemExists:
        blnExists = False
    End Function
    ''' <summary>
    ''' Runs the full security handshake with the ECU addressed by DST. It returns a negative code
    ''' on failure, or the fingerprint write's return code on success. The steps must run in this
    ''' order: open the diagnostic session, map DST to a security level, request a seed, compute the
    ''' key, send it one level higher, then write a nine-byte fingerprint. Only DST &amp;H60 and
    ''' &amp;H63 are accepted; any other value returns -7 without clearing gReflashStatus or showing
    ''' a message, while each communication failure does both.
    ''' </summary>
    Function GainSecurityAccess(ByVal DST As Integer) As Long
        Dim SecurityMode As Byte
        Dim ReturnCode As Integer
        Dim ECUSeed As UInt32
        Dim ECUKey As UInt32
        Dim aKey(0 To 4) As UInt32
        Dim bYear As Byte
        Dim bMonth As Byte
        Dim bDay As Byte
        Dim Array_FingerPrint() As Byte
        ReturnCode = -1
        ' A negative session result is returned unchanged. Callers therefore see the DLL's own
        ' code here, rather than one of the -7 to -12 codes set further down.
        ReturnCode = DLLFunctions.StartDiagSession(DST)
        If ReturnCode < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to start security access diagnostic session.")
            GoTo OutOfHere
        End If
        ' Each accepted target has its own seed-request level. The key is later sent at that level
        ' plus one: &H61 becomes &H62, and &H67 becomes &H68.
        If DST = &H60 Then 'ECU Central
            SecurityMode = &H61 'NMEA
        ElseIf DST = &H63 Then 'ECU IVI
            SecurityMode = &H67 'NMEA
        Else
            ReturnCode = -7
            GoTo OutOfHere
        End If
        'fetch a seed from ECU to start the security phase
        'which returns a four-byte lngECUSeed from function above
        ReturnCode = -1
        ' The seed comes back in ECUSeed by reference. The 500 ms pause runs whether or not the
        ' request succeeded.
        ReturnCode = DLLFunctions.RequestSecurityAccess4B(SecurityMode, ECUSeed)
        System.Threading.Thread.Sleep(500)
        If ReturnCode < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to receive seed from ECU for security phase.")
            ReturnCode = -8
        Else
            'get the key
            ReturnCode = -1
            ' The key routine is chosen from the module-level cAccessSample and
            ' SWPartNumberVerifier. writeApplicationParameters, WriteToAddressF200,
            ' CalibSpeedThresHold and verify set cAccessSample just before calling here. When no
            ' branch runs, ReturnCode stays -1, which is non-zero, so the function reports -9.
            If cAccessSample = "C" And SWPartNumberVerifier = "2460677002" Then
                ReturnCode = DLLFunctions.CalcPassword4BytesCSample(SecurityMode, ECUSeed, ECUKey)
            ElseIf cAccessSample = "D" Then
                ReturnCode = DLLFunctions.CalcPassword4BytesDSample(SecurityMode, ECUSeed, ECUKey)
            ElseIf (cAccessSample = "E") Or (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
                ReturnCode = DLLFunctions.CalcPassword4BytesOGECR13(SecurityMode, ECUSeed, ECUKey)
            End If
            ' The key routines count as successful only when they return exactly 0. Any other
            ' value, positive or negative, is treated as a failure, unlike the other DLL calls
            ' where only negative values fail.
            If ReturnCode <> 0 Then
                gReflashStatus = 0
                MsgBox("Unable to calculate password for gaining security access.")
                ReturnCode = -9
            Else
                'send the key
                'functionSendKey puts the key into an array of unsigned longs (32-bits)
                'which is then passed to the MIRABEX SendKey4B DLL function
                'since the high-order byte of the key must be reduced to a single byte (<=0xFF), the
                'PAD BYTE now assumes the function of the default session and HOB of the key that's
                'commonly used in the EOL program , apparently
                ReturnCode = -1
                ' ConvertPassword fills the key array starting at aKey(0). functionSendKey4B then
                ' sends the low byte of elements 1 to 4 after the level byte.
                ReturnCode = DLLFunctions.ConvertPassword(aKey(0), ECUKey)
                ' The send level is the seed level plus one, so &H61 is sent as &H62.
                ReturnCode = functionSendKey4B(SecurityMode + 1, aKey)
                If ReturnCode < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to submit password for gaining security access.")
                    ReturnCode = -10
                Else
                    'the three-byte fingerprint
                    'is composed of the programming workstation DATE = YY, MM, DD in hexadecimal
                    'hardware TOOL codde (ushPrimaryID - not sure what this is)
                    ''in this case TOOL = "PT3", hexadecimal = 0x50 0x54 0x33
                    ReDim Array_FingerPrint(0 To 8)
                    ' GetDate returns the year, month and day as bytes whose hex digits read as
                    ' the decimal date parts. Bytes 2 to 4 of the fingerprint therefore hold the
                    ' current date.
                    Call GetDate(bYear, bMonth, bDay)
                    Array_FingerPrint(0) = &H0
                    Array_FingerPrint(1) = &H1
                    Array_FingerPrint(2) = bYear
                    Array_FingerPrint(3) = bMonth
                    Array_FingerPrint(4) = bDay

                    'send a predetermined value to as a shop floor fingerprint
                    Array_FingerPrint(5) = &H50
                    Array_FingerPrint(6) = &H54
                    Array_FingerPrint(7) = &H33
                    Array_FingerPrint(8) = &H30
                    ' The length 9 must match the 0 To 8 bounds of Array_FingerPrint. The bytes
                    ' are written to data identifier &HF1 &HFD.
                    ReturnCode = DLLFunctions.WriteDataByID(9, Array_FingerPrint(0), &HF1, &HFD)
                    If ReturnCode < 0 Then
                        gReflashStatus = 0
                        MsgBox("Unable to write fingerprint for gaining security access")
                        ReturnCode = -12
                    Else
                        ' On success the fingerprint write's own non-negative return code is
                        ' passed back. Callers test only for a negative value.
                        Return ReturnCode
                    End If
                End If
            End If
        End If

' Every failure path reaches this label with ReturnCode already set to its error code.
OutOfHere:
        Return ReturnCode

    End Function
    ''' <summary>
    ''' Encodes today's date one decimal digit per hex nibble by reading each decimal part as hex: a
    ''' day of 25 becomes &amp;H25 (37), and month 9 becomes &amp;H09. Results come back through the
    ''' ByRef arguments, and the function returns 1.
    ''' </summary>
    Function GetDate(ByRef bYear As Byte, ByRef bMonth As Byte, ByRef bDay As Byte)
        Dim strYear As String
        strYear = Year(Now)
        ' Characters 3–4 of the four-digit year are its last two digits.
        strYear = Mid(strYear, 3, 2)
        bYear = CByte("&H" & strYear)
        ' Months 10–12 become &H10–&H12 (16–18), and days up to 31 become at most &H31 (49). Every
        ' value therefore stays below 255, so CByte cannot overflow.
        bMonth = CByte("&H" & Month(Now))
        bDay = CByte("&H" & DateAndTime.Day(Now))
        Return 1
    End Function
    ''' <summary>
    ''' Builds and sends the five-byte key message. Byte 0 is the security level, and bytes 1–4 are
    ''' the low eight bits of lNumbers(1) through lNumbers(4), so lNumbers needs at least five
    ''' elements or indexing throws. Element 0 of lNumbers is not sent. The DLL's SendKey4B result
    ''' is returned as it is.
    ''' </summary>
    Function functionSendKey4B(ByVal nMode As Byte, ByVal lNumbers() As UInt32) As Long
        Dim Bytes(0 To 4) As Byte

        'low-order byte using bitwise AND on unsigned long and 0xFF
        'but which ? 0,1,2 or 3)
        'ULNG BYTE SWAP ORDER LSB->MSB - Byte(0)
        Bytes(0) = nMode

        ' Masking with &HFF keeps only bits 0–7, so &H1234 becomes &H34.
        Bytes(1) = lNumbers(1) And &HFF
        Bytes(2) = lNumbers(2) And &HFF
        Bytes(3) = lNumbers(3) And &HFF
        Bytes(4) = lNumbers(4) And &HFF
        functionSendKey4B = DLLFunctions.SendKey4B(5, Bytes(0))
    End Function
    ''' <summary>
    ''' Converts a raw two-byte angle count into a deviation as text with two decimals, at 0.01 per
    ''' count offset by -15. Examples: 1500 gives "0.00", 2000 gives "5.00" and 0 gives "-15.00".
    ''' </summary>
    Function CalcAngleDeviation(ByVal TwoByteAngle As Long) As String
        ' ENGINEERING CONVERSIONS FORMULA
        ' SCALING 1.0=0.01*A(0)-15.0
        CalcAngleDeviation = Format((0.01 * TwoByteAngle) - 15, "0.00")
    End Function

    Function Get_LastVendor() As String
        ' Registry.GetValue returns Nothing when the key is absent, and returns the default (here
        ' also Nothing) when the Vendor value is absent. Callers must therefore handle a Nothing
        ' result.
        Return My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Solmeza MIRABEX\Solmeza MIRABEX PC Diagnostics\", "Vendor", Nothing)
    End Function
    ''' <summary>
    ''' Writes Data to the memory address AddrHOB:AddrLOB, reads the same number of bytes back and
    ''' compares them; on a full match it returns the read's non-negative code. A DLL failure
    ''' returns the DLL's negative code with FailureStage set to "0", and a mismatch returns -1002
    ''' with a descriptive FailureStage. An exception returns -9999, is stored in apiLastException
    ''' and is shown in a message box. FailureStage is cleared first so a value from a previous call
    ''' is not reported again.
    ''' </summary>
    Function apiWriteToAddress(ByVal Data() As Byte, ByVal AddrHOB As Byte, _
      ByVal AddrLOB As Byte, ByRef FailureStage As String) As Integer
        Dim retVal As Integer
        ' The readback buffer is sized from Data, so the write and the read cover the same range.
        ' An empty Data array makes Data(0) throw, and the Catch turns that into -9999.
        Dim Datareadback(0 To UBound(Data)) As Byte
        Dim ctr As Integer

        Try
            FailureStage = ""

            retVal = DLLFunctions.WriteMemoryByAddr(Data.Length, Data(0), AddrHOB, _
            AddrLOB, VEHICLE_TYPE.HEAVY_DUTY)

            If retVal < 0 Then
                ' Assigning the number 0 to this String parameter stores the text "0".
                FailureStage = 0
                GoTo OutOfHere
            End If

            retVal = DLLFunctions.ReadMemoryByAddr(Data.Length, Datareadback(0), AddrHOB, _
                AddrLOB, VEHICLE_TYPE.HEAVY_DUTY)

            If retVal < 0 Then
                FailureStage = 0
                GoTo OutOfHere
            End If
            ' We need to compare the bytes between what was read back and what was initially 
            ' requested to be written, if these does not match, set failure reason and stage
            For ctr = 0 To UBound(Data)
                ' The first differing byte ends the check, and the bytes after it are not
                ' examined.
                If Datareadback(ctr) <> Data(ctr) Then

                    retVal = -1002
                    ' The format {0,2:x} right-aligns lowercase hex in two characters. So &H05
                    ' appears as " 5" with a leading space, while &HAB appears as "ab".
                    FailureStage = String.Format("Memory address H{0,2:x}{1,2:x} " & _
                    "read back does not match what was wrote", AddrHOB, AddrLOB)
                    GoTo OutOfHere
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            retVal = -9999
            ' apiLastException keeps the caught exception so callers can inspect it after seeing
            ' -9999.
            apiLastException = ex
        End Try

OutOfHere:
        apiWriteToAddress = retVal
    End Function
    ''' <summary>
    ''' Reads a text file line by line into FileArray and returns True. It returns False if opening
    ''' or reading throws. Because ReDim Preserve copies the array on every line, reading a large
    ''' file takes time proportional to the square of its line count.
    ''' </summary>
    Function FileRead(ByVal strPathAndName As String, ByRef FileArray() As String) As Boolean

        Dim intMaxRow As Integer
        intMaxRow = -1
        Try
            ' File number 1 is fixed. FileOpen throws if the file is missing or number 1 is
            ' already open, and either case lands in Catch.
            FileOpen(1, strPathAndName, OpenMode.Input)
            Do While Not EOF(1)
                ' Each line grows the array by one element, and the line is stored at the new
                ' upper bound.
                ReDim Preserve FileArray(intMaxRow + 1)
                intMaxRow = UBound(FileArray)
                FileArray(intMaxRow) = LineInput(1)
            Loop
            ' For a non-empty file this keeps the same size. For an empty file intMaxRow is still
            ' -1, so the result is a zero-length array.
            ReDim Preserve FileArray(intMaxRow)
            FileRead = True
            FileClose(1)
        Catch
            FileRead = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the 28-byte record at data identifier &amp;HF1 &amp;HF0, sets its byte 7, recomputes
    ''' the checksum in bytes 26–27, writes the record back and verifies it by reading again. It
    ''' returns 1 only when the readback matches all 28 bytes; every failure leaves 0. The first
    ''' branch reads the record before gaining security access at &amp;H60. The other branch gains
    ''' access at &amp;H63 first, and also fixes bytes 18–22 before computing the checksum.
    ''' </summary>
    Function WriteVersion() As Integer
        Dim RetVal As Long
        Dim CheckSumData As Short
        Dim str1 As String
        Dim c1 As String, c2 As String
        Dim Index As Integer
        Dim Count As Integer
        Dim Data() As Byte, DataReadBack() As Byte

        WriteVersion = 0

        If SWPartNumberVerifier = "2460677002" Then

            ReDim Data(0 To 27)
            ReDim DataReadBack(0 To 27)

            ' The shared flag is cleared before any read, and this routine does not set it again.
            blnF1F0Byte8Correct = False
            ' The count 28 must match the 0 To 27 bounds of both buffers.
            RetVal = DLLFunctions.ReadDataByID(28, Data(0), &HF1, &HF0)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to read MIRABEX Production Data")
                GoTo OutOfHere
            Else

                ' The checksum is the sum of bytes 0 to 25 plus 1. Its maximum is 26 * 255 + 1 =
                ' 6631, so it fits in the Short without overflow.
                CheckSumData = 0
                Data(7) = &H20
                For Index = 0 To 25
                    CheckSumData = CheckSumData + Data(Index)
                Next Index
                CheckSumData = CheckSumData + 1

                ' The sum is turned into exactly four hex digits, left-padded with zeros. The
                ' first pair becomes byte 26 and the second pair byte 27, high byte first.
                ' Example: a sum of &H0A3B plus 1 gives "0A3C", so byte 26 is &H0A and byte 27 is
                ' &H3C.
                str1 = Hex(CheckSumData)
                If Len(str1) = 1 Then
                    str1 = "000" & str1
                ElseIf Len(str1) = 2 Then
                    str1 = "00" & str1
                ElseIf Len(str1) = 3 Then
                    str1 = "0" & str1
                End If
                c1 = Mid(str1, 1, 2)
                c2 = Mid(str1, 3, 2)

                Data(26) = CByte("&H" & c1)
                Data(27) = CByte("&H" & c2)

                RetVal = -1
                ' Security access is requested only after the record has been read and patched. A
                ' failure here therefore returns 0 before anything is written.
                RetVal = GainSecurityAccess(&H60)
                If RetVal < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to gain MIRABEXProg security access.")
                    GoTo OutOfHere
                End If

                ' The patched record goes back to the same identifier it was read from.
                RetVal = DLLFunctions.WriteDataByID(28, Data(0), &HF1, &HF0)
                If RetVal < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to write MIRABEX Production Data, Error=" & RetVal)
                    GoTo OutOfHere
                End If

                ' Reading into a separate buffer lets the loop below compare the ECU's copy with
                ' what was sent.
                RetVal = DLLFunctions.ReadDataByID(28, DataReadBack(0), &HF1, &HF0)
                If RetVal < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to read MIRABEX Production Data")
                    GoTo OutOfHere
                End If
                ' All 28 bytes are compared, including the two checksum bytes, and the first
                ' mismatch ends the function with 0.
                For Count = 0 To UBound(Data)
                    If DataReadBack(Count) <> Data(Count) Then
                        MsgBox("Data written and read back from ECU do not match.")
                        GoTo OutOfHere
                    End If
                Next Count
                WriteVersion = 1
            End If
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            RetVal = -1
            ' This branch gains access at &H63 before reading, unlike the first branch, which
            ' reads first and uses &H60.
            RetVal = GainSecurityAccess(&H63)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to gain MIRABEXProg security access.")
                GoTo OutOfHere
            End If

            ReDim Data(0 To 27)
            ReDim DataReadBack(0 To 27)

            blnF1F0Byte8Correct = False
            RetVal = DLLFunctions.ReadDataByID(28, Data(0), &HF1, &HF0)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to read MIRABEX Production Data")
                GoTo OutOfHere
            Else

                CheckSumData = 0
                Data(7) = &H20
                ' Bytes 18–20 are overwritten with fixed values, and only in this branch.
                Data(18) = &H40
                Data(19) = &H8
                Data(20) = &H71
                ' Bytes 21 and 22 are checked against a list of accepted pairs; pairs already in
                ' the list are written back unchanged. For byte 21 of 81, 82 or 83, a byte 22 of
                ' 32 drops to 0; for 81 or 82, a 48 drops to 16. For byte 21 of 85 or 86, a 48
                ' drops to 16 and a 64 drops to 32, so 82/48 becomes 82/16. Any other pair shows a
                ' message and returns 0 before anything is written.
                If Data(21) = 81 And Data(22) = 0 Then
                    Data(21) = 81
                    Data(22) = 0
                ElseIf Data(21) = 81 And Data(22) = 16 Then
                    Data(21) = 81
                    Data(22) = 16
                ElseIf Data(21) = 82 And Data(22) = 0 Then
                    Data(21) = 82
                    Data(22) = 0
                ElseIf Data(21) = 82 And Data(22) = 16 Then
                    Data(21) = 82
                    Data(22) = 16
                ElseIf Data(21) = 83 And Data(22) = 0 Then
                    Data(21) = 83
                    Data(22) = 0
                ElseIf Data(21) = 85 And Data(22) = 16 Then
                    Data(21) = 85
                    Data(22) = 16
                ElseIf Data(21) = 85 And Data(22) = 32 Then
                    Data(21) = 85
                    Data(22) = 32
                ElseIf Data(21) = 86 And Data(22) = 16 Then
                    Data(21) = 86
                    Data(22) = 16
                ElseIf Data(21) = 86 And Data(22) = 32 Then
                    Data(21) = 86
                    Data(22) = 32
                ElseIf Data(21) = 81 And Data(22) = 32 Then
                    Data(21) = 81
                    Data(22) = 0
                ElseIf Data(21) = 81 And Data(22) = 48 Then
                    Data(21) = 81
                    Data(22) = 16
                ElseIf Data(21) = 82 And Data(22) = 32 Then
                    Data(21) = 82
                    Data(22) = 0
                ElseIf Data(21) = 82 And Data(22) = 48 Then
                    Data(21) = 82
                    Data(22) = 16
                ElseIf Data(21) = 83 And Data(22) = 32 Then
                    Data(21) = 83
                    Data(22) = 0
                ElseIf Data(21) = 85 And Data(22) = 48 Then
                    Data(21) = 85
                    Data(22) = 16
                ElseIf Data(21) = 85 And Data(22) = 64 Then
                    Data(21) = 85
                    Data(22) = 32
                ElseIf Data(21) = 86 And Data(22) = 48 Then
                    Data(21) = 86
                    Data(22) = 16
                ElseIf Data(21) = 86 And Data(22) = 64 Then
                    Data(21) = 86
                    Data(22) = 32
                Else
                    MsgBox("Unable to write Part number , Error ")
                    GoTo OutOfHere
                End If

                ' The checksum and the high/low byte split repeat the first branch's steps, now
                ' over the patched bytes.
                For Index = 0 To 25
                    CheckSumData = CheckSumData + Data(Index)
                Next Index
                CheckSumData = CheckSumData + 1

                str1 = Hex(CheckSumData)
                If Len(str1) = 1 Then
                    str1 = "000" & str1
                ElseIf Len(str1) = 2 Then
                    str1 = "00" & str1
                ElseIf Len(str1) = 3 Then
                    str1 = "0" & str1
                End If
                c1 = Mid(str1, 1, 2)
                c2 = Mid(str1, 3, 2)

                Data(26) = CByte("&H" & c1)
                Data(27) = CByte("&H" & c2)

                ' No further security request is made in this branch. The only one was made before
                ' the read at its start.
                RetVal = DLLFunctions.WriteDataByID(28, Data(0), &HF1, &HF0)
                If RetVal < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to write MIRABEX Production Data, Error=" & RetVal)
                    GoTo OutOfHere
                End If

                RetVal = DLLFunctions.ReadDataByID(28, DataReadBack(0), &HF1, &HF0)
                If RetVal < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to read MIRABEX Production Data")
                    GoTo OutOfHere
                End If
                For Count = 0 To UBound(Data)
                    If DataReadBack(Count) <> Data(Count) Then
                        MsgBox("Data written and read back from ECU do not match.")
                        GoTo OutOfHere
                    End If
                Next Count
                WriteVersion = 1
            End If
        End If

OutOfHere:
    End Function
    ''' <summary>
    ''' Follows the same read, patch, checksum, write and verify sequence as the first branch of
    ''' WriteVersion, for every part number. It sets byte 7 to &amp;H30 and requests no security
    ''' access. It returns 1 only when all 28 bytes read back equal those written, and each Exit
    ''' Function leaves 0.
    ''' </summary>
    Function WriteWrongVersion() As Integer
        Dim RetVal As Long
        Dim CheckSumData As Short
        Dim str1 As String
        Dim c1 As String, c2 As String
        Dim Data() As Byte, DataReadBack() As Byte
        Dim Index As Integer
        Dim Count As Integer

        WriteWrongVersion = 0

        ReDim Data(0 To 27)
        ReDim DataReadBack(0 To 27)

        blnF1F0Byte8Correct = False
        RetVal = DLLFunctions.ReadDataByID(28, Data(0), &HF1, &HF0)
        If RetVal < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to read MIRABEX Production Data")
            Exit Function
        End If

        CheckSumData = 0
        ' This value differs from the &H20 that WriteVersion writes. The checksum below is
        ' recomputed so that bytes 26–27 stay consistent with it.
        Data(7) = &H30
        For Index = 0 To 25
            CheckSumData = CheckSumData + Data(Index)
        Next Index
        CheckSumData = CheckSumData + 1

        ' The sum is split into high byte 26 and low byte 27 as in WriteVersion. A sum of &H00FF
        ' plus 1 gives "0100", so the two bytes are &H01 and &H00.
        str1 = Hex(CheckSumData)
        If Len(str1) = 1 Then
            str1 = "000" & str1
        ElseIf Len(str1) = 2 Then
            str1 = "00" & str1
        ElseIf Len(str1) = 3 Then
            str1 = "0" & str1
        End If
        c1 = Mid(str1, 1, 2)
        c2 = Mid(str1, 3, 2)

        Data(26) = CByte("&H" & c1)
        Data(27) = CByte("&H" & c2)

        RetVal = DLLFunctions.WriteDataByID(28, Data(0), &HF1, &HF0)
        If RetVal < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to write MIRABEX Production Data, Error=" & RetVal)
            Exit Function
        End If

        RetVal = DLLFunctions.ReadDataByID(28, DataReadBack(0), &HF1, &HF0)
        If RetVal < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to read MIRABEX Production Data")
            Exit Function
        End If

        For Count = 0 To UBound(Data)
            If DataReadBack(Count) <> Data(Count) Then
                MsgBox("Data written and read back from ECU do not match.")
                Exit Function
            End If
        Next Count

        WriteWrongVersion = 1

    End Function
    ''' <summary>
    ''' Writes a fixed eight-byte block at memory address &amp;H0054, reads it back and compares
    ''' each byte. It returns 1 on a full match and 0 otherwise. The first branch gains security
    ''' access at &amp;H63 before writing, while the second writes without requesting access. When
    ''' neither branch runs, the function returns 0 without contacting the ECU.
    ''' </summary>
    Function WriteToAddress0054() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            ' Both branches write identical bytes to the same address; they differ only in the
            ' security request.
            Dim Data(0 To 7) As Byte, DataReadBack(0 To 7) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &H24
            Data(1) = &H60
            Data(2) = &H67
            Data(3) = &H16
            Data(4) = &H2
            Data(5) = &H20
            Data(6) = &H20
            Data(7) = &H44

            RetVal = -1

            ' A failed security request returns 0 through Exit Function, because the return value
            ' has not been set yet.
            RetVal = GainSecurityAccess(&H63)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to gain MIRABEXProg security access.")
                Exit Function
            End If

            ' The length 8, the 0 To 7 buffer bounds and the loop bound 7 must change together.
            ' The address is passed as high byte &H00 and low byte &H54.
            RetVal = DLLFunctions.WriteMemoryByAddr(8, Data(0), &H0, &H54, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 84)
                WriteToAddress0054 = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(8, DataReadBack(0), &H0, &H54, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 84)
                WriteToAddress0054 = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 7
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 84)
                    WriteToAddress0054 = 0
                    Exit Function
                End If
            Next
            WriteToAddress0054 = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            Dim Data(0 To 7) As Byte, DataReadBack(0 To 7) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &H24
            Data(1) = &H60
            Data(2) = &H67
            Data(3) = &H16
            Data(4) = &H2
            Data(5) = &H20
            Data(6) = &H20
            Data(7) = &H44

            ' This branch makes no security request before the write.
            RetVal = DLLFunctions.WriteMemoryByAddr(8, Data(0), &H0, &H54, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 84)
                WriteToAddress0054 = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(8, DataReadBack(0), &H0, &H54, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 84)
                WriteToAddress0054 = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 7
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 84)
                    WriteToAddress0054 = 0
                    Exit Function
                End If
            Next
            WriteToAddress0054 = 1
        End If
    End Function
    ''' <summary>
    ''' Writes fifteen bytes at memory address &amp;H005C with the same write, read-back and compare
    ''' steps, returning 1 only on a full match. Each branch sets cAccessSample, which
    ''' GainSecurityAccess reads in later calls to choose its key routine. This function requests no
    ''' security access itself, and both branches write the same bytes.
    ''' </summary>
    Function WriteToAddress005C() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            cAccessSample = "C"
            Dim Data(0 To 14) As Byte, DataReadBack(0 To 14) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &HFF
            Data(1) = &HFF
            Data(2) = &HFF
            Data(3) = &HFF
            Data(4) = &HFF
            Data(5) = &HFF
            Data(6) = &HFF
            Data(7) = &HFF
            Data(8) = &HFF
            Data(9) = &HFF
            Data(10) = &HFF
            Data(11) = &HFF
            Data(12) = &HFF
            Data(13) = &HFF
            Data(14) = &HF3

            ' The count 15 must match the 0 To 14 bounds of the buffers and the comparison loop.
            RetVal = DLLFunctions.WriteMemoryByAddr(15, Data(0), &H0, &H5C, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 92)
                WriteToAddress005C = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(15, DataReadBack(0), &H0, &H5C, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 92)
                WriteToAddress005C = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 14
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 92)
                    WriteToAddress005C = 0
                    Exit Function
                End If
            Next
            WriteToAddress005C = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
            Dim Data(0 To 14) As Byte, DataReadBack(0 To 14) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &HFF
            Data(1) = &HFF
            Data(2) = &HFF
            Data(3) = &HFF
            Data(4) = &HFF
            Data(5) = &HFF
            Data(6) = &HFF
            Data(7) = &HFF
            Data(8) = &HFF
            Data(9) = &HFF
            Data(10) = &HFF
            Data(11) = &HFF
            Data(12) = &HFF
            Data(13) = &HFF
            Data(14) = &HF3

            RetVal = DLLFunctions.WriteMemoryByAddr(15, Data(0), &H0, &H5C, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 92)
                WriteToAddress005C = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(15, DataReadBack(0), &H0, &H5C, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 92)
                WriteToAddress005C = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 14
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 92)
                    WriteToAddress005C = 0
                    Exit Function
                End If
            Next
            WriteToAddress005C = 1
        End If
    End Function
    ''' <summary>
    ''' Writes a fixed nineteen-byte block at memory address &amp;H006B, reads it back and compares
    ''' every byte. It returns 1 only on a full match and 0 on any failure. Like WriteToAddress005C,
    ''' it sets cAccessSample for later security requests but requests none itself, and both
    ''' branches send identical data.
    ''' </summary>
    Function WriteToAddress006B() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            cAccessSample = "C"
            Dim Data(0 To 18) As Byte, DataReadBack(0 To 18) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &H0
            Data(1) = &H0
            Data(2) = &H0
            Data(3) = &H0
            Data(4) = &H16
            Data(5) = &H31
            Data(6) = &H70
            Data(7) = &H59
            Data(8) = &H0
            Data(9) = &H24
            Data(10) = &HFF
            Data(11) = &HFF
            Data(12) = &HFF
            Data(13) = &HFF
            Data(14) = &HFF
            Data(15) = &HFF
            Data(16) = &HFF
            Data(17) = &HFF
            Data(18) = &HFF


            ' The count 19, the 0 To 18 buffer bounds and the loop bound 18 must change together.
            RetVal = DLLFunctions.WriteMemoryByAddr(19, Data(0), &H0, &H6B, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 107)
                WriteToAddress006B = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(19, DataReadBack(0), &H0, &H6B, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 107)
                WriteToAddress006B = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 18
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 107)
                    WriteToAddress006B = 0
                    Exit Function
                End If
            Next
            WriteToAddress006B = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
            Dim Data(0 To 18) As Byte, DataReadBack(0 To 18) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &H0
            Data(1) = &H0
            Data(2) = &H0
            Data(3) = &H0
            Data(4) = &H16
            Data(5) = &H31
            Data(6) = &H70
            Data(7) = &H59
            Data(8) = &H0
            Data(9) = &H24
            Data(10) = &HFF
            Data(11) = &HFF
            Data(12) = &HFF
            Data(13) = &HFF
            Data(14) = &HFF
            Data(15) = &HFF
            Data(16) = &HFF
            Data(17) = &HFF
            Data(18) = &HFF


            RetVal = DLLFunctions.WriteMemoryByAddr(19, Data(0), &H0, &H6B, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 107)
                WriteToAddress006B = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(19, DataReadBack(0), &H0, &H6B, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 107)
                WriteToAddress006B = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 18
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 107)
                    WriteToAddress006B = 0
                    Exit Function
                End If
            Next
            WriteToAddress006B = 1
        End If
    End Function
    ''' <summary>
    ''' Writes three bytes at memory address &amp;H007E and verifies them by reading back, returning
    ''' 1 on a match and 0 otherwise. It sets cAccessSample in each branch but requests no security
    ''' access.
    ''' </summary>
    Function WriteToAddress007E() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            cAccessSample = "C"
            Dim Data(0 To 2) As Byte, DataReadBack(0 To 2) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &H3
            Data(1) = &H0
            Data(2) = &H4

            ' The count 3 and the 0 To 2 bounds of the buffers and the loop must stay in step.
            RetVal = DLLFunctions.WriteMemoryByAddr(3, Data(0), &H0, &H7E, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 126)
                WriteToAddress007E = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(3, DataReadBack(0), &H0, &H7E, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 126)
                WriteToAddress007E = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 2
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 126)
                    WriteToAddress007E = 0
                    Exit Function
                End If
            Next
            WriteToAddress007E = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
            Dim Data(0 To 2) As Byte, DataReadBack(0 To 2) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            Data(0) = &H3
            Data(1) = &H0
            Data(2) = &H4

            RetVal = DLLFunctions.WriteMemoryByAddr(3, Data(0), &H0, &H7E, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & 0 & 126)
                WriteToAddress007E = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(3, DataReadBack(0), &H0, &H7E, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & 0 & 126)
                WriteToAddress007E = 0
                Exit Function
            End If

            ' inform the tech on the floor if data written differs from Data read back
            For Index = 0 To 2
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & 0 & 126)
                    WriteToAddress007E = 0
                    Exit Function
                End If
            Next
            WriteToAddress007E = 1
        End If
    End Function
    ''' <summary>
    ''' Starts an ECU routine through RoutineControl with the four request bytes &amp;H01 &amp;HF2
    ''' &amp;H03 &amp;H00. It returns 1 when the call's return code is not negative and 0 otherwise.
    ''' The response bytes placed in DataReadBack play no part in the result. No security access is
    ''' requested here, and both branches differ only in the cAccessSample value they set.
    ''' </summary>
    Function WriteToAddressF203() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            cAccessSample = "C"
            Dim Data(0 To 3) As Byte, DataReadBack(0 To 3) As Byte
            Dim RetVal As Integer

            Data(0) = &H1
            Data(1) = &HF2
            Data(2) = &H3
            Data(3) = &H0

            ' The count 4 covers the request bytes; DataReadBack is passed as the response buffer.
            RetVal = DLLFunctions.RoutineControl(4, Data(0), DataReadBack(0))
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & &HF2 & 3)
                WriteToAddressF203 = 0
                Exit Function
            End If
            WriteToAddressF203 = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
            Dim Data(0 To 3) As Byte, DataReadBack(0 To 3) As Byte
            Dim RetVal As Integer

            Data(0) = &H1
            Data(1) = &HF2
            Data(2) = &H3
            Data(3) = &H0

            RetVal = DLLFunctions.RoutineControl(4, Data(0), DataReadBack(0))
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & &HF2 & 3)
                WriteToAddressF203 = 0
                Exit Function
            End If
            WriteToAddressF203 = 1

        End If
    End Function
    ''' <summary>
    ''' After a 13-second wait and a security request at 96, writes all 170 entries of a parameter
    ''' file to the ECU, one data identifier at a time. Each entry is read back and compared. The
    ''' file is chosen by the trimmed gPartNumber, with each pair of part numbers sharing one .par
    ''' file under gsPath. It returns 1 when every entry matches, and 0 on the first failure or an
    ''' unrecognised part number. The return type is undeclared, so the 0 or 1 comes back as Object;
    ''' the file text and its split segments are kept in the module-level parametersText and
    ''' parametersSplit.
    ''' </summary>
    Function writeApplicationParameters()
        ' The 13-second pause runs before anything else, even for part numbers that are later
        ' rejected.
        Call Threading.Thread.Sleep(13000)
        ' cAccessSample is set here so that the GainSecurityAccess call below picks the matching
        ' key routine.
        If SWPartNumberVerifier = "2460677002" Then
            cAccessSample = "C"
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
        End If

        Dim ReturnCode As Integer = -1
        Dim subStringData As String
        Dim ByteData() As Byte, ByteDataReadBack() As Byte
        Dim ByteCounter As Integer
        Dim CounterByte As Integer, CounterByteReadBack As Integer
        Dim decimalDidByte1() As String, decimalDidByte2() As String
        Dim hexadecimalData() As String
        Dim data1Split() As String
        'Gain security access
        ReturnCode = GainSecurityAccess(96)
        If ReturnCode < 0 Then
            gReflashStatus = 0
            MsgBox("Unable to gain EOL security access to ECU to Write all application parameters set.")
            writeApplicationParameters = 0
            Exit Function
        End If
        If Trim(gPartNumber) = "4008715100" Or Trim(gPartNumber) = "4008715120" Then
            ' The text is split on CR only, so with CR LF line ends every segment after the first
            ' starts with the LF. The Mid offsets below skip that first character. ReadAllText
            ' throws if the file is missing, and that exception is not caught here.
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715100_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715110" Or Trim(gPartNumber) = "4008715130" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715110_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715200" Or Trim(gPartNumber) = "4008715220" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715200_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715210" Or Trim(gPartNumber) = "4008715230" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715210_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715300" Or Trim(gPartNumber) = "4008715320" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715300_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715510" Or Trim(gPartNumber) = "4008715530" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715510_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715520" Or Trim(gPartNumber) = "4008715540" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715520_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715610" Or Trim(gPartNumber) = "4008715630" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715610_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        ElseIf Trim(gPartNumber) = "4008715620" Or Trim(gPartNumber) = "4008715640" Then
            parametersText = IO.File.ReadAllText(gsPath & "\Par File\4008715620_A.par")
            parametersSplit = parametersText.Split(CChar(vbCr))
        Else
            MsgBox(" Wrong Part Number, can not receive the Parameters Changes!")
            writeApplicationParameters = 0
            Exit Function
        End If
        ReDim data1Split(169)
        ReDim decimalDidByte1(169)
        ReDim decimalDidByte2(169)
        ReDim hexadecimalData(169)
        ' Segments 9 to 178 are used, so the first nine are skipped and the file needs at least
        ' 179 segments or indexing throws. In each segment, characters 2–5 hold the two identifier
        ' bytes in hex and the data follows from character 6. Example: LF + "F1900A1B 2C" gives
        ' identifier bytes 241 and 144 and the three data bytes &H0A, &H1B and &H2C.
        For CounterByte = 0 To 169
            data1Split(CounterByte) = parametersSplit(CounterByte + 9)
            ' The identifier bytes are kept as decimal text and converted back to numbers
            ' implicitly when passed to the DLL.
            decimalDidByte1(CounterByte) = CLng("&H" & Mid(data1Split(CounterByte), 2, 2))
            decimalDidByte2(CounterByte) = CLng("&H" & Mid(data1Split(CounterByte), 4, 2))
            hexadecimalData(CounterByte) = Mid(data1Split(CounterByte), 6)
            ' Spaces between bytes are removed so that every two characters form one byte.
            subStringData = hexadecimalData(CounterByte).Replace(" ", "")
            ' The byte count is half the digit count. The read-back buffer gets the same size so
            ' that the comparison covers every written byte.
            ReDim ByteData(subStringData.Length / 2 - 1)
            ReDim ByteDataReadBack(subStringData.Length / 2 - 1)
            ' Make looping Byte for DLL...
            For ByteCounter = 0 To (ByteData.Length - 1)
                ByteData(ByteCounter) = System.Convert.ToByte(subStringData.Substring(ByteCounter * 2, 2), 16)
            Next
            ' The length and the identifier come from the same segment. A failed write stops the
            ' whole run, and the earlier entries stay written.
            ReturnCode = DLLFunctions.WriteDataByID(subStringData.Length / 2, ByteData(0), decimalDidByte1(CounterByte), decimalDidByte2(CounterByte))
            If ReturnCode < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to write MIRABEX Production Data, Error=" & ReturnCode & ">" & decimalDidByte1(CounterByte) & ">" & decimalDidByte2(CounterByte))
                writeApplicationParameters = 0
                Exit Function
            End If

            ReturnCode = DLLFunctions.ReadDataByID(subStringData.Length / 2, ByteDataReadBack(0), decimalDidByte1(CounterByte), decimalDidByte2(CounterByte))
            If ReturnCode < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to Read MIRABEX Production Data, Error=" & ReturnCode & ">" & decimalDidByte1(CounterByte) & ">" & decimalDidByte2(CounterByte))
                writeApplicationParameters = 0
                Exit Function
            End If
            ' Each entry is verified before the next one is written.
            For CounterByteReadBack = 0 To (ByteData.Length - 1)
                If ByteData(CounterByteReadBack) <> ByteDataReadBack(CounterByteReadBack) Then
                    MsgBox("Data written and read back do not match at address" & decimalDidByte1(CounterByte) & ">" & decimalDidByte2(CounterByte))
                    writeApplicationParameters = 0
                    Exit Function
                End If
            Next CounterByteReadBack
        Next CounterByte
        writeApplicationParameters = 1

    End Function
    ''' <summary>
    ''' Waits 1.5 seconds, gains security access at &amp;H63, then starts the ECU routine with
    ''' request bytes &amp;H01 &amp;HF2 &amp;H00 &amp;H02 through RoutineControl. It returns 1 when
    ''' the routine call is not negative, and 0 otherwise, including when security access fails. The
    ''' branches differ only in the cAccessSample value they set.
    ''' </summary>
    Function WriteToAddressF200() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            ' Setting cAccessSample before GainSecurityAccess selects the key routine used by this
            ' call's security request.
            cAccessSample = "C"
            System.Threading.Thread.Sleep(1500)
            Dim Data(0 To 3) As Byte, DataReadBack(0 To 3) As Byte
            Dim RetVal As Integer

            RetVal = -1

            RetVal = GainSecurityAccess(&H63)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to gain MIRABEXProg security access.")
                Exit Function
            End If
            Data(0) = &H1
            Data(1) = &HF2
            Data(2) = &H0
            Data(3) = &H2

            ' The call fills the response buffer, but its content does not affect the result.
            RetVal = DLLFunctions.RoutineControl(4, Data(0), DataReadBack(0))
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & &HF2 & 0)
                WriteToAddressF200 = 0
                Exit Function
            End If
            WriteToAddressF200 = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
            System.Threading.Thread.Sleep(1500)
            Dim Data(0 To 3) As Byte, DataReadBack(0 To 3) As Byte
            Dim RetVal As Integer

            RetVal = -1

            RetVal = GainSecurityAccess(&H63)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to gain MIRABEXProg security access.")
                Exit Function
            End If
            Data(0) = &H1
            Data(1) = &HF2
            Data(2) = &H0
            Data(3) = &H2

            RetVal = DLLFunctions.RoutineControl(4, Data(0), DataReadBack(0))
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & &HF2 & 0)
                WriteToAddressF200 = 0
                Exit Function
            End If
            WriteToAddressF200 = 1
        End If
    End Function
    ''' <summary>
    ''' Writes eight fixed bytes at memory address &amp;H1516 after a 1.5-second wait and a security
    ''' request at &amp;H63, then reads them back and compares all eight. It returns 1 on a full
    ''' match and 0 on any failure. The block repeats one four-byte group twice, and the branches
    ''' differ only in the cAccessSample value read by the security request.
    ''' </summary>
    Function CalibSpeedThresHold() As Integer
        If SWPartNumberVerifier = "2460677002" Then
            cAccessSample = "C"
            System.Threading.Thread.Sleep(1500)
            Dim Data(0 To 7) As Byte, DataReadBack(0 To 7) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            RetVal = -1

            RetVal = GainSecurityAccess(&H63)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to gain MIRABEXProg security access.")
                Exit Function
            End If
            Data(0) = &H0
            Data(1) = &H0
            Data(2) = &H1D
            Data(3) = &HF
            Data(4) = &H0
            Data(5) = &H0
            Data(6) = &H1D
            Data(7) = &HF

            ' Unlike the other fixed-address writes, this address has a high byte of &H15 rather
            ' than &H00.
            RetVal = DLLFunctions.WriteMemoryByAddr(8, Data(0), &H15, &H16, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & &H15 & &H16)
                CalibSpeedThresHold = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(8, DataReadBack(0), &H15, &H16, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & &H15 & &H16)
                CalibSpeedThresHold = 0
                Exit Function
            End If

            For Index = 0 To 7
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & &H15 & &H16)
                    CalibSpeedThresHold = 0
                    Exit Function
                End If
            Next
            CalibSpeedThresHold = 1
        ElseIf (SWPartNumberVerifier = "2460671262") Or "2460671602" Then
            cAccessSample = "E"
            System.Threading.Thread.Sleep(1500)
            Dim Data(0 To 7) As Byte, DataReadBack(0 To 7) As Byte
            Dim RetVal As Integer
            Dim Index As Integer

            RetVal = -1

            RetVal = GainSecurityAccess(&H63)
            If RetVal < 0 Then
                gReflashStatus = 0
                MsgBox("Unable to gain MIRABEXProg security access.")
                Exit Function
            End If
            Data(0) = &H0
            Data(1) = &H0
            Data(2) = &H1D
            Data(3) = &HF
            Data(4) = &H0
            Data(5) = &H0
            Data(6) = &H1D
            Data(7) = &HF

            RetVal = DLLFunctions.WriteMemoryByAddr(8, Data(0), &H15, &H16, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to write to memory address 0x00" & &H15 & &H16)
                CalibSpeedThresHold = 0
                Exit Function
            End If

            RetVal = DLLFunctions.ReadMemoryByAddr(8, DataReadBack(0), &H15, &H16, VEHICLE_TYPE.HEAVY_DUTY)
            If RetVal < 0 Then
                MsgBox("Unable to read memory address 0x00" & &H15 & &H16)
                CalibSpeedThresHold = 0
                Exit Function
            End If

            For Index = 0 To 7
                If DataReadBack(Index) <> Data(Index) Then
                    MsgBox("Data written and read back do not match at memory address 0x00" & &H15 & &H16)
                    CalibSpeedThresHold = 0
                    Exit Function
                End If
            Next
            CalibSpeedThresHold = 1
        End If
    End Function
    ''' <summary>
    ''' Checks the ECU after programming by reading a fixed series of data identifiers and comparing
    ''' each against expected bytes, stopping at the first read failure or mismatch. Each step runs
    ''' only when the previous one succeeded, so the nesting depth sets the order. Only the
    ''' innermost success sets the result to 1; every other path leaves 0. Midway it requests
    ''' security access at &amp;H60 with cAccessSample set to "E", then requests it again before
    ''' writing a 200-byte block and reading it back as the final check.
    ''' </summary>
    Function verify() As Integer

        Dim Identification() As Byte
        Dim ReturnCode As Integer = -1
        Dim IdentificationRead() As Byte
        Dim DiagnosticIdentificationLength As Integer
        Dim Counter As Integer

        Dim BootLoader_SW() As Byte
        Dim BootLoader_SWLength As Integer
        Dim BootLoader_SWRead() As Byte

        Dim ProductionDiagnostic() As Byte
        Dim ProductionDiagnosticLength As Integer
        Dim ProductionDiagnosticRead() As Byte

        Dim XCP_Protocol_State() As Byte
        Dim XCP_Protocol_StateLength As Integer
        Dim XCP_Protocol_StateRead() As Byte

        Dim MIRABEX_SW_part_number() As Byte
        Dim MIRABEX_SW_part_numberLength As Integer
        Dim MIRABEX_SW_part_numberRead() As Byte

        Dim Customer_APAR_part_number() As Byte
        Dim Customer_APAR_part_numberLength As Integer
        Dim Customer_APAR_part_numberRead() As Byte

        Dim SW_Version_Number() As Byte
        Dim SW_Version_NumberLength As Integer
        Dim SW_Version_NumberRead() As Byte

        Dim SW_Complete_Verify() As Byte, SW_Complete_VerifyRead() As Byte
        Dim Gain_Access As Integer
        Dim CountERead As Integer
        Dim SW_Complete_VerifyLength As Integer

        ' Read Diagnostic Identification Data From ECU
        DiagnosticIdentificationLength = 4
        ReDim IdentificationRead(0 To 3)
        ReDim Identification(0 To 3)

        Identification(0) = 129
        Identification(1) = 2
        Identification(2) = 1
        Identification(3) = 19

        ' The identifier bytes are given in decimal, so 241 244 is &HF1 &HF4; all four bytes must
        ' match.
        ReturnCode = DLLFunctions.ReadDataByID(DiagnosticIdentificationLength, IdentificationRead(0), 241, 244)
        If ReturnCode < 0 Then
            MsgBox("Unable to read ECU information (Diagnostic Identification).")
            gReflashStatus = 0
            GoTo ExitFunction
        Else
            For Counter = 0 To UBound(IdentificationRead)
                If Identification(Counter) <> IdentificationRead(Counter) Then
                    MsgBox("Unable to Verify ECU information (Diagnostic Identification).")
                    gReflashStatus = 0
                    GoTo ExitFunction
                End If
            Next Counter

            ' Read Boot Loader SW NO. From ECU
            BootLoader_SWLength = 7
            ReDim BootLoader_SWRead(0 To 6)
            ReDim BootLoader_SW(0 To 6)

            BootLoader_SW(0) = &H24
            BootLoader_SW(1) = &H60
            BootLoader_SW(2) = &H67
            BootLoader_SW(3) = &H80
            BootLoader_SW(4) = &H2
            BootLoader_SW(5) = &H41
            BootLoader_SW(6) = &H20

            ' Identifier &HF1 &HF2; all seven bytes are compared.
            ReturnCode = DLLFunctions.ReadDataByID(BootLoader_SWLength, BootLoader_SWRead(0), 241, 242)
            If ReturnCode < 0 Then
                MsgBox("Unable to read ECU information (Boot Loader SW).")
                gReflashStatus = 0
                GoTo ExitFunction
            Else
                For Counter = 0 To UBound(BootLoader_SWRead)
                    If BootLoader_SW(Counter) <> BootLoader_SWRead(Counter) Then
                        MsgBox("Unable to Verify ECU information (Boot Loader SW).")
                        gReflashStatus = 0
                        GoTo ExitFunction
                    End If
                Next Counter

                ' Read Diagnostic Production NO. From ECU
                ProductionDiagnosticLength = 19
                ReDim ProductionDiagnosticRead(0 To 18)
                ReDim ProductionDiagnostic(0 To 18)

                ProductionDiagnostic(0) = &HF0
                ReturnCode = -1
                ' Setting cAccessSample here makes this request and the later one use the same key
                ' routine, whatever earlier callers left in it.
                cAccessSample = "E"
                ReturnCode = GainSecurityAccess(&H60)
                If ReturnCode < 0 Then
                    gReflashStatus = 0
                    MsgBox("Unable to gain MIRABEXProg security access.")
                    GoTo ExitFunction
                Else
                    ' Identifier 5 3 returns 19 bytes, but only byte 0 is compared against &HF0.
                    ReturnCode = DLLFunctions.ReadDataByID(ProductionDiagnosticLength, ProductionDiagnosticRead(0), 5, 3)
                    If ReturnCode < 0 Then
                        MsgBox("Unable to read ECU information (Diagnostic Production).")
                        gReflashStatus = 0
                        GoTo ExitFunction
                    Else
                        For Counter = 0 To 0
                            If ProductionDiagnostic(Counter) <> ProductionDiagnosticRead(Counter) Then
                                MsgBox("Unable to Verify ECU information (Diagnostic Production).")
                                gReflashStatus = 0
                                GoTo ExitFunction
                            End If
                        Next Counter

                        ' Read XCP protcol State From ECU
                        XCP_Protocol_StateLength = 14
                        ReDim XCP_Protocol_StateRead(0 To 13)
                        ReDim XCP_Protocol_State(0 To 13)

                        XCP_Protocol_State(0) = &HDC
                        XCP_Protocol_State(1) = &HBA
                        ' Identifier 240 0 is &HF0 &H00; only the first two of its fourteen bytes
                        ' are compared.
                        ReturnCode = DLLFunctions.ReadDataByID(XCP_Protocol_StateLength, XCP_Protocol_StateRead(0), 240, 0)
                        If ReturnCode < 0 Then
                            MsgBox("Unable to read ECU information (XCP protcol State).")
                            gReflashStatus = 0
                            GoTo ExitFunction
                        Else
                            For Counter = 0 To 1
                                If XCP_Protocol_State(Counter) <> XCP_Protocol_StateRead(Counter) Then
                                    MsgBox("Unable to Verify ECU information (XCP protcol State).")
                                    gReflashStatus = 0
                                    GoTo ExitFunction
                                End If
                            Next Counter

                            ' Read MIRABEX SW part number. From ECU
                            ReturnCode = -1
                            MIRABEX_SW_part_numberLength = 7
                            ReDim MIRABEX_SW_part_numberRead(0 To 6)
                            ReDim MIRABEX_SW_part_number(0 To 6)

                            MIRABEX_SW_part_number(0) = &H24
                            MIRABEX_SW_part_number(1) = &H60
                            MIRABEX_SW_part_number(2) = &H67
                            MIRABEX_SW_part_number(3) = &H16
                            MIRABEX_SW_part_number(4) = &H2
                            MIRABEX_SW_part_number(5) = &H20
                            MIRABEX_SW_part_number(6) = &H20
                            ' Identifier 241 148 is &HF1 &H94; all seven bytes are compared.
                            ReturnCode = DLLFunctions.ReadDataByID(MIRABEX_SW_part_numberLength, MIRABEX_SW_part_numberRead(0), 241, 148)
                            ' A failed read here only shows a message. The Else block is skipped,
                            ' so the function still ends with 0.
                            If ReturnCode < 0 Then
                                MsgBox("Unable to read ECU information (MIRABEX SW part number).")

                            Else
                                For Counter = 0 To UBound(MIRABEX_SW_part_numberRead)
                                    If MIRABEX_SW_part_number(Counter) <> MIRABEX_SW_part_numberRead(Counter) Then
                                        MsgBox("Unable to Verify ECU information (MIRABEX SW part number).")
                                        gReflashStatus = 0
                                        GoTo ExitFunction
                                    End If
                                Next Counter

                                ' Read CUSTOMER SW part number. From ECU
                                ReturnCode = -1
                                ' The same arrays are reused for identifier 241 136 (&HF1 &H88),
                                ' resized to fifteen bytes. ReDim without Preserve clears their
                                ' previous contents.
                                MIRABEX_SW_part_numberLength = 15
                                ReDim MIRABEX_SW_part_numberRead(0 To 14)
                                ReDim MIRABEX_SW_part_number(0 To 14)

                                MIRABEX_SW_part_number(0) = &H30
                                MIRABEX_SW_part_number(1) = &H30
                                MIRABEX_SW_part_number(2) = &H30
                                MIRABEX_SW_part_number(3) = &H30
                                MIRABEX_SW_part_number(4) = &H30
                                MIRABEX_SW_part_number(5) = &H30
                                MIRABEX_SW_part_number(6) = &H30
                                MIRABEX_SW_part_number(7) = &H30
                                MIRABEX_SW_part_number(8) = &H30
                                MIRABEX_SW_part_number(9) = &H30
                                MIRABEX_SW_part_number(10) = &H30
                                MIRABEX_SW_part_number(11) = &H30
                                MIRABEX_SW_part_number(12) = &H30
                                MIRABEX_SW_part_number(13) = &H30
                                MIRABEX_SW_part_number(14) = &H30

                                ReturnCode = DLLFunctions.ReadDataByID(MIRABEX_SW_part_numberLength, MIRABEX_SW_part_numberRead(0), 241, 136)
                                If ReturnCode < 0 Then
                                    MsgBox("Unable to read ECU information (MIRABEX SW part number).")

                                Else
                                    For Counter = 0 To UBound(MIRABEX_SW_part_numberRead)
                                        If MIRABEX_SW_part_number(Counter) <> MIRABEX_SW_part_numberRead(Counter) Then
                                            MsgBox("Unable to Verify ECU information (MIRABEX SW part number).")
                                            gReflashStatus = 0
                                            GoTo ExitFunction
                                        End If
                                    Next Counter

                                    ' Read Customer APAR part number. From ECU
                                    ReturnCode = -1
                                    Customer_APAR_part_numberLength = 15
                                    ReDim Customer_APAR_part_numberRead(0 To 14)
                                    ReDim Customer_APAR_part_number(0 To 14)

                                    Customer_APAR_part_number(0) = &H30
                                    Customer_APAR_part_number(1) = &H30
                                    Customer_APAR_part_number(2) = &H30
                                    Customer_APAR_part_number(3) = &H30
                                    Customer_APAR_part_number(4) = &H30
                                    Customer_APAR_part_number(5) = &H30
                                    Customer_APAR_part_number(6) = &H30
                                    Customer_APAR_part_number(7) = &H30
                                    Customer_APAR_part_number(8) = &H30
                                    Customer_APAR_part_number(9) = &H30
                                    Customer_APAR_part_number(10) = &H30
                                    Customer_APAR_part_number(11) = &H30
                                    Customer_APAR_part_number(12) = &H30
                                    Customer_APAR_part_number(13) = &H30
                                    Customer_APAR_part_number(14) = &H30

                                    ' Identifier 241 16 is &HF1 &H10; all fifteen bytes are
                                    ' compared.
                                    ReturnCode = DLLFunctions.ReadDataByID(Customer_APAR_part_numberLength, Customer_APAR_part_numberRead(0), 241, 16)
                                    If ReturnCode < 0 Then
                                        MsgBox("Unable to read ECU information (ustomer APAR part number ).")

                                    Else
                                        For Counter = 0 To UBound(Customer_APAR_part_numberRead)
                                            If Customer_APAR_part_number(Counter) <> Customer_APAR_part_numberRead(Counter) Then
                                                MsgBox("Unable to Verify ECU information (ustomer APAR part number ).")
                                                gReflashStatus = 0
                                                GoTo ExitFunction
                                            End If
                                        Next Counter

                                        ' Read SW Version Number . From ECU
                                        ReturnCode = -1
                                        SW_Version_NumberLength = 32
                                        ReDim SW_Version_NumberRead(0 To 31)
                                        ReDim SW_Version_Number(0 To 31)

                                        SW_Version_Number(0) = &H4F
                                        SW_Version_Number(1) = &H6E
                                        SW_Version_Number(2) = &H47
                                        SW_Version_Number(3) = &H75
                                        SW_Version_Number(4) = &H61
                                        SW_Version_Number(5) = &H72
                                        SW_Version_Number(6) = &H64
                                        SW_Version_Number(7) = &H50
                                        SW_Version_Number(8) = &H4C
                                        SW_Version_Number(9) = &H55
                                        SW_Version_Number(10) = &H53
                                        SW_Version_Number(11) = &H20
                                        SW_Version_Number(12) = &H31
                                        SW_Version_Number(13) = &H2E
                                        SW_Version_Number(14) = &H31
                                        SW_Version_Number(15) = &H32
                                        SW_Version_Number(16) = &H36
                                        SW_Version_Number(17) = &H2E
                                        SW_Version_Number(18) = &H33
                                        SW_Version_Number(19) = &H2E
                                        SW_Version_Number(20) = &H31
                                        SW_Version_Number(21) = &H31
                                        SW_Version_Number(22) = &H2E
                                        SW_Version_Number(23) = &H34
                                        SW_Version_Number(24) = &H2E
                                        SW_Version_Number(25) = &H32
                                        SW_Version_Number(26) = &H20
                                        SW_Version_Number(27) = &H20
                                        SW_Version_Number(28) = &H20
                                        SW_Version_Number(29) = &H20
                                        SW_Version_Number(30) = &H20
                                        SW_Version_Number(31) = &H20
                                        ' Identifier 241 149 is &HF1 &H95, compared over all 32
                                        ' bytes.
                                        ReturnCode = DLLFunctions.ReadDataByID(SW_Version_NumberLength, SW_Version_NumberRead(0), 241, 149)
                                        If ReturnCode < 0 Then
                                            MsgBox("Unable to read ECU information (SW Version Number).")
                                            gReflashStatus = 0
                                        Else
                                            For Counter = 0 To UBound(SW_Version_NumberRead)
                                                If SW_Version_Number(Counter) <> SW_Version_NumberRead(Counter) Then
                                                    MsgBox("Unable to Verify ECU information (SW Version Number ).")
                                                    gReflashStatus = 0
                                                    GoTo ExitFunction
                                                End If
                                            Next Counter

                                            ' Read sw complete verify. from ECU
                                            SW_Complete_VerifyLength = 200
                                            ' The 200-byte block holds &HBA at index 0 and zeros
                                            ' elsewhere. The preset in SW_Complete_VerifyRead(0)
                                            ' does not affect the check, because the read fills
                                            ' the buffer before the comparison runs.
                                            ReDim SW_Complete_VerifyRead(0 To 199)
                                            ReDim SW_Complete_Verify(0 To 199)
                                            SW_Complete_Verify(0) = &HBA
                                            SW_Complete_VerifyRead(0) = &HBA
                                            ReturnCode = -1
                                            ' A second security request is made before the write.
                                            ' Its result goes to Gain_Access, so ReturnCode is
                                            ' left as it is.
                                            Gain_Access = GainSecurityAccess(&H60)
                                            If Gain_Access < 0 Then
                                                gReflashStatus = 0
                                                MsgBox("Unable to gain WABCOEOL security access.")
                                                GoTo ExitFunction
                                            Else
                                                ReturnCode = -1
                                                ' Identifier 241 1 is &HF1 &H01. The block is
                                                ' written, then read back in full and every byte is
                                                ' compared.
                                                ReturnCode = DLLFunctions.WriteDataByID(SW_Complete_VerifyLength, SW_Complete_Verify(0), 241, 1)
                                                If ReturnCode < 0 Then
                                                    MsgBox("Unable to write ECU information (SW Complete Verify).")
                                                    gReflashStatus = 0
                                                Else
                                                    ReturnCode = -1
                                                    ReturnCode = DLLFunctions.ReadDataByID(SW_Complete_VerifyLength, SW_Complete_VerifyRead(0), 241, 1)
                                                    If ReturnCode < 0 Then
                                                        MsgBox("Unable to read ECU information (SW Version Number).")
                                                        gReflashStatus = 0
                                                    Else
                                                        For CountERead = 0 To UBound(SW_Complete_VerifyRead)
                                                            If SW_Complete_VerifyRead(CountERead) <> SW_Complete_Verify(CountERead) Then
                                                                MsgBox("Unable to Verify ECU information (SW Version Number ).")
                                                                gReflashStatus = 0
                                                                GoTo ExitFunction
                                                            End If
                                                        Next CountERead
                                                        ' This is the only place where the result becomes 1.
                                                        verify = 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

ExitFunction:
    End Function
    ''' <summary>
    ''' File.Exists returns False not only for a missing file, but also for an empty or invalid path
    ''' or when the caller lacks permission.
    ''' </summary>
    Function FileExists(ByVal strPathAndName As String) As Boolean
        If System.IO.File.Exists(strPathAndName) = True Then
            FileExists = True
        Else
            FileExists = False
        End If
    End Function
End Module
