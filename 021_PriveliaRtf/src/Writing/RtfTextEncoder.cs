using System.Collections.Generic;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Writing
{
	internal sealed class RtfTextEncoder
	{
		/// <summary>
		/// These values index charProcessors, so the array order in CreateCharProcessors must match
		/// them.
		/// </summary>
		private const byte CharUnicode = 0;
		private const byte CharASCII = 1;
		private const byte CharSlashBefore = 2;
		private const byte CharSpecial = 3;
		private const byte Char8Bit = 4;
		private const byte CharLatin1First = 128;

		private static readonly byte[] unicodeProcessingMap;
		private static readonly ReadOnlyDictionary<char, string> specialCharsToControlWords;

		private static readonly CharProcessingFunc[] charProcessors;

		static RtfTextEncoder()
		{
			unicodeProcessingMap = CreateUnicodeProcessingMap();
			specialCharsToControlWords = CreateSpecialCharsToControlWordsDictionary();

			charProcessors = CreateCharProcessors();
		}

		public RtfTextEncoder()
		{
		}

		public void WriteText(RtfWriteStream rtf, string text)
		{
			byte processorType;
			char c;
			for (int i = 0; i < text.Length; ++i)
			{
				c = text[i];
				// Every char value fits, since the table has ushort.MaxValue + 1 entries.
				processorType = unicodeProcessingMap[c];

				// Example: 'A' maps to CharASCII and is written as is. The euro sign maps to 128
				// and goes out as byte 128 without calling a processor.
				if (processorType >= CharLatin1First)
				{
					rtf.WriteChar8Bit(processorType);
				}
				else
				{
					charProcessors[processorType](rtf, c);
				}
			}
		}

		#region Create various lookup tables
		private static byte[] CreateUnicodeProcessingMap()
		{
			byte[] map = new byte[ushort.MaxValue + 1];

			// Control characters below 32 go out as raw bytes, except tab, which is reassigned to
			// a control word below.
			for (int i = 0; i < 32; ++i)
			{
				map[i] = Char8Bit;
			}

			for (int i = 32; i <= 127; ++i)
			{
				map[i] = CharASCII;
			}
			// These three characters are RTF syntax, so they must be escaped to appear as text.
			map['\\'] = map['{'] = map['}'] = CharSlashBefore;

			// Every code unit marked CharSpecial must have a matching entry in
			// specialCharsToControlWords, which WriteCharSpecial reads.
			map['\t'] = map[0x2014] = map[0x2013] = map[0x2003] = map[0x2002] = map[0x2005]
				= map[0x2022] = map[0x2018] = map[0x2019] = map[0x201C] = map[0x201D]
				= CharSpecial;

			for (int i = 161; i <= 255; ++i)
			{
				map[i] = Char8Bit;
			}

			// Values from 128 upward are the bytes written for these code units. WriteText checks
			// for this range before using the processors.
			map[0x20AC] = 128;                                        //Euro sign
			map[0x201A] = (byte)(map[0x20AC] + 2);                    //single low quotation
			map[0x0192] = (byte)(map[0x20AC] + 3);                    //small letter f with a hook
			map[0x201E] = (byte)(map[0x20AC] + 4);                    //double low quotation
			map[0x2026] = (byte)(map[0x20AC] + 5);                    //threepoint leader
			map[0x2020] = (byte)(map[0x20AC] + 6);                    //dagger
			map[0x2021] = (byte)(map[0x20AC] + 7);                    //double dagger
			map[0x02C6] = (byte)(map[0x20AC] + 8);                    //modifier letter circumflex accent
			map[0x2030] = (byte)(map[0x20AC] + 9);                    //per mille sign
			map[0x0160] = (byte)(map[0x20AC] + 10);                   //uppercase S hacek
			map[0x2039] = (byte)(map[0x20AC] + 11);                   //single left angle quotation
			map[0x0152] = (byte)(map[0x20AC] + 12);                   //uppercase ligature OE
			map[0x017D] = (byte)(map[0x20AC] + 14);                   //uppercase Z hacek
			map[0x02DC] = (byte)(map[0x20AC] + 24);                   //small tilde
			map[0x2122] = (byte)(map[0x20AC] + 25);                   //trademark sign
			map[0x0161] = (byte)(map[0x20AC] + 26);                   //small s hacek
			map[0x203A] = (byte)(map[0x20AC] + 27);                   //single right angle quotation
			map[0x0153] = (byte)(map[0x20AC] + 28);                   //small ligature oe
			map[0x017E] = (byte)(map[0x20AC] + 30);                   //small z hacek
			map[0x0178] = (byte)(map[0x20AC] + 31);                   //uppercase Y diaresis

			return map;
		}

		private static ReadOnlyDictionary<char, string> CreateSpecialCharsToControlWordsDictionary()
		{
			var map = new Dictionary<char, string>();

			map['\t'] = "tab";
			map['—'] = "emdash";
			map['–'] = "endash";
			map['\u2003'] = "emspace";
			map['\u2002'] = "enspace";
			map['\u2005'] = "qmspace";
			map['•'] = "bullet";
			map['‘'] = "lquote";
			map['’'] = "rquote";
			map['“'] = "ldblquote";
			map['”'] = "rdblquote";

			return new ReadOnlyDictionary<char, string>(map);
		}

		private static CharProcessingFunc[] CreateCharProcessors()
		{
			CharProcessingFunc[] processors = new CharProcessingFunc[] {
				WriteCharUnicode,
				WriteCharASCII,
				WriteCharSlashBefore,
				WriteCharSpecial,
				WriteChar8Bit,
			};

			return processors;
		}
		#endregion

		#region CharProcessing Implementation
		private static void WriteCharUnicode(RtfWriteStream rtf, char c)
		{
			int valueToWrite = (int)c;
			if (valueToWrite >= 32768)
			{
				valueToWrite -= 65536;
			}
			rtf.WriteControlWord("u", valueToWrite);
			rtf.WriteASCIIChar((byte)'?');
		}

		private static void WriteCharASCII(RtfWriteStream rtf, char c)
		{
			rtf.WriteASCIIChar((byte)c);
		}

		private static void WriteCharSlashBefore(RtfWriteStream rtf, char c)
		{
			rtf.WriteSpecialChar(c);
		}
			
		private static void WriteCharSpecial(RtfWriteStream rtf, char c)
		{
			rtf.WriteControlWord(specialCharsToControlWords[c]);
		}

		/// <summary>
		/// Writes the code unit's low byte. It is used for 0 to 31 and 161 to 255, which fit in one
		/// byte.
		/// </summary>
		private static void WriteChar8Bit(RtfWriteStream rtf, char c)
		{
			rtf.WriteChar8Bit((byte)c);
		}

		private delegate void CharProcessingFunc(RtfWriteStream rtf, char c);
		#endregion
	}
}
