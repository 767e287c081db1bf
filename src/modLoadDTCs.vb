' Fills a caller-supplied Microsoft.VisualBasic.Collection with a fixed table. Each diagnostic
' trouble code string is the key, and a consecutive Integer from 0 to 435 is the item. One routine
' does all the work as a single run of Add calls. Afterwards a caller turns a code string into its
' number with a keyed lookup. The numbering follows the order of the calls, not any order of the
' keys, and the headings between groups are comments only, with no effect at run time.
Option Strict On
Option Explicit On
''' <summary>
''' Being a Module, LoadDTCs is shared and can be called unqualified from anywhere in the project;
''' the module keeps no state of its own, so the only copy of the table is the collection the caller
''' passes in.
''' </summary>
Module modLoadDTCs

    ''' <summary>
    ''' DTCs must already refer to a Collection, since with Nothing the first Add raises a
    ''' NullReferenceException. The routine only adds to that object and never reassigns the
    ''' variable, so the caller's reference still points to the same instance afterwards. Keys must
    ''' be unique within a Collection, so calling this twice on one instance throws an
    ''' ArgumentException at the first Add and leaves the earlier entries in place.
    ''' </summary>
    Public Sub LoadDTCs(ByRef DTCs As Collection)

        ' Add the DTCs in order of decimal value, starting with the
        ' lowest number.

        'For Step Motor Theft System
        DTCs.Add(0, "360609")
        ' Add takes the item first and the key second, so the Integer is the stored value and the
        ' code string is the lookup key. Under Option Strict the Integer widens to Object here
        ' without a cast, but reading it back needs one: CInt(DTCs("360619")) gives 1.
        DTCs.Add(1, "360619")
        ' Collection keys compare without regard to case, so looking up "9f1309" finds this same
        ' entry and returns 2.
        DTCs.Add(2, "9F1309")
        DTCs.Add(3, "9F1319")
        ' Keys are text even where they look numeric, so leading zeros count: "070719" is the key
        ' here, and a lookup with "70719" would not find it.
        DTCs.Add(4, "070719")
        DTCs.Add(5, "311609")
        DTCs.Add(6, "311619")
        DTCs.Add(7, "321619")
        DTCs.Add(8, "331619")
        DTCs.Add(9, "580009")
        DTCs.Add(10, "580019")

        'For On Guard Body Controllers
        DTCs.Add(11, "0F0209")
        ' Values rise by one across every heading even when a heading repeats. On Guard Body
        ' Controllers, for example, covers 11 to 15 and later 24, 33 to 38, 44 to 52, 64 to 71, 76
        ' to 78 and 93 to 94. A range of values therefore does not map to a single heading.
        DTCs.Add(12, "00E009")
        DTCs.Add(13, "01E009")
        DTCs.Add(14, "02E009")
        DTCs.Add(15, "460019")

        'For Air Bag System Controller (SRS)
        DTCs.Add(16, "610619")

        'For Speed Control Vehicle Interface
        DTCs.Add(17, "540019")
        ' The keys are not added in sorted order: "590219" gets 22 and then "560019", which sorts
        ' lower, gets 23. The value reflects call order only, and sorting the keys would give a
        ' different numbering.
        DTCs.Add(18, "540219")
        DTCs.Add(19, "550219")
        DTCs.Add(20, "560219")
        DTCs.Add(21, "570219")
        DTCs.Add(22, "590219")
        DTCs.Add(23, "560019")

        'For On Guard Body Controllers
        DTCs.Add(24, "0F0219")

        'For Brake Control Indicator Vehicle Interface
        DTCs.Add(25, "E61509")
        ' Because items are appended to an empty collection, each item is its 1-based position
        ' minus one. DTCs(27) with an Integer index is positional and returns the item at position
        ' 27, which is 26, the value stored under "401819".
        DTCs.Add(26, "401819")
        DTCs.Add(27, "E61519")
        DTCs.Add(28, "610409")
        DTCs.Add(29, "330219")
        DTCs.Add(30, "610419")
        DTCs.Add(31, "090219")
        DTCs.Add(32, "DB0419")

        'For On Guard Body Controllers
        DTCs.Add(33, "880309")
        DTCs.Add(34, "880319")
        DTCs.Add(35, "8B0319")
        DTCs.Add(36, "8C0319")
        DTCs.Add(37, "890319")
        DTCs.Add(38, "8A0319")

        'For Continuous Vehicle Interface
        DTCs.Add(39, "670B09")
        DTCs.Add(40, "670B19")
        DTCs.Add(41, "660B19")
        DTCs.Add(42, "650B19")
        DTCs.Add(43, "690B19")

        'For On Guard Body Controllers
        DTCs.Add(44, "BC0009")
        DTCs.Add(45, "BC0019")
        DTCs.Add(46, "200219")
        DTCs.Add(47, "010209")
        DTCs.Add(48, "010219")
        DTCs.Add(49, "000219")
        DTCs.Add(50, "BE0019")
        DTCs.Add(51, "2F0209")
        DTCs.Add(52, "5B0019")

        'For Park Brake Vehicle Interface
        DTCs.Add(53, "04E009")
        ' Looking up a key that is not in the table raises an ArgumentException. Code that may
        ' receive an unknown code can test DTCs.Contains(key) first and get a Boolean instead.
        DTCs.Add(54, "04E019")
        DTCs.Add(55, "05E019")
        DTCs.Add(56, "06E019")
        DTCs.Add(57, "07E019")
        DTCs.Add(58, "080209")
        DTCs.Add(59, "080219")
        DTCs.Add(60, "B30619")
        DTCs.Add(61, "08E009")
        DTCs.Add(62, "08E019")
        DTCs.Add(63, "0AE019")

        'For On Guard Body Controllers
        DTCs.Add(64, "300209")
        DTCs.Add(65, "BF0019")
        DTCs.Add(66, "300219")
        DTCs.Add(67, "3E0219")
        DTCs.Add(68, "3B0B19")
        DTCs.Add(69, "3C0B19")
        DTCs.Add(70, "2C0209")
        DTCs.Add(71, "2C0219")

        ' COMMUNICATION MODULE (AN AFTERMARKET MODULE)
        DTCs.Add(72, "0CE009")
        DTCs.Add(73, "0CE019")
        DTCs.Add(74, "0DE009")
        DTCs.Add(75, "0DE019")

        'For On Guard Body Controllers
        DTCs.Add(76, "570609")
        DTCs.Add(77, "570619")
        DTCs.Add(78, "580619")

        'For On Guard Dual Battery Controllers
        DTCs.Add(79, "BF0319")
        ' If a key already added earlier in this routine were added again, the run would stop at
        ' that call with an ArgumentException, and every entry after it would be missing from the
        ' table.
        DTCs.Add(80, "C00319")
        DTCs.Add(81, "C10319")
        DTCs.Add(82, "C30319")
        DTCs.Add(83, "C20319")
        DTCs.Add(84, "C40319")

        'For Park Brake Vehicle Interface
        DTCs.Add(85, "180719")
        DTCs.Add(86, "1A0719")
        DTCs.Add(87, "190719")
        DTCs.Add(88, "1B0719")
        DTCs.Add(89, "100709")
        DTCs.Add(90, "0F0719")
        DTCs.Add(91, "130719")
        DTCs.Add(92, "100719")

        'For On Guard Body Controllers
        DTCs.Add(93, "ED0019")
        DTCs.Add(94, "950319")

        'For Park Brake Vehicle Interface
        DTCs.Add(95, "0EE009")
        DTCs.Add(96, "0EE019")
        DTCs.Add(97, "0FE019")
        DTCs.Add(98, "10E019")
        DTCs.Add(99, "11E019")

        'For Continuous Vehicle Interface
        DTCs.Add(100, "12E019")
        ' For Each over the collection yields the items in insertion order, that is the Integers
        ' 0, 1, 2 and so on, not the keys; the Collection gives no way to read a key back from an
        ' item or a position.
        DTCs.Add(101, "13E019")
        DTCs.Add(102, "14E019")
        DTCs.Add(103, "15E019")

        'For Brake Control Indicator Vehicle Interface
        DTCs.Add(104, "16E009")
        DTCs.Add(105, "16E019")
        DTCs.Add(106, "17E019")
        DTCs.Add(107, "18E019")
        DTCs.Add(108, "19E019")
        DTCs.Add(109, "1AE019")
        DTCs.Add(110, "1BE019")
        DTCs.Add(111, "1CE019")
        DTCs.Add(112, "1DE019")

        'For Park Brake Vehicle Interface
        DTCs.Add(113, "1EE009")
        DTCs.Add(114, "1EE019")
        DTCs.Add(115, "1FE019")
        DTCs.Add(116, "20E019")
        DTCs.Add(117, "21E019")

        'For Continuous Vehicle Interface
        DTCs.Add(118, "22E019")
        DTCs.Add(119, "23E019")
        DTCs.Add(120, "24E019")
        DTCs.Add(121, "25E019")

        'For Speed Control Vehicle Interface
        DTCs.Add(122, "26E009")
        DTCs.Add(123, "26E019")
        DTCs.Add(124, "27E019")

        'For All Vehicle Interfaces
        DTCs.Add(125, "28E019")
        DTCs.Add(126, "29E019")
        DTCs.Add(127, "2AE019")
        DTCs.Add(128, "2BE019")
        DTCs.Add(129, "2CE019")
        DTCs.Add(130, "2DE019")

        'For Speed Control Vehicle Interface
        DTCs.Add(131, "2EE009")
        DTCs.Add(132, "2EE019")
        DTCs.Add(133, "2FE019")
        DTCs.Add(134, "30E019")
        DTCs.Add(135, "31E019")
        DTCs.Add(136, "32E019")
        DTCs.Add(137, "33E019")
        DTCs.Add(138, "34E019")
        DTCs.Add(139, "35E019")

        'For All Vehicle Interfaces
        DTCs.Add(140, "36E009")
        DTCs.Add(141, "36E019")

        'For Backup Camera Vehicle Interface
        DTCs.Add(142, "37E019")
        DTCs.Add(143, "38E019")

        'For Body Control Module (BCM)
        DTCs.Add(144, "39E019")

        'For Continuous Vehicle Interface
        DTCs.Add(145, "3AE019")

        'For Speed Control Vehicle Interface
        DTCs.Add(146, "3BE019")
        DTCs.Add(147, "3CE019")
        DTCs.Add(148, "3DE019")

        'For All Vehicle Interfaces
        DTCs.Add(149, "3EE009")
        ' Removing an entry later, for example with DTCs.Remove("3EE019"), shifts the positions of
        ' all later entries down by one. The rule that position equals value plus one then no
        ' longer holds, although keyed lookups still return their stored values.
        DTCs.Add(150, "3EE019")

        'For Park Brake Vehicle Interface
        DTCs.Add(151, "3FE019")

        'For Brake Control Indicator Vehicle Interface
        DTCs.Add(152, "40E019")
        DTCs.Add(153, "41E019")
        DTCs.Add(154, "42E019")

        'For Park Brake Vehicle Interface
        DTCs.Add(155, "43E019")

        'For Remote Start Vehicle Interface
        DTCs.Add(156, "44E019")

        'For Wireless Communication Module
        DTCs.Add(157, "45E009")
        DTCs.Add(158, "45E019")
        DTCs.Add(159, "46E019")
        DTCs.Add(160, "47E019")
        DTCs.Add(161, "48E019")
        DTCs.Add(162, "49E019")
        DTCs.Add(163, "4AE019")
        DTCs.Add(164, "4BE019")

        'For Low Voltage Disconnect Module
        DTCs.Add(165, "4CE009")
        DTCs.Add(166, "4CE019")
        DTCs.Add(167, "4DE019")
        DTCs.Add(168, "4EE019")
        DTCs.Add(169, "4FE019")
        DTCs.Add(170, "50E019")
        DTCs.Add(171, "51E019")
        DTCs.Add(172, "52E019")

        'For Aux Relay Control Module
        DTCs.Add(173, "53E009")
        DTCs.Add(174, "53E019")
        DTCs.Add(175, "54E019")
        DTCs.Add(176, "55E019")
        DTCs.Add(177, "56E019")
        DTCs.Add(178, "57E019")
        DTCs.Add(179, "58E019")
        DTCs.Add(180, "59E019")

        'For Lock Control Module
        DTCs.Add(181, "5AE009")
        DTCs.Add(182, "5AE019")
        DTCs.Add(183, "5BE019")
        DTCs.Add(184, "5CE019")
        DTCs.Add(185, "5DE019")
        DTCs.Add(186, "5EE019")
        DTCs.Add(187, "5FE019")
        DTCs.Add(188, "60E019")

        'For High Voltage Disconnect Module
        DTCs.Add(189, "61E009")
        DTCs.Add(190, "61E019")
        DTCs.Add(191, "62E019")
        DTCs.Add(192, "63E019")
        DTCs.Add(193, "64E019")
        DTCs.Add(194, "65E019")
        DTCs.Add(195, "66E019")
        DTCs.Add(196, "67E019")

        'For Remote Start Vehicle Interface
        DTCs.Add(197, "68E009")
        DTCs.Add(198, "68E019")
        DTCs.Add(199, "69E019")
        DTCs.Add(200, "6AE019")
        DTCs.Add(201, "6BE019")
        DTCs.Add(202, "6CE019")
        DTCs.Add(203, "6DE019")
        DTCs.Add(204, "6EE019")
        DTCs.Add(205, "6FE019")
        DTCs.Add(206, "70E019")
        DTCs.Add(207, "71E019")

        'For Brake Control Indicator Vehicle Interface
        DTCs.Add(208, "0B0209")
        DTCs.Add(209, "0B0219")

        'For Audible Chirp Module (ACM)
        DTCs.Add(210, "72E005")

        'For Constant Current Driver (CCD)
        DTCs.Add(211, "73E005")

        'For Illuminated Entry Control Switches (IECS)
        DTCs.Add(212, "74E012")

        'For Door Ajar Detector Switches (DADS)
        DTCs.Add(213, "75E012")

        'For Immobilizer Module
        DTCs.Add(214, "6CE712")

        'For Lock Control Module
        DTCs.Add(215, "84E312")
        DTCs.Add(216, "85E312")
        DTCs.Add(217, "86E312")

        'For Inputs
        DTCs.Add(218, "78E513")
        ' None of these calls passes the Before or After arguments of Add, so each entry goes to
        ' the end of the collection, which is what keeps positions and values in step.
        DTCs.Add(219, "79E513")
        DTCs.Add(220, "7AE513")
        DTCs.Add(221, "7BE513")
        DTCs.Add(222, "7CE513")
        DTCs.Add(223, "7DE513")
        DTCs.Add(224, "7EE513")
        DTCs.Add(225, "7FE514")
        DTCs.Add(226, "80E514")
        DTCs.Add(227, "81E513")
        DTCs.Add(228, "82E513")
        DTCs.Add(229, "83E513")
        DTCs.Add(230, "84E513")
        DTCs.Add(231, "85E513")
        DTCs.Add(232, "86E513")
        DTCs.Add(233, "87E513")
        DTCs.Add(234, "88E513")
        DTCs.Add(235, "89E513")
        DTCs.Add(236, "8AE513")
        DTCs.Add(237, "8BE513")
        DTCs.Add(238, "8CE513")
        DTCs.Add(239, "8DE513")
        DTCs.Add(240, "8EE513")
        DTCs.Add(241, "8FE513")
        DTCs.Add(242, "90E513")
        DTCs.Add(243, "91E513")
        DTCs.Add(244, "92E513")
        DTCs.Add(245, "93E513")
        DTCs.Add(246, "94E513")
        DTCs.Add(247, "95E513")
        DTCs.Add(248, "96E513")
        DTCs.Add(249, "97E513")
        DTCs.Add(250, "98E513")
        DTCs.Add(251, "99E513")
        DTCs.Add(252, "9AE513")
        DTCs.Add(253, "9BE513")
        DTCs.Add(254, "9CE513")
        DTCs.Add(255, "9DE513")
        DTCs.Add(256, "9EE513")
        DTCs.Add(257, "9FE513")
        DTCs.Add(258, "A0E513")
        DTCs.Add(259, "A1E513")
        DTCs.Add(260, "A2E513")
        DTCs.Add(261, "A3E513")
        DTCs.Add(262, "A4E513")
        DTCs.Add(263, "A5E513")
        DTCs.Add(264, "A6E513")
        DTCs.Add(265, "A7E513")
        DTCs.Add(266, "A8E513")

        'For Voltages
        DTCs.Add(267, "A9E531")
        DTCs.Add(268, "AAE531")
        DTCs.Add(269, "ABE531")
        DTCs.Add(270, "ACE531")
        DTCs.Add(271, "ADE531")
        DTCs.Add(272, "AEE531")
        DTCs.Add(273, "AFE531")
        DTCs.Add(274, "B0E531")
        DTCs.Add(275, "B1E531")
        DTCs.Add(276, "B2E531")
        DTCs.Add(277, "B3E531")

        'For Final Outputs
        DTCs.Add(278, "B4E513")
        DTCs.Add(279, "B5E513")
        DTCs.Add(280, "B6E504")
        DTCs.Add(281, "B7E503")
        DTCs.Add(282, "B8E500")
        DTCs.Add(283, "B9E501")
        DTCs.Add(284, "BAE504")
        DTCs.Add(285, "BBE503")
        DTCs.Add(286, "BCE504")
        DTCs.Add(287, "BDE503")
        DTCs.Add(288, "BEE504")
        DTCs.Add(289, "BFE503")
        DTCs.Add(290, "C0E504")
        DTCs.Add(291, "C1E503")
        DTCs.Add(292, "C2E504")
        DTCs.Add(293, "C3E503")
        DTCs.Add(294, "C4E504")
        DTCs.Add(295, "C5E503")
        DTCs.Add(296, "C6E504")
        DTCs.Add(297, "C7E503")
        DTCs.Add(298, "C8E504")
        DTCs.Add(299, "C9E503")
        DTCs.Add(300, "CAE504")
        DTCs.Add(301, "CBE503")
        DTCs.Add(302, "CCE504")
        DTCs.Add(303, "CDE503")
        DTCs.Add(304, "CEE504")
        DTCs.Add(305, "CFE503")
        DTCs.Add(306, "D0E504")
        DTCs.Add(307, "D1E503")
        DTCs.Add(308, "D2E504")
        DTCs.Add(309, "D3E503")
        DTCs.Add(310, "D4E504")
        DTCs.Add(311, "D5E503")
        DTCs.Add(312, "D6E504")
        DTCs.Add(313, "D7E503")
        DTCs.Add(314, "D8E504")
        DTCs.Add(315, "D9E503")
        DTCs.Add(316, "DAE504")
        DTCs.Add(317, "DBE503")
        DTCs.Add(318, "DCE504")
        DTCs.Add(319, "DDE503")
        DTCs.Add(320, "DEE504")
        DTCs.Add(321, "DFE503")
        DTCs.Add(322, "E0E504")
        DTCs.Add(323, "E1E503")
        DTCs.Add(324, "E2E504")
        DTCs.Add(325, "E3E503")
        DTCs.Add(326, "E4E504")
        DTCs.Add(327, "E5E503")
        DTCs.Add(328, "E6E504")
        DTCs.Add(329, "E7E503")
        DTCs.Add(330, "E8E504")
        DTCs.Add(331, "E9E503")
        DTCs.Add(332, "EAE504")
        DTCs.Add(333, "EBE503")
        DTCs.Add(334, "ECE504")
        DTCs.Add(335, "EDE503")
        DTCs.Add(336, "EEE504")
        DTCs.Add(337, "EFE503")
        DTCs.Add(338, "F0E504")
        DTCs.Add(339, "F1E503")

        'For Inputs
        DTCs.Add(340, "F2E512")
        DTCs.Add(341, "F3E513")
        DTCs.Add(342, "F4E513")
        DTCs.Add(343, "F5E513")
        DTCs.Add(344, "F6E513")
        DTCs.Add(345, "F7E513")
        DTCs.Add(346, "F8E513")
        DTCs.Add(347, "F9E513")
        DTCs.Add(348, "FAE513")
        DTCs.Add(349, "FBE513")
        DTCs.Add(350, "FCE513")
        DTCs.Add(351, "FDE513")

        'For Inputs
        DTCs.Add(352, "FEE512")
        ' The values run on from 351 under the previous For Inputs heading to 352 just above
        ' without a gap; two headings with the same text side by side change nothing, since only
        ' the Add calls shape the table.
        DTCs.Add(353, "FFE512")
        DTCs.Add(354, "00E612")
        DTCs.Add(355, "01E612")
        DTCs.Add(356, "02E612")
        DTCs.Add(357, "03E612")
        DTCs.Add(358, "04E612")
        DTCs.Add(359, "05E612")
        DTCs.Add(360, "06E612")
        DTCs.Add(361, "07E612")
        DTCs.Add(362, "08E612")
        DTCs.Add(363, "09E612")
        DTCs.Add(364, "0AE612")
        DTCs.Add(365, "0BE612")
        DTCs.Add(366, "0CE612")
        DTCs.Add(367, "0DE612")
        DTCs.Add(368, "0EE612")
        DTCs.Add(369, "0FE612")
        DTCs.Add(370, "10E612")
        DTCs.Add(371, "11E612")
        DTCs.Add(372, "12E612")

        'For Voltages
        DTCs.Add(373, "13E613")

        'For Final Outputs
        DTCs.Add(374, "14E607")
        DTCs.Add(375, "15E607")
        DTCs.Add(376, "16E607")
        DTCs.Add(377, "17E607")
        DTCs.Add(378, "18E607")
        DTCs.Add(379, "19E607")
        DTCs.Add(380, "1AE607")
        DTCs.Add(381, "1BE607")

        'For Voltages
        DTCs.Add(382, "1CE613")

        'OTHER Modules (NOT Printed)
        DTCs.Add(383, "E00609")
        ' These entries are stored exactly like the others; nothing in the code sets them apart
        ' from the rest, so DTCs("E00619") returns 384 like any other keyed lookup.
        DTCs.Add(384, "E00619")
        DTCs.Add(385, "03E009")
        DTCs.Add(386, "03E019")
        DTCs.Add(387, "310219")
        DTCs.Add(388, "320219")
        DTCs.Add(389, "3A1019")
        DTCs.Add(390, "2F0219")
        DTCs.Add(391, "B40619")
        DTCs.Add(392, "B50619")
        DTCs.Add(393, "09E019")
        DTCs.Add(394, "0BE019")
        DTCs.Add(395, "3C0B09")

        'For Backup Camera Vehicle Interface
        DTCs.Add(396, "BF0309")
        DTCs.Add(397, "180709")
        DTCs.Add(398, "950309")

        'For Inputs
        DTCs.Add(399, "76E012")
        DTCs.Add(400, "77E012")

        'For Brake Control Indicator Vehicle Interface
        DTCs.Add(401, "90E112")
        DTCs.Add(402, "91E112")
        DTCs.Add(403, "92E112")
        DTCs.Add(404, "93E112")
        DTCs.Add(405, "94E112")
        DTCs.Add(406, "95E112")
        DTCs.Add(407, "96E112")

        'For Voltages
        DTCs.Add(408, "97E113")

        '************************************************************
        'J2012 SAE Standard
        'MISSING Generic Diagnostic Trouble Code (DTCs)-CORRECTED

        DTCs.Add(409, "0219")

        'For ODBII
        DTCs.Add(410, "110719")
        ' The entry above uses the four-character key "0219", and it must be looked up with a
        ' String. DTCs(219) with an Integer is positional and returns 218, the item stored under
        ' "78E513", not 409.
        DTCs.Add(411, "76E009")
        DTCs.Add(412, "77E009")
        DTCs.Add(413, "78E019")
        DTCs.Add(414, "79E019")
        DTCs.Add(415, "7AE008")
        DTCs.Add(416, "7BE008")
        DTCs.Add(417, "7CE008")
        DTCs.Add(418, "7DE019")
        DTCs.Add(419, "7EE019")
        DTCs.Add(420, "7FE019")
        DTCs.Add(421, "80E019")
        DTCs.Add(422, "81E019")
        DTCs.Add(423, "82E019")
        DTCs.Add(424, "83E008")
        DTCs.Add(425, "84E008")
        DTCs.Add(426, "85E019")
        DTCs.Add(427, "86E008")
        DTCs.Add(428, "98E112")
        DTCs.Add(429, "99E112")

        'For Lock Control Module
        DTCs.Add(430, "9AE112")
        DTCs.Add(431, "87E312")
        DTCs.Add(432, "88E312")

        'MISSING U DTCs- J2012
        DTCs.Add(433, "0700100")
        ' Keys here have seven characters, and "0219" has four, while most others have six. A
        ' lookup must pass the exact stored text, since keys are neither padded nor trimmed. After
        ' a run on an empty collection, Count is 436 and the last value, 435, equals Count minus
        ' one. A new entry appended at the end takes 436. Inserting one in the middle would shift
        ' the value returned for every later key.
        DTCs.Add(434, "0701101")
        DTCs.Add(435, "0702102")

    End Sub

End Module
