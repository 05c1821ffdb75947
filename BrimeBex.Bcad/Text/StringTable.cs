/*
 * Stores a set of text values as one byte array with each byte XOR-masked, and hands them out
 * through numbered getters. When the type is first touched, its static constructor unmasks the
 * whole array in place, so later reads see plain UTF-8 bytes. Each getter names a fixed slice of
 * the array by its start offset and byte length and turns it into a string the first time it is
 * asked for. The result then sits in a cache slot with the same number, and later calls return the
 * cached string without touching the bytes again.
 */
using System.Runtime.InteropServices;
using System.Text;

namespace Text
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	internal class StringTable
	{
		/// <summary>
		/// Runs once, before any getter can read the array, and rewrites every byte of EncodedData
		/// in place. Both static fields have initializers, and C# runs static field initializers
		/// before the static constructor body even though they are declared further down. So the
		/// array is already filled when this loop starts, and DecodedCache already has all its
		/// slots.
		/// </summary>
		static StringTable()
		{
			// Walks the full array, 3252 bytes, with i doubling as the position-dependent part of
			// the mask. No slice is skipped, so after this loop the array holds only unmasked
			// bytes and nothing masks it again.
			for (int i = 0; i < StringTable.EncodedData.Length; i++)
			{
				// Each stored byte x at position i becomes x ^ i ^ 170, truncated to a byte.
				// Because of the cast, only the low 8 bits of i take part. Position 0 and position
				// 256 use the same mask, and position 327 uses 327 & 255 = 71 together with 170.
				// Applying the same expression a second time would restore the stored value, so
				// this must run exactly once. The static constructor guarantees that.
				StringTable.EncodedData[i] = (byte)(StringTable.EncodedData[i] ^ i ^ 170);
			}
		}

		/// <summary>
		/// Turns one slice of the unmasked array into a string and fills cache slot index with it.
		/// Every getter passes its own number as index, and the offset and length of the slice it
		/// owns. The index must be below 152, or the store into DecodedCache throws. offset +
		/// length must stay within the array's 3252 bytes, or GetString throws
		/// ArgumentOutOfRangeException.
		/// </summary>
		private static string Decode(int index, int offset, int length)
		{
			// length counts bytes, not characters. A slice of 3 bytes yields fewer than 3 chars
			// when it holds multi-byte UTF-8 sequences, and byte runs that are not valid UTF-8
			// come back as replacement characters rather than throwing.
			string text = Encoding.UTF8.GetString(StringTable.EncodedData, offset, length);
			// Encoding.GetString never returns null, so once this line runs the getter's ?? test
			// always takes the cached branch afterwards. If two threads make the first call for
			// the same index at once, both decode. The second reference write replaces the first
			// with an equal string.
			StringTable.DecodedCache[index] = text;
			return text;
		}

		/// <summary>
		/// Every getter follows one pattern: read its own cache slot, and only when that slot is
		/// still null call Decode with the same number. The first call pays for the UTF-8
		/// conversion, and each later call is just an array read. This one owns bytes 0 to 2, and
		/// the next slice starts at 3.
		/// </summary>
		public static string GetString0()
		{
			return StringTable.DecodedCache[0] ?? StringTable.Decode(0, 0, 3);
		}

		public static string GetString1()
		{
			return StringTable.DecodedCache[1] ?? StringTable.Decode(1, 3, 3);
		}

		/// <summary>
		/// Owns bytes 6 to 12, seven in all. Its offset 6 is GetString1's offset 3 plus
		/// GetString1's length 3, and the next slice begins at 6 + 7 = 13.
		/// </summary>
		public static string GetString2()
		{
			return StringTable.DecodedCache[2] ?? StringTable.Decode(2, 6, 7);
		}

		/// <summary>
		/// Length 0 means Decode reads no bytes and caches a zero-length string. It is not null, so
		/// later calls still take the cached branch. Because the slice is empty, GetString4 starts
		/// at the same offset, 13.
		/// </summary>
		public static string GetString3()
		{
			return StringTable.DecodedCache[3] ?? StringTable.Decode(3, 13, 0);
		}

		/// <summary>
		/// Shares offset 13 with GetString3 because that slice has no bytes. This one covers the
		/// single byte at 13, and GetString5 therefore begins at 14.
		/// </summary>
		public static string GetString4()
		{
			return StringTable.DecodedCache[4] ?? StringTable.Decode(4, 13, 1);
		}

		public static string GetString5()
		{
			return StringTable.DecodedCache[5] ?? StringTable.Decode(5, 14, 2);
		}

		public static string GetString6()
		{
			return StringTable.DecodedCache[6] ?? StringTable.Decode(6, 16, 1);
		}

		/// <summary>
		/// Reads 21 bytes starting at 17, so its last byte is at 37. GetString8 picks up at 38, and
		/// the slices leave no gap between them.
		/// </summary>
		public static string GetString7()
		{
			return StringTable.DecodedCache[7] ?? StringTable.Decode(7, 17, 21);
		}

		public static string GetString8()
		{
			return StringTable.DecodedCache[8] ?? StringTable.Decode(8, 38, 23);
		}

		public static string GetString9()
		{
			return StringTable.DecodedCache[9] ?? StringTable.Decode(9, 61, 23);
		}

		public static string GetString10()
		{
			return StringTable.DecodedCache[10] ?? StringTable.Decode(10, 84, 2);
		}

		public static string GetString11()
		{
			return StringTable.DecodedCache[11] ?? StringTable.Decode(11, 86, 9);
		}

		public static string GetString12()
		{
			return StringTable.DecodedCache[12] ?? StringTable.Decode(12, 95, 19);
		}

		public static string GetString13()
		{
			return StringTable.DecodedCache[13] ?? StringTable.Decode(13, 114, 12);
		}

		public static string GetString14()
		{
			return StringTable.DecodedCache[14] ?? StringTable.Decode(14, 126, 6);
		}

		/// <summary>
		/// Covers positions 132 to 144, and GetString16 starts at 132 + 13 = 145. Positions in this
		/// range are all below 256, so each byte's mask in the static constructor used i unchanged.
		/// </summary>
		public static string GetString15()
		{
			return StringTable.DecodedCache[15] ?? StringTable.Decode(15, 132, 13);
		}

		public static string GetString16()
		{
			return StringTable.DecodedCache[16] ?? StringTable.Decode(16, 145, 7);
		}

		public static string GetString17()
		{
			return StringTable.DecodedCache[17] ?? StringTable.Decode(17, 152, 12);
		}

		public static string GetString18()
		{
			return StringTable.DecodedCache[18] ?? StringTable.Decode(18, 164, 27);
		}

		public static string GetString19()
		{
			return StringTable.DecodedCache[19] ?? StringTable.Decode(19, 191, 18);
		}

		public static string GetString20()
		{
			return StringTable.DecodedCache[20] ?? StringTable.Decode(20, 209, 21);
		}

		public static string GetString21()
		{
			return StringTable.DecodedCache[21] ?? StringTable.Decode(21, 230, 15);
		}

		public static string GetString22()
		{
			return StringTable.DecodedCache[22] ?? StringTable.Decode(22, 245, 18);
		}

		public static string GetString23()
		{
			return StringTable.DecodedCache[23] ?? StringTable.Decode(23, 263, 14);
		}

		public static string GetString24()
		{
			return StringTable.DecodedCache[24] ?? StringTable.Decode(24, 277, 39);
		}

		public static string GetString25()
		{
			return StringTable.DecodedCache[25] ?? StringTable.Decode(25, 316, 11);
		}

		/// <summary>
		/// The first slice placed wholly past position 255. Its bytes at 327 to 330 were unmasked
		/// with the low 8 bits of their positions, 71 to 74, rather than the full values.
		/// </summary>
		public static string GetString26()
		{
			return StringTable.DecodedCache[26] ?? StringTable.Decode(26, 327, 4);
		}

		public static string GetString27()
		{
			return StringTable.DecodedCache[27] ?? StringTable.Decode(27, 331, 1);
		}

		public static string GetString28()
		{
			return StringTable.DecodedCache[28] ?? StringTable.Decode(28, 332, 13);
		}

		public static string GetString29()
		{
			return StringTable.DecodedCache[29] ?? StringTable.Decode(29, 345, 22);
		}

		public static string GetString30()
		{
			return StringTable.DecodedCache[30] ?? StringTable.Decode(30, 367, 7);
		}

		/// <summary>
		/// Takes 51 bytes from 374, ending at 424. GetString32's offset of 425 is exactly 374 + 51,
		/// which keeps the run of slices contiguous.
		/// </summary>
		public static string GetString31()
		{
			return StringTable.DecodedCache[31] ?? StringTable.Decode(31, 374, 51);
		}

		public static string GetString32()
		{
			return StringTable.DecodedCache[32] ?? StringTable.Decode(32, 425, 12);
		}

		public static string GetString33()
		{
			return StringTable.DecodedCache[33] ?? StringTable.Decode(33, 437, 14);
		}

		public static string GetString34()
		{
			return StringTable.DecodedCache[34] ?? StringTable.Decode(34, 451, 9);
		}

		public static string GetString35()
		{
			return StringTable.DecodedCache[35] ?? StringTable.Decode(35, 460, 30);
		}

		public static string GetString36()
		{
			return StringTable.DecodedCache[36] ?? StringTable.Decode(36, 490, 29);
		}

		public static string GetString37()
		{
			return StringTable.DecodedCache[37] ?? StringTable.Decode(37, 519, 28);
		}

		public static string GetString38()
		{
			return StringTable.DecodedCache[38] ?? StringTable.Decode(38, 547, 33);
		}

		public static string GetString39()
		{
			return StringTable.DecodedCache[39] ?? StringTable.Decode(39, 580, 16);
		}

		public static string GetString40()
		{
			return StringTable.DecodedCache[40] ?? StringTable.Decode(40, 596, 29);
		}

		public static string GetString41()
		{
			return StringTable.DecodedCache[41] ?? StringTable.Decode(41, 625, 14);
		}

		public static string GetString42()
		{
			return StringTable.DecodedCache[42] ?? StringTable.Decode(42, 639, 11);
		}

		/// <summary>
		/// Covers three bytes at 650 to 652. The three getters after it each take one or two bytes,
		/// at 653, 654 and 655, and GetString46 is the first of those to take two.
		/// </summary>
		public static string GetString43()
		{
			return StringTable.DecodedCache[43] ?? StringTable.Decode(43, 650, 3);
		}

		public static string GetString44()
		{
			return StringTable.DecodedCache[44] ?? StringTable.Decode(44, 653, 1);
		}

		public static string GetString45()
		{
			return StringTable.DecodedCache[45] ?? StringTable.Decode(45, 654, 1);
		}

		public static string GetString46()
		{
			return StringTable.DecodedCache[46] ?? StringTable.Decode(46, 655, 2);
		}

		public static string GetString47()
		{
			return StringTable.DecodedCache[47] ?? StringTable.Decode(47, 657, 2);
		}

		public static string GetString48()
		{
			return StringTable.DecodedCache[48] ?? StringTable.Decode(48, 659, 1);
		}

		public static string GetString49()
		{
			return StringTable.DecodedCache[49] ?? StringTable.Decode(49, 660, 8);
		}

		public static string GetString50()
		{
			return StringTable.DecodedCache[50] ?? StringTable.Decode(50, 668, 19);
		}

		public static string GetString51()
		{
			return StringTable.DecodedCache[51] ?? StringTable.Decode(51, 687, 1);
		}

		/// <summary>
		/// A 52-byte slice from 688 to 739. GetString53 starts at 740 and GetString54 at 750.
		/// </summary>
		public static string GetString52()
		{
			return StringTable.DecodedCache[52] ?? StringTable.Decode(52, 688, 52);
		}

		public static string GetString53()
		{
			return StringTable.DecodedCache[53] ?? StringTable.Decode(53, 740, 10);
		}

		/// <summary>
		/// Spans 94 bytes, 750 to 843, one of the longer slices. A single getter call converts all
		/// of them at once and caches the whole string.
		/// </summary>
		public static string GetString54()
		{
			return StringTable.DecodedCache[54] ?? StringTable.Decode(54, 750, 94);
		}

		public static string GetString55()
		{
			return StringTable.DecodedCache[55] ?? StringTable.Decode(55, 844, 8);
		}

		public static string GetString56()
		{
			return StringTable.DecodedCache[56] ?? StringTable.Decode(56, 852, 38);
		}

		public static string GetString57()
		{
			return StringTable.DecodedCache[57] ?? StringTable.Decode(57, 890, 15);
		}

		public static string GetString58()
		{
			return StringTable.DecodedCache[58] ?? StringTable.Decode(58, 905, 17);
		}

		public static string GetString59()
		{
			return StringTable.DecodedCache[59] ?? StringTable.Decode(59, 922, 28);
		}

		public static string GetString60()
		{
			return StringTable.DecodedCache[60] ?? StringTable.Decode(60, 950, 1);
		}

		public static string GetString61()
		{
			return StringTable.DecodedCache[61] ?? StringTable.Decode(61, 951, 1);
		}

		public static string GetString62()
		{
			return StringTable.DecodedCache[62] ?? StringTable.Decode(62, 952, 11);
		}

		public static string GetString63()
		{
			return StringTable.DecodedCache[63] ?? StringTable.Decode(63, 963, 1);
		}

		public static string GetString64()
		{
			return StringTable.DecodedCache[64] ?? StringTable.Decode(64, 964, 1);
		}

		public static string GetString65()
		{
			return StringTable.DecodedCache[65] ?? StringTable.Decode(65, 965, 2);
		}

		public static string GetString66()
		{
			return StringTable.DecodedCache[66] ?? StringTable.Decode(66, 967, 2);
		}

		/// <summary>
		/// Starts at 969, right after two 2-byte slices at 965 and 967, and runs 31 bytes to 999.
		/// GetString68 begins at 1000.
		/// </summary>
		public static string GetString67()
		{
			return StringTable.DecodedCache[67] ?? StringTable.Decode(67, 969, 31);
		}

		public static string GetString68()
		{
			return StringTable.DecodedCache[68] ?? StringTable.Decode(68, 1000, 14);
		}

		public static string GetString69()
		{
			return StringTable.DecodedCache[69] ?? StringTable.Decode(69, 1014, 67);
		}

		public static string GetString70()
		{
			return StringTable.DecodedCache[70] ?? StringTable.Decode(70, 1081, 10);
		}

		public static string GetString71()
		{
			return StringTable.DecodedCache[71] ?? StringTable.Decode(71, 1091, 25);
		}

		/// <summary>
		/// Reads 89 bytes beginning at 1116, so the next slice, GetString73, starts at 1116 + 89 =
		/// 1205.
		/// </summary>
		public static string GetString72()
		{
			return StringTable.DecodedCache[72] ?? StringTable.Decode(72, 1116, 89);
		}

		public static string GetString73()
		{
			return StringTable.DecodedCache[73] ?? StringTable.Decode(73, 1205, 31);
		}

		public static string GetString74()
		{
			return StringTable.DecodedCache[74] ?? StringTable.Decode(74, 1236, 12);
		}

		public static string GetString75()
		{
			return StringTable.DecodedCache[75] ?? StringTable.Decode(75, 1248, 7);
		}

		public static string GetString76()
		{
			return StringTable.DecodedCache[76] ?? StringTable.Decode(76, 1255, 45);
		}

		public static string GetString77()
		{
			return StringTable.DecodedCache[77] ?? StringTable.Decode(77, 1300, 30);
		}

		public static string GetString78()
		{
			return StringTable.DecodedCache[78] ?? StringTable.Decode(78, 1330, 60);
		}

		public static string GetString79()
		{
			return StringTable.DecodedCache[79] ?? StringTable.Decode(79, 1390, 10);
		}

		public static string GetString80()
		{
			return StringTable.DecodedCache[80] ?? StringTable.Decode(80, 1400, 3);
		}

		/// <summary>
		/// Covers 66 bytes, 1403 to 1468. GetString82 follows at 1469 and takes 44 bytes up to
		/// 1512.
		/// </summary>
		public static string GetString81()
		{
			return StringTable.DecodedCache[81] ?? StringTable.Decode(81, 1403, 66);
		}

		public static string GetString82()
		{
			return StringTable.DecodedCache[82] ?? StringTable.Decode(82, 1469, 44);
		}

		public static string GetString83()
		{
			return StringTable.DecodedCache[83] ?? StringTable.Decode(83, 1513, 2);
		}

		public static string GetString84()
		{
			return StringTable.DecodedCache[84] ?? StringTable.Decode(84, 1515, 5);
		}

		public static string GetString85()
		{
			return StringTable.DecodedCache[85] ?? StringTable.Decode(85, 1520, 5);
		}

		public static string GetString86()
		{
			return StringTable.DecodedCache[86] ?? StringTable.Decode(86, 1525, 44);
		}

		public static string GetString87()
		{
			return StringTable.DecodedCache[87] ?? StringTable.Decode(87, 1569, 3);
		}

		public static string GetString88()
		{
			return StringTable.DecodedCache[88] ?? StringTable.Decode(88, 1572, 4);
		}

		public static string GetString89()
		{
			return StringTable.DecodedCache[89] ?? StringTable.Decode(89, 1576, 2);
		}

		public static string GetString90()
		{
			return StringTable.DecodedCache[90] ?? StringTable.Decode(90, 1578, 1);
		}

		public static string GetString91()
		{
			return StringTable.DecodedCache[91] ?? StringTable.Decode(91, 1579, 31);
		}

		public static string GetString92()
		{
			return StringTable.DecodedCache[92] ?? StringTable.Decode(92, 1610, 5);
		}

		public static string GetString93()
		{
			return StringTable.DecodedCache[93] ?? StringTable.Decode(93, 1615, 6);
		}

		public static string GetString94()
		{
			return StringTable.DecodedCache[94] ?? StringTable.Decode(94, 1621, 7);
		}

		public static string GetString95()
		{
			return StringTable.DecodedCache[95] ?? StringTable.Decode(95, 1628, 23);
		}

		/// <summary>
		/// A 90-byte slice at 1651 to 1740. The three getters after it each take 12 bytes, at 1741,
		/// 1753 and 1765.
		/// </summary>
		public static string GetString96()
		{
			return StringTable.DecodedCache[96] ?? StringTable.Decode(96, 1651, 90);
		}

		public static string GetString97()
		{
			return StringTable.DecodedCache[97] ?? StringTable.Decode(97, 1741, 12);
		}

		public static string GetString98()
		{
			return StringTable.DecodedCache[98] ?? StringTable.Decode(98, 1753, 12);
		}

		public static string GetString99()
		{
			return StringTable.DecodedCache[99] ?? StringTable.Decode(99, 1765, 12);
		}

		public static string GetString100()
		{
			return StringTable.DecodedCache[100] ?? StringTable.Decode(100, 1777, 6);
		}

		public static string GetString101()
		{
			return StringTable.DecodedCache[101] ?? StringTable.Decode(101, 1783, 18);
		}

		public static string GetString102()
		{
			return StringTable.DecodedCache[102] ?? StringTable.Decode(102, 1801, 19);
		}

		public static string GetString103()
		{
			return StringTable.DecodedCache[103] ?? StringTable.Decode(103, 1820, 40);
		}

		public static string GetString104()
		{
			return StringTable.DecodedCache[104] ?? StringTable.Decode(104, 1860, 36);
		}

		public static string GetString105()
		{
			return StringTable.DecodedCache[105] ?? StringTable.Decode(105, 1896, 29);
		}

		public static string GetString106()
		{
			return StringTable.DecodedCache[106] ?? StringTable.Decode(106, 1925, 2);
		}

		public static string GetString107()
		{
			return StringTable.DecodedCache[107] ?? StringTable.Decode(107, 1927, 30);
		}

		public static string GetString108()
		{
			return StringTable.DecodedCache[108] ?? StringTable.Decode(108, 1957, 24);
		}

		public static string GetString109()
		{
			return StringTable.DecodedCache[109] ?? StringTable.Decode(109, 1981, 13);
		}

		public static string GetString110()
		{
			return StringTable.DecodedCache[110] ?? StringTable.Decode(110, 1994, 22);
		}

		/// <summary>
		/// Starts at 2016 and takes 12 bytes. GetString112 starts at 2028, so the pair sits back to
		/// back like every other neighbouring pair.
		/// </summary>
		public static string GetString111()
		{
			return StringTable.DecodedCache[111] ?? StringTable.Decode(111, 2016, 12);
		}

		public static string GetString112()
		{
			return StringTable.DecodedCache[112] ?? StringTable.Decode(112, 2028, 13);
		}

		public static string GetString113()
		{
			return StringTable.DecodedCache[113] ?? StringTable.Decode(113, 2041, 36);
		}

		public static string GetString114()
		{
			return StringTable.DecodedCache[114] ?? StringTable.Decode(114, 2077, 16);
		}

		public static string GetString115()
		{
			return StringTable.DecodedCache[115] ?? StringTable.Decode(115, 2093, 29);
		}

		public static string GetString116()
		{
			return StringTable.DecodedCache[116] ?? StringTable.Decode(116, 2122, 5);
		}

		public static string GetString117()
		{
			return StringTable.DecodedCache[117] ?? StringTable.Decode(117, 2127, 67);
		}

		public static string GetString118()
		{
			return StringTable.DecodedCache[118] ?? StringTable.Decode(118, 2194, 1);
		}

		public static string GetString119()
		{
			return StringTable.DecodedCache[119] ?? StringTable.Decode(119, 2195, 26);
		}

		public static string GetString120()
		{
			return StringTable.DecodedCache[120] ?? StringTable.Decode(120, 2221, 36);
		}

		/// <summary>
		/// Covers 97 bytes from 2257 to 2353. GetString122 starts at 2354 and runs 51 bytes to
		/// 2404.
		/// </summary>
		public static string GetString121()
		{
			return StringTable.DecodedCache[121] ?? StringTable.Decode(121, 2257, 97);
		}

		public static string GetString122()
		{
			return StringTable.DecodedCache[122] ?? StringTable.Decode(122, 2354, 51);
		}

		public static string GetString123()
		{
			return StringTable.DecodedCache[123] ?? StringTable.Decode(123, 2405, 9);
		}

		public static string GetString124()
		{
			return StringTable.DecodedCache[124] ?? StringTable.Decode(124, 2414, 65);
		}

		public static string GetString125()
		{
			return StringTable.DecodedCache[125] ?? StringTable.Decode(125, 2479, 61);
		}

		public static string GetString126()
		{
			return StringTable.DecodedCache[126] ?? StringTable.Decode(126, 2540, 61);
		}

		public static string GetString127()
		{
			return StringTable.DecodedCache[127] ?? StringTable.Decode(127, 2601, 35);
		}

		public static string GetString128()
		{
			return StringTable.DecodedCache[128] ?? StringTable.Decode(128, 2636, 50);
		}

		public static string GetString129()
		{
			return StringTable.DecodedCache[129] ?? StringTable.Decode(129, 2686, 20);
		}

		public static string GetString130()
		{
			return StringTable.DecodedCache[130] ?? StringTable.Decode(130, 2706, 8);
		}

		public static string GetString131()
		{
			return StringTable.DecodedCache[131] ?? StringTable.Decode(131, 2714, 9);
		}

		public static string GetString132()
		{
			return StringTable.DecodedCache[132] ?? StringTable.Decode(132, 2723, 6);
		}

		public static string GetString133()
		{
			return StringTable.DecodedCache[133] ?? StringTable.Decode(133, 2729, 5);
		}

		public static string GetString134()
		{
			return StringTable.DecodedCache[134] ?? StringTable.Decode(134, 2734, 2);
		}

		public static string GetString135()
		{
			return StringTable.DecodedCache[135] ?? StringTable.Decode(135, 2736, 6);
		}

		public static string GetString136()
		{
			return StringTable.DecodedCache[136] ?? StringTable.Decode(136, 2742, 5);
		}

		public static string GetString137()
		{
			return StringTable.DecodedCache[137] ?? StringTable.Decode(137, 2747, 6);
		}

		/// <summary>
		/// The longest slice in the table, 156 bytes from 2753 to 2908. It sits after a run of
		/// short slices of 2 to 6 bytes each, from 2734 onward.
		/// </summary>
		public static string GetString138()
		{
			return StringTable.DecodedCache[138] ?? StringTable.Decode(138, 2753, 156);
		}

		public static string GetString139()
		{
			return StringTable.DecodedCache[139] ?? StringTable.Decode(139, 2909, 15);
		}

		public static string GetString140()
		{
			return StringTable.DecodedCache[140] ?? StringTable.Decode(140, 2924, 73);
		}

		public static string GetString141()
		{
			return StringTable.DecodedCache[141] ?? StringTable.Decode(141, 2997, 16);
		}

		public static string GetString142()
		{
			return StringTable.DecodedCache[142] ?? StringTable.Decode(142, 3013, 22);
		}

		public static string GetString143()
		{
			return StringTable.DecodedCache[143] ?? StringTable.Decode(143, 3035, 30);
		}

		public static string GetString144()
		{
			return StringTable.DecodedCache[144] ?? StringTable.Decode(144, 3065, 7);
		}

		/// <summary>
		/// Takes 62 bytes from 3072 to 3133. GetString146 starts at 3134 and GetString147 at 3149.
		/// </summary>
		public static string GetString145()
		{
			return StringTable.DecodedCache[145] ?? StringTable.Decode(145, 3072, 62);
		}

		public static string GetString146()
		{
			return StringTable.DecodedCache[146] ?? StringTable.Decode(146, 3134, 15);
		}

		public static string GetString147()
		{
			return StringTable.DecodedCache[147] ?? StringTable.Decode(147, 3149, 16);
		}

		public static string GetString148()
		{
			return StringTable.DecodedCache[148] ?? StringTable.Decode(148, 3165, 34);
		}

		public static string GetString149()
		{
			return StringTable.DecodedCache[149] ?? StringTable.Decode(149, 3199, 23);
		}

		public static string GetString150()
		{
			return StringTable.DecodedCache[150] ?? StringTable.Decode(150, 3222, 22);
		}

		/// <summary>
		/// The last slice: 8 bytes from 3244, ending at 3251. 3244 + 8 = 3252 is the array's
		/// length, so the 152 slices together cover every byte with none left over. A new entry
		/// would need bytes appended to EncodedData, an offset of 3252, and a larger DecodedCache.
		/// </summary>
		public static string GetString151()
		{
			return StringTable.DecodedCache[151] ?? StringTable.Decode(151, 3244, 8);
		}

		/// <summary>
		/// Holds the masked bytes as written here until the static constructor rewrites them in
		/// place. From then on it holds plain UTF-8 bytes for the rest of the process. It is a
		/// mutable internal field. A write to it after a getter has cached its string does not
		/// change that string, because the getter no longer reads the bytes.
		/// </summary>
		internal static byte[] EncodedData = new byte[]
		{
			246, 234, 203, 245, 236, 204, 134, 136, 158, 137,
			158, 132, 140, 170, 169, 175, 176, 250, 251, 253,
			252, 224, 253, 243, 252, 252, 228, 240, 226, 254,
			251, 251, 217, 200, 201, 197, 203, 220, 205, 249,
			246, 241, 233, 227, 243, 243, 225, 246, 201, 194,
			214, 218, 190, 191, 217, 239, 224, 252, 226, 171,
			182, 241, 253, 240, 134, 143, 198, 172, 152, 142,
			128, 152, 131, 151, 137, 142, 136, 199, 130, 132,
			147, 151, 139, 215, 162, 175, 182, 169, 176, 211,
			167, 158, 132, 155, 144, 199, 254, 250, 249, 137,
			158, 167, 173, 160, 148, 182, 136, 174, 168, 160,
			136, 172, 180, 179, 242, 145, 191, 177, 184, 177,
			183, 243, 132, 180, 174, 163, 156, 180, 68, 79,
			68, 76, 4, 107, 94, 76, 85, 74, 78, 70,
			6, 105, 69, 72, 95, 127, 74, 88, 73, 86,
			82, 90, 24, 127, 81, 72, 89, 66, 64, 21,
			68, 106, 101, 108, 38, 67, 109, 116, 109, 118,
			116, 40, 38, 40, 36, 74, 109, 117, 125, 107,
			62, 93, 112, 114, 113, 120, 48, 95, 119, 122,
			113, 120, 4, 30, 33, 29, 11, 2, 36, 4,
			6, 6, 35, 14, 10, 18, 9, 11, 9, 51,
			17, 29, 27, 95, 15, 24, 30, 22, 19, 5,
			19, 19, 84, 54, 37, 39, 61, 36, 32, 60,
			33, 35, 55, 10, 52, 36, 43, 15, 45, 33,
			63, 9, 55, 46, 45, 23, 53, 57, 55, 115,
			35, 52, 58, 50, 55, 33, 207, 207, 136, 251,
			193, 216, 223, 192, 204, 214, 233, 213, 195, 202,
			246, 192, 201, 207, 215, 203, 219, 237, 217, 206,
			215, 199, 144, 194, 211, 219, 209, 214, 254, 238,
			236, 169, 237, 234, 224, 225, 241, 163, 244, 238,
			166, 232, 246, 236, 253, 242, 246, 248, 242, 191,
			234, 252, 254, 230, 245, 226, 188, 213, 248, 250,
			137, 128, 200, 167, 143, 130, 137, 206, 172, 204,
			161, 218, 169, 151, 129, 139, 218, 191, 138, 152,
			137, 150, 146, 154, 200, 176, 145, 159, 214, 153,
			155, 129, 234, 164, 184, 172, 160, 239, 136, 191,
			163, 180, 169, 175, 161, 253, 228, 128, 168, 169,
			183, 171, 228, 255, 136, 175, 171, 243, 162, 180,
			181, 184, 162, 176, 88, 7, 8, 72, 91, 75,
			69, 89, 2, 87, 72, 68, 6, 99, 86, 68,
			77, 82, 86, 94, 18, 31, 83, 79, 18, 65,
			85, 66, 66, 86, 70, 65, 42, 74, 125, 125,
			97, 76, 77, 73, 44, 64, 97, 111, 38, 105,
			107, 113, 58, 116, 104, 124, 112, 79, 125, 105,
			122, 51, 126, 126, 98, 55, 114, 122, 31, 5,
			12, 39, 1, 27, 76, 11, 13, 22, 14, 5,
			70, 14, 10, 22, 14, 26, 22, 26, 27, 12,
			92, 10, 92, 83, 17, 5, 2, 5, 29, 23,
			63, 63, 45, 58, 110, 41, 35, 56, 44, 39,
			96, 40, 40, 52, 48, 36, 52, 56, 61, 121,
			41, 113, 124, 60, 38, 39, 34, 56, 52, 34,
			32, 48, 217, 139, 206, 198, 219, 193, 200, 227,
			205, 131, 194, 205, 201, 196, 207, 133, 205, 149,
			152, 216, 202, 203, 206, 212, 208, 198, 196, 212,
			197, 151, 210, 218, 255, 229, 236, 204, 252, 253,
			227, 255, 162, 244, 232, 228, 232, 167, 243, 234,
			232, 240, 241, 247, 249, 191, 235, 244, 230, 251,
			176, 213, 228, 246, 227, 252, 132, 140, 210, 201,
			171, 157, 158, 130, 144, 144, 192, 142, 133, 132,
			145, 151, 159, 159, 194, 217, 187, 141, 142, 146,
			128, 211, 156, 158, 151, 147, 157, 155, 173, 235,
			172, 187, 175, 184, 165, 163, 165, 176, 224, 165,
			167, 179, 165, 255, 250, 246, 245, 244, 243, 242,
			241, 240, 255, 254, 253, 252, 251, 250, 249, 255,
			105, 106, 102, 106, 107, 99, 96, 104, 102, 9,
			0, 28, 6, 26, 14, 91, 16, 69, 27, 71,
			110, 77, 83, 80, 66, 71, 10, 17, 119, 67,
			64, 71, 99, 105, 125, 125, 107, 47, 98, 98,
			118, 35, 102, 110, 115, 105, 96, 45, 78, 115,
			113, 106, 62, 125, 112, 114, 113, 120, 48, 120,
			101, 55, 117, 53, 4, 14, 27, 29, 11, 11,
			76, 4, 12, 67, 19, 8, 2, 2, 68, 4,
			20, 91, 23, 14, 16, 26, 14, 93, 16, 31,
			31, 18, 29, 87, 26, 20, 39, 46, 59, 105,
			3, 3, 41, 44, 38, 38, 50, 97, 58, 103,
			5, 48, 46, 52, 27, 24, 26, 127, 53, 46,
			114, 58, 62, 113, 56, 56, 121, 49, 197, 200,
			221, 196, 203, 193, 216, 141, 207, 204, 196, 196,
			136, 135, 244, 201, 223, 218, 203, 220, 158, 208,
			204, 216, 220, 147, 209, 197, 150, 219, 209, 212,
			249, 255, 168, 230, 224, 234, 172, 201, 240, 226,
			247, 232, 232, 224, 164, 241, 245, 187, 249, 239,
			241, 246, 248, 189, 247, 225, 226, 254, 228, 183,
			253, 251, 202, 152, 135, 132, 139, 207, 143, 140,
			145, 134, 147, 207, 204, 164, 133, 139, 153, 158,
			148, 211, 173, 171, 189, 175, 166, 211, 177, 161,
			166, 187, 173, 188, 132, 140, 232, 138, 134, 142,
			130, 138, 135, 144, 224, 236, 230, 133, 133, 145,
			153, 147, 248, 137, 140, 144, 159, 152, 129, 128,
			149, 163, 164, 184, 166, 166, 10, 68, 75, 74,
			91, 93, 73, 73, 24, 102, 110, 101, 6, 101,
			101, 113, 121, 115, 24, 105, 108, 112, 127, 120,
			97, 96, 126, 94, 22, 86, 64, 65, 120, 98,
			106, 124, 122, 106, 44, 107, 109, 118, 110, 101,
			38, 104, 106, 37, 123, 59, 106, 118, 105, 49,
			89, 45, 34, 61, 51, 50, 53, 52, 55, 54,
			73, 72, 75, 88, 77, 76, 66, 93, 76, 40,
			5, 24, 70, 4, 11, 9, 15, 22, 22, 10,
			94, 30, 14, 24, 82, 18, 28, 6, 23, 14,
			7, 85, 60, 34, 59, 32, 44, 35, 41, 99,
			17, 38, 44, 36, 37, 51, 100, 4, 122, 13,
			57, 53, 43, 58, 21, 48, 34, 60, 34, 37,
			118, 19, 53, 33, 203, 145, 136, 234, 194, 202,
			205, 223, 130, 192, 213, 211, 212, 194, 202, 209,
			154, 200, 221, 202, 205, 214, 211, 211, 193, 147,
			209, 223, 210, 151, 216, 218, 235, 239, 168, 224,
			227, 255, 227, 255, 246, 230, 228, 161, 194, 245,
			229, 242, 243, 245, 255, 185, 242, 246, 239, 233,
			188, 222, 220, 212, 215, 211, 209, 199, 202, 151,
			200, 172, 156, 157, 131, 159, 194, 148, 136, 132,
			136, 199, 136, 138, 155, 159, 216, 189, 140, 158,
			139, 148, 156, 148, 202, 209, 187, 187, 145, 148,
			174, 174, 186, 233, 172, 163, 163, 174, 169, 227,
			166, 174, 179, 169, 160, 229, 179, 181, 248, 156,
			166, 188, 185, 177, 242, 183, 177, 165, 183, 249,
			244, 140, 69, 94, 8, 71, 75, 74, 72, 13,
			86, 76, 0, 68, 72, 70, 70, 73, 95, 27,
			117, 117, 91, 94, 88, 88, 64, 19, 67, 84,
			87, 69, 87, 93, 42, 127, 103, 41, 103, 98,
			124, 98, 112, 119, 32, 117, 110, 110, 119, 37,
			126, 122, 108, 120, 48, 90, 110, 111, 125, 97,
			48, 115, 122, 120, 119, 126, 74, 5, 7, 29,
			78, 9, 3, 24, 12, 7, 90, 65, 20, 8,
			19, 44, 62, 91, 69, 89, 94, 81, 92, 53,
			19, 29, 20, 29, 19, 87, 73, 85, 106, 102,
			104, 59, 33, 56, 108, 12, 54, 55, 50, 40,
			36, 50, 48, 32, 122, 47, 57, 62, 126, 119,
			53, 51, 114, 54, 40, 50, 51, 59, 125, 117,
			196, 196, 220, 137, 200, 192, 217, 195, 198, 131,
			201, 207, 134, 197, 200, 202, 217, 208, 130, 153,
			158, 221, 208, 210, 209, 216, 152, 194, 159, 151,
			221, 219, 170, 206, 240, 234, 235, 227, 172, 233,
			227, 247, 225, 161, 224, 232, 241, 235, 254, 181,
			202, 246, 233, 183, 239, 180, 178, 250, 254, 177,
			211, 239, 247, 240, 134, 203, 159, 129, 139, 157,
			137, 205, 166, 145, 129, 150, 143, 137, 131, 197,
			147, 136, 216, 144, 144, 137, 157, 145, 155, 151,
			208, 158, 132, 215, 150, 153, 165, 168, 163, 233,
			160, 160, 184, 237, 164, 172, 181, 175, 162, 253,
			233, 232, 247, 246, 245, 244, 243, 242, 241, 240,
			242, 232, 240, 131, 185, 160, 252, 166, 3, 11,
			65, 71, 14, 106, 84, 78, 71, 79, 0, 86,
			78, 66, 86, 64, 26, 93, 87, 76, 80, 91,
			28, 95, 94, 92, 83, 90, 22, 83, 91, 80,
			121, 101, 47, 125, 46, 98, 109, 121, 97, 107,
			32, 67, 106, 104, 103, 110, 58, 85, 121, 116,
			123, 63, 127, 114, 126, 102, 125, 127, 44, 86,
			96, 97, 24, 2, 10, 28, 26, 10, 76, 57,
			3, 4, 72, 18, 79, 71, 16, 13, 27, 15,
			88, 23, 17, 11, 92, 27, 29, 6, 30, 21,
			86, 30, 26, 85, 8, 39, 39, 42, 37, 103,
			63, 100, 120, 120, 96, 34, 41, 55, 61, 127,
			106, 117, 104, 105, 110, 30, 40, 41, 32, 58,
			50, 36, 34, 50, 116, 61, 203, 216, 136, 207,
			199, 202, 192, 201, 138, 208, 137, 129, 199, 201,
			192, 138, 213, 201, 152, 218, 203, 204, 200, 210,
			223, 147, 214, 222, 196, 218, 213, 193, 164, 168,
			171, 170, 173, 172, 175, 174, 162, 171, 169, 197,
			239, 225, 226, 224, 232, 254, 246, 237, 190, 253,
			240, 242, 241, 248, 176, 255, 247, 250, 241, 181,
			142, 142, 156, 140, 141, 155, 137, 137, 216, 195,
			192, 223, 216, 217, 196, 172, 180, 168, 189, 171,
			170, 189, 144, 146, 145, 152, 202, 209, 214, 158,
			154, 134, 175, 185, 188, 172, 170, 239, 174, 161,
			173, 160, 171, 178, 230, 161, 171, 176, 180, 191,
			246, 136, 171, 182, 191, 182, 242, 128, 179, 176,
			184, 237, 244, 228, 26, 11, 70, 70, 64, 2,
			77, 89, 86, 81, 73, 67, 83, 83, 65, 65,
			26, 89, 84, 86, 93, 84, 28, 91, 93, 70,
			94, 85, 22, 94, 90, 21, 121, 110, 121, 124,
			107, 97, 111, 104, 44, 35, 84, 105, 99, 39,
			118, 96, 105, 111, 56, 118, 120, 63, 104, 117,
			119, 51, 114, 125, 121, 116, 127, 102, 74, 10,
			26, 12, 78, 0, 1, 4, 22, 23, 5, 5,
			72, 25, 78, 53, 21, 8, 17, 13, 23, 16,
			18, 93, 40, 13, 90, 33, 25, 4, 29, 1,
			35, 36, 38, 105, 23, 49, 102, 29, 45, 48,
			41, 53, 47, 40, 42, 101, 2, 20, 42, 48,
			57, 54, 50, 117, 22, 42, 62, 48, 59, 62,
			55, 117, 250, 217, 199, 217, 203, 221, 216, 212,
			139, 142, 141, 140, 139, 138, 137, 136, 151, 150,
			149, 148, 147, 146, 145, 144, 159, 158, 157, 156,
			240, 222, 218, 209, 227, 229, 239, 169, 239, 251,
			248, 255, 235, 225, 245, 245, 227, 167, 230, 233,
			245, 248, 243, 234, 190, 246, 242, 189, 230, 251,
			245, 177, 242, 229, 245, 226, 131, 133, 143, 211,
			171, 157, 158, 130, 144, 195, 151, 137, 131, 137,
			196, 131, 147, 149, 156, 144, 144, 152, 220, 148,
			156, 128, 149, 131, 130, 215, 150, 153, 165, 168,
			163, 186, 238, 160, 170, 237, 145, 166, 161, 179,
			165, 175, 173, 171, 189, 251, 149, 181, 187, 190,
			184, 184, 160, 243, 178, 189, 185, 180, 191, 166,
			10, 5, 6, 7, 14, 5, 104, 126, 71, 66,
			82, 66, 78, 78, 74, 66, 26, 118, 84, 92,
			95, 91, 89, 79, 18, 81, 92, 94, 85, 92,
			71, 21, 110, 100, 102, 108, 32, 75, 126, 108,
			117, 106, 110, 102, 38, 110, 119, 37, 123, 119,
			106, 124, 127, 123, 101, 61, 125, 99, 117, 127,
			56, 88, 100, 112, 4, 75, 14, 0, 2, 10,
			76, 67, 76, 77, 35, 0, 8, 71, 10, 10,
			14, 91, 11, 24, 8, 26, 92, 25, 0, 18,
			7, 24, 24, 16, 78, 85, 12, 34, 36, 44,
			110, 44, 32, 34, 49, 38, 36, 111, 4, 43,
			43, 38, 49, 123, 62, 54, 43, 49, 56, 103,
			114, 29, 63, 113, 53, 63, 53, 59, 205, 206,
			136, 193, 207, 220, 140, 207, 199, 198, 206, 129,
			203, 198, 192, 192, 154, 207, 215, 153, 218, 205,
			221, 202, 219, 221, 215, 139, 150, 229, 193, 219,
			170, 202, 220, 221, 221, 214, 194, 206, 162, 173,
			174, 175, 166, 198, 244, 245, 246, 226, 184, 250,
			246, 254, 242, 250, 247, 224, 176, 229, 249, 183,
			245, 225, 158, 153, 129, 139, 155, 155, 137, 158,
			216, 195, 192, 207, 200, 201, 196, 164, 142, 143,
			138, 144, 156, 138, 136, 152, 129, 211, 128, 131,
			147, 132, 145, 155, 190, 235, 161, 167, 238, 187,
			164, 168, 226, 165, 175, 173, 170, 168, 179, 172,
			180, 188, 248, 181, 177, 188, 183, 184, 182, 243,
			188, 176, 175, 178, 166, 166, 10, 92, 65, 69,
			66, 15, 78, 72, 2, 70, 68, 72, 82, 66,
			64, 11, 26, 49, 20, 25, 52, 123, 83, 29,
			75, 92, 69, 17, 65, 94, 71, 93, 42, 127,
			103, 41, 109, 96, 98, 121, 107, 109, 117, 100,
			57, 72, 116, 96, 104, 122, 108, 112, 113, 113,
			60, 126, 115, 125, 115, 116, 122, 123, 113, 113,
			74, 9, 17, 73, 26, 7, 9, 77, 23, 16,
			5, 19, 70, 1, 11, 23, 90, 56, 25, 23,
			94, 17, 19, 9, 82, 21, 25, 31, 18, 87,
			27, 7, 35, 44, 38, 40, 34, 111, 46, 33,
			45, 32, 43, 97, 34, 34, 34, 44, 52, 50,
			44, 48, 49, 49, 114, 125, 22, 33, 49, 38,
			63, 57, 51, 117, 199, 194, 207, 193, 218, 143,
			196, 204, 212, 198, 128, 195, 195, 194, 202, 133,
			217, 211, 217, 215, 217, 218, 216, 145, 146, 210,
			222, 213, 150, 217, 209, 208, 238, 248, 168, 253,
			225, 175, 238, 232, 162, 241, 229, 237, 233, 230,
			224, 224, 254, 181, 205, 247, 251, 231, 236, 248,
			241, 231, 245, 245, 182, 242, 230, 231, 133, 153,
			200, 134, 141, 140, 153, 159, 144, 134, 132, 193,
			145, 143, 141, 137, 159, 219, 157, 157, 151, 139,
			149, 147, 149, 211, 145, 133, 130, 133, 157, 151,
			191, 191, 173, 186, 224, 157, 137, 138, 135, 141,
			129, 141, 138, 231, 145, 171, 191, 163, 168, 188,
			189, 171, 185, 185, 242, 182, 162, 163, 185, 165,
			244, 186, 73, 72, 93, 91, 92, 74, 72, 13,
			85, 75, 73, 77, 67, 7, 66, 76, 66, 82,
			86, 94, 30, 74, 76, 89, 83, 71, 85, 85,
			22, 85, 88, 90, 105, 96, 40, 104, 122, 123,
			126, 100, 96, 118, 116, 100, 117, 41, 36, 70,
			123, 117, 56, 119, 113, 107, 60, 123, 123, 125,
			116, 49, 127, 121, 103, 112, 24, 31, 13, 13,
			78, 13, 0, 2, 1, 8, 78, 65, 34, 21,
			5, 18, 19, 21, 31, 89, 19, 22, 27, 21,
			6, 83, 24, 16, 0, 18, 84, 23, 47, 46,
			38, 105, 45, 39, 45, 35, 37, 38, 36, 111,
			17, 38, 54, 43, 51, 53, 63, 120, 126, 30,
			40, 41, 32, 58, 50, 36, 34, 50, 116, 54,
			197, 197, 220, 200, 199, 193, 223, 141, 239, 247,
			229, 249, 242, 135, 194, 202, 200, 214, 217, 205,
			202, 214, 210, 218, 146, 208, 223, 213, 211, 151,
			213, 219, 238, 171, 238, 224, 235, 227, 232, 254,
			172, 212, 225, 243, 232, 238, 234, 226, 187, 187,
			217, 237, 234, 237, 245, 255, 231, 231, 245, 177,
			245, 248, 250, 225, 139, 130, 134, 154, 206, 137,
			133, 136, 142, 135, 147, 207, 177, 134, 150, 139,
			147, 149, 159, 216, 222, 190, 136, 137, 128, 154,
			146, 132, 130, 146, 212, 150, 165, 165, 188, 168,
			167, 161, 191, 237, 143, 151, 133, 153, 146, 231,
			162, 170, 168, 182, 185, 173, 170, 182, 178, 186,
			242, 176, 191, 181, 179, 249, 153, 188, 73, 89,
			71, 90, 65, 73, 88, 13, 113, 66, 78, 82,
			6, 116, 65, 87, 83, 93, 74, 77, 92, 114,
			104, 88, 74, 71, 83, 92, 82, 116, 85, 91,
			105, 110, 100, 74, 111, 97, 111, 104, 110, 96,
			109, 101, 73, 76, 75, 78, 118, 121, 86, 118,
			106, 122, 82, 114, 102, 118, 42, 125, 119, 117,
			113, 121, 91, 45, 7, 27, 3, 14, 24, 4,
			12, 4, 64, 2, 9, 3, 1, 69, 27, 21,
			28, 89, 24, 22, 25, 17, 22, 83, 19, 30,
			18, 18, 84, 27, 47, 46, 44, 105, 58, 32,
			108, 47, 39, 99, 33, 37, 34, 34, 32, 101,
			59, 53, 60, 121, 59, 59, 53, 41, 55, 55,
			112, 60, 55, 57, 33, 52, 198, 199, 209, 137,
			217, 198, 216, 197, 130, 192, 193, 211, 195, 137,
			169, 175, 243, 221, 152, 221, 209, 209, 217, 157,
			219, 221, 211, 222, 196, 197, 209, 214, 254, 231,
			241, 165, 174, 233, 227, 255, 239, 226, 244, 245,
			239, 233, 227, 165, 251, 245, 252, 185, 248, 246,
			249, 241, 246, 224, 176, 252, 247, 238, 180, 247,
			143, 203, 132, 134, 157, 155, 204, 205, 131, 133,
			148, 132, 148, 199, 148, 151, 159, 136, 139, 144,
			144, 152, 220, 188, 130, 131, 156, 136, 216, 155,
			150, 153, 136, 185, 161, 170, 189, 140, 141, 137,
			140, 172, 180, 164, 128, 168, 182, 229, 152, 169,
			177, 186, 173, 156, 157, 153, 242, 183, 191, 241,
			184, 184, 160, 245, 75, 79, 76, 9, 18, 10,
			12, 76, 76, 71, 0, 4, 24, 7, 69, 81,
			26, 79, 80, 92, 30, 93, 89, 90, 91, 93,
			94, 88, 88, 80, 20, 84, 100, 111, 40, 108,
			96, 107, 44, 98, 100, 35, 116, 105, 99, 39,
			98, 108, 127, 119, 124, 106, 48, 121, 110, 112,
			87, 119, 121, 101, 87, 99, 96, 103, 3, 9,
			29, 29, 11, 42, 8, 4, 22, 67, 51, 17,
			3, 4, 13, 4, 22, 91, 57, 13, 10, 13,
			21, 31, 7, 7, 21, 48, 6, 7, 24, 12,
			106, 40, 32, 40, 32, 40, 41, 62, 98, 42,
			46, 97, 48, 46, 55, 44, 56, 55, 61, 121,
			61, 58, 48, 49, 33, 49, 37, 37, 34, 56,
			58, 100, 235, 219, 216, 197, 215, 143, 207, 197,
			195, 205, 199, 196, 213, 135, 205, 203, 154, 218,
			212, 213, 158, 220, 217, 209, 222, 192, 144, 153,
			223, 217, 215, 217, 255, 239, 225, 231, 233, 175,
			228, 228, 230, 231, 229, 239, 166, 245, 235, 242,
			233, 187, 249, 247, 250, 191, 255, 242, 254, 230,
			253, 255, 229, 190, 242, 231, 135, 184, 141, 133,
			139, 140, 152, 162, 146, 151, 137, 142, 136, 180,
			129, 137, 159, 152, 140, 217, 191, 145, 220, 178,
			130, 135, 153, 158, 152, 164, 145, 153, 175, 168,
			188, 233, 175, 239, 174, 161, 173, 160, 171, 225,
			178, 168, 228, 182, 163, 181, 187, 249, 191, 171,
			168, 175, 187, 177, 165, 165, 179, 237, 244, 154,
			72, 65, 77, 74, 90, 15, 69, 94, 2, 77,
			79, 85, 6, 70, 4, 71, 86, 84, 91, 82,
			31, 31, 120, 82, 71, 81, 92, 84, 115, 83,
			93, 65, 99, 101, 111, 89, 124, 106, 111, 100,
			113, 106, 111, 111, 79, 106, 116, 96, 104, 114,
			121, 117
		};

		/// <summary>
		/// One slot per getter, indices 0 to 151, to match the 152 getters. Every slot starts as
		/// null. A slot stays null until its getter's first call, and from then on holds that
		/// getter's string.
		/// </summary>
		internal static string[] DecodedCache = new string[152];
	}
}
