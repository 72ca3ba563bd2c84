using System;
using System.Globalization;

namespace Privelia.Rtf.Utils
{
	/// <summary>
	/// A internal static class for conversions between byte arrays and hexadecimal strings.
	/// </summary>
	internal static class HexConverting
	{
		/// <summary>
		/// Converts a byte array into a string of hexadecimal characters.
		/// </summary>
		private sealed class MyBinToHexConverter
		{
			/// <summary>
			/// Two lowercase hex chars per byte value, at index 2 * value and 2 * value + 1. For
			/// example byte 0xAB sits at 342 and 343.
			/// </summary>
			private readonly char[] bin2hex;

			/// <summary>
			/// A constructor that fills the <see cref="bin2hex"/> array.
			/// </summary>
			public MyBinToHexConverter()
			{
				// Fill the bin2hex array.
				bin2hex = new char[2 * 256];
				for (int i = 0; i < 256; i++)
				{
					string binValue = i.ToString("x2", CultureInfo.InvariantCulture);
					bin2hex[2 * i] = binValue[0];
					bin2hex[2 * i + 1] = binValue[1];
				}
			}

			/// <summary>
			/// Converts a byte array into a string of hexadecimal characters.
			/// </summary>
			/// <param name="value">The byte array to convert.</param>
			/// <returns>The converted string.</returns>
			public string Convert(params byte[] value)
			{
				if (value == null)
					throw new ArgumentNullException("value");

				int index = 0;
				int binIndex;
				// Each byte gives exactly two characters, so an empty array gives an empty string.
				char[] hexString = new char[2 * value.Length];

				foreach (byte rawByte in value)
				{
					binIndex = 2 * (int)rawByte;
					hexString[index++] = bin2hex[binIndex];
					hexString[index++] = bin2hex[binIndex + 1];
				}

				return new string(hexString);
			}

			public void ByteToHiLoChars(byte value, out char asciiCharHi4, out char asciiCharLo4)
			{
				int charIndex = 2 * (int)value;
				asciiCharHi4 = bin2hex[charIndex];
				asciiCharLo4 = bin2hex[charIndex + 1];
			}
		}

		/// <summary>
		/// Converts a string of hexadecimal characters into a byte array.
		/// </summary>
		private sealed class MyHexToBinConverter
		{
			/// <summary>
			/// An array of the raw hex/bin bytes to improve the performance of the conversion.
			/// </summary>
			private readonly byte[] hex2bin;

			/// <summary>
			/// A constructor that fills the <see cref="hex2bin"/> array.
			/// </summary>
			public MyHexToBinConverter()
			{
				// Fill the hex2bin array.
				hex2bin = new byte[256];

				// Maps the ASCII codes of '0'-'9', 'A'-'F' and 'a'-'f' to their digit values.
				// Every other code stays 0, so a bad character reads as digit zero in Convert and
				// IntFromHiLoChars.
				for (int h = 0x30; h <= 0x39; h++)
					hex2bin[h] = (byte)(h - 0x30);

				for (int h = 0x41; h <= 0x46; h++)
					hex2bin[h] = (byte)(h - 0x41 + 10);

				for (int h = 0x61; h <= 0x66; h++)
					hex2bin[h] = (byte)(h - 0x61 + 10);
			}

			/// <summary>
			/// Converts a string of hexadecimal characters into a byte array.
			/// </summary>
			/// <param name="hex">The string of character to convert.</param>
			/// <returns>The converted byte array.</returns>
			public byte[] Convert(string hex)
			{
				if (hex == null)
					throw new ArgumentNullException("hex");

				// If there is an odd number of characters, pad with a 0.
				int unevenHexCount = hex.Length % 2;

				// Holds the number of bytes needed
				byte[] bin = new byte[hex.Length / 2 + unevenHexCount];

				int indexHex = 0;
				int indexBin = 0;

				// Start if there is uneven hex (0x2a)
				// We check here so each iteation don't recheck it.
				if (unevenHexCount == 1)
					bin[indexBin++] = hex2bin[(byte)hex[indexHex++]];

				// convert hex to bin
				for (; indexBin < bin.Length; indexBin++)
				{
					bin[indexBin] = (byte)((hex2bin[(byte)hex[indexHex++]] << 4) | hex2bin[(byte)hex[indexHex++]]);
				}

				return bin;
			}

			public int IntFromHiLoChars(int asciiCharHi4, int asciiCharLo4)
			{
				return (hex2bin[(byte)asciiCharHi4] << 4) | hex2bin[(byte)asciiCharLo4];
			}

			public bool TryConvert(string hex, out uint num)
			{
				num = 0;

				// More than 8 hex digits would not fit in 32 bits, so such input is rejected along
				// with null and empty.
				if (string.IsNullOrEmpty(hex) || (hex.Length > 8))
					return false;

				bool result = true;  // indicates whether conversion was successful
				int ch;
				int bit = 0;
				char c;
				uint n;
				uint value = 0;

				// Reads from the last digit, so each step moves four bits further left. For
				// example "1f" gives 0xf, then 0x10, for 0x1f in total.
				for (ch = hex.Length - 1; ch >= 0; ch--)
				{
					c = hex[ch];
					n = hex2bin[(byte)c];
					// A zero entry for any character other than '0' means the character is not a
					// hex digit.
					if (c >= hex2bin.Length || (n == 0 && c != '0'))
					{
						result = false;
						break;
					}
					value += n << bit;
					bit += 4;
				}

				if (result)
					num = value;

				return result;
			}
		}

		/// <summary>
		/// Both tables are built on first use. The lazy check has no lock, so two threads at once
		/// may each build a table; the tables come out the same either way.
		/// </summary>
		private static MyHexToBinConverter hexToBin;

		private static MyHexToBinConverter HexToBinConverter
		{
			get
			{
				if (hexToBin == null)
					hexToBin = new MyHexToBinConverter();

				return hexToBin;
			}
		}

		private static MyBinToHexConverter binToHex;

		private static MyBinToHexConverter BinToHexConverter
		{
			get
			{
				if (binToHex == null)
					binToHex = new MyBinToHexConverter();

				return binToHex;
			}
		}

		/// <summary>
		/// Converts a string of hexadecimal characters into a byte array.
		/// </summary>
		/// <param name="hex">The string of character to convert.</param>
		/// <returns>The converted byte array.</returns>
		public static byte[] HexToBin(string hex)
		{
			return HexToBinConverter.Convert(hex);
		}

		public static int IntFromHiLoChars(int asciiCharHi4, int asciiCharLo4)
		{
			return HexToBinConverter.IntFromHiLoChars(asciiCharHi4, asciiCharLo4);
		}

		public static bool HexToUInt(string hex, out uint num)
		{
			return HexToBinConverter.TryConvert(hex, out num);
		}

		/// <summary>
		/// Converts a byte array into a string of hexadecimal characters.
		/// </summary>
		/// <param name="bin">The byte array to convert.</param>
		/// <returns>The converted string.</returns>
		public static string BinToHex(params byte[] bin)
		{
			return BinToHexConverter.Convert(bin);
		}

		public static void ByteToHiLoChars(byte value, out char asciiCharHi4, out char asciiCharLo4)
		{
			BinToHexConverter.ByteToHiLoChars(value, out asciiCharHi4, out asciiCharLo4);
		}
	}
}
