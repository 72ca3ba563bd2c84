/*
 * Splits an RTF byte stream into tokens with one byte of lookahead in c, which the constructor
 * primes and each step leaves on the first unconsumed byte. Bytes are cast straight to char with
 * no encoding. CR and LF are dropped between and inside tokens; a NUL byte or the stream's end
 * yields Eos without advancing, so later calls keep returning Eos.
 */
using System.IO;
using System.Text;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core {
	/// <summary>Lexical analyzer to break RTF stream into RTF tokens.</summary>
	public sealed class RtfSyntaxAnalyzer : IRtfTokenSource {
		private const int EOS = -1;	// end of stream
		private const string binControlWord = "bin";
		private const string char8BitControlWord = "'";
		private readonly Stream rtf;
		private readonly StringBuilder valueSB;
		private int c;

		/// <summary>Instantiates a new RTF syntax analyzer and associates it with the RTF format text stream source.</summary>
		/// <param name="rtfReader">A text reader on the RTF format text stream.</param>
		public RtfSyntaxAnalyzer(Stream rtfReader) {
			this.rtf = rtfReader;
			valueSB = new StringBuilder();
			c = ReadNextByte();
		}

		/// <summary>Retrieves the next RTF token from the associated stream.</summary>
		/// <param name="token">RTF token that is read from the stream.</param>
		public void ReadToken(out RtfToken token) {
			while( c == '\x0D' || c=='\x0A' ) {	// skip separators between tokens
				c = ReadNextByte();
			}
			switch( c ) {
				case '\\':
					ParseControl(out token);
					break;
				case '{':
					token = new RtfToken(RtfTokenType.GroupStart);
					c = ReadNextByte();
					break;
				case '}':
					token = new RtfToken(RtfTokenType.GroupEnd);
					c = ReadNextByte();
					break;
				case EOS:
				case '\0':
					token = new RtfToken(RtfTokenType.Eos);
					break;
				default:
					ParseText(out token);
					break;
			}
		}

		private int ReadNextByte() {
			return rtf.ReadByte();
		}

		private void ParseControl(out RtfToken token) {
			c = ReadNextByte();
			if( (c >= 'a' && c <= 'z') || (c >= 'A' && c <= 'Z') ) {
				ParseKeyword(out token);
				// \binN is followed by N raw bytes and c already holds the first, so N-1 more are
				// skipped before the next read. Example: for \bin3 XYZ} the space is eaten, c is
				// X, Y and Z are skipped, and c becomes }.
				if(string.CompareOrdinal(token.Name, binControlWord)==0 && token.Parameter > 0) {
					if( rtf.CanSeek ) {
						rtf.Seek((token.Parameter ?? 0) - 1, SeekOrigin.Current);
					} else {
						for( int i=1; i<token.Parameter && c != EOS; ++i ) {
							c = ReadNextByte();
						}
					}
					c = ReadNextByte();
				}
			} else {
				// Escaped \\, \{ and \} become one-character text tokens; any other symbol, such
				// as \* or \~, becomes a one-character control word.
				if( c == '\\' || c == '{' || c == '}' ) {
					token = new RtfToken(RtfTokenType.Text, char.ToString((char)c), null);
					c = ReadNextByte();
				} else if( c == '\'' ) {
					ParseChar8Bit(out token);
				} else {
					token = new RtfToken(RtfTokenType.Control, char.ToString((char)c), null);
					c = ReadNextByte();
				}
			}
		}
		
		private void ParseKeyword(out RtfToken token) {
			valueSB.Length = 0;
			do {
				valueSB.Append((char)c);
				c = ReadNextByte();
			} while ( (c >= 'a' && c <= 'z') || (c >= 'A' && c <= 'Z') );
			bool hasSign;
			// Example: \li-360 gives name li and parameter -360, while \b alone has a null
			// parameter.
			if ( c == '-' ) {
				hasSign = true;
				c = ReadNextByte();
			} else {
				hasSign = false;
			}
			int? param;
			if( c >= '0' && c <= '9' ) {
				int n = 0;
				do {
					n = n * 10 + (c - '0');
					c = ReadNextByte();
				} while ( c >= '0' && c <= '9' );
				if ( hasSign ) {
					n = -n;
				}
				param = n;
			} else {
				param = null;
			}
			token = new RtfToken(RtfTokenType.Control, valueSB.ToString(), param);
			// One space after a control word is its delimiter and is consumed.
			if ( c == ' ' ) {
				c = ReadNextByte();
			}
		}

		private void ParseChar8Bit(out RtfToken token) {
			int hi, lo;
			int? param = null;
			c = ReadNextByte();
			// If the stream ends after \' or after one hex digit, the parameter stays null.
			if( c != -1 ) {
				hi = c;
				c = ReadNextByte();
				if( c != -1 ) {
					lo = c;
					param = HexConverting.IntFromHiLoChars(hi, lo);
					c = ReadNextByte();
				}
			}
			token = new RtfToken(RtfTokenType.Control, char8BitControlWord, param);
		}

		private void ParseText(out RtfToken token) {
			// Entered only on a byte that is neither a delimiter nor CR/LF, so the text has at
			// least one character; it runs to the next backslash, brace, NUL or end.
			valueSB.Length = 0;
			do {
				if ( c != '\x0D' && c != '\x0A' ) {
					valueSB.Append((char)c);
				}
				c = ReadNextByte();
			} while( c != '\\' && c != '}' && c != '{' && c != '\0' && c != EOS );
			token = new RtfToken(RtfTokenType.Text, valueSB.ToString(), null);
		}
	}
}
