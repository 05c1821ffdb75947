namespace Localization {
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public class StringTable {
        internal static byte[] EncodedBytes;
        internal static string[] StringCache;
        
        private static string Decode(int index, int offset, int length) {
            string value = System.Text.Encoding.UTF8.GetString(EncodedBytes, offset, length);
            StringCache[index] = value;
            return value;
        }
        
        public static string CachedText0() {
            return StringCache[0] ?? Decode(0, 0, 26);
        }
        
        public static string CachedText1() {
            return StringCache[1] ?? Decode(1, 26, 28);
        }
        
        public static string CachedText2() {
            return StringCache[2] ?? Decode(2, 54, 0);
        }
        
        public static string CachedText3() {
            return StringCache[3] ?? Decode(3, 54, 19);
        }
        
        public static string CachedText4() {
            return StringCache[4] ?? Decode(4, 73, 39);
        }
        
        public static string CachedText5() {
            return StringCache[5] ?? Decode(5, 112, 1);
        }
        
        public static string CachedText6() {
            return StringCache[6] ?? Decode(6, 113, 7);
        }
        
        public static string CachedText7() {
            return StringCache[7] ?? Decode(7, 120, 3);
        }
        
        public static string CachedText8() {
            return StringCache[8] ?? Decode(8, 123, 127);
        }
        
        public static string CachedText9() {
            return StringCache[9] ?? Decode(9, 250, 7);
        }
        
        public static string CachedText10() {
            return StringCache[10] ?? Decode(10, 257, 31);
        }
        
        public static string CachedText11() {
            return StringCache[11] ?? Decode(11, 288, 2);
        }
        
        public static string CachedText12() {
            return StringCache[12] ?? Decode(12, 290, 20);
        }
        
        public static string CachedText13() {
            return StringCache[13] ?? Decode(13, 310, 19);
        }
        
        public static string CachedText14() {
            return StringCache[14] ?? Decode(14, 329, 9);
        }
        
        public static string CachedText15() {
            return StringCache[15] ?? Decode(15, 338, 75);
        }
        
        public static string CachedText16() {
            return StringCache[16] ?? Decode(16, 413, 11);
        }
        
        public static string CachedText17() {
            return StringCache[17] ?? Decode(17, 424, 16);
        }
        
        public static string CachedText18() {
            return StringCache[18] ?? Decode(18, 440, 9);
        }
        
        public static string CachedText19() {
            return StringCache[19] ?? Decode(19, 449, 79);
        }
        
        public static string CachedText20() {
            return StringCache[20] ?? Decode(20, 528, 20);
        }
        
        public static string CachedText21() {
            return StringCache[21] ?? Decode(21, 548, 6);
        }
        
        public static string CachedText22() {
            return StringCache[22] ?? Decode(22, 554, 11);
        }
        
        public static string CachedText23() {
            return StringCache[23] ?? Decode(23, 565, 5);
        }
        
        public static string CachedText24() {
            return StringCache[24] ?? Decode(24, 570, 5);
        }
        
        public static string CachedText25() {
            return StringCache[25] ?? Decode(25, 575, 2);
        }
        
        public static string CachedText26() {
            return StringCache[26] ?? Decode(26, 577, 8);
        }
        
        public static string CachedText27() {
            return StringCache[27] ?? Decode(27, 585, 6);
        }
        
        public static string CachedText28() {
            return StringCache[28] ?? Decode(28, 591, 12);
        }
        
        public static string CachedText29() {
            return StringCache[29] ?? Decode(29, 603, 77);
        }
        
        public static string CachedText30() {
            return StringCache[30] ?? Decode(30, 680, 9);
        }
        
        public static string CachedText31() {
            return StringCache[31] ?? Decode(31, 689, 25);
        }
        
        public static string CachedText32() {
            return StringCache[32] ?? Decode(32, 714, 12);
        }
        
        public static string CachedText33() {
            return StringCache[33] ?? Decode(33, 726, 164);
        }
        
        public static string CachedText34() {
            return StringCache[34] ?? Decode(34, 890, 9);
        }
        
        public static string CachedText35() {
            return StringCache[35] ?? Decode(35, 899, 26);
        }
        
        public static string CachedText36() {
            return StringCache[36] ?? Decode(36, 925, 6);
        }
        
        public static string CachedText37() {
            return StringCache[37] ?? Decode(37, 931, 11);
        }
        
        public static string CachedText38() {
            return StringCache[38] ?? Decode(38, 942, 16);
        }
        
        public static string CachedText39() {
            return StringCache[39] ?? Decode(39, 958, 139);
        }
        
        public static string CachedText40() {
            return StringCache[40] ?? Decode(40, 1097, 10);
        }
        
        public static string CachedText41() {
            return StringCache[41] ?? Decode(41, 1107, 23);
        }
        
        public static string CachedText42() {
            return StringCache[42] ?? Decode(42, 1130, 10);
        }
        
        public static string CachedText43() {
            return StringCache[43] ?? Decode(43, 1140, 31);
        }
        
        public static string CachedText44() {
            return StringCache[44] ?? Decode(44, 1171, 9);
        }
        
        public static string CachedText45() {
            return StringCache[45] ?? Decode(45, 1180, 16);
        }
        
        public static string CachedText46() {
            return StringCache[46] ?? Decode(46, 1196, 9);
        }
        
        public static string CachedText47() {
            return StringCache[47] ?? Decode(47, 1205, 18);
        }
        
        public static string CachedText48() {
            return StringCache[48] ?? Decode(48, 1223, 3);
        }
        
        public static string CachedText49() {
            return StringCache[49] ?? Decode(49, 1226, 4);
        }
        
        public static string CachedText50() {
            return StringCache[50] ?? Decode(50, 1230, 5);
        }
        
        public static string CachedText51() {
            return StringCache[51] ?? Decode(51, 1235, 6);
        }

        public static string CachedText52() {
            return StringCache[52] ?? Decode(52, 1241, 7);
        }

        public static string CachedText53() {
            return StringCache[53] ?? Decode(53, 1248, 11);
        }

        public static string CachedText54() {
            return StringCache[54] ?? Decode(54, 1259, 15);
        }

        public static string CachedText55() {
            return StringCache[55] ?? Decode(55, 1274, 12);
        }

        public static string CachedText56() {
            return StringCache[56] ?? Decode(56, 1286, 6);
        }

        public static string CachedText57() {
            return StringCache[57] ?? Decode(57, 1292, 51);
        }

        public static string CachedText58() {
            return StringCache[58] ?? Decode(58, 1343, 6);
        }

        public static string CachedText59() {
            return StringCache[59] ?? Decode(59, 1349, 16);
        }

        public static string CachedText60() {
            return StringCache[60] ?? Decode(60, 1365, 21);
        }

        public static string CachedText61() {
            return StringCache[61] ?? Decode(61, 1386, 25);
        }

        public static string CachedText62() {
            return StringCache[62] ?? Decode(62, 1411, 9);
        }

        public static string CachedText63() {
            return StringCache[63] ?? Decode(63, 1420, 13);
        }

        public static string CachedText64() {
            return StringCache[64] ?? Decode(64, 1433, 22);
        }

        public static string CachedText65() {
            return StringCache[65] ?? Decode(65, 1455, 15);
        }

        public static string CachedText66() {
            return StringCache[66] ?? Decode(66, 1470, 16);
        }

        public static string CachedText67() {
            return StringCache[67] ?? Decode(67, 1486, 13);
        }

        public static string CachedText68() {
            return StringCache[68] ?? Decode(68, 1499, 15);
        }

        public static string CachedText69() {
            return StringCache[69] ?? Decode(69, 1514, 15);
        }

        public static string CachedText70() {
            return StringCache[70] ?? Decode(70, 1529, 28);
        }

        public static string CachedText71() {
            return StringCache[71] ?? Decode(71, 1557, 18);
        }

        public static string CachedText72() {
            return StringCache[72] ?? Decode(72, 1575, 50);
        }

        public static string CachedText73() {
            return StringCache[73] ?? Decode(73, 1625, 14);
        }

        public static string CachedText74() {
            return StringCache[74] ?? Decode(74, 1639, 7);
        }

        public static string CachedText266() {
            return StringCache[75] ?? Decode(75, 1646, 3);
        }

        public static string CachedText243() {
            return StringCache[76] ?? Decode(76, 1649, 3);
        }

        public static string CachedText244() {
            return StringCache[77] ?? Decode(77, 1652, 6);
        }

        public static string CachedText245() {
            return StringCache[78] ?? Decode(78, 1658, 11);
        }

        public static string CachedText246() {
            return StringCache[79] ?? Decode(79, 1669, 3);
        }

        public static string CachedText247() {
            return StringCache[80] ?? Decode(80, 1672, 28);
        }

        public static string CachedText248() {
            return StringCache[81] ?? Decode(81, 1700, 15);
        }

        public static string CachedText249() {
            return StringCache[82] ?? Decode(82, 1715, 18);
        }

        public static string CachedText250() {
            return StringCache[83] ?? Decode(83, 1733, 37);
        }

        public static string CachedText251() {
            return StringCache[84] ?? Decode(84, 1770, 21);
        }

        public static string CachedText252() {
            return StringCache[85] ?? Decode(85, 1791, 7);
        }

        public static string CachedText253() {
            return StringCache[86] ?? Decode(86, 1798, 19);
        }

        public static string CachedText254() {
            return StringCache[87] ?? Decode(87, 1817, 16);
        }

        public static string CachedText255() {
            return StringCache[88] ?? Decode(88, 1833, 46);
        }

        public static string CachedText256() {
            return StringCache[89] ?? Decode(89, 1879, 21);
        }

        public static string CachedText257() {
            return StringCache[90] ?? Decode(90, 1900, 37);
        }

        public static string CachedText258() {
            return StringCache[91] ?? Decode(91, 1937, 24);
        }

        public static string CachedText259() {
            return StringCache[92] ?? Decode(92, 1961, 39);
        }

        public static string CachedText260() {
            return StringCache[93] ?? Decode(93, 2000, 20);
        }

        public static string CachedText261() {
            return StringCache[94] ?? Decode(94, 2020, 9);
        }

        public static string CachedText262() {
            return StringCache[95] ?? Decode(95, 2029, 63);
        }

        public static string CachedText263() {
            return StringCache[96] ?? Decode(96, 2092, 6);
        }

        public static string CachedText264() {
            return StringCache[97] ?? Decode(97, 2098, 11);
        }

        public static string CachedText265() {
            return StringCache[98] ?? Decode(98, 2109, 59);
        }

        public static string CachedText78() {
            return StringCache[99] ?? Decode(99, 2168, 13);
        }

        public static string CachedText79() {
            return StringCache[100] ?? Decode(100, 2181, 20);
        }

        public static string CachedText80() {
            return StringCache[101] ?? Decode(101, 2201, 7);
        }

        public static string CachedText81() {
            return StringCache[102] ?? Decode(102, 2208, 30);
        }

        public static string CachedText82() {
            return StringCache[103] ?? Decode(103, 2238, 49);
        }

        public static string CachedText83() {
            return StringCache[104] ?? Decode(104, 2287, 1);
        }

        public static string CachedText76() {
            return StringCache[105] ?? Decode(105, 2288, 12);
        }

        public static string CachedText84() {
            return StringCache[106] ?? Decode(106, 2300, 88);
        }

        public static string CachedText85() {
            return StringCache[107] ?? Decode(107, 2388, 41);
        }

        public static string CachedText86() {
            return StringCache[108] ?? Decode(108, 2429, 33);
        }

        public static string CachedText87() {
            return StringCache[109] ?? Decode(109, 2462, 32);
        }

        public static string CachedText88() {
            return StringCache[110] ?? Decode(110, 2494, 26);
        }

        public static string CachedText89() {
            return StringCache[111] ?? Decode(111, 2520, 87);
        }

        public static string CachedText90() {
            return StringCache[112] ?? Decode(112, 2607, 22);
        }

        public static string CachedText91() {
            return StringCache[113] ?? Decode(113, 2629, 17);
        }

        public static string CachedText92() {
            return StringCache[114] ?? Decode(114, 2646, 4);
        }

        public static string CachedText93() {
            return StringCache[115] ?? Decode(115, 2650, 1);
        }

        public static string CachedText94() {
            return StringCache[116] ?? Decode(116, 2651, 31);
        }

        public static string CachedText95() {
            return StringCache[117] ?? Decode(117, 2682, 46);
        }

        public static string CachedText96() {
            return StringCache[118] ?? Decode(118, 2728, 19);
        }

        public static string CachedText97() {
            return StringCache[119] ?? Decode(119, 2747, 5);
        }

        public static string CachedText98() {
            return StringCache[120] ?? Decode(120, 2752, 21);
        }

        public static string CachedText99() {
            return StringCache[121] ?? Decode(121, 2773, 16);
        }

        public static string CachedText100() {
            return StringCache[122] ?? Decode(122, 2789, 7);
        }

        public static string CachedText101() {
            return StringCache[123] ?? Decode(123, 2796, 1);
        }

        public static string CachedText102() {
            return StringCache[124] ?? Decode(124, 2797, 4);
        }

        public static string CachedText103() {
            return StringCache[125] ?? Decode(125, 2801, 9);
        }

        public static string CachedText104() {
            return StringCache[126] ?? Decode(126, 2810, 1);
        }

        public static string CachedText105() {
            return StringCache[127] ?? Decode(127, 2811, 12);
        }

        public static string CachedText106() {
            return StringCache[128] ?? Decode(128, 2823, 10);
        }

        public static string CachedText107() {
            return StringCache[129] ?? Decode(129, 2833, 1);
        }

        public static string CachedText108() {
            return StringCache[130] ?? Decode(130, 2834, 21);
        }

        public static string CachedText109() {
            return StringCache[131] ?? Decode(131, 2855, 26);
        }

        public static string CachedText110() {
            return StringCache[132] ?? Decode(132, 2881, 17);
        }

        public static string CachedText111() {
            return StringCache[133] ?? Decode(133, 2898, 16);
        }

        public static string CachedText112() {
            return StringCache[134] ?? Decode(134, 2914, 25);
        }

        public static string CachedText113() {
            return StringCache[135] ?? Decode(135, 2939, 6);
        }

        public static string CachedText114() {
            return StringCache[136] ?? Decode(136, 2945, 7);
        }

        public static string CachedText115() {
            return StringCache[137] ?? Decode(137, 2952, 10);
        }

        public static string CachedText116() {
            return StringCache[138] ?? Decode(138, 2962, 150);
        }

        public static string CachedText117() {
            return StringCache[139] ?? Decode(139, 3112, 76);
        }

        public static string CachedText118() {
            return StringCache[140] ?? Decode(140, 3188, 98);
        }

        public static string CachedText77() {
            return StringCache[141] ?? Decode(141, 3286, 8);
        }

        public static string CachedText119() {
            return StringCache[142] ?? Decode(142, 3294, 77);
        }

        public static string CachedText120() {
            return StringCache[143] ?? Decode(143, 3371, 11);
        }

        public static string CachedText121() {
            return StringCache[144] ?? Decode(144, 3382, 8);
        }

        public static string CachedText122() {
            return StringCache[145] ?? Decode(145, 3390, 21);
        }

        public static string CachedText123() {
            return StringCache[146] ?? Decode(146, 3411, 1);
        }

        public static string CachedText124() {
            return StringCache[147] ?? Decode(147, 3412, 1);
        }

        public static string CachedText125() {
            return StringCache[148] ?? Decode(148, 3413, 13);
        }

        public static string CachedText126() {
            return StringCache[149] ?? Decode(149, 3426, 12);
        }

        public static string CachedText127() {
            return StringCache[150] ?? Decode(150, 3438, 50);
        }

        public static string CachedText128() {
            return StringCache[151] ?? Decode(151, 3488, 10);
        }

        public static string CachedText129() {
            return StringCache[152] ?? Decode(152, 3498, 168);
        }

        public static string CachedText130() {
            return StringCache[153] ?? Decode(153, 3666, 7);
        }

        public static string CachedText131() {
            return StringCache[154] ?? Decode(154, 3673, 71);
        }

        public static string CachedText132() {
            return StringCache[155] ?? Decode(155, 3744, 12);
        }

        public static string CachedText133() {
            return StringCache[156] ?? Decode(156, 3756, 1);
        }

        public static string CachedText134() {
            return StringCache[157] ?? Decode(157, 3757, 28);
        }

        public static string CachedText135() {
            return StringCache[158] ?? Decode(158, 3785, 6);
        }

        public static string CachedText136() {
            return StringCache[159] ?? Decode(159, 3791, 6);
        }

        public static string CachedText137() {
            return StringCache[160] ?? Decode(160, 3797, 4);
        }

        public static string CachedText138() {
            return StringCache[161] ?? Decode(161, 3801, 9);
        }

        public static string CachedText139() {
            return StringCache[162] ?? Decode(162, 3810, 28);
        }

        public static string CachedText140() {
            return StringCache[163] ?? Decode(163, 3838, 8);
        }

        public static string CachedText141() {
            return StringCache[164] ?? Decode(164, 3846, 12);
        }

        public static string CachedText142() {
            return StringCache[165] ?? Decode(165, 3858, 27);
        }

        public static string CachedText143() {
            return StringCache[166] ?? Decode(166, 3885, 9);
        }

        public static string CachedText144() {
            return StringCache[167] ?? Decode(167, 3894, 13);
        }

        public static string CachedText145() {
            return StringCache[168] ?? Decode(168, 3907, 31);
        }

        public static string CachedText146() {
            return StringCache[169] ?? Decode(169, 3938, 23);
        }

        public static string CachedText147() {
            return StringCache[170] ?? Decode(170, 3961, 22);
        }

        public static string CachedText148() {
            return StringCache[171] ?? Decode(171, 3983, 23);
        }

        public static string CachedText149() {
            return StringCache[172] ?? Decode(172, 4006, 19);
        }

        public static string CachedText150() {
            return StringCache[173] ?? Decode(173, 4025, 31);
        }

        public static string CachedText151() {
            return StringCache[174] ?? Decode(174, 4056, 6);
        }

        public static string CachedText152() {
            return StringCache[175] ?? Decode(175, 4062, 26);
        }

        public static string CachedText153() {
            return StringCache[176] ?? Decode(176, 4088, 30);
        }

        public static string CachedText154() {
            return StringCache[177] ?? Decode(177, 4118, 6);
        }

        public static string CachedText155() {
            return StringCache[178] ?? Decode(178, 4124, 26);
        }

        public static string CachedText156() {
            return StringCache[179] ?? Decode(179, 4150, 36);
        }

        public static string CachedText157() {
            return StringCache[180] ?? Decode(180, 4186, 4);
        }

        public static string CachedText158() {
            return StringCache[181] ?? Decode(181, 4190, 21);
        }

        public static string CachedText159() {
            return StringCache[182] ?? Decode(182, 4211, 19);
        }

        public static string CachedText160() {
            return StringCache[183] ?? Decode(183, 4230, 25);
        }

        public static string CachedText161() {
            return StringCache[184] ?? Decode(184, 4255, 5);
        }

        public static string CachedText162() {
            return StringCache[185] ?? Decode(185, 4260, 9);
        }

        public static string CachedText163() {
            return StringCache[186] ?? Decode(186, 4269, 14);
        }

        public static string CachedText164() {
            return StringCache[187] ?? Decode(187, 4283, 3);
        }

        public static string CachedText165() {
            return StringCache[188] ?? Decode(188, 4286, 7);
        }

        public static string CachedText166() {
            return StringCache[189] ?? Decode(189, 4293, 5);
        }

        public static string CachedText167() {
            return StringCache[190] ?? Decode(190, 4298, 8);
        }

        public static string CachedText168() {
            return StringCache[191] ?? Decode(191, 4306, 22);
        }

        public static string CachedText169() {
            return StringCache[192] ?? Decode(192, 4328, 29);
        }

        public static string CachedText170() {
            return StringCache[193] ?? Decode(193, 4357, 9);
        }

        public static string CachedText171() {
            return StringCache[194] ?? Decode(194, 4366, 23);
        }

        public static string CachedText172() {
            return StringCache[195] ?? Decode(195, 4389, 57);
        }

        public static string CachedText173() {
            return StringCache[196] ?? Decode(196, 4446, 16);
        }

        public static string CachedText174() {
            return StringCache[197] ?? Decode(197, 4462, 16);
        }

        public static string CachedText175() {
            return StringCache[198] ?? Decode(198, 4478, 36);
        }

        public static string CachedText176() {
            return StringCache[199] ?? Decode(199, 4514, 6);
        }

        public static string CachedText177() {
            return StringCache[200] ?? Decode(200, 4520, 5);
        }

        public static string CachedText178() {
            return StringCache[201] ?? Decode(201, 4525, 7);
        }

        public static string CachedText179() {
            return StringCache[202] ?? Decode(202, 4532, 5);
        }

        public static string CachedText180() {
            return StringCache[203] ?? Decode(203, 4537, 9);
        }

        public static string CachedText181() {
            return StringCache[204] ?? Decode(204, 4546, 7);
        }

        public static string CachedText182() {
            return StringCache[205] ?? Decode(205, 4553, 38);
        }

        public static string CachedText183() {
            return StringCache[206] ?? Decode(206, 4591, 9);
        }

        public static string CachedText184() {
            return StringCache[207] ?? Decode(207, 4600, 7);
        }

        public static string CachedText185() {
            return StringCache[208] ?? Decode(208, 4607, 38);
        }

        public static string CachedText186() {
            return StringCache[209] ?? Decode(209, 4645, 17);
        }

        public static string CachedText187() {
            return StringCache[210] ?? Decode(210, 4662, 22);
        }

        public static string CachedText188() {
            return StringCache[211] ?? Decode(211, 4684, 69);
        }

        public static string CachedText189() {
            return StringCache[212] ?? Decode(212, 4753, 8);
        }

        public static string CachedText190() {
            return StringCache[213] ?? Decode(213, 4761, 23);
        }

        public static string CachedText191() {
            return StringCache[214] ?? Decode(214, 4784, 13);
        }

        public static string CachedText192() {
            return StringCache[215] ?? Decode(215, 4797, 30);
        }

        public static string CachedText193() {
            return StringCache[216] ?? Decode(216, 4827, 15);
        }

        public static string CachedText194() {
            return StringCache[217] ?? Decode(217, 4842, 34);
        }

        public static string CachedText195() {
            return StringCache[218] ?? Decode(218, 4876, 20);
        }

        public static string CachedText196() {
            return StringCache[219] ?? Decode(219, 4896, 32);
        }

        public static string CachedText197() {
            return StringCache[220] ?? Decode(220, 4928, 50);
        }

        public static string CachedText198() {
            return StringCache[221] ?? Decode(221, 4978, 11);
        }

        public static string CachedText199() {
            return StringCache[222] ?? Decode(222, 4989, 8);
        }

        public static string CachedText200() {
            return StringCache[223] ?? Decode(223, 4997, 17);
        }

        public static string CachedText201() {
            return StringCache[224] ?? Decode(224, 5014, 6);
        }

        public static string CachedText202() {
            return StringCache[225] ?? Decode(225, 5020, 19);
        }

        public static string CachedText203() {
            return StringCache[226] ?? Decode(226, 5039, 8);
        }

        public static string CachedText204() {
            return StringCache[227] ?? Decode(227, 5047, 8);
        }

        public static string CachedText205() {
            return StringCache[228] ?? Decode(228, 5055, 8);
        }

        public static string CachedText206() {
            return StringCache[229] ?? Decode(229, 5063, 5);
        }

        public static string CachedText207() {
            return StringCache[230] ?? Decode(230, 5068, 19);
        }

        public static string CachedText208() {
            return StringCache[231] ?? Decode(231, 5087, 8);
        }

        public static string CachedText209() {
            return StringCache[232] ?? Decode(232, 5095, 8);
        }

        public static string CachedText210() {
            return StringCache[233] ?? Decode(233, 5103, 18);
        }

        public static string CachedText211() {
            return StringCache[234] ?? Decode(234, 5121, 8);
        }

        public static string CachedText212() {
            return StringCache[235] ?? Decode(235, 5129, 14);
        }

        public static string CachedText213() {
            return StringCache[236] ?? Decode(236, 5143, 7);
        }

        public static string CachedText214() {
            return StringCache[237] ?? Decode(237, 5150, 7);
        }

        public static string CachedText215() {
            return StringCache[238] ?? Decode(238, 5157, 8);
        }

        public static string CachedText216() {
            return StringCache[239] ?? Decode(239, 5165, 15);
        }

        public static string CachedText217() {
            return StringCache[240] ?? Decode(240, 5180, 16);
        }

        public static string CachedText218() {
            return StringCache[241] ?? Decode(241, 5196, 13);
        }

        public static string CachedText219() {
            return StringCache[242] ?? Decode(242, 5209, 9);
        }

        public static string CachedText220() {
            return StringCache[243] ?? Decode(243, 5218, 20);
        }

        public static string CachedText221() {
            return StringCache[244] ?? Decode(244, 5238, 6);
        }

        public static string CachedText222() {
            return StringCache[245] ?? Decode(245, 5244, 28);
        }

        public static string CachedText223() {
            return StringCache[246] ?? Decode(246, 5272, 7);
        }

        public static string CachedText224() {
            return StringCache[247] ?? Decode(247, 5279, 23);
        }

        public static string CachedText225() {
            return StringCache[248] ?? Decode(248, 5302, 7);
        }

        public static string CachedText226() {
            return StringCache[249] ?? Decode(249, 5309, 29);
        }

        public static string CachedText227() {
            return StringCache[250] ?? Decode(250, 5338, 9);
        }

        public static string CachedText228() {
            return StringCache[251] ?? Decode(251, 5347, 7);
        }

        public static string CachedText229() {
            return StringCache[252] ?? Decode(252, 5354, 19);
        }

        public static string CachedText230() {
            return StringCache[253] ?? Decode(253, 5373, 18);
        }

        public static string CachedText231() {
            return StringCache[254] ?? Decode(254, 5391, 19);
        }

        public static string CachedText232() {
            return StringCache[255] ?? Decode(255, 5410, 14);
        }

        public static string CachedText233() {
            return StringCache[256] ?? Decode(256, 5424, 16);
        }

        public static string CachedText234() {
            return StringCache[257] ?? Decode(257, 5440, 7);
        }

        public static string CachedText235() {
            return StringCache[258] ?? Decode(258, 5447, 4);
        }

        public static string CachedText236() {
            return StringCache[259] ?? Decode(259, 5451, 9);
        }

        public static string CachedText237() {
            return StringCache[260] ?? Decode(260, 5460, 6);
        }

        public static string CachedText238() {
            return StringCache[261] ?? Decode(261, 5466, 9);
        }

        public static string CachedText239() {
            return StringCache[262] ?? Decode(262, 5475, 6);
        }

        public static string CachedText240() {
            return StringCache[263] ?? Decode(263, 5481, 26);
        }

        public static string CachedText241() {
            return StringCache[264] ?? Decode(264, 5507, 26);
        }

        public static string CachedText242() {
            return StringCache[265] ?? Decode(265, 5533, 7);
        }

        public static string CachedText75() {
            return StringCache[266] ?? Decode(266, 5540, 44);
        }

        static StringTable() {
            StringCache = new string[267];
            EncodedBytes = new byte[] {
                232, 157, 159, 157, 156, 236, 158, 159, 150, 230, 151, 151, 228, 230, 147, 227, 252, 136, 129, 248, 
                140, 251, 136, 136, 156, 128, 250, 229, 244, 154, 133, 131, 186, 178, 177, 184, 200, 184, 184, 206, 
                177, 193, 194, 192, 183, 182, 188, 181, 168, 172, 161, 216, 219, 175, 174, 169, 163, 162, 208, 193, 
                254, 246, 249, 195, 159, 163, 135, 135, 137, 163, 133, 131, 138, 233, 205, 204, 203, 202, 201, 200, 
                215, 214, 213, 212, 211, 210, 209, 208, 223, 222, 221, 220, 219, 218, 217, 216, 231, 230, 229, 228, 
                227, 226, 225, 224, 239, 238, 237, 236, 235, 234, 233, 207, 208, 251, 164, 249, 136, 186, 174, 253, 
                242, 175, 240, 133, 190, 178, 244, 188, 68, 88, 92, 72, 66, 67, 73, 73, 2, 85, 69, 83, 85, 78, 75, 
                75, 26, 84, 94, 25, 116, 107, 126, 29, 112, 82, 68, 82, 94, 118, 64, 65, 79, 111, 97, 125, 46, 124, 
                121, 125, 114, 108, 114, 117, 117, 39, 113, 117, 58, 111, 119, 57, 92, 109, 117, 126, 97, 80, 81, 85, 
                54, 37, 33, 53, 5, 5, 4, 16, 64, 101, 47, 2, 12, 23, 1, 2, 18, 71, 17, 22, 90, 26, 12, 89, 23, 17, 
                26, 18, 50, 25, 4, 19, 1, 24, 6, 25, 46, 101, 43, 38, 35, 111, 42, 34, 48, 99, 45, 46, 52, 34, 100, 
                36, 41, 40, 49, 42, 42, 62, 50, 62, 55, 125, 17, 18, 23, 19, 2, 16, 248, 154, 155, 232, 155, 248, 
                159, 152, 150, 240, 230, 153, 145, 147, 243, 224, 232, 136, 141, 141, 255, 140, 136, 140, 245, 128, 
                244, 131, 130, 134, 243, 134, 187, 164, 160, 204, 246, 236, 233, 225, 162, 229, 233, 237, 227, 244, 
                173, 249, 176, 181, 224, 245, 237, 231, 217, 243, 230, 246, 226, 177, 247, 249, 180, 208, 146, 136, 
                141, 133, 206, 169, 133, 129, 135, 128, 136, 172, 170, 130, 133, 129, 159, 137, 171, 156, 159, 141, 
                159, 149, 210, 149, 159, 131, 214, 149, 152, 154, 169, 160, 187, 233, 175, 187, 184, 172, 161, 171, 
                165, 165, 230, 179, 171, 229, 151, 174, 180, 173, 183, 255, 144, 184, 179, 183, 181, 163, 165, 247, 
                189, 187, 10, 102, 71, 77, 75, 67, 12, 126, 82, 66, 67, 68, 6, 70, 74, 65, 26, 119, 89, 64, 81, 74, 
                72, 78, 18, 92, 94, 93, 79, 84, 92, 100, 127, 98, 107, 98, 93, 108, 109, 99, 97, 107, 81, 116, 111, 
                100, 111, 86, 121, 122, 118, 55, 74, 122, 100, 105, 113, 123, 81, 101, 98, 68, 77, 91, 41, 42, 28, 
                29, 61, 22, 2, 14, 88, 67, 64, 50, 31, 9, 7, 13, 8, 20, 22, 16, 4, 26, 15, 93, 19, 7, 4, 3, 31, 21, 
                1, 1, 47, 56, 104, 47, 60, 32, 33, 109, 32, 47, 47, 34, 45, 103, 32, 32, 60, 50, 54, 48, 42, 54, 51, 
                51, 114, 39, 63, 113, 51, 54, 55, 61, 138, 194, 198, 218, 203, 221, 216, 200, 198, 131, 194, 205, 201, 
                196, 207, 139, 247, 210, 219, 203, 209, 204, 211, 219, 198, 147, 227, 208, 216, 196, 148, 230, 239, 
                249, 225, 239, 226, 238, 238, 232, 238, 178, 236, 224, 228, 226, 232, 180, 180, 207, 253, 225, 234, 
                222, 238, 244, 243, 255, 243, 252, 242, 216, 223, 218, 161, 136, 133, 141, 173, 131, 131, 158, 135, 
                160, 129, 143, 133, 130, 136, 134, 146, 182, 180, 156, 159, 155, 153, 143, 179, 159, 156, 162, 147, 
                150, 134, 150, 162, 235, 174, 166, 188, 239, 174, 161, 173, 160, 171, 178, 230, 166, 176, 177, 187, 
                184, 176, 188, 186, 255, 168, 178, 242, 178, 188, 189, 246, 154, 161, 185, 94, 66, 8, 101, 75, 78, 
                72, 72, 80, 80, 0, 71, 73, 82, 74, 65, 26, 82, 86, 25, 74, 87, 89, 29, 86, 65, 81, 70, 95, 89, 83, 
                21, 110, 106, 124, 104, 108, 110, 127, 104, 101, 113, 111, 116, 118, 69, 107, 125, 43, 75, 106, 118, 
                125, 122, 111, 110, 50, 34, 48, 60, 54, 89, 123, 103, 7, 10, 4, 73, 44, 3, 3, 14, 9, 16, 3, 9, 13, 
                33, 13, 29, 56, 23, 23, 26, 21, 12, 58, 20, 10, 83, 50, 29, 25, 20, 31, 6, 112, 107, 14, 32, 54, 111, 
                174, 205, 222, 33, 50, 46, 45, 34, 42, 167, 218, 198, 120, 61, 44, 62, 43, 52, 60, 52, 35, 113, 55, 
                49, 32, 48, 216, 139, 218, 220, 192, 193, 197, 195, 197, 131, 234, 245, 228, 135, 230, 196, 206, 216, 
                208, 248, 202, 203, 249, 217, 219, 199, 144, 197, 217, 151, 213, 214, 233, 238, 248, 253, 174, 226, 
                237, 227, 247, 226, 236, 161, 229, 239, 229, 235, 253, 254, 235, 185, 235, 236, 245, 243, 245, 179, 
                209, 197, 194, 210, 208, 220, 190, 197, 200, 228, 228, 199, 174, 140, 129, 136, 149, 145, 198, 147, 
                140, 128, 218, 159, 138, 152, 137, 150, 146, 154, 210, 149, 153, 157, 147, 215, 150, 144, 172, 164, 
                186, 172, 238, 170, 162, 172, 160, 175, 169, 175, 161, 231, 176, 173, 179, 168, 248, 182, 174, 171, 
                181, 178, 188, 250, 183, 163, 185, 162, 164, 151, 69, 83, 26, 121, 92, 64, 79, 72, 81, 80, 0, 19, 6, 
                10, 4, 104, 118, 94, 89, 93, 91, 77, 28, 127, 94, 92, 83, 90, 69, 91, 85, 87, 111, 103, 58, 101, 111, 
                109, 105, 97, 48, 45, 84, 100, 126, 115, 103, 109, 84, 122, 108, 108, 108, 126, 112, 78, 125, 97, 100, 
                120, 120, 112, 81, 123, 11, 9, 4, 12, 78, 33, 13, 25, 23, 17, 1, 13, 70, 52, 11, 23, 14, 18, 22, 30, 
                94, 22, 18, 93, 6, 27, 21, 81, 37, 7, 6, 16, 43, 47, 59, 33, 43, 42, 56, 64, 72, 13, 33, 53, 51, 53, 
                37, 41, 122, 8, 55, 43, 42, 54, 50, 58, 114, 55, 53, 37, 51, 52, 32, 38, 138, 197, 221, 196, 204, 
                202, 222, 222, 130, 202, 206, 129, 210, 194, 220, 209, 201, 155, 217, 215, 218, 159, 207, 210, 192, 
                199, 144, 197, 211, 207, 192, 198, 170, 233, 241, 169, 224, 250, 225, 239, 231, 241, 160, 247, 231, 
                235, 241, 224, 233, 187, 241, 247, 237, 235, 249, 252, 246, 179, 255, 247, 182, 227, 241, 237, 158, 
                203, 158, 136, 130, 154, 137, 158, 204, 128, 136, 177, 137, 148, 141, 145, 147, 148, 150, 170, 150, 
                144, 139, 221, 176, 159, 159, 146, 157, 215, 189, 155, 185, 174, 186, 189, 238, 159, 163, 164, 172, 
                183, 163, 169, 130, 190, 170, 149, 168, 180, 168, 170, 141, 183, 179, 170, 242, 145, 188, 190, 181, 
                188, 243, 166, 10, 111, 81, 71, 79, 66, 69, 78, 2, 115, 82, 78, 86, 66, 86, 81, 83, 94, 75, 94, 76, 
                80, 73, 77, 112, 92, 72, 2, 101, 84, 85, 91, 100, 98, 102, 110, 46, 64, 124, 121, 107, 108, 110, 114, 
                97, 117, 107, 112, 106, 89, 119, 97, 42, 94, 120, 121, 123, 103, 121, 126, 120, 118, 120, 53, 41, 4, 
                4, 28, 3, 1, 31, 93, 76, 82, 80, 79, 86, 86, 84, 75, 74, 75, 73, 73, 80, 79, 76, 77, 67, 67, 94, 65, 
                70, 71, 68, 68, 122, 101, 120, 121, 126, 127, 124, 125, 114, 115, 112, 34, 36, 11, 33, 43, 61, 47, 48, 
                9, 44, 58, 63, 20, 63, 35, 51, 51, 26, 50, 58, 50, 222, 195, 248, 219, 203, 204, 192, 204, 192, 198, 
                204, 149, 239, 193, 132, 246, 210, 212, 207, 153, 247, 209, 207, 216, 192, 199, 217, 222, 216, 151, 
                228, 218, 227, 229, 252, 250, 174, 238, 226, 233, 173, 236, 242, 161, 194, 254, 234, 228, 247, 242, 
                251, 185, 206, 237, 243, 237, 247, 225, 228, 248, 243, 228, 174, 249, 139, 137, 141, 133, 221, 163, 
                137, 131, 133, 151, 136, 193, 182, 149, 129, 134, 147, 136, 145, 150, 144, 156, 148, 174, 154, 156, 
                135, 189, 147, 153, 147, 129, 162, 130, 165, 185, 171, 189, 165, 172, 174, 176, 147, 169, 169, 176, 
                228, 137, 191, 181, 191, 173, 182, 172, 252, 148, 188, 243, 153, 188, 166, 178, 166, 188, 75, 71, 91, 
                78, 92, 64, 89, 93, 96, 76, 88, 20, 105, 83, 76, 64, 72, 27, 119, 73, 74, 86, 83, 83, 65, 80, 93, 85, 
                115, 79, 68, 90, 120, 127, 76, 108, 104, 110, 121, 97, 118, 69, 111, 109, 98, 98, 118, 86, 127, 119, 
                125, 122, 106, 63, 125, 61, 116, 124, 124, 117, 115, 101, 119, 120, 14, 46, 16, 25, 1, 29, 24, 41, 7, 
                5, 1, 20, 10, 19, 55, 0, 22, 30, 27, 13, 94, 30, 92, 27, 27, 31, 21, 5, 14, 50, 12, 5, 37, 57, 60, 
                13, 43, 41, 45, 56, 46, 55, 35, 41, 3, 63, 52, 42, 40, 47, 28, 60, 56, 62, 41, 49, 38, 22, 40, 33, 57, 
                37, 32, 117, 222, 196, 136, 200, 142, 203, 201, 203, 195, 214, 204, 213, 134, 203, 203, 198, 219, 207, 
                209, 214, 208, 220, 212, 248, 214, 218, 196, 253, 217, 212, 223, 208, 238, 199, 233, 240, 235, 253, 
                255, 200, 230, 234, 244, 161, 231, 243, 240, 247, 243, 249, 237, 237, 251, 236, 188, 242, 252, 179, 
                252, 254, 245, 252, 241, 241, 202, 135, 137, 144, 139, 157, 159, 205, 149, 138, 148, 137, 137, 146, 
                144, 197, 155, 219, 143, 152, 140, 145, 149, 147, 149, 149, 130, 156, 165, 148, 149, 155, 133, 187, 
                188, 160, 161, 161, 191, 130, 178, 183, 169, 174, 168, 180, 166, 164, 191, 231, 151, 139, 151, 145, 
                143, 152, 128, 135, 157, 132, 154, 131, 157, 153, 111, 106, 108, 108, 124, 96, 126, 19, 113, 70, 76, 
                68, 69, 83, 4, 71, 86, 84, 91, 82, 77, 31, 93, 83, 86, 19, 93, 93, 83, 86, 80, 80, 120, 120, 50, 41, 
                93, 106, 96, 104, 97, 119, 32, 99, 106, 104, 103, 110, 105, 33, 56, 87, 113, 107, 116, 116, 124, 116, 
                48, 98, 115, 123, 113, 118, 30, 14, 12, 71, 78, 33, 3, 25, 10, 10, 14, 6, 70, 20, 1, 9, 31, 24, 12, 
                28, 26, 95, 21, 19, 82, 7, 24, 20, 86, 19, 6, 20, 61, 34, 38, 46, 110, 35, 37, 62, 54, 109, 3, 32, 
                40, 41, 43, 49, 122, 52, 40, 60, 48, 127, 56, 47, 51, 36, 57, 63, 49, 109, 116, 16, 216, 217, 199, 
                219, 148, 143, 226, 194, 130, 194, 195, 213, 207, 209, 193, 133, 222, 212, 219, 204, 211, 218, 210, 
                201, 156, 224, 213, 221, 211, 212, 192, 149, 235, 171, 234, 229, 225, 236, 231, 183, 162, 163, 211, 
                228, 234, 226, 231, 241, 255, 255, 184, 246, 252, 245, 249, 254, 230, 179, 249, 226, 182, 249, 251, 
                225, 202, 138, 200, 139, 130, 128, 143, 134, 194, 141, 143, 147, 198, 134, 196, 168, 150, 158, 153, 
                157, 155, 141, 220, 174, 151, 159, 149, 146, 130, 146, 144, 213, 136, 167, 167, 170, 165, 239, 130, 
                172, 175, 166, 250, 225, 149, 162, 168, 160, 185, 175, 189, 189, 254, 157, 176, 178, 177, 184, 247, 
                162, 246, 182, 167, 166, 69, 72, 65, 72, 90, 74, 72, 13, 80, 76, 87, 27, 6, 117, 75, 82, 26, 117, 87, 
                25, 95, 76, 79, 82, 81, 90, 81, 69, 83, 83, 20, 71, 101, 124, 40, 111, 97, 122, 98, 105, 44, 66, 99, 
                117, 111, 113, 97, 37, 126, 116, 123, 108, 115, 122, 114, 105, 50, 122, 99, 49, 120, 120, 96, 53, 3, 
                5, 72, 13, 28, 14, 27, 4, 12, 4, 64, 13, 15, 20, 16, 75, 63, 9, 10, 22, 12, 95, 19, 13, 23, 29, 80, 
                21, 4, 22, 3, 28, 36, 44, 114, 105, 10, 61, 45, 58, 43, 45, 39, 123, 102, 5, 40, 42, 57, 48, 120, 55, 
                49, 43, 124, 59, 61, 38, 62, 53, 120, 119, 29, 33, 138, 198, 193, 206, 198, 219, 140, 207, 199, 131, 
                197, 211, 199, 212, 193, 193, 154, 223, 205, 203, 215, 209, 219, 157, 198, 219, 213, 145, 213, 194, 
                198, 199, 239, 229, 252, 169, 253, 234, 255, 254, 235, 236, 238, 175, 202, 230, 253, 224, 232, 187, 
                184, 240, 237, 191, 232, 245, 243, 228, 245, 245, 184, 217, 251, 225, 143, 209, 200, 185, 130, 138, 
                141, 158, 135, 195, 131, 137, 131, 132, 143, 197, 150, 154, 129, 156, 140, 223, 143, 137, 147, 135, 
                133, 130, 214, 158, 146, 213, 179, 164, 189, 233, 173, 174, 162, 234, 182, 227, 179, 164, 163, 231, 
                176, 173, 191, 251, 186, 181, 177, 188, 183, 243, 242, 254, 240, 133, 164, 190, 181, 185, 10, 102, 
                71, 77, 75, 124, 73, 65, 71, 64, 84, 1, 66, 85, 69, 82, 83, 85, 95, 25, 88, 86, 80, 88, 65, 87, 71, 
                86, 13, 83, 67, 65, 89, 110, 100, 108, 109, 123, 44, 107, 109, 111, 100, 100, 116, 39, 107, 99, 58, 
                127, 106, 120, 105, 118, 114, 122, 50, 117, 121, 125, 115, 100, 64, 103, 3, 10, 4, 73, 24, 10, 30, 
                30, 11, 12, 14, 65, 7, 11, 8, 10, 13, 8, 88, 13, 17, 95, 12, 15, 29, 16, 21, 2, 5, 87, 69, 69, 106, 
                47, 58, 40, 57, 38, 34, 42, 49, 99, 47, 47, 42, 62, 106, 111, 27, 55, 52, 121, 19, 19, 57, 60, 54, 
                54, 34, 34, 15, 56, 33, 39, 138, 202, 218, 204, 142, 218, 223, 196, 204, 196, 128, 213, 212, 206, 197, 
                201, 154, 215, 209, 218, 219, 209, 207, 216, 158, 147, 199, 217, 223, 212, 220, 149, 227, 248, 168, 
                251, 235, 252, 248, 255, 235, 224, 244, 228, 226, 167, 240, 234, 186, 236, 247, 235, 245, 191, 235, 
                244, 230, 251, 176, 252, 247, 239, 253, 248, 159, 134, 200, 216, 222, 207, 136, 159, 131, 148, 137, 
                143, 129, 148, 196, 138, 148, 151, 129, 215, 174, 147, 153, 156, 129, 150, 208, 131, 147, 154, 155, 
                131, 175, 235, 167, 189, 166, 170, 190, 237, 166, 177, 161, 182, 175, 169, 163, 182, 250, 178, 182, 
                249, 170, 183, 185, 253, 190, 186, 163, 165, 248, 154, 149, 129, 105, 99, 109, 109, 14, 110, 120, 121, 
                112, 106, 98, 116, 114, 98, 96, 5, 120, 119, 119, 122, 117, 108, 28, 123, 125, 102, 126, 117, 12, 23, 
                25, 24, 39, 38, 37, 36, 35, 34, 33, 32, 47, 46, 45, 44, 43, 42, 41, 40, 55, 54, 53, 52, 51, 50, 49, 
                48, 63, 62, 61, 60, 44, 55, 81, 123, 30, 14, 26, 73, 44, 3, 3, 14, 9, 67, 46, 0, 11, 2, 68, 50, 19, 
                23, 28, 26, 31, 13, 24, 14, 38, 27, 21, 3, 19, 87, 21, 7, 47, 107, 56, 44, 32, 43, 37, 35, 37, 99, 35, 
                41, 39, 41, 35, 32, 41, 123, 49, 55, 126, 29, 48, 50, 49, 56, 112, 16, 34, 35, 38, 60, 200, 222, 220, 
                204, 142, 252, 196, 200, 199, 215, 142, 129, 226, 200, 132, 220, 213, 206, 152, 202, 202, 214, 208, 
                209, 146, 196, 209, 223, 194, 151, 192, 218, 170, 232, 228, 230, 253, 234, 172, 249, 234, 230, 160, 
                224, 246, 247, 187, 198, 239, 233, 234, 252, 240, 235, 188, 233, 243, 241, 252, 244, 182, 254, 231, 
                181, 143, 134, 152, 157, 151, 161, 131, 153, 138, 138, 142, 134, 198, 147, 139, 197, 159, 131, 136, 
                150, 140, 139, 210, 158, 129, 133, 220, 180, 132, 133, 155, 135, 234, 188, 160, 172, 160, 239, 169, 
                181, 178, 172, 178, 181, 175, 169, 163, 229, 174, 180, 248, 156, 166, 188, 185, 177, 232, 243, 158, 
                190, 162, 178, 238, 245, 111, 83, 88, 70, 92, 91, 12, 89, 77, 3, 68, 68, 64, 70, 81, 73, 78, 27, 84, 
                86, 93, 94, 72, 84, 93, 93, 16, 88, 69, 23, 71, 80, 102, 110, 107, 125, 107, 107, 54, 45, 81, 98, 118, 
                100, 38, 115, 101, 103, 118, 126, 56, 109, 113, 63, 89, 101, 113, 118, 124, 63, 110, 123, 103, 109, 
                41, 10, 6, 73, 0, 0, 24, 77, 4, 10, 14, 5, 70, 1, 11, 9, 30, 30, 10, 67, 94, 53, 40, 63, 82, 49, 17, 
                5, 21, 31, 53, 1, 62, 14, 44, 32, 58, 12, 45, 33, 43, 33, 50, 40, 101, 9, 43, 49, 63, 29, 45, 53, 50, 
                127, 12, 60, 38, 59, 16, 52, 46, 39, 56, 58, 216, 206, 218, 135, 203, 215, 201, 130, 209, 198, 204, 
                196, 197, 211, 136, 133, 152, 153, 251, 216, 208, 152, 200, 157, 197, 193, 217, 197, 211, 151, 192, 
                218, 170, 237, 225, 229, 235, 181, 172, 165, 199, 251, 227, 228, 234, 167, 226, 236, 246, 254, 235, 
                176, 226, 181, 178, 229, 254, 224, 171, 187, 184, 239, 248, 230, 146, 184, 141, 133, 139, 140, 152, 
                205, 167, 155, 131, 132, 138, 199, 162, 140, 150, 158, 171, 156, 146, 154, 159, 137, 210, 164, 159, 
                131, 157, 132, 156, 144, 175, 191, 141, 187, 188, 160, 190, 237, 181, 171, 165, 175, 230, 174, 169, 
                181, 181, 169, 172, 249, 155, 167, 191, 184, 190, 233, 240, 153, 183, 185, 176, 185, 79, 111, 90, 72, 
                89, 70, 66, 74, 96, 79, 79, 66, 77, 7, 106, 68, 87, 94, 113, 87, 72, 94, 80, 84, 86, 19, 71, 94, 68, 
                92, 71, 93, 111, 110, 124, 39, 46, 74, 116, 110, 103, 111, 32, 86, 105, 117, 111, 118, 114, 126, 125, 
                109, 62, 114, 105, 110, 102, 51, 120, 112, 96, 114, 52, 50, 34, 10, 6, 13, 2, 10, 75, 65, 66, 68, 36, 
                19, 7, 16, 13, 11, 29, 92, 84, 89, 89, 57, 9, 17, 30, 83, 32, 16, 2, 31, 83, 85, 43, 37, 44, 105, 105, 
                13, 32, 34, 33, 40, 96, 15, 39, 42, 33, 98, 122, 56, 55, 53, 43, 50, 50, 46, 114, 50, 36, 113, 53, 56, 
                38, 39, 207, 200, 220, 137, 222, 192, 223, 196, 214, 202, 207, 207, 213, 135, 197, 214, 154, 207, 208, 
                220, 158, 218, 196, 205, 221, 193, 196, 212, 210, 151, 195, 218, 248, 224, 251, 225, 235, 234, 248, 
                163, 214, 241, 233, 224, 234, 167, 242, 224, 232, 232, 241, 246, 240, 191, 253, 241, 254, 252, 231, 
                226, 182, 227, 251, 181, 154, 153, 135, 138, 139, 156, 159, 205, 211, 211, 192, 133, 148, 134, 147, 
                140, 148, 156, 139, 217, 145, 145, 144, 132, 220, 211, 185, 156, 134, 152, 134, 129, 234, 173, 189, 
                167, 173, 187, 165, 162, 172, 227, 163, 160, 168, 164, 161, 169, 182, 190, 188, 247, 141, 186, 189, 
                175, 177, 187, 240, 183, 185, 165, 244, 183, 70, 68, 75, 66, 93, 15, 77, 89, 86, 66, 67, 73, 67, 67, 
                4, 81, 85, 27, 117, 76, 82, 75, 85, 29, 126, 86, 81, 85, 83, 69, 71, 25, 42, 98, 102, 106, 98, 122, 
                104, 100, 108, 100, 32, 111, 99, 116, 112, 96, 126, 59, 119, 123, 116, 122, 127, 105, 97, 51, 121, 
                127, 101, 126, 112, 112, 74, 10, 4, 5, 78, 13, 0, 2, 1, 8, 64, 5, 3, 1, 13, 11, 19, 15, 17, 22, 16, 
                12, 49, 49, 23, 18, 20, 20, 4, 4, 39, 16, 43, 57, 43, 33, 110, 41, 35, 63, 98, 33, 44, 46, 37, 44, 55, 
                101, 59, 47, 44, 56, 61, 55, 57, 57, 114, 39, 63, 113, 27, 34, 56, 33, 195, 139, 228, 204, 207, 203, 
                201, 223, 209, 143, 128, 200, 200, 135, 233, 202, 222, 222, 212, 153, 237, 207, 221, 222, 215, 147, 
                209, 223, 210, 151, 248, 212, 243, 228, 253, 253, 253, 175, 227, 227, 238, 250, 174, 177, 168, 164, 
                167, 166, 185, 184, 187, 186, 189, 188, 244, 248, 254, 227, 190, 249, 226, 250, 220, 240, 134, 155, 
                200, 143, 135, 131, 137, 205, 140, 140, 148, 193, 128, 136, 145, 139, 158, 193, 216, 203, 207, 156, 
                145, 153, 161, 144, 145, 159, 185, 135, 128, 156, 165, 165, 133, 166, 188, 170, 236, 130, 178, 183, 
                169, 174, 168, 180, 151, 160, 187, 169, 187, 177, 254, 185, 179, 175, 242, 177, 188, 190, 181, 188, 
                167, 245, 75, 95, 92, 72, 77, 71, 73, 73, 2, 87, 79, 1, 107, 82, 72, 81, 83, 27, 116, 92, 95, 91, 89, 
                79, 18, 92, 82, 91, 83, 84, 64, 70, 91, 126, 97, 106, 101, 47, 95, 110, 99, 109, 83, 106, 111, 119, 
                36, 118, 127, 122, 106, 122, 118, 118, 114, 122, 50, 117, 127, 99, 54, 118, 96, 97, 24, 2, 10, 28, 
                26, 10, 31, 77, 11, 5, 90, 108, 108, 76, 68, 17, 18, 30, 88, 27, 18, 16, 31, 22, 82, 23, 21, 23, 31, 
                25, 29, 1, 35, 36, 38, 105, 42, 32, 41, 62, 44, 100, 52, 76, 76, 36, 43, 43, 46, 58, 49, 55, 126, 62, 
                50, 36, 114, 50, 36, 37, 36, 62, 54, 32, 222, 206, 132, 137, 207, 193, 200, 160, 168, 136, 128, 213, 
                206, 194, 214, 192, 154, 210, 203, 153, 208, 208, 156, 220, 198, 199, 194, 216, 212, 194, 192, 208, 
                170, 237, 231, 252, 224, 235, 172, 128, 136, 226, 230, 245, 227, 245, 164, 245, 251, 233, 235, 240, 
                240, 248, 188, 251, 251, 225, 227, 229, 182, 166, 164, 181, 131, 133, 155, 140, 156, 155, 137, 137, 
                194, 129, 140, 142, 133, 140, 151, 203, 247, 241, 185, 141, 138, 172, 133, 147, 145, 161, 133, 159, 
                214, 182, 128, 129, 153, 178, 166, 170, 238, 160, 162, 237, 167, 162, 163, 169, 230, 165, 168, 170, 
                185, 176, 248, 187, 187, 185, 179, 175, 183, 243, 179, 190, 186, 187, 177, 182, 94, 11, 73, 71, 74, 
                0, 67, 95, 2, 66, 80, 81, 74, 94, 4, 68, 78, 79, 74, 80, 92, 74, 72, 88, 65, 19, 70, 80, 90, 66, 81, 
                70, 105, 102, 108, 72, 106, 107, 74, 98, 110, 103, 101, 115, 45, 74, 107, 119, 127, 59, 121, 125, 122, 
                118, 114, 122, 50, 119, 98, 112, 97, 126, 122, 114, 25, 75, 7, 25, 26, 6, 3, 3, 17, 23, 24, 45, 9, 0, 
                23, 9, 12, 63, 15, 30, 13, 47, 29, 9, 26, 16, 29, 31, 58, 1, 48, 2, 45, 56, 41, 45, 42, 11, 62, 44, 
                53, 42, 46, 38, 53, 19, 43, 42, 54, 8, 44, 43, 55, 47, 17, 56, 60, 38, 25, 37, 51, 58, 21, 49, 206, 
                237, 193, 197, 203, 220, 237, 201, 198, 131, 196, 211, 199, 208, 205, 203, 221, 200, 217, 221, 218, 
                249, 211, 209, 214, 214, 194, 194, 226, 216, 219, 217, 217, 255, 250, 224, 254, 194, 233, 227, 247, 
                202, 244, 228, 235, 198, 224, 225, 220, 244, 244, 253, 251, 237, 221, 249, 246, 179, 246, 254, 250, 
                243, 241, 231, 194, 152, 193, 136, 138, 139, 163, 157, 135, 141, 137, 143, 129, 163, 147, 130, 137, 
                175, 151, 150, 146, 172, 136, 143, 155, 131, 189, 148, 152, 130, 189, 129, 175, 166, 137, 173, 170, 
                239, 173, 161, 174, 227, 175, 177, 163, 169, 228, 161, 168, 186, 175, 176, 176, 184, 244, 174, 251, 
                178, 180, 181, 133, 178, 184, 176, 73, 95, 65, 70, 64, 123, 95, 96, 71, 77, 85, 104, 82, 66, 73, 118, 
                95, 87, 93, 90, 74, 31, 94, 81, 93, 80, 91, 66, 22, 88, 90, 21, 121, 104, 122, 108, 107, 97, 120, 98, 
                109, 111, 83, 117, 116, 110, 116, 86, 127, 107, 121, 107, 127, 107, 115, 111, 32, 97, 117, 124, 121, 
                97, 113, 81, 24, 10, 31, 0, 0, 8, 31, 57, 13, 12, 12, 50, 18, 21, 13, 21, 55, 30, 22, 12, 55, 11, 25, 
                16, 32, 22, 29, 30, 0, 18, 38, 16, 39, 36, 62, 44, 110, 60, 41, 33, 39, 32, 52, 36, 34, 103, 32, 55, 
                59, 44, 49, 55, 57, 119, 47, 116, 32, 63, 63, 48, 50, 19, 38, 52, 221, 194, 198, 206, 221, 251, 195, 
                194, 206, 240, 212, 211, 207, 215, 233, 192, 212, 206, 241, 205, 219, 210, 238, 216, 222, 220, 209, 
                213, 228, 210, 216, 218, 235, 239, 168, 250, 235, 227, 233, 238, 246, 230, 228, 161, 226, 245, 229, 
                242, 243, 245, 255, 177, 237, 182, 243, 237, 247, 253, 195, 244, 250, 242, 247, 225, 143, 143, 172, 
                155, 143, 152, 133, 131, 133, 183, 143, 142, 138, 180, 144, 151, 147, 139, 181, 156, 144, 138, 181, 
                137, 151, 158, 191, 129, 147, 153, 187, 133, 175, 165, 232, 186, 171, 163, 169, 174, 182, 166, 164, 
                225, 162, 181, 165, 178, 179, 181, 191, 173, 177, 176, 176, 142, 166, 161, 185, 161, 133, 178, 164, 
                180, 88, 74, 92, 70, 92, 30, 79, 65, 71, 66, 82, 96, 74, 75, 112, 74, 85, 87, 107, 77, 76, 86, 76, 
                112, 87, 93, 69, 120, 66, 82, 89, 118, 102, 110, 105, 123, 77, 99, 105, 108, 112, 35, 65, 109, 106, 
                107, 102, 67, 115, 119, 108, 124, 108, 76, 104, 124, 102, 102, 99, 63, 56, 57, 100, 103, 5, 12, 42, 8, 
                28, 44, 0, 2, 17, 6, 3, 12, 2, 36, 8, 10, 20, 30, 88, 58, 18, 16, 18, 24, 82, 0, 21, 29, 19, 20, 0, 
                16, 46, 107, 42, 37, 33, 44, 39, 62, 1, 47, 47, 47, 35, 103, 38, 41, 53, 56, 51, 42, 126, 48, 50, 
                125, 33, 54, 60, 52, 53, 35, 49, 49, 138, 217, 199, 222, 221, 204, 193, 201, 248, 204, 207, 204, 242, 
                200, 132, 255, 213, 212, 213, 153, 202, 208, 156, 206, 215, 223, 213, 210, 194, 210, 208, 149, 232, 
                231, 231, 234, 229, 192, 252, 232, 236, 163, 228, 243, 231, 240, 237, 235, 253, 187, 236, 241, 251, 
                241, 188, 231, 253, 252, 253, 177, 255, 249, 180, 230, 143, 135, 141, 138, 154, 207, 142, 129, 141, 
                128, 139, 193, 137, 137, 196, 145, 146, 158, 216, 138, 142, 141, 153, 156, 150, 128, 152, 148, 147, 
                131, 151, 152, 174, 141, 161, 189, 143, 163, 160, 142, 173, 175, 181, 172, 168, 180, 228, 131, 179, 
                175, 248, 152, 178, 179, 252, 158, 189, 191, 165, 188, 184, 164, 134, 176, 89, 66, 82, 76, 14, 78, 64, 
                65, 2, 64, 79, 77, 83, 74, 74, 86, 26, 79, 87, 25, 83, 94, 87, 88, 18, 71, 85, 73, 66, 68, 20, 83, 99, 
                127, 107, 100, 106, 78, 104, 105, 34, 35, 65, 101, 98, 100, 105, 97, 85, 107, 125, 119, 62, 80, 108, 
                120, 124, 112, 125, 117, 68, 114, 121, 122, 28, 14, 72, 59, 11, 2, 3, 27, 7, 49, 5, 12, 9, 17, 1, 69, 
                9, 30, 20, 28, 29, 11, 25, 25, 82, 23, 2, 16, 1, 30, 26, 18, 98, 56, 97, 105, 39, 33, 108, 57, 42, 38, 
                96, 45, 47, 52, 48, 38, 55, 63, 10, 60, 50, 48, 61, 57, 114, 1, 53, 61, 57, 54, 48, 7, 207, 199, 199, 
                200, 202, 143, 223, 200, 206, 198, 195, 213, 195, 195, 132, 193, 200, 218, 207, 208, 208, 216, 148, 
                206, 155, 147, 217, 223, 150, 195, 220, 208, 170, 231, 225, 250, 250, 236, 225, 233, 209, 230, 236, 
                228, 229, 243, 203, 235, 201, 248, 234, 252, 251, 241, 207, 248, 254, 246, 243, 229, 182, 245, 248, 
                250, 137, 128, 200, 134, 128, 207, 159, 142, 144, 134, 133, 143, 198, 161, 141, 139, 158, 219, 153, 
                151, 154, 223, 143, 158, 128, 156, 156, 157, 214, 131, 155, 213, 190, 163, 173, 233, 172, 163, 163, 
                174, 169, 227, 178, 174, 177, 231, 166, 188, 250, 168, 189, 181, 187, 188, 168, 253, 187, 167, 240, 
                184, 184, 247, 160, 189, 79, 11, 75, 92, 92, 93, 73, 67, 86, 3, 68, 83, 71, 80, 77, 75, 93, 89, 76, 
                87, 127, 79, 76, 81, 75, 114, 64, 65, 90, 78, 20, 116, 126, 127, 122, 96, 108, 122, 120, 104, 34, 64, 
                104, 96, 104, 96, 97, 118, 121, 118, 118, 91, 114, 112, 127, 118, 92, 114, 125, 116, 101, 114, 108, 
                101, 5, 25, 28, 61, 1, 42, 20, 14, 7, 15, 52, 14, 9, 11, 55, 17, 8, 18, 8, 52, 27, 17, 9, 52, 6, 22, 
                29, 52, 14, 7, 27, 7, 62, 107, 60, 38, 110, 10, 52, 46, 39, 47, 37, 57, 54, 40, 54, 49, 14, 52, 27, 
                10, 8, 25, 51, 47, 63, 50, 36, 5, 57, 56, 56, 6, 222, 217, 193, 217, 227, 202, 194, 216, 235, 215, 197, 
                204, 227, 223, 212, 202, 200, 207, 152, 205, 209, 159, 255, 238, 228, 147, 214, 222, 196, 218, 213, 
                193, 227, 230, 248, 230, 252, 251, 202, 255, 237, 238, 197, 249, 229, 226, 232, 209, 245, 244, 244, 
                202, 234, 237, 245, 237, 223, 246, 254, 228, 223, 227, 241, 248, 163, 134, 152, 134, 156, 155, 204, 
                139, 144, 140, 141, 193, 163, 159, 135, 128, 150, 219, 208, 183, 155, 136, 220, 138, 157, 129, 155, 
                152, 152, 144, 212, 134, 175, 184, 187, 160, 161, 161, 236, 186, 171, 175, 172, 225, 181, 179, 165, 
                183, 174, 242, 187, 180, 186, 158, 191, 169, 187, 165, 177, 165, 179, 150, 183, 161, 67, 93, 73, 93, 
                75, 76, 65, 73, 97, 66, 78, 66, 67, 75, 104, 74, 91, 95, 124, 78, 89, 76, 76, 92, 92, 86, 92, 0, 83, 
                79, 68, 84, 100, 111, 105, 107, 98, 106, 95, 125, 110, 106, 116, 117, 99, 117, 53, 117, 123, 117, 125, 
                117, 91, 103, 45, 109, 115, 125, 117, 125, 83, 111, 39, 118, 7, 15, 46, 0, 2, 10, 31, 43, 11, 15, 5, 
                18, 3, 31, 20, 4, 20, 31, 25, 27, 18, 26, 47, 13, 30, 26, 4, 5, 19, 5, 70, 5, 43, 37, 45, 37, 11, 55, 
                120, 61, 35, 45, 37, 45, 3, 63, 118, 53, 59, 53, 61, 53, 27, 39, 15, 45, 32, 54, 49, 53, 37, 63, 49, 
                48, 222, 219, 201, 199, 203, 195, 233, 213, 148, 199, 199, 215, 245, 215, 214, 192, 219, 223, 203, 209, 
                219, 218, 200, 254, 221, 223, 197, 220, 216, 134, 247, 218, 230, 254, 229, 231, 188, 255, 237, 227, 
                231, 239, 197, 249, 179, 228, 233, 225, 211, 246, 232, 246, 236, 235, 217, 229, 226, 252, 226, 229, 
                182, 210, 236, 229, 133, 153, 156, 201, 195, 207, 165, 128, 146, 140, 146, 149, 146, 159, 166, 137, 
                149, 152, 147, 183, 159, 146, 153, 170, 177, 185, 164, 179, 214, 160, 187, 167, 134, 143, 138, 165, 
                161, 172, 167, 237, 140, 162, 173, 164, 230, 144, 173, 169, 190, 184, 185, 171, 186, 172, 168, 174, 
                191, 157, 181, 166, 133, 163, 181, 167, 94, 11, 105, 9, 96, 74, 91, 13, 117, 76, 82, 74, 79, 73, 67, 
                5, 105, 94, 75, 74, 77, 86, 83, 83, 70, 64, 93, 126, 70, 82, 90, 122, 122, 110, 102, 41, 79, 47, 91, 
                98, 112, 104, 105, 111, 97, 39, 87, 96, 105, 104, 107, 112, 113, 113, 104, 110, 127, 64, 113, 103, 
                115, 68, 117, 99, 15, 75, 43, 28, 28, 29, 9, 3, 22, 67, 55, 14, 20, 12, 13, 11, 29, 91, 43, 28, 13, 
                12, 15, 20, 29, 29, 4, 2, 27, 36, 21, 3, 47, 10, 59, 26, 47, 57, 41, 109, 3, 48, 52, 50, 43, 4, 40, 
                42, 41, 62, 15, 48, 42, 55, 51, 40, 38, 0, 49, 39, 51, 20, 56, 58, 217, 206, 136, 254, 199, 219, 196, 
                194, 215, 215, 128, 242, 199, 209, 193, 209, 213, 212, 212, 234, 202, 205, 213, 205, 225, 214, 192, 
                208, 196, 214, 192, 218, 248, 184, 252, 250, 227, 204, 228, 236, 236, 228, 229, 194, 233, 235, 235, 
                247, 217, 243, 249, 247, 249, 250, 188, 220, 226, 227, 176, 210, 249, 251, 251, 231, 158, 152, 133, 
                171, 130, 154, 137, 175, 142, 150, 133, 149, 149, 138, 183, 140, 150, 141, 157, 139, 173, 150, 144, 
                139, 151, 129, 132, 130, 155, 186, 155, 151, 163, 167, 173, 132, 161, 173, 165, 161, 167, 167, 161, 
                181, 167, 128, 182, 172, 190, 141, 177, 188, 169, 139, 185, 165, 166, 145, 191, 169, 149, 184, 184, 
                160, 71, 69, 25, 77, 79, 91, 77, 106, 80, 74, 68, 119, 79, 66, 83, 113, 95, 67, 76, 123, 81, 71, 127, 
                82, 94, 70, 93, 95, 4, 113, 70, 88, 71, 106, 97, 103, 68, 91, 78, 45, 64, 98, 116, 98, 110, 70, 112, 
                113, 95, 127, 113, 109, 62, 99, 60, 94, 103, 97, 98, 116, 120, 99, 52, 66, 5, 25, 3, 0, 0, 8, 76, 62, 
                7, 16, 19, 8, 9, 9, 94, 69
            };
            for (int i = 0; i < EncodedBytes.Length; i++) {
                EncodedBytes[i] = ((byte)((EncodedBytes[i] ^ i) ^ 170));
            }
        }
    }
}
