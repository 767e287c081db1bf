Option Strict Off
Option Explicit On

Module modDataIdentifiers
	''' <summary>
	''' Fills the shared DataID table with every known data identifier (group byte HOB, item byte
	''' LOB, payload size intSize), sorted in ascending order of the combined code. Returns 0 when
	''' the whole table is built and -1 if any runtime error occurs.
	''' </summary>
	Public Function LoadDataIDs() As Integer
		' Any runtime error jumps to the handler and returns -1. DataID may then hold a partly
		' rebuilt table, because rows are written in place as the loop goes.
		On Error GoTo ErrorHandler
		Dim Ctr As Integer
		Dim curIndex As Integer
		
		Dim instItem As Integer
		
		' DataID has 184 rows (0 to 183), one per TDataIDs entry. The first loop indexes TDataIDs
		' and tmpDataID by UBound(DataID), so this bound must stay equal to theirs. If DataID were
		' larger, the loop would run past them and return -1. To add an identifier, raise 183 here
		' and in both declarations below.
		ReDim Preserve DataID(183)
		
		' Entries may be listed in any order, because the table is sorted before it is copied out.
		' Groups 5, F0, F1 and FD each appear in more than one block further down.
		Dim TDataIDs(183) As DataIdentifier
		' Holds one combined 16-bit code per entry. These codes are sorted independently of
		' TDataIDs and then matched back to their entries.
		Dim tmpDataID(183) As Integer
		
		'Controller Selector Layer Instructions
		TDataIDs(0).HOB = &H1S
		TDataIDs(0).LOB = &H5S
		TDataIDs(0).intSize = 0
		TDataIDs(1).HOB = &H1S
		TDataIDs(1).LOB = &H6S
		TDataIDs(1).intSize = 12
		TDataIDs(2).HOB = &H1S
		TDataIDs(2).LOB = &H7S
		TDataIDs(2).intSize = 16
		'Record Layout Block
		TDataIDs(183).HOB = &H5S
		TDataIDs(183).LOB = &H3S
		TDataIDs(183).intSize = 19
		'UserTextBlock
		TDataIDs(3).HOB = &H5S
		TDataIDs(3).LOB = &H4S
		TDataIDs(3).intSize = 2
		'Accept Global Inputs
		TDataIDs(4).HOB = &H5S
		TDataIDs(4).LOB = &H10S
		TDataIDs(4).intSize = 6
		'Annunciator On Duration
		TDataIDs(5).HOB = &H5S
		TDataIDs(5).LOB = &H11S
		TDataIDs(5).intSize = 1
		'Cancel Lockdown Input
		TDataIDs(6).HOB = &H5S
		TDataIDs(6).LOB = &H1DS
		TDataIDs(6).intSize = 1
		'Card Presentation Mode
		TDataIDs(7).HOB = &H5S
		TDataIDs(7).LOB = &H2CS
		TDataIDs(7).intSize = 1
		'Communication Channel Configuration Block
		TDataIDs(8).HOB = &H5S
		TDataIDs(8).LOB = &H2DS
		TDataIDs(8).intSize = 1
		'Communication Channel Port Configuration
		TDataIDs(9).HOB = &H5S
		TDataIDs(9).LOB = &H30S
		TDataIDs(9).intSize = 14
		'Communication Channel Hardware Configuration
		TDataIDs(10).HOB = &H5S
		TDataIDs(10).LOB = &H31S
		TDataIDs(10).intSize = 8
		'Reader Wiegand Hardware Configuration
		TDataIDs(11).HOB = &H5S
		TDataIDs(11).LOB = &H32S
		TDataIDs(11).intSize = 0
		'Reader Beeper Control Hardware Configuration
		TDataIDs(12).HOB = &H5S
		TDataIDs(12).LOB = &H33S
		TDataIDs(12).intSize = 0
		'Reader Raw Keypad Hardware Configuration
		TDataIDs(13).HOB = &H5S
		TDataIDs(13).LOB = &H34S
		TDataIDs(13).intSize = 0
		'Digital Input Configuration
		TDataIDs(14).HOB = &H5S
		TDataIDs(14).LOB = &H38S
		TDataIDs(14).intSize = 0
		'Digital Output Configuration
		TDataIDs(15).HOB = &H5S
		TDataIDs(15).LOB = &H39S
		TDataIDs(15).intSize = 0
		'Communication Channel Port Mode
		TDataIDs(16).HOB = &H5S
		TDataIDs(16).LOB = &H41S
		TDataIDs(16).intSize = 1
		'Disable Reader Relay Drivers
		TDataIDs(17).HOB = &H5S
		TDataIDs(17).LOB = &H42S
		TDataIDs(17).intSize = 1
		'Disable Reader Beeper Drivers
		TDataIDs(18).HOB = &H5S
		TDataIDs(18).LOB = &H43S
		TDataIDs(18).intSize = 1
		
		TDataIDs(19).HOB = &H6S
		TDataIDs(19).LOB = &H0S
		TDataIDs(19).intSize = 171
		TDataIDs(20).HOB = &H6S
		TDataIDs(20).LOB = &H1S
		TDataIDs(20).intSize = 171
		TDataIDs(21).HOB = &H6S
		TDataIDs(21).LOB = &H2S
		TDataIDs(21).intSize = 4
		
		TDataIDs(22).HOB = &H7S
		TDataIDs(22).LOB = &H0S
		TDataIDs(22).intSize = 1
		TDataIDs(23).HOB = &H7S
		TDataIDs(23).LOB = &H1S
		TDataIDs(23).intSize = 1
		
		'' System ID - READ
		TDataIDs(24).HOB = &HF0S
		TDataIDs(24).LOB = &H0S
		TDataIDs(24).intSize = 14
		
		'' Site Code - READ
		TDataIDs(25).HOB = &HF0S
		TDataIDs(25).LOB = &H1S
		TDataIDs(25).intSize = 14
		
		'' Network Password - READ
		TDataIDs(26).HOB = &HF0S
		TDataIDs(26).LOB = &H2S
		TDataIDs(26).intSize = 14
		
		'' OEM Code - READ
		TDataIDs(27).HOB = &HF1S
		TDataIDs(27).LOB = &H0S
		TDataIDs(27).intSize = 8
		
		'' Reader Description - READ-WRITE
		TDataIDs(28).HOB = &HF1S
		TDataIDs(28).LOB = &H1S
		TDataIDs(28).intSize = 200
		
		'' Reader Screen Text - READ-WRITE
		TDataIDs(29).HOB = &HF1S
		TDataIDs(29).LOB = &H2S
		TDataIDs(29).intSize = 200
		
		'' Input Function Key 0 - READ-WRITE
		TDataIDs(30).HOB = &HF1S
		TDataIDs(30).LOB = &H88S
		TDataIDs(30).intSize = 7
		
		'' Input Function Key 1 - READ
		TDataIDs(31).HOB = &HF1S
		TDataIDs(31).LOB = &H89S
		TDataIDs(31).intSize = 5
		
		'' Input Function Key 2 - READ-WRITE
		TDataIDs(32).HOB = &HF1S
		TDataIDs(32).LOB = &H8AS
		TDataIDs(32).intSize = 5
		
		'' Input Function Key 3 - READ-WRITE
		TDataIDs(33).HOB = &HF1S
		TDataIDs(33).LOB = &H8BS
		TDataIDs(33).intSize = 4
		
		''Port Alarm Configuration - READ-WRITE
		TDataIDs(34).HOB = &HF1S
		TDataIDs(34).LOB = &H8CS
		TDataIDs(34).intSize = 12
		
		''Port Status Configuration - READ-WRITE
		TDataIDs(35).HOB = &HF1S
		TDataIDs(35).LOB = &H90S
		TDataIDs(35).intSize = 17
		
		'' Local Access Port Configuration - READ-WRITE
		TDataIDs(36).HOB = &HF1S
		TDataIDs(36).LOB = &H91S
		TDataIDs(36).intSize = 7
		
		'' Wiegand Integral Port Configuration - READ-WRITE
		TDataIDs(37).HOB = &HF1S
		TDataIDs(37).LOB = &H92S
		TDataIDs(37).intSize = 5
		
		'' Reader Configuration - READ-WRITE
		TDataIDs(38).HOB = &HF1S
		TDataIDs(38).LOB = &H93S
		TDataIDs(38).intSize = 2
		
		'' Reader Port Configuration - READ-WRITE 0 - READ-WRITE
		TDataIDs(39).HOB = &HF1S
		TDataIDs(39).LOB = &H94S
		TDataIDs(39).intSize = 7
		
		'' Reader Port Configuration - READ-WRITE 1 - READ-WRITE
		TDataIDs(40).HOB = &HF1S
		TDataIDs(40).LOB = &H95S
		TDataIDs(40).intSize = 32
		
		TDataIDs(41).HOB = &HF1S
		TDataIDs(41).LOB = &H97S
		TDataIDs(41).intSize = 0
		
		'' Strike Timeout Parameters - READ-WRITE
		TDataIDs(42).HOB = &HF1S
		TDataIDs(42).LOB = &H98S
		TDataIDs(42).intSize = 8
		
		'' Reader Configuration 2 - READ-WRITE
		TDataIDs(43).HOB = &HF1S
		TDataIDs(43).LOB = &H99S
		TDataIDs(43).intSize = 3
		
		'' Port Timer Control Timeout Parameters - READ-WRITE
		TDataIDs(44).HOB = &HF1S
		TDataIDs(44).LOB = &H9AS
		TDataIDs(44).intSize = 8
		
		'' Communications Port Status - READ-WRITE
		TDataIDs(45).HOB = &HF1S
		TDataIDs(45).LOB = &H9BS
		TDataIDs(45).intSize = 3
		
		'' Enable Reader Mode - READ-WRITE
		TDataIDs(46).HOB = &HF1S
		TDataIDs(46).LOB = &H9CS
		TDataIDs(46).intSize = 20
		
		'' Extended Reader Port Configuration RD 3 - READ-WRITE
		TDataIDs(47).HOB = &HF1S
		TDataIDs(47).LOB = &H9DS
		TDataIDs(47).intSize = 4
		
		'' Output Control - READ-WRITE
		TDataIDs(48).HOB = &HF1S
		TDataIDs(48).LOB = &H9ES
		TDataIDs(48).intSize = 20
		
		'' Configure Reader Gets after Download - WRITE-ONLY
		TDataIDs(49).HOB = &HF1S
		TDataIDs(49).LOB = &H9FS
		TDataIDs(49).intSize = 0
		
		'' Selection Block - READ
		TDataIDs(50).HOB = &HF1S
		TDataIDs(50).LOB = &HF0S
		TDataIDs(50).intSize = 28
		
		'' Query Reader Data Identifiers - READ
		TDataIDs(51).HOB = &HF1S
		TDataIDs(51).LOB = &HF1S
		TDataIDs(51).intSize = 1
		
		'' Firmware Part Number - READ
		TDataIDs(52).HOB = &HF1S
		TDataIDs(52).LOB = &HF2S
		TDataIDs(52).intSize = 7
		
		'' Firmware Version - READ + WriteOnlyService
		TDataIDs(53).HOB = &HF1S
		TDataIDs(53).LOB = &HF3S
		TDataIDs(53).intSize = 32
		
		'' Firmware Data Message - WriteOnlyService
		TDataIDs(54).HOB = &HF1S
		TDataIDs(54).LOB = &HF4S
		TDataIDs(54).intSize = 4
		
		'' UserReader Execution Block - READ-WRITE
		TDataIDs(55).HOB = &HF1S
		TDataIDs(55).LOB = &HFDS
		TDataIDs(55).intSize = 0
		
		
		'' User Reader Configuration Block - READ + WriteOnlyService
		TDataIDs(56).HOB = &HF1S
		TDataIDs(56).LOB = &HFES
		TDataIDs(56).intSize = 57
		
		'Port Configuration Block - READ
		TDataIDs(57).HOB = &HFDS
		TDataIDs(57).LOB = &H0S
		TDataIDs(57).intSize = 4
		'Read Delay Timer
		TDataIDs(58).HOB = &HFDS
		TDataIDs(58).LOB = &H1S
		TDataIDs(58).intSize = 1
		'EMC Timer
		TDataIDs(59).HOB = &HFDS
		TDataIDs(59).LOB = &H2S
		TDataIDs(59).intSize = 1
		'Reader Data Timer
		TDataIDs(60).HOB = &HFDS
		TDataIDs(60).LOB = &H3S
		TDataIDs(60).intSize = 1
		'Card Data Format
		TDataIDs(61).HOB = &HFDS
		TDataIDs(61).LOB = &H4S
		TDataIDs(61).intSize = 2
		'Card Data Output Order
		TDataIDs(62).HOB = &HFDS
		TDataIDs(62).LOB = &H5S
		TDataIDs(62).intSize = 2
		'Communications Mode
		TDataIDs(63).HOB = &HFDS
		TDataIDs(63).LOB = &H6S
		TDataIDs(63).intSize = 2
		'Baud Rate
		TDataIDs(64).HOB = &HFDS
		TDataIDs(64).LOB = &H7S
		TDataIDs(64).intSize = 2
		'Parity Type
		TDataIDs(65).HOB = &HFDS
		TDataIDs(65).LOB = &H8S
		TDataIDs(65).intSize = 2
		'No. of Data Bits
		TDataIDs(66).HOB = &HFDS
		TDataIDs(66).LOB = &H9S
		TDataIDs(66).intSize = 2
		'No. of Stop Bits
		TDataIDs(67).HOB = &HFDS
		TDataIDs(67).LOB = &HAS
		TDataIDs(67).intSize = 2
		'Number of Beeps for Access Granted
		TDataIDs(68).HOB = &HFDS
		TDataIDs(68).LOB = &HBS
		TDataIDs(68).intSize = 2
		'Configuration number of beeps for access denied
		TDataIDs(69).HOB = &HFDS
		TDataIDs(69).LOB = &HCS
		TDataIDs(69).intSize = 1
		'Configuration number of beeps for tamper
		TDataIDs(70).HOB = &HFDS
		TDataIDs(70).LOB = &HDS
		TDataIDs(70).intSize = 1
		'Configuration number of beeps for communications gained
		TDataIDs(71).HOB = &HFDS
		TDataIDs(71).LOB = &HES
		TDataIDs(71).intSize = 1
		'Configuration number of beeps for communications Lost
		TDataIDs(72).HOB = &HFDS
		TDataIDs(72).LOB = &HFS
		TDataIDs(72).intSize = 1
		'Communications Gained Output
		TDataIDs(73).HOB = &HFDS
		TDataIDs(73).LOB = &H10S
		TDataIDs(73).intSize = 1
		'Communications Lost Output
		TDataIDs(74).HOB = &HFDS
		TDataIDs(74).LOB = &H11S
		TDataIDs(74).intSize = 1
		'Output 1 Extended Control
		TDataIDs(75).HOB = &HFDS
		TDataIDs(75).LOB = &H12S
		TDataIDs(75).intSize = 1
		'Output 2 Extended Control
		TDataIDs(76).HOB = &HFDS
		TDataIDs(76).LOB = &H13S
		TDataIDs(76).intSize = 1
		'Output 3 Extended Control
		TDataIDs(77).HOB = &HFDS
		TDataIDs(77).LOB = &H14S
		TDataIDs(77).intSize = 1
		'Maximum LED Number
		TDataIDs(78).HOB = &HFDS
		TDataIDs(78).LOB = &H15S
		TDataIDs(78).intSize = 1
		'LED Default Colour
		TDataIDs(79).HOB = &HFDS
		TDataIDs(79).LOB = &H16S
		TDataIDs(79).intSize = 1
		'MOD Sounder Timeout Block
		TDataIDs(80).HOB = &HFDS
		TDataIDs(80).LOB = &H17S
		TDataIDs(80).intSize = 1
		'Multiple Bit LED Control
		TDataIDs(81).HOB = &HFDS
		TDataIDs(81).LOB = &H18S
		TDataIDs(81).intSize = 1
		'Buzzer Mode Restore Timeout
		TDataIDs(82).HOB = &HFDS
		TDataIDs(82).LOB = &H19S
		TDataIDs(82).intSize = 1
		TDataIDs(83).HOB = &HFDS
		TDataIDs(83).LOB = &H1AS
		TDataIDs(83).intSize = 1
		TDataIDs(84).HOB = &HFDS
		TDataIDs(84).LOB = &H1BS
		TDataIDs(84).intSize = 1
		TDataIDs(85).HOB = &HFDS
		TDataIDs(85).LOB = &H1CS
		TDataIDs(85).intSize = 1
		TDataIDs(86).HOB = &HFDS
		TDataIDs(86).LOB = &H1DS
		TDataIDs(86).intSize = 1
		TDataIDs(87).HOB = &HFDS
		TDataIDs(87).LOB = &H1ES
		TDataIDs(87).intSize = 1
		TDataIDs(88).HOB = &HFDS
		TDataIDs(88).LOB = &H1FS
		TDataIDs(88).intSize = 1
		TDataIDs(89).HOB = &HFDS
		TDataIDs(89).LOB = &H20S
		TDataIDs(89).intSize = 1
		TDataIDs(90).HOB = &HFDS
		TDataIDs(90).LOB = &H21S
		TDataIDs(90).intSize = 1
		TDataIDs(91).HOB = &HFDS
		TDataIDs(91).LOB = &H22S
		TDataIDs(91).intSize = 1
		TDataIDs(92).HOB = &HFDS
		TDataIDs(92).LOB = &H23S
		TDataIDs(92).intSize = 1
		TDataIDs(93).HOB = &HFDS
		TDataIDs(93).LOB = &H24S
		TDataIDs(93).intSize = 1
		TDataIDs(94).HOB = &HFDS
		TDataIDs(94).LOB = &H25S
		TDataIDs(94).intSize = 1
		TDataIDs(95).HOB = &HFDS
		TDataIDs(95).LOB = &H26S
		TDataIDs(95).intSize = 1
		TDataIDs(96).HOB = &HFDS
		TDataIDs(96).LOB = &H27S
		TDataIDs(96).intSize = 1
		TDataIDs(97).HOB = &HFDS
		TDataIDs(97).LOB = &H28S
		TDataIDs(97).intSize = 1
		TDataIDs(98).HOB = &HFDS
		TDataIDs(98).LOB = &H29S
		TDataIDs(98).intSize = 1
		TDataIDs(99).HOB = &HFDS
		TDataIDs(99).LOB = &H2AS
		TDataIDs(99).intSize = 2
		TDataIDs(100).HOB = &HFDS
		TDataIDs(100).LOB = &H2BS
		TDataIDs(100).intSize = 2
		TDataIDs(101).HOB = &HFDS
		TDataIDs(101).LOB = &H2CS
		TDataIDs(101).intSize = 2
		TDataIDs(102).HOB = &HFDS
		TDataIDs(102).LOB = &H2ES
		TDataIDs(102).intSize = 1
		TDataIDs(103).HOB = &HFDS
		TDataIDs(103).LOB = &H2FS
		TDataIDs(103).intSize = 1
		TDataIDs(104).HOB = &HFDS
		TDataIDs(104).LOB = &H30S
		TDataIDs(104).intSize = 1
		TDataIDs(105).HOB = &HFDS
		TDataIDs(105).LOB = &H31S
		TDataIDs(105).intSize = 1
		TDataIDs(106).HOB = &HFDS
		TDataIDs(106).LOB = &H32S
		TDataIDs(106).intSize = 1
		TDataIDs(107).HOB = &HFDS
		TDataIDs(107).LOB = &H33S
		TDataIDs(107).intSize = 1
		
		TDataIDs(108).HOB = &HFES
		TDataIDs(108).LOB = &H0S
		TDataIDs(108).intSize = 2
		TDataIDs(109).HOB = &HFES
		TDataIDs(109).LOB = &H1S
		TDataIDs(109).intSize = 2
		TDataIDs(110).HOB = &HFES
		TDataIDs(110).LOB = &H2S
		TDataIDs(110).intSize = 2
		TDataIDs(111).HOB = &HFES
		TDataIDs(111).LOB = &H3S
		TDataIDs(111).intSize = 2
		TDataIDs(112).HOB = &HFES
		TDataIDs(112).LOB = &H4S
		TDataIDs(112).intSize = 0
		TDataIDs(113).HOB = &HFES
		TDataIDs(113).LOB = &H5S
		TDataIDs(113).intSize = 0
		TDataIDs(114).HOB = &HFES
		TDataIDs(114).LOB = &H6S
		TDataIDs(114).intSize = 1
		TDataIDs(115).HOB = &HFES
		TDataIDs(115).LOB = &H7S
		TDataIDs(115).intSize = 1
		TDataIDs(116).HOB = &HFES
		TDataIDs(116).LOB = &H8S
		TDataIDs(116).intSize = 2
		TDataIDs(117).HOB = &HFES
		TDataIDs(117).LOB = &H9S
		TDataIDs(117).intSize = 1
		TDataIDs(118).HOB = &HFES
		TDataIDs(118).LOB = &HAS
		TDataIDs(118).intSize = 1
		TDataIDs(119).HOB = &HFES
		TDataIDs(119).LOB = &HBS
		TDataIDs(119).intSize = 1
		TDataIDs(120).HOB = &HFES
		TDataIDs(120).LOB = &HCS
		TDataIDs(120).intSize = 1
		TDataIDs(121).HOB = &HFES
		TDataIDs(121).LOB = &HDS
		TDataIDs(121).intSize = 1
		TDataIDs(122).HOB = &HFES
		TDataIDs(122).LOB = &HES
		TDataIDs(122).intSize = 1
		
		' This block and the ones after it continue earlier groups out of order. Sorting puts each
		' entry back among its group, for example 05 00 to 05 02 ahead of 05 03.
		TDataIDs(123).HOB = &H5S
		TDataIDs(123).LOB = &H0S
		TDataIDs(123).intSize = 3
		TDataIDs(124).HOB = &H5S
		TDataIDs(124).LOB = &H1S
		TDataIDs(124).intSize = 7
		TDataIDs(125).HOB = &H5S
		TDataIDs(125).LOB = &H2S
		TDataIDs(125).intSize = 14
		TDataIDs(126).intSize = 0
		
		TDataIDs(127).HOB = &HF0S
		TDataIDs(127).LOB = &H3S
		TDataIDs(127).intSize = 26
		TDataIDs(128).HOB = &HF0S
		TDataIDs(128).LOB = &H4S
		TDataIDs(128).intSize = 228
		TDataIDs(129).HOB = &HF0S
		TDataIDs(129).LOB = &H5S
		TDataIDs(129).intSize = 14
		TDataIDs(130).HOB = &HF0S
		TDataIDs(130).LOB = &H6S
		TDataIDs(130).intSize = 14
		TDataIDs(131).HOB = &HF0S
		TDataIDs(131).LOB = &H7S
		TDataIDs(131).intSize = 14
		TDataIDs(132).HOB = &HF0S
		TDataIDs(132).LOB = &H8S
		TDataIDs(132).intSize = 14
		
		TDataIDs(133).HOB = &HF1S
		TDataIDs(133).LOB = &H3S
		TDataIDs(133).intSize = 11
		TDataIDs(134).HOB = &HF1S
		TDataIDs(134).LOB = &H4S
		TDataIDs(134).intSize = 11
		TDataIDs(135).HOB = &HF1S
		TDataIDs(135).LOB = &H5S
		TDataIDs(135).intSize = 11
		TDataIDs(136).HOB = &HF1S
		TDataIDs(136).LOB = &HA0S
		TDataIDs(136).intSize = 120
		TDataIDs(137).HOB = &HF1S
		TDataIDs(137).LOB = &HA1S
		TDataIDs(137).intSize = 34
		
		TDataIDs(138).HOB = &HFDS
		TDataIDs(138).LOB = &H34S
		TDataIDs(138).intSize = 1
		TDataIDs(139).HOB = &HFDS
		TDataIDs(139).LOB = &H35S
		TDataIDs(139).intSize = 1
		TDataIDs(140).HOB = &HFDS
		TDataIDs(140).LOB = &H36S
		TDataIDs(140).intSize = 1
		TDataIDs(141).HOB = &HFDS
		TDataIDs(141).LOB = &H37S
		TDataIDs(141).intSize = 1
		TDataIDs(142).HOB = &HFDS
		TDataIDs(142).LOB = &H38S
		TDataIDs(142).intSize = 1
		TDataIDs(143).HOB = &HFDS
		TDataIDs(143).LOB = &H39S
		TDataIDs(143).intSize = 1
		TDataIDs(144).HOB = &HFDS
		TDataIDs(144).LOB = &H3AS
		TDataIDs(144).intSize = 1
		TDataIDs(145).HOB = &HFDS
		TDataIDs(145).LOB = &H3BS
		TDataIDs(145).intSize = 1
		TDataIDs(146).HOB = &HFDS
		TDataIDs(146).LOB = &H3CS
		TDataIDs(146).intSize = 1
		TDataIDs(147).HOB = &HFDS
		TDataIDs(147).LOB = &H3DS
		TDataIDs(147).intSize = 1
		TDataIDs(148).HOB = &HFDS
		TDataIDs(148).LOB = &H3ES
		TDataIDs(148).intSize = 1
		TDataIDs(149).HOB = &HFDS
		TDataIDs(149).LOB = &H3FS
		TDataIDs(149).intSize = 1
		TDataIDs(150).HOB = &HFDS
		TDataIDs(150).LOB = &H40S
		TDataIDs(150).intSize = 1
		TDataIDs(151).HOB = &HFDS
		TDataIDs(151).LOB = &H41S
		TDataIDs(151).intSize = 1
		TDataIDs(152).HOB = &HFDS
		TDataIDs(152).LOB = &H42S
		TDataIDs(152).intSize = 1
		TDataIDs(153).HOB = &HFDS
		TDataIDs(153).LOB = &H43S
		TDataIDs(153).intSize = 1
		TDataIDs(154).HOB = &HFDS
		TDataIDs(154).LOB = &H44S
		TDataIDs(154).intSize = 2
		TDataIDs(155).HOB = &HFDS
		TDataIDs(155).LOB = &H45S
		TDataIDs(155).intSize = 2
		TDataIDs(156).HOB = &HFDS
		TDataIDs(156).LOB = &H46S
		TDataIDs(156).intSize = 1
		TDataIDs(157).HOB = &HFDS
		TDataIDs(157).LOB = &H47S
		TDataIDs(157).intSize = 1
		TDataIDs(158).HOB = &HFDS
		TDataIDs(158).LOB = &H48S
		TDataIDs(158).intSize = 1
		TDataIDs(159).HOB = &HFDS
		TDataIDs(159).LOB = &H49S
		TDataIDs(159).intSize = 1
		TDataIDs(160).HOB = &HFDS
		TDataIDs(160).LOB = &H4AS
		TDataIDs(160).intSize = 1
		TDataIDs(161).HOB = &HFDS
		TDataIDs(161).LOB = &H4BS
		TDataIDs(161).intSize = 1
		TDataIDs(162).HOB = &HFDS
		TDataIDs(162).LOB = &H4CS
		TDataIDs(162).intSize = 1
		TDataIDs(163).HOB = &HFDS
		TDataIDs(163).LOB = &H4DS
		TDataIDs(163).intSize = 5
		TDataIDs(164).HOB = &HFDS
		TDataIDs(164).LOB = &H4ES
		TDataIDs(164).intSize = 10
		TDataIDs(165).HOB = &HFDS
		TDataIDs(165).LOB = &H4FS
		TDataIDs(165).intSize = 10
		TDataIDs(166).HOB = &HFDS
		TDataIDs(166).LOB = &H50S
		TDataIDs(166).intSize = 5
		TDataIDs(167).HOB = &HFDS
		TDataIDs(167).LOB = &H51S
		TDataIDs(167).intSize = 10
		TDataIDs(168).HOB = &HFDS
		TDataIDs(168).LOB = &H52S
		TDataIDs(168).intSize = 10
		TDataIDs(169).HOB = &HFDS
		TDataIDs(169).LOB = &H53S
		TDataIDs(169).intSize = 1
		TDataIDs(170).HOB = &HFDS
		TDataIDs(170).LOB = &H54S
		TDataIDs(170).intSize = 1
		TDataIDs(171).HOB = &HFDS
		TDataIDs(171).LOB = &H55S
		TDataIDs(171).intSize = 1
		TDataIDs(172).HOB = &HFDS
		TDataIDs(172).LOB = &H56S
		TDataIDs(172).intSize = 1
		TDataIDs(173).HOB = &HFDS
		TDataIDs(173).LOB = &H57S
		TDataIDs(173).intSize = 1
		TDataIDs(174).HOB = &HFDS
		TDataIDs(174).LOB = &H58S
		TDataIDs(174).intSize = 1
		TDataIDs(175).HOB = &HFDS
		TDataIDs(175).LOB = &H59S
		TDataIDs(175).intSize = 1
		TDataIDs(176).HOB = &HFDS
		TDataIDs(176).LOB = &H5AS
		TDataIDs(176).intSize = 1
		TDataIDs(177).HOB = &HFDS
		TDataIDs(177).LOB = &H5BS
		TDataIDs(177).intSize = 1
		TDataIDs(178).HOB = &HFDS
		TDataIDs(178).LOB = &H5CS
		TDataIDs(178).intSize = 1
		TDataIDs(179).HOB = &HFDS
		TDataIDs(179).LOB = &H5DS
		TDataIDs(179).intSize = 1
		
		' 05 35 to 05 37 are listed last but sort between 05 34 and 05 38.
		TDataIDs(180).HOB = &H5S
		TDataIDs(180).LOB = &H35S
		TDataIDs(180).intSize = 1
		
		TDataIDs(181).HOB = &H5S
		TDataIDs(181).LOB = &H36S
		TDataIDs(181).intSize = 1
		
		TDataIDs(182).HOB = &H5S
		TDataIDs(182).LOB = &H37S
		TDataIDs(182).intSize = 1
		
		' Builds the sort keys. The bound comes from DataID, not TDataIDs, which is why the sizes
		' must match.
		For Ctr = 0 To UBound(DataID)
			' The group byte is the high byte and the item byte the low byte. For example, HOB
			' &HF1 with LOB &H93 gives &HF193 = 61843. Every group F1 code therefore sorts after
			' every group F0 code and before every group FD code.
			tmpDataID(Ctr) = TDataIDs(Ctr).LOB + TDataIDs(Ctr).HOB * &H100
		Next 
		
		' Sorting ascending gives the final row order of DataID. Lookups that depend on that order
		' rely on this step.
		Array.Sort(tmpDataID)
		
		' Each sorted code is matched back to its entry by a full scan of TDataIDs. That is 184 ×
		' 184 comparisons, which is acceptable at this table size.
		For curIndex = 0 To UBound(tmpDataID)
			' Clears the row first so that nothing from an earlier call survives. A code with no
			' matching entry leaves the row as zeros.
			DataID(curIndex).LOB = 0
			DataID(curIndex).HOB = 0
			DataID(curIndex).intSize = 0
			' The scan does not stop at the first match. If two entries share a code, the one with
			' the higher index supplies the fields, and both sorted rows for that code receive the
			' same values.
			For instItem = 0 To UBound(TDataIDs)
				' The code is recomputed with the same formula as the sort key. Any change to how
				' codes are combined must be made in both places.
				If tmpDataID(curIndex) = TDataIDs(instItem).LOB + TDataIDs(instItem).HOB * &H100 Then
					DataID(curIndex).LOB = TDataIDs(instItem).LOB
					DataID(curIndex).HOB = TDataIDs(instItem).HOB
					DataID(curIndex).intSize = TDataIDs(instItem).intSize
				End If
			Next 
		Next 

		' Returns before the label, so a successful run never reaches the error path.
		Return 0
' Reached only through On Error. No error details are kept or passed back.
ErrorHandler: 
		Return -1
	End Function
End Module
