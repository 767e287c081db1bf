''' <summary>
''' Fills the shared DataID array with the ECR1 identifier records, sorted from the lowest two-byte
''' identifier to the highest. Each record holds a high byte HOB, a low byte LOB, a size and
''' sometimes a label. LoadDataIDsECR1 first writes all records into a local array, DataID_temp, in
''' listing order, and that order mixes identifiers from different ranges. It then builds one
''' integer key per record as HOB * &amp;H100 + LOB and sorts only those keys with Array.Sort. For
''' each sorted key it scans DataID_temp and copies the matching record into the slot of DataID with
''' the same index. The three arrays must share the upper bound 243, and the caller learns of any
''' failure only from the -1 return value.
''' </summary>
Module modDataIdentifiersECR1

    ''' <summary>
    ''' Builds the ECR1 data identifier table in DataID, sorted ascending by the two-byte
    ''' identifier. Returns 0 when every step completes and -1 when any runtime error occurs.
    ''' </summary>
    Function LoadDataIDsECR1() As Integer
        ' Runtime errors below never reach the caller; they jump to ErrorHandler. Failure is
        ' reported only through the -1 return value.
        On Error GoTo ErrorHandler

        ' ReDim Preserve resizes the shared DataID to 244 slots (0 to 243) and keeps its existing
        ' contents, all of which are overwritten below. The loops take their bound from DataID, so
        ' this must run before them. The 243 here must match the bounds of DataID_temp and
        ' intSortIDs.
        ReDim Preserve DataID(243) ' Size - 1
        ' Entries are written here in table order, not identifier order, and DataID is rebuilt
        ' from this array after sorting. A new identifier can go at index 243, the only unfilled
        ' one. Any more entries need the 243 bound raised together here, in the ReDim of DataID
        ' and in the ReDim of intSortIDs.
        Dim DataID_temp(243) As DataIdentifier 'Size - 1
        ' Holds one sort key per DataID_temp entry. Its bounds are set just before the keys are
        ' computed.
        Dim intSortIDs() As Integer ' used to deterimine the size of the array
        ' xx walks DataID_temp to build the keys, yy walks the sorted keys together with the
        ' DataID slot of the same index, and zz scans DataID_temp once for each yy. In VB.NET all
        ' three names in this Dim are Integer.
        Dim xx, yy, zz As Integer

        '********************************
        '      Data Identifier Table
        '********************************
        With DataID_temp(0)
            ' HOB is the high byte and LOB the low byte of the identifier, so this entry is &H0106
            ' with a data length of 12.
            .HOB = &H1
            ' &H0106 (key 262) and &H0107 (key 263) have the lowest keys among the filled entries,
            ' so they take the first two slots of DataID. The only exception is an unfilled
            ' element whose creation values give a lower key.
            .LOB = &H6
            ' intSize is carried into DataID as it is. Neither the key nor the sort reads it, so
            ' changing a size never moves an entry.
            .intSize = 12
            .strLabel = ""
        End With
        ' Several entries have a size of 0, for example &H0107, &H0532 to &H0539 and &HF19F. The
        ' code stores them and copies them exactly like any other size.
        With DataID_temp(1)
            .HOB = &H1
            .LOB = &H7
            .intSize = 0
            .strLabel = ""
        End With
        ' The &H05 group starts here and runs in rising LOB order up to index 18, from &H0503 to
        ' &H0543. Its other members are &H0500 to &H0502 at indexes 123 to 125, and &H051E to
        ' &H0520, &H0535 to &H0537 and &H0544 at indexes 180 to 186.
        With DataID_temp(2)
            .HOB = &H5
            .LOB = &H3
            ' Entries that skip strLabel keep the label value the element was created with. The
            ' copy below passes that value into DataID unchanged.
            .intSize = 19
        End With
        With DataID_temp(3)
            ' Within one HOB the keys differ only by LOB. &H0503 is 1280 + 3 = 1283 and &H0504 is
            ' 1284, so adjacent LOBs give adjacent keys.
            .HOB = &H5
            .LOB = &H4
            .intSize = 2
        End With
        ' &H0505 to &H050F appear nowhere in the table, so &H0510 follows &H0504 directly in
        ' DataID. A slot's index therefore cannot be computed from its identifier.
        With DataID_temp(4)
            .HOB = &H5
            .LOB = &H10
            .intSize = 6
        End With
        With DataID_temp(5)
            .HOB = &H5
            .LOB = &H11
            .intSize = 1
            .strLabel = "Fleet Number"
        End With
        With DataID_temp(6)
            .HOB = &H5
            .LOB = &H1D
            .intSize = 1
        End With
        With DataID_temp(7)
            .HOB = &H5
            .LOB = &H2C
            .intSize = 1
            .strLabel = "Serial Port Baud Rate"
        End With
        ' No identifier between &H0521 and &H052B is listed. In DataID, &H052C therefore comes
        ' straight after &H0520, which is at index 185.
        With DataID_temp(8)
            .HOB = &H5
            .LOB = &H2D
            .intSize = 1
        End With
        With DataID_temp(9)
            .HOB = &H5
            .LOB = &H30
            .intSize = 14
        End With
        With DataID_temp(10)
            .HOB = &H5
            .LOB = &H31
            .intSize = 8
            .strLabel = ""
        End With
        With DataID_temp(11)
            .HOB = &H5
            .LOB = &H32
            .intSize = 0
            .strLabel = ""
        End With
        With DataID_temp(12)
            .HOB = &H5
            .LOB = &H33
            .intSize = 0
            .strLabel = ""
        End With
        With DataID_temp(13)
            .HOB = &H5
            .LOB = &H34
            .intSize = 0
            .strLabel = ""
        End With
        With DataID_temp(14)
            .HOB = &H5
            .LOB = &H38
            .intSize = 0
            .strLabel = ""
        End With
        ' &H053A to &H0540 are absent, so the slot after &H0539 holds &H0541 from index 16.
        With DataID_temp(15)
            .HOB = &H5
            .LOB = &H39
            .intSize = 0
            .strLabel = ""
        End With
        With DataID_temp(16)
            .HOB = &H5
            .LOB = &H41
            .intSize = 1
        End With
        With DataID_temp(17)
            .HOB = &H5
            .LOB = &H42
            .intSize = 1
        End With
        With DataID_temp(18)
            .HOB = &H5
            .LOB = &H43
            .intSize = 1
        End With
        ' The &H06 keys start here at 6 * 256 = 1536. &H0600 to &H0602 sit at indexes 19 to 21.
        With DataID_temp(19)
            .HOB = &H6
            .LOB = &H0
            .intSize = 171
            .strLabel = "UDS Protocol Version"
        End With
        With DataID_temp(20)
            .HOB = &H6
            .LOB = &H1
            .intSize = 171
            .strLabel = "OBD Protocol Version"
        End With
        With DataID_temp(21)
            .HOB = &H6
            .LOB = &H2
            .intSize = 4
            .strLabel = "Module Identifiers"
        End With
        ' &H0700 and &H0701 (keys 1792 and 1793) are the only &H07 entries and are already in
        ' order.
        With DataID_temp(22)
            .HOB = &H7
            .LOB = &H0
            .intSize = 1
            .strLabel = "Power Limitting Threshold"
        End With
        With DataID_temp(23)
            .HOB = &H7
            .LOB = &H1
            .intSize = 1
            .strLabel = "Vpwr Threshold"
        End With
        ' The &HF0 group starts here at key 240 * 256 = 61440. &HF000 to &HF002 are here, &HF003
        ' to &HF008 are at indexes 127 to 132 and &HF009 is at index 191, which gives ten
        ' consecutive identifiers after the sort.
        With DataID_temp(24)
            .HOB = &HF0
            .LOB = &H0
            .intSize = 14
        End With
        With DataID_temp(25)
            .HOB = &HF0
            .LOB = &H1
            .intSize = 14
        End With
        With DataID_temp(26)
            .HOB = &HF0
            .LOB = &H2
            .intSize = 14
        End With
        ' &HF1 is the largest group, spread over indexes 27 to 56, 133 to 137 and 192 to 202, and
        ' the sort interleaves those runs. For example, &HF110 at index 192 lands between &HF105
        ' (index 135) and &HF184 (index 193).
        With DataID_temp(27)
            .HOB = &HF1
            .LOB = &H0
            .intSize = 8
            .strLabel = "Softward Part #"
        End With
        With DataID_temp(28)
            .HOB = &HF1
            .LOB = &H1
            .intSize = 200
        End With
        With DataID_temp(29)
            .HOB = &HF1
            .LOB = &H2
            .intSize = 200
        End With
        ' &HF184, &HF185 and &HF187 from indexes 193 to 195 sort just before &HF188. &HF186
        ' appears nowhere in the table.
        With DataID_temp(30)
            .HOB = &HF1
            .LOB = &H88
            .intSize = 15
        End With
        With DataID_temp(31)
            .HOB = &HF1
            .LOB = &H89
            .intSize = 15
        End With
        With DataID_temp(32)
            .HOB = &HF1
            .LOB = &H8A
            .intSize = 5
        End With
        With DataID_temp(33)
            .HOB = &HF1
            .LOB = &H8B
            .intSize = 4
            .strLabel = "Hardware Version #"
        End With
        With DataID_temp(34)
            .HOB = &HF1
            .LOB = &H8C
            .intSize = 12
        End With
        With DataID_temp(35)
            .HOB = &HF1
            .LOB = &H90
            .intSize = 17
            ' Labels are not unique: "VIN" also labels &HFE02, so only HOB and LOB tell entries
            ' apart.
            .strLabel = "VIN"
        End With
        With DataID_temp(36)
            .HOB = &HF1
            .LOB = &H91
            .intSize = 15
        End With
        With DataID_temp(37)
            .HOB = &HF1
            .LOB = &H92
            .intSize = 5
        End With
        With DataID_temp(38)
            .HOB = &HF1
            .LOB = &H93
            .intSize = 2
        End With
        With DataID_temp(39)
            .HOB = &HF1
            .LOB = &H94
            .intSize = 7
        End With
        ' &HF196 is absent, so &HF197 at the next index follows &HF195 directly in DataID.
        With DataID_temp(40)
            .HOB = &HF1
            .LOB = &H95
            .intSize = 32
        End With
        With DataID_temp(41)
            .HOB = &HF1
            .LOB = &H97
            .intSize = 11
        End With
        With DataID_temp(42)
            .HOB = &HF1
            .LOB = &H98
            .intSize = 8
            .strLabel = "Device Serial #"
        End With
        With DataID_temp(43)
            .HOB = &HF1
            .LOB = &H99
            .intSize = 3
        End With
        With DataID_temp(44)
            .HOB = &HF1
            .LOB = &H9A
            .intSize = 8
        End With
        With DataID_temp(45)
            .HOB = &HF1
            .LOB = &H9B
            .intSize = 3
        End With
        With DataID_temp(46)
            .HOB = &HF1
            .LOB = &H9C
            .intSize = 20
        End With
        With DataID_temp(47)
            .HOB = &HF1
            .LOB = &H9D
            .intSize = 4
        End With
        With DataID_temp(48)
            .HOB = &HF1
            .LOB = &H9E
            .intSize = 20
        End With
        ' After &HF19F the sort places &HF1A0 and &HF1A1 from indexes 136 and 137. Next come
        ' &HF1B0, &HF1B1, &HF1CE, &HF1CF and &HF1E0 from indexes 196 to 200, and all of them come
        ' before &HF1F0.
        With DataID_temp(49)
            .HOB = &HF1
            .LOB = &H9F
            .intSize = 0
        End With
        ' &HF1F0 gives the key 61696 + 240 = 61936.
        With DataID_temp(50)
            .HOB = &HF1
            .LOB = &HF0
            .intSize = 26
            .strLabel = "ECR Assembly Part #"
        End With
        With DataID_temp(51)
            .HOB = &HF1
            .LOB = &HF1
            .intSize = 1
        End With
        With DataID_temp(52)
            .HOB = &HF1
            .LOB = &HF2
            .intSize = 7
        End With
        With DataID_temp(53)
            .HOB = &HF1
            .LOB = &HF3
            .intSize = 32
        End With
        ' &HF1F9 and &HF1FA from indexes 201 and 202 sort between this &HF1F4 and &HF1FD.
        With DataID_temp(54)
            .HOB = &HF1
            .LOB = &HF4
            .intSize = 4
        End With
        With DataID_temp(55)
            .HOB = &HF1
            .LOB = &HFD
            .intSize = 0
        End With
        ' &HF1FE has the key 61696 + 254 = 61950, the highest &HF1 identifier in the table.
        With DataID_temp(56)
            .HOB = &HF1
            .LOB = &HFE
            .intSize = 57
        End With
        ' The &HFD group starts here at key 253 * 256 = 64768. It runs as &HFD00 to &HFD33 at
        ' indexes 57 to 107, &HFD34 to &HFD5D at indexes 138 to 179 and &HFD5E to &HFD89 at
        ' indexes 203 to 240.
        With DataID_temp(57)
            .HOB = &HFD
            .LOB = &H0
            .intSize = 4
        End With
        With DataID_temp(58)
            .HOB = &HFD
            .LOB = &H1
            .intSize = 1
            .strLabel = "Fault"
        End With
        With DataID_temp(59)
            .HOB = &HFD
            .LOB = &H2
            .intSize = 1
            .strLabel = "MIL fault"
        End With
        With DataID_temp(60)
            .HOB = &HFD
            .LOB = &H3
            .intSize = 1
            .strLabel = "ABS fault"
        End With
        With DataID_temp(61)
            .HOB = &HFD
            .LOB = &H4
            .intSize = 2
            .strLabel = "Diagnostic Interface"
        End With
        With DataID_temp(62)
            .HOB = &HFD
            .LOB = &H5
            .intSize = 2
            .strLabel = "Module Hardware"
        End With
        With DataID_temp(63)
            .HOB = &HFD
            .LOB = &H6
            .intSize = 2
            .strLabel = "Module Software"
        End With
        With DataID_temp(64)
            .HOB = &HFD
            .LOB = &H7
            .intSize = 2
            .strLabel = "Device Lamp"
        End With
        With DataID_temp(65)
            .HOB = &HFD
            .LOB = &H8
            .intSize = 2
            .strLabel = "Device Input"
        End With
        With DataID_temp(66)
            .HOB = &HFD
            .LOB = &H9
            .intSize = 2
            .strLabel = "Device Output"
        End With
        With DataID_temp(67)
            .HOB = &HFD
            .LOB = &HA
            .intSize = 2
            .strLabel = "Braking"
        End With
        With DataID_temp(68)
            .HOB = &HFD
            .LOB = &HB
            .intSize = 2
            .strLabel = "Steering Wheel Speed"
        End With
        With DataID_temp(69)
            .HOB = &HFD
            .LOB = &HC
            .intSize = 1
            .strLabel = "Fault Description"
        End With
        With DataID_temp(70)
            .HOB = &HFD
            .LOB = &HD
            .intSize = 1
            .strLabel = "Display Severity"
        End With
        With DataID_temp(71)
            .HOB = &HFD
            .LOB = &HE
            .intSize = 1
            .strLabel = "Fault severity"
        End With
        With DataID_temp(72)
            .HOB = &HFD
            .LOB = &HF
            .intSize = 1
            .strLabel = "Brake System Malfunction"
        End With
        With DataID_temp(73)
            .HOB = &HFD
            .LOB = &H10
            .intSize = 1
            .strLabel = "Engine Coolant Over Temperature"
        End With
        With DataID_temp(74)
            .HOB = &HFD
            .LOB = &H11
            .intSize = 1
            .strLabel = "Engine Oil Pressure Low"
        End With
        With DataID_temp(75)
            .HOB = &HFD
            .LOB = &H12
            .intSize = 1
            .strLabel = "Transmission Fault"
        End With
        With DataID_temp(76)
            .HOB = &HFD
            .LOB = &H13
            .intSize = 1
            .strLabel = "Parking Brake Fault"
        End With
        With DataID_temp(77)
            .HOB = &HFD
            .LOB = &H14
            .intSize = 1
            .strLabel = "Interface Bus Activity"
        End With
        With DataID_temp(78)
            .HOB = &HFD
            .LOB = &H15
            .intSize = 1
            .strLabel = "Display Control Module Lost Communication"
        End With
        With DataID_temp(79)
            .HOB = &HFD
            .LOB = &H16
            .intSize = 1
            .strLabel = "Camera Control Module Lost Communication"
        End With
        With DataID_temp(80)
            .HOB = &HFD
            .LOB = &H17
            .intSize = 1
            .strLabel = "PWM Loss Of Signal"
        End With
        With DataID_temp(81)
            .HOB = &HFD
            .LOB = &H18
            .intSize = 1
            .strLabel = "PWM Invalid Value"
        End With
        With DataID_temp(82)
            .HOB = &HFD
            .LOB = &H19
            .intSize = 1
            .strLabel = "Camera Control Unit Button Stuck"
        End With
        With DataID_temp(83)
            .HOB = &HFD
            .LOB = &H1A
            .intSize = 1
            .strLabel = "Reverse Switch Connected"
        End With
        With DataID_temp(84)
            .HOB = &HFD
            .LOB = &H1B
            .intSize = 1
            .strLabel = "ECR Output Short To Battery"
        End With
        With DataID_temp(85)
            .HOB = &HFD
            .LOB = &H1C
            .intSize = 1
            .strLabel = "ECR Output Short To Ground"
        End With
        With DataID_temp(86)
            .HOB = &HFD
            .LOB = &H1D
            .intSize = 1
            .strLabel = "Camera 1 Failure"
        End With
        With DataID_temp(87)
            .HOB = &HFD
            .LOB = &H1E
            .intSize = 1
            .strLabel = "Camera 2 Failure"
        End With
        With DataID_temp(88)
            .HOB = &HFD
            .LOB = &H1F
            .intSize = 1
            .strLabel = "Camera 3 Failure"
        End With
        With DataID_temp(89)
            .HOB = &HFD
            .LOB = &H20
            .intSize = 1
            .strLabel = "Camera 4 Failure"
        End With
        With DataID_temp(90)
            .HOB = &HFD
            .LOB = &H21
            .intSize = 1
            .strLabel = "Camera 5 Failure"
        End With
        With DataID_temp(91)
            .HOB = &HFD
            .LOB = &H22
            .intSize = 1
            .strLabel = "Camera 6 Failure"
        End With
        With DataID_temp(92)
            .HOB = &HFD
            .LOB = &H23
            .intSize = 1
            .strLabel = "Camera 7 Failure"
        End With
        With DataID_temp(93)
            .HOB = &HFD
            .LOB = &H24
            .intSize = 1
            .strLabel = "Camera 8 Failure"
        End With
        With DataID_temp(94)
            .HOB = &HFD
            .LOB = &H25
            .intSize = 1
            .strLabel = "RTSP Failure"
        End With
        With DataID_temp(95)
            .HOB = &HFD
            .LOB = &H26
            .intSize = 1
            .strLabel = "RTP Failure"
        End With
        With DataID_temp(96)
            .HOB = &HFD
            .LOB = &H27
            .intSize = 1
            .strLabel = "HTTP Failure"
        End With
        With DataID_temp(97)
            .HOB = &HFD
            .LOB = &H28
            .intSize = 1
            .strLabel = "Reverse Mode Memory Leak"
        End With
        With DataID_temp(98)
            .HOB = &HFD
            .LOB = &H29
            .intSize = 1
            .strLabel = "Steering Mode Memory Leak"
        End With
        With DataID_temp(99)
            .HOB = &HFD
            .LOB = &H2A
            .intSize = 2
            .strLabel = "Video Mode Memory Leak"
        End With
        With DataID_temp(100)
            .HOB = &HFD
            .LOB = &H2B
            .intSize = 2
            .strLabel = "Split Mode A Memory Leak"
        End With
        With DataID_temp(101)
            .HOB = &HFD
            .LOB = &H2C
            .intSize = 2
            .strLabel = "Split Mode B Memory Leak"
        End With
        ' &HFD2D appears nowhere in the table, so in DataID this entry comes directly after
        ' &HFD2C.
        With DataID_temp(102)
            .HOB = &HFD
            .LOB = &H2E
            .intSize = 1
            .strLabel = "Post Status"
        End With
        With DataID_temp(103)
            .HOB = &HFD
            .LOB = &H2F
            .intSize = 1
            .strLabel = "CopyRight Fault"
        End With
        With DataID_temp(104)
            .HOB = &HFD
            .LOB = &H30
            .intSize = 1
            .strLabel = "Suspender Fault"
        End With
        With DataID_temp(105)
            .HOB = &HFD
            .LOB = &H31
            .intSize = 1
            .strLabel = "Daughter Board 1 Fault"
        End With
        With DataID_temp(106)
            .HOB = &HFD
            .LOB = &H32
            .intSize = 1
            .strLabel = "Daughter Board 2 Fault"
        End With
        With DataID_temp(107)
            .HOB = &HFD
            .LOB = &H33
            .intSize = 1
        End With
        ' The &HFE group starts here at key 254 * 256 = 65024. &HFE00 to &HFE0E sit at indexes 108
        ' to 122 and &HFE0F and &HFE10 at indexes 241 and 242, which gives seventeen consecutive
        ' identifiers after sorting.
        With DataID_temp(108)
            .HOB = &HFE
            .LOB = &H0
            .intSize = 2
            .strLabel = "Software Part Number"
        End With
        With DataID_temp(109)
            .HOB = &HFE
            .LOB = &H1
            .intSize = 2
            .strLabel = "Hardware Part Number"
        End With
        With DataID_temp(110)
            .HOB = &HFE
            .LOB = &H2
            .intSize = 2
            .strLabel = "VIN"
        End With
        With DataID_temp(111)
            .HOB = &HFE
            .LOB = &H3
            .intSize = 2
            .strLabel = "Serial Number"
        End With
        With DataID_temp(112)
            .HOB = &HFE
            .LOB = &H4
            .intSize = 2
            .strLabel = "Engineering Serial Number"
        End With
        With DataID_temp(113)
            .HOB = &HFE
            .LOB = &H5
            .intSize = 1
            .strLabel = "Test Type Identifier"
        End With
        With DataID_temp(114)
            .HOB = &HFE
            .LOB = &H6
            .intSize = 1
            .strLabel = "Test Status Identifier"
        End With
        With DataID_temp(115)
            .HOB = &HFE
            .LOB = &H7
            .intSize = 1
            .strLabel = "Test Subsystem"
        End With
        With DataID_temp(116)
            .HOB = &HFE
            .LOB = &H8
            .intSize = 2
            .strLabel = "Test GMHSN"
        End With
        With DataID_temp(117)
            .HOB = &HFE
            .LOB = &H9
            .intSize = 1
            .strLabel = "Battery Level"
        End With
        With DataID_temp(118)
            .HOB = &HFE
            .LOB = &HA
            .intSize = 1
            .strLabel = "Read Test Mode"
        End With
        With DataID_temp(119)
            .HOB = &HFE
            .LOB = &HB
            .intSize = 1
            .strLabel = "Read Operating Mode"
        End With
        With DataID_temp(120)
            .HOB = &HFE
            .LOB = &HC
            .intSize = 1
            .strLabel = "Read Software Level Number"
        End With
        With DataID_temp(121)
            .HOB = &HFE
            .LOB = &HD
            .intSize = 1
            .strLabel = "Read In Camera Connectivity Status"
        End With
        With DataID_temp(122)
            .HOB = &HFE
            .LOB = &HE
            .intSize = 1
            .strLabel = "Low Voltage Compensation"
        End With
        With DataID_temp(123)
            ' Entries 123 to 125 (&H0500 to &H0502) sort ahead of every &H05 entry listed above
            ' them. Their position in this table has no effect on the order in DataID.
            .HOB = &H5
            .LOB = &H0
            .intSize = 3
            .strLabel = "Device Operational Mode"
        End With
        With DataID_temp(124)
            .HOB = &H5
            .LOB = &H1
            .intSize = 7
            .strLabel = "Inbound Serial Data Interface"
        End With
        With DataID_temp(125)
            .HOB = &H5
            .LOB = &H2
            .intSize = 14
            .strLabel = "Outbound Serial Data Interface"
        End With
        With DataID_temp(126)
            ' This entry sets only intSize, so HOB and LOB keep the values the element was created
            ' with. Its sort key is built from those values.
            .intSize = 0
        End With
        ' Index 126 above and index 243 are the only elements whose HOB and LOB are never set
        ' here. If their creation values are equal, their keys tie. Because zz runs upward, both
        ' of their sorted slots then receive the data of index 243.
        With DataID_temp(127)
            .HOB = &HF0
            .LOB = &H3
            .intSize = 4
        End With
        ' Sizes differ widely within one range: &HF003 has 4 and &HF004 has 228. A size therefore
        ' cannot be inferred from the identifier.
        With DataID_temp(128)
            .HOB = &HF0
            .LOB = &H4
            .intSize = 228
        End With
        With DataID_temp(129)
            .HOB = &HF0
            .LOB = &H5
            .intSize = 14
        End With
        With DataID_temp(130)
            .HOB = &HF0
            .LOB = &H6
            .intSize = 14
        End With
        With DataID_temp(131)
            .HOB = &HF0
            .LOB = &H7
            .intSize = 14
        End With
        With DataID_temp(132)
            .HOB = &HF0
            .LOB = &H8
            .intSize = 14
        End With
        ' &HF103 (key 61696 + 3 = 61699) through &HF105 follow &HF102 from index 29 directly after
        ' sorting.
        With DataID_temp(133)
            .HOB = &HF1
            .LOB = &H3
            .intSize = 11
        End With
        With DataID_temp(134)
            .HOB = &HF1
            .LOB = &H4
            .intSize = 11
        End With
        With DataID_temp(135)
            .HOB = &HF1
            .LOB = &H5
            .intSize = 11
        End With
        With DataID_temp(136)
            .HOB = &HF1
            .LOB = &HA0
            .intSize = 120
        End With
        With DataID_temp(137)
            .HOB = &HF1
            .LOB = &HA1
            .intSize = 38
        End With
        ' Indexes 138 to 179 pick up the &HFD run exactly where index 107 stopped at &HFD33, with
        ' no gap. Their relative order is unchanged by the sort.
        With DataID_temp(138)
            .HOB = &HFD
            .LOB = &H34
            .intSize = 1
            .strLabel = "Output Driver Fault"
        End With
        With DataID_temp(139)
            .HOB = &HFD
            .LOB = &H35
            .intSize = 1
            .strLabel = "ECR Status 1 Line Shorted"
        End With
        With DataID_temp(140)
            .HOB = &HFD
            .LOB = &H36
            .intSize = 1
            .strLabel = "ECR Status 2 Line Shorted"
        End With
        With DataID_temp(141)
            .HOB = &HFD
            .LOB = &H37
            .intSize = 1
            .strLabel = "ECR Status 3 Line Shorted"
        End With
        With DataID_temp(142)
            .HOB = &HFD
            .LOB = &H38
            .intSize = 1
            .strLabel = "ECR Status 4 Line Shorted"
        End With
        With DataID_temp(143)
            .HOB = &HFD
            .LOB = &H39
            .intSize = 1
            .strLabel = "ECR Output 1 Line Shorted"
        End With
        With DataID_temp(144)
            .HOB = &HFD
            .LOB = &H3A
            .intSize = 1
            .strLabel = "ECR Output 2 Line Shorted"
        End With
        With DataID_temp(145)
            .HOB = &HFD
            .LOB = &H3B
            .intSize = 1
            .strLabel = "ECR Output 3 Line Shorted"
        End With
        With DataID_temp(146)
            .HOB = &HFD
            .LOB = &H3C
            .intSize = 1
            .strLabel = "ECR Output 4 Line Shorted"
        End With
        With DataID_temp(147)
            .HOB = &HFD
            .LOB = &H3D
            .intSize = 1
            .strLabel = "ECR Output 5 Line Shorted"
        End With
        With DataID_temp(148)
            .HOB = &HFD
            .LOB = &H3E
            .intSize = 1
            .strLabel = "ECR Output 6 Line Shorted"
        End With
        With DataID_temp(149)
            .HOB = &HFD
            .LOB = &H3F
            .intSize = 1
            .strLabel = "ECR Output 7 Line Shorted"
        End With
        With DataID_temp(150)
            .HOB = &HFD
            .LOB = &H40
            .intSize = 1
            .strLabel = "ECR Output 8 Line Shorted"
        End With
        With DataID_temp(151)
            .HOB = &HFD
            .LOB = &H41
            .intSize = 1
            .strLabel = "ECR Output 9 Line Shorted"
        End With
        With DataID_temp(152)
            .HOB = &HFD
            .LOB = &H42
            .intSize = 1
            .strLabel = "ECR Output 10 Line Shorted"
        End With
        With DataID_temp(153)
            .HOB = &HFD
            .LOB = &H43
            .intSize = 1
            .strLabel = "UPCE Watchdog"
        End With
        With DataID_temp(154)
            .HOB = &HFD
            .LOB = &H44
            .intSize = 2
            .strLabel = "Data Receive Failure"
        End With
        With DataID_temp(155)
            .HOB = &HFD
            .LOB = &H45
            .intSize = 2
            .strLabel = "UPCE Watchdog Setup"
        End With
        With DataID_temp(156)
            .HOB = &HFD
            .LOB = &H46
            .intSize = 1
            .strLabel = "Protocol Mismatch"
        End With
        With DataID_temp(157)
            .HOB = &HFD
            .LOB = &H47
            .intSize = 1
            .strLabel = "Device TX Fault"
        End With
        With DataID_temp(158)
            .HOB = &HFD
            .LOB = &H48
            .intSize = 1
            .strLabel = "Lamp Driver"
        End With
        With DataID_temp(159)
            .HOB = &HFD
            .LOB = &H49
            .intSize = 1
            .strLabel = "DTC Fault"
        End With
        With DataID_temp(160)
            .HOB = &HFD
            .LOB = &H4A
            .intSize = 1
            .strLabel = "Serial Port Fault"
        End With
        With DataID_temp(161)
            .HOB = &HFD
            .LOB = &H4B
            .intSize = 1
            .strLabel = "Transmission Gear Fault"
        End With
        With DataID_temp(162)
            .HOB = &HFD
            .LOB = &H4C
            .intSize = 1
            .strLabel = "Controller Fault"
        End With
        ' Most sizes in this &HFD run are 1 or 2, but &HFD4D to &HFD52 use 5 and 10. Each size is
        ' copied into DataID untouched.
        With DataID_temp(163)
            .HOB = &HFD
            .LOB = &H4D
            .intSize = 5
            .strLabel = "CVBS Number Of Fault"
        End With
        With DataID_temp(164)
            .HOB = &HFD
            .LOB = &H4E
            .intSize = 10
            .strLabel = "CVBS1 Fault"
        End With
        With DataID_temp(165)
            .HOB = &HFD
            .LOB = &H4F
            .intSize = 10
            .strLabel = "CVBS2 Fault"
        End With
        With DataID_temp(166)
            .HOB = &HFD
            .LOB = &H50
            .intSize = 5
            .strLabel = "S-Video Number Of Faults"
        End With
        With DataID_temp(167)
            .HOB = &HFD
            .LOB = &H51
            .intSize = 10
            .strLabel = "S-Video1 Fault"
        End With
        With DataID_temp(168)
            .HOB = &HFD
            .LOB = &H52
            .intSize = 10
            .strLabel = "S-Video2 Fault"
        End With
        With DataID_temp(169)
            .HOB = &HFD
            .LOB = &H53
            .intSize = 1
            .strLabel = "Invalid Television System"
        End With
        With DataID_temp(170)
            .HOB = &HFD
            .LOB = &H54
            .intSize = 1
            .strLabel = "ECR Output Driver Timeout"
        End With
        With DataID_temp(171)
            .HOB = &HFD
            .LOB = &H55
            .intSize = 1
            .strLabel = "UPCE Out Of Range"
        End With
        With DataID_temp(172)
            .HOB = &HFD
            .LOB = &H56
            .intSize = 1
            .strLabel = "UPCE Out Of Compliance"
        End With
        With DataID_temp(173)
            .HOB = &HFD
            .LOB = &H57
            .intSize = 1
            .strLabel = "Reverse Gear Status"
        End With
        With DataID_temp(174)
            .HOB = &HFD
            .LOB = &H58
            .intSize = 1
            .strLabel = "Transfer Gear Status"
        End With
        With DataID_temp(175)
            .HOB = &HFD
            .LOB = &H59
            .intSize = 1
            .strLabel = "Steering Angle"
        End With
        With DataID_temp(176)
            .HOB = &HFD
            .LOB = &H5A
            .intSize = 1
            .strLabel = "Serial Number Not Programmed"
        End With
        With DataID_temp(177)
            .HOB = &HFD
            .LOB = &H5B
            .intSize = 1
            .strLabel = "Software BB Board"
        End With
        With DataID_temp(178)
            .HOB = &HFD
            .LOB = &H5C
            .intSize = 1
            .strLabel = "Hardware BB Board"
        End With
        ' &HFD5D is the highest identifier in this block, and &HFD5E at index 203 follows it in
        ' DataID.
        With DataID_temp(179)
            .HOB = &HFD
            .LOB = &H5D
            .intSize = 1
            .strLabel = "VIN FLash"
        End With
        With DataID_temp(180)
            ' From here on, the table adds identifiers that fall between ones already listed, such
            ' as &H0535 to &H0537 between &H0534 and &H0538. The sort below puts them in place.
            .HOB = &H5
            .LOB = &H35
            .intSize = 0
        End With
        With DataID_temp(181)
            .HOB = &H5
            .LOB = &H36
            .intSize = 0
        End With
        With DataID_temp(182)
            .HOB = &H5
            .LOB = &H37
            .intSize = 0
        End With
        ' &H051E (key 1280 + 30 = 1310) to &H0520 sort after &H051D at index 6 and before &H052C
        ' at index 7.
        With DataID_temp(183)
            .HOB = &H5
            .LOB = &H1E
            .intSize = 1
        End With
        With DataID_temp(184)
            .HOB = &H5
            .LOB = &H1F
            .intSize = 1
        End With
        With DataID_temp(185)
            .HOB = &H5
            .LOB = &H20
            .intSize = 1
        End With
        ' &H0544 (key 1348) sorts right after &H0543 at index 18, which makes it the last &H05
        ' entry in DataID.
        With DataID_temp(186)
            .HOB = &H5
            .LOB = &H44
            .intSize = 1
        End With
        ' &H0603 to &H0606 continue the &H06 group right after &H0602 at index 21. After the sort
        ' the group runs &H0600 to &H0606 with no gap.
        With DataID_temp(187)
            .HOB = &H6
            .LOB = &H3
            .intSize = 216
        End With
        With DataID_temp(188)
            .HOB = &H6
            .LOB = &H4
            .intSize = 216
        End With
        With DataID_temp(189)
            .HOB = &H6
            .LOB = &H5
            .intSize = 216
        End With
        With DataID_temp(190)
            .HOB = &H6
            .LOB = &H6
            .intSize = 2
        End With
        ' &HF009 (key 61440 + 9 = 61449) sorts right after &HF008 at index 132 and closes the &HF0
        ' group.
        With DataID_temp(191)
            .HOB = &HF0
            .LOB = &H9
            .intSize = 4
        End With
        With DataID_temp(192)
            .HOB = &HF1
            .LOB = &H10
            .intSize = 15
        End With
        With DataID_temp(193)
            .HOB = &HF1
            .LOB = &H84
            .intSize = 8
        End With
        With DataID_temp(194)
            .HOB = &HF1
            .LOB = &H85
            .intSize = 8
        End With
        With DataID_temp(195)
            .HOB = &HF1
            .LOB = &H87
            .intSize = 15
        End With
        With DataID_temp(196)
            .HOB = &HF1
            .LOB = &HB0
            .intSize = 9
        End With
        With DataID_temp(197)
            .HOB = &HF1
            .LOB = &HB1
            .intSize = 14
        End With
        With DataID_temp(198)
            .HOB = &HF1
            .LOB = &HCE
            .intSize = 3
        End With
        With DataID_temp(199)
            .HOB = &HF1
            .LOB = &HCF
            .intSize = 2
            .strLabel = "Module Programming Status"
        End With
        With DataID_temp(200)
            .HOB = &HF1
            .LOB = &HE0
            .intSize = 16
        End With
        With DataID_temp(201)
            .HOB = &HF1
            .LOB = &HF9
            .intSize = 7
        End With
        With DataID_temp(202)
            .HOB = &HF1
            .LOB = &HFA
            .intSize = 32
        End With
        ' None of the entries from here to index 240 sets strLabel. In DataID each of them carries
        ' the label value its element was created with.
        With DataID_temp(203)
            .HOB = &HFD
            .LOB = &H5E
            .intSize = 1
        End With
        With DataID_temp(204)
            .HOB = &HFD
            .LOB = &H5F
            .intSize = 1
        End With
        With DataID_temp(205)
            .HOB = &HFD
            .LOB = &H60
            .intSize = 1
        End With
        With DataID_temp(206)
            .HOB = &HFD
            .LOB = &H61
            .intSize = 1
        End With
        With DataID_temp(207)
            .HOB = &HFD
            .LOB = &H62
            .intSize = 1
        End With
        With DataID_temp(208)
            .HOB = &HFD
            .LOB = &H63
            .intSize = 1
        End With
        With DataID_temp(209)
            .HOB = &HFD
            .LOB = &H64
            .intSize = 1
        End With
        With DataID_temp(210)
            .HOB = &HFD
            .LOB = &H65
            .intSize = 1
        End With
        With DataID_temp(211)
            .HOB = &HFD
            .LOB = &H66
            .intSize = 1
        End With
        With DataID_temp(212)
            .HOB = &HFD
            .LOB = &H67
            .intSize = 1
        End With
        With DataID_temp(213)
            .HOB = &HFD
            .LOB = &H68
            .intSize = 1
        End With
        ' &HFD69 appears nowhere in the table, so &HFD68 at index 213 is followed directly by this
        ' entry in DataID.
        With DataID_temp(214)
            .HOB = &HFD
            .LOB = &H6A
            .intSize = 2
        End With
        With DataID_temp(215)
            .HOB = &HFD
            .LOB = &H6B
            .intSize = 28
        End With
        With DataID_temp(216)
            .HOB = &HFD
            .LOB = &H6C
            .intSize = 18
        End With
        With DataID_temp(217)
            .HOB = &HFD
            .LOB = &H6D
            .intSize = 1
        End With
        With DataID_temp(218)
            .HOB = &HFD
            .LOB = &H6E
            .intSize = 64
        End With
        With DataID_temp(219)
            .HOB = &HFD
            .LOB = &H6F
            .intSize = 1
        End With
        With DataID_temp(220)
            .HOB = &HFD
            .LOB = &H70
            .intSize = 1
        End With
        With DataID_temp(221)
            .HOB = &HFD
            .LOB = &H71
            .intSize = 1
        End With
        With DataID_temp(222)
            .HOB = &HFD
            .LOB = &H72
            .intSize = 1
        End With
        With DataID_temp(223)
            .HOB = &HFD
            .LOB = &H73
            .intSize = 1
        End With
        With DataID_temp(224)
            .HOB = &HFD
            .LOB = &H74
            .intSize = 1
        End With
        With DataID_temp(225)
            .HOB = &HFD
            .LOB = &H75
            .intSize = 1
        End With
        With DataID_temp(226)
            .HOB = &HFD
            .LOB = &H76
            .intSize = 1
        End With
        With DataID_temp(227)
            .HOB = &HFD
            .LOB = &H77
            .intSize = 1
        End With
        With DataID_temp(228)
            .HOB = &HFD
            .LOB = &H78
            .intSize = 1
        End With
        With DataID_temp(229)
            .HOB = &HFD
            .LOB = &H79
            .intSize = 1
        End With
        With DataID_temp(230)
            .HOB = &HFD
            .LOB = &H7A
            .intSize = 1
        End With
        ' &HFD7B to &HFD7F are absent, so the slot after &HFD7A holds &HFD80 (key 64768 + 128 =
        ' 64896).
        With DataID_temp(231)
            .HOB = &HFD
            .LOB = &H80
            .intSize = 6
        End With
        With DataID_temp(232)
            .HOB = &HFD
            .LOB = &H81
            .intSize = 4
        End With
        With DataID_temp(233)
            .HOB = &HFD
            .LOB = &H82
            .intSize = 4
        End With
        With DataID_temp(234)
            .HOB = &HFD
            .LOB = &H83
            .intSize = 1
        End With
        With DataID_temp(235)
            .HOB = &HFD
            .LOB = &H84
            .intSize = 1
        End With
        With DataID_temp(236)
            .HOB = &HFD
            .LOB = &H85
            .intSize = 1
        End With
        With DataID_temp(237)
            .HOB = &HFD
            .LOB = &H86
            .intSize = 2
        End With
        With DataID_temp(238)
            .HOB = &HFD
            .LOB = &H87
            .intSize = 2
        End With
        With DataID_temp(239)
            .HOB = &HFD
            .LOB = &H88
            .intSize = 1
        End With
        ' &HFD89 (key 64768 + 137 = 64905) is the highest &HFD identifier in the table.
        With DataID_temp(240)
            .HOB = &HFD
            .LOB = &H89
            .intSize = 2
        End With
        With DataID_temp(241)
            .HOB = &HFE
            .LOB = &HF
            .intSize = 1
        End With
        With DataID_temp(242)
            ' This is the last filled entry. Index 243 of DataID_temp is never assigned in this
            ' table. It still gets a key and a slot in DataID, carrying whatever values it was
            ' created with.
            .HOB = &HFE
            ' &HFE10 gives the key 65024 + 16 = 65040, the highest among the filled entries. It
            ' fills the last slot, DataID(243), unless an unfilled element's creation values give
            ' a higher key.
            .LOB = &H10
            .intSize = 1
        End With

        ' 244 keys, one for each DataID_temp element, including the unfilled index 243.
        ReDim intSortIDs(243) 'Size - 1

        'sort the data identifiers in increasing order
        For xx = 0 To UBound(DataID) Step 1
            ' HOB is the high byte and LOB the low byte, so entries order by HOB first and then by
            ' LOB. Example: HOB &HF1 and LOB &H90 give &HF190 (61840). The loop runs to
            ' UBound(DataID) but indexes DataID_temp and intSortIDs, so all three arrays must keep
            ' the same upper bound. A mismatch raises an error and the function returns -1.
            intSortIDs(xx) = (DataID_temp(xx).LOB + (DataID_temp(xx).HOB * &H100))
        Next xx

        ' Only the integer keys are sorted, ascending and in place, and the records are matched
        ' back to them below. The sort is needed because the table above is not in identifier
        ' order. Entries 123 to 125 (&H0500 to &H0502) and 180 onward come after higher
        ' identifiers.
        Array.Sort(intSortIDs)

        'Finally we load the sorted Data Identifiers to the DataID array.
        For yy = 0 To UBound(intSortIDs) Step 1

            ' Each slot is cleared first, so nothing kept by ReDim Preserve from an earlier load
            ' survives. Every key was taken from DataID_temp, so the search below always finds at
            ' least one match and overwrites these values.
            DataID(yy).LOB = 0
            DataID(yy).HOB = 0
            DataID(yy).intSize = 0
            DataID(yy).strLabel = ""

            ' Every slot scans all 244 entries, which is 244 × 244 = 59,536 comparisons, and the
            ' loop does not stop at a match. When two entries share an identifier, both of their
            ' sorted slots get the data of the last matching entry.
            For zz = 0 To UBound(DataID_temp) Step 1
                ' This key must be built exactly as when filling intSortIDs, as LOB plus HOB times
                ' &H100. If the two formulas differ, no entry matches and the slot keeps the
                ' cleared values set just above.
                If intSortIDs(yy) = (DataID_temp(zz).LOB + (DataID_temp(zz).HOB * &H100)) Then
                    ' A match copies all four fields, so DataID(yy) ends up with the HOB and LOB
                    ' that produced intSortIDs(yy). For example, for key 1280 (&H0500) the only
                    ' match is zz = 123, which gives HOB &H5, LOB &H0, intSize 3 and the label
                    ' Device Operational Mode.
                    DataID(yy).LOB = DataID_temp(zz).LOB
                    DataID(yy).HOB = DataID_temp(zz).HOB
                    DataID(yy).intSize = DataID_temp(zz).intSize
                    DataID(yy).strLabel = DataID_temp(zz).strLabel
                End If
            Next zz
        Next yy

        ' 0 tells the caller that every slot was filled and sorted.
        LoadDataIDsECR1 = 0
        ' Without this Exit Function, the success path would fall through into ErrorHandler, and
        ' the 0 just set would be replaced by -1.
        Exit Function
ErrorHandler:
        ' Any runtime error in the function lands here. DataID has already been resized by then
        ' and the copy loop may have rewritten only some slots, so after a -1 it can hold a mix of
        ' old and new entries.
        LoadDataIDsECR1 = -1
    End Function
End Module
