/*
 * Keeps a byte table that is unmasked once, when the class is first used, with bytes of the
 * running assembly's public key. Slices of the unmasked bytes are handed out as UTF-16 text. Every
 * ResourceTextAt accessor reads a fixed byte offset and byte count from that one array and builds
 * a new string on each call. PathUtil and RuntimeLicense take their messages and text pieces from
 * here.
 */
using System.Runtime.CompilerServices;
using System.Text;

namespace Gartavan.ImageKit.Win
{
    internal sealed class ResourceStrings
    {
		/// <summary>
		/// Holds the array Decode returns, which is 49 bytes shorter than this table. The field is
		/// typed object, so each accessor casts it back to byte[].
		/// </summary>
		private static readonly object data = Decode(new byte[] {
			143, 110, 99, 99, 138, 128, 37, 99, 217, 112, 31, 89, 0, 111, 0, 113,
			4, 114, 0, 180, 148, 108, 0, 111, 6, 99, 0, 101, 0, 110, 0, 33,
			82, 36, 65, 32, 0, 105, 0, 114, 1, 33, 1, 105, 0, 110, 0, 114,
			4, 97, 0, 248, 148, 105, 0, 98, 6, 46, 0, 32, 0, 80, 0, 62,
			82, 36, 65, 97, 0, 115, 0, 100, 1, 33, 1, 49, 82, 84, 59, 7,
			105, 245, 129, 232, 137, 233, 138, 168, 220, 64, 96, 183, 249, 40, 77, 76,
			59, 91, 47, 66, 45, 96, 14, 217, 188, 130, 162, 17, 82, 84, 59, 27,
			105, 241, 129, 230, 137, 248, 138, 189, 220, 20, 96, 144, 249, 34, 77, 85,
			59, 1, 47, 7, 45, 32, 14, 85, 140, 6, 146, 187, 48, 243, 48, 189,
			52, 76, 48, 181, 229, 185, 82, 97, 54, 89, 48, 2, 48, 40, 0, 120,
			58, 104, 65, 203, 48, 229, 48, 253, 49, 201, 49, 243, 48, 126, 48, 99,
			52, 35, 144, 245, 233, 146, 48, 73, 54, 96, 48, 85, 48, 68, 48, 80,
			98, 97, 65, 69, 0, 77, 0, 71, 1, 81, 1, 28, 82, 124, 59, 100,
			105, 139, 129, 237, 137, 186, 138, 233, 220, 34, 96, 180, 249, 4, 77, 85,
			59, 92, 47, 89, 45, 111, 14, 208, 188, 206, 162, 55, 82, 95, 59, 81,
			105, 184, 129, 232, 137, 238, 138, 236, 220, 82, 96, 186, 249, 1, 77, 104,
			59, 102, 47, 105, 45, 82, 14, 199, 188, 144, 162, 57, 0, 65, 0, 49,
			4, 69, 0, 163, 148, 68, 0, 48, 6, 45, 0, 54, 0, 66, 0, 98,
			82, 119, 65, 45, 0, 52, 0, 53, 1, 51, 1, 97, 0, 45, 0, 70,
			4, 53, 0, 215, 148, 65, 0, 43, 6, 65, 0, 49, 0, 56, 0, 97,
			82, 3, 65, 68, 0, 65, 0, 66, 1, 50, 1, 16, 82, 12, 59, 81,
			105, 252, 129, 213, 137, 201, 138, 179, 220, 14, 96, 141, 249, 63, 77, 84,
			59, 67, 47, 69, 45, 122, 14, 200, 188, 210, 162, 104, 82, 20, 59, 70,
			105, 246, 129, 254, 137, 253, 138, 242, 220, 14, 96, 156, 249, 58, 77, 79,
			59, 64, 47, 67, 45, 107, 14, 146, 188, 193, 162, 111, 0, 46, 0, 110,
			4, 112, 0, 222, 148, 65, 0, 86, 6, 65, 0, 78, 0, 69, 0, 1,
			82, 4, 65, 56, 0, 55, 0, 96, 1, 82, 78, 19, 154, 72, 114, 106,
			52, 102, 138, 188, 225, 31, 103, 149, 147, 76, 48, 66, 125, 134, 78, 5,
			98, 63, 113, 87, 48, 95, 48, 3, 49, 11, 1, 88, 82, 111, 11, 149,
			229, 228, 208, 230, 185, 217, 186, 189, 236, 233, 80, 135, 201, 42, 125, 82,
			11, 105, 31, 115, 29, 12, 62, 232, 188, 202, 162, 55, 82, 27, 59, 5,
			105, 232, 129, 234, 137, 239, 138, 178, 220, 19, 96, 156, 249, 41, 77, 27,
			59, 91, 47, 84, 45, 126, 14, 217, 188, 130, 162, 114, 0, 101, 0, 98,
			4, 101, 0, 230, 148, 101, 0, 104, 6, 99, 0, 101, 0, 32, 0, 63,
			82, 32, 65, 121, 0, 32, 0, 111, 1, 110, 1, 116, 0, 32, 0, 102,
			4, 101, 0, 180, 148, 110, 0, 115, 6, 108, 0, 108, 0, 46, 0, 16,
			82, 12, 65, 80, 0, 59, 0, 75, 1, 81, 1, 21, 82, 0, 59, 61,
			105, 200, 129, 207, 137, 177, 138, 140, 220, 46, 96, 190, 249, 118, 77, 108,
			59, 98, 47, 107, 45, 53, 14, 249, 188, 239, 162, 20, 82, 0, 59, 46,
			105, 200, 129, 207, 137, 196, 138, 185, 220, 23, 96, 141, 249, 34, 77, 85,
			59, 74, 47, 13, 45, 90, 14, 206, 188, 203, 162, 97, 0, 108, 0, 80,
			4, 104, 0, 241, 148, 32, 0, 114, 6, 114, 0, 105, 0, 97, 0, 62,
			82, 97, 65, 112, 0, 101, 0, 115, 1, 104, 1, 111, 0, 100, 0, 36,
			4, 104, 0, 245, 148, 115, 0, 38, 6, 101, 0, 120, 0, 112, 0, 59,
			82, 51, 65, 101, 0, 100, 0, 47, 1, 33, 1, 6, 82, 84, 59, 73,
			105, 241, 129, 252, 137, 248, 138, 191, 220, 8, 96, 152, 249, 62, 77, 94,
			59, 15, 47, 89, 45, 102, 14, 217, 188, 130, 162, 34, 82, 73, 59, 6,
			105, 229, 129, 252, 137, 233, 138, 168, 220, 64, 96, 137, 249, 33, 77, 94,
			59, 78, 47, 94, 45, 107, 14, 156, 188, 212, 162, 105, 0, 115, 0, 109,
			4, 116, 0, 174, 148, 32, 0, 110, 6, 116, 0, 116, 0, 112, 0, 104,
			82, 110, 65, 47, 0, 119, 0, 118, 1, 118, 1, 46, 0, 105, 0, 105,
			4, 97, 0, 243, 148, 101, 0, 109, 6, 105, 0, 116, 0, 46, 0, 49,
			82, 46, 65, 109, 0, 73, 0, 73, 1, 69, 1, 0, 82, 66, 59, 16,
			105, 248, 129, 240, 137, 199, 138, 145, 220, 4, 96, 157, 249, 5, 77, 115,
			59, 66, 47, 64, 45, 125, 14, 207, 188, 235, 162, 25, 82, 127, 59, 88,
			105, 177, 129, 185, 137, 222, 138, 148, 220, 53, 96, 180, 249, 15, 77, 117,
			59, 110, 47, 100, 45, 66, 14, 119, 140, 71, 146, 252, 48, 200, 48, 247,
			52, 83, 79, 135, 14, 72, 114, 147, 6, 45, 246, 128, 0, 61, 31, 10,
			109, 247, 159, 35, 64, 90, 85, 120, 243, 129, 202, 179, 63, 50, 179, 136,
			4, 111, 235, 90, 44, 93, 193, 227, 234, 70, 20, 226, 217});

        /// <summary>
        /// Encoding.Unicode is little-endian UTF-16 with two bytes per character. Every offset and
        /// byte count below is therefore even, so each slice starts and ends on a character
        /// boundary.
        /// </summary>
        private static readonly Encoding encoding = Encoding.Unicode;

		internal static object ResourceTextAt834()
		{
			// Reads 28 bytes starting at byte 834, giving 14 characters. An offset and count that
			// ran past the decoded array would make GetString throw.
			return encoding.GetString((byte[])data, 834, 28);
		}

		internal static object ResourceTextAt8()
		{
			// A 2-byte count yields a single character.
			return encoding.GetString((byte[])data, 8, 2);
		}

		internal static object ResourceTextAt200()
		{
			return encoding.GetString((byte[])data, 200, 6);
		}

		internal static object ResourceTextAt564()
		{
			return encoding.GetString((byte[])data, 564, 54);
		}

		internal static object ResourceTextAt240()
		{
			return encoding.GetString((byte[])data, 240, 104);
		}

		internal static object ResourceTextAt210()
		{
			return encoding.GetString((byte[])data, 210, 18);
		}

		internal static object ResourceTextAt392()
		{
			return encoding.GetString((byte[])data, 392, 16);
		}

		internal static object ResourceTextAt124()
		{
			return encoding.GetString((byte[])data, 124, 58);
		}

		internal static object ResourceTextAt0()
		{
			// Spans the first 120 decoded bytes, 60 characters; ResourceTextAt120 begins exactly
			// where this slice ends.
			return encoding.GetString((byte[])data, 0, 120);
		}

		internal static object ResourceTextAt190()
		{
			return encoding.GetString((byte[])data, 190, 10);
		}

		internal static object ResourceTextAt826()
		{
			return encoding.GetString((byte[])data, 826, 8);
		}

		internal static object ResourceTextAt612()
		{
			return encoding.GetString((byte[])data, 612, 6);
		}

		internal static object ResourceTextAt408()
		{
			return encoding.GetString((byte[])data, 408, 6);
		}

		internal static object ResourceTextAt228()
		{
			return encoding.GetString((byte[])data, 228, 6 );
		}

		internal static object ResourceTextAt182()
		{
			return encoding.GetString((byte[])data, 182, 8);
		}

		internal static object ResourceTextAt206()
		{
			return encoding.GetString((byte[])data, 206, 4);
		}

		internal static object ResourceTextAt476()
		{
			return encoding.GetString((byte[])data, 476, 88);
		}

		/// <summary>
		/// Supplies the one-character prefix that PathUtil.GetFileExt puts before each candidate
		/// extension.
		/// </summary>
		internal static object ResourceTextAt46()
		{
			return encoding.GetString((byte[])data, 46, 2);
		}

		internal static object ResourceTextAt234()
		{
			return encoding.GetString((byte[])data, 234, 6);
		}

		internal static object ResourceTextAt414()
		{
			return encoding.GetString((byte[])data, 414, 62);
		}

		internal static object ResourceTextAt344()
		{
			return encoding.GetString((byte[])data, 344, 48);
		}

		internal static object ResourceTextAt892()
		{
			return encoding.GetString((byte[])data, 892, 16);
		}

		internal static object ResourceTextAt644()
		{
			// The longest slice: 182 bytes, or 91 characters.
			return encoding.GetString((byte[])data, 644, 182);
		}

		internal static object ResourceTextAt618()
		{
			return encoding.GetString((byte[])data, 618, 26);
		}

		internal static object ResourceTextAt862()
		{
			return encoding.GetString((byte[])data, 862, 30);
		}

		internal static object ResourceTextAt120()
		{
			return encoding.GetString((byte[])data, 120, 4);
		}

        /// <summary>
        /// Skips the first 11 bytes of e and keeps all but the last 38 of the rest, 49 fewer bytes
        /// in all. Each kept byte is XORed with one byte of the executing assembly's public key, so
        /// a different signing key yields different text.
        /// </summary>
        private static object Decode(object e)
        {
            byte[] x = System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKey();
            // Key length plus one, cut to a byte; the bits set in it decide which bits of the
            // position are cleared.
            byte b = (byte)(x.Length + 1);
            byte[] r = new byte[((byte[])e).Length - 49];
            for (int i = 0; i < r.Length; i++)
            {
                // The key index is the low 8 bits of i with every bit set in b cleared. For
                // example, with a 160-byte key b is 161, position 7 reads key byte 6, and no index
                // above 94 is reached.
                r[i] = (byte)(((byte[])e)[i + 11] ^ x[(byte)(~b & (byte)i)]);
            }
            return r;
        }
	}
}
