/*
 * Writes RTF syntax to a byte stream, one byte per character, while tracking group nesting depth.
 * The needSpaceBeforeText flag is set after a control word or destination name and cleared by
 * anything that already ends the word. When the flag is set, WriteASCIIChar and WriteASCIIText
 * emit one space first, so following text is not read as part of the word. WriteText hands text to
 * the RtfTextEncoder and passes this stream, so the encoder can write through these methods.
 */
using System.IO;
using System.Globalization;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Writing
{
    internal sealed class RtfWriteStream
    {
        private readonly Stream stream;
        private readonly RtfTextEncoder textEncoder;
        /// <summary>
        /// Example: WriteControlWord("b") then WriteASCIIText("Hi") gives \b Hi, but after
        /// WriteGroupEnd the same text follows } directly.
        /// </summary>
        private bool needSpaceBeforeText;
        private int groupLevel;

        #region Properties

        public int GroupLevel { get { return groupLevel; } }

        #endregion // Properties

        #region Constructor

        public RtfWriteStream( Stream stream, RtfTextEncoder textEncoder )
        {
            this.stream = stream;
            this.textEncoder = textEncoder;
            this.groupLevel = 0;
        }

        #endregion // Constructor

        #region Methods

        /// <summary>
        /// CR LF itself ends any control word before it, so no space is owed afterwards.
        /// </summary>
        public void WriteNewLine()
        {
            InternalWriteASCII( '\r' );
            InternalWriteASCII( '\n' );
            needSpaceBeforeText = false;
        }

        public void WriteSpecialSemicolumn()
        {
            InternalWriteASCII( ';' );
            needSpaceBeforeText = false;
        }

        public void WriteGroupStart()
        {
            ++groupLevel;
            
            InternalWriteASCII( '{' );
            needSpaceBeforeText = false;
        }

        public void WriteGroupStart( string destinationName )
        {
            ++groupLevel;
            
            InternalWriteASCII( '{' );
            InternalWriteASCII( '\\' );
            InternalWriteASCII( destinationName );
            needSpaceBeforeText = true;
        }

        public void WriteAsteriskGroupStart( string destinationName )
        {
            ++groupLevel;
            // The \* prefix marks an ignorable destination, which readers that do not know it may
            // skip.
            InternalWriteASCII( "{\\*\\" );
            InternalWriteASCII( destinationName );
            needSpaceBeforeText = true;
        }

        public void WriteGroupEnd()
        {
            --groupLevel;
            
            InternalWriteASCII( '}' );
            needSpaceBeforeText = false;
        }

        public void WriteSpecialChar( char c )
        {
            InternalWriteASCII( '\\' );
            InternalWriteASCII( c );
            needSpaceBeforeText = false;
        }

        /// <summary>
        /// Escapes a byte as \' plus two hex digits from HexConverting; the escape has a fixed
        /// length, so no delimiting space is needed after it.
        /// </summary>
        public void WriteChar8Bit( byte c )
        {
            char hi, lo;

            InternalWriteASCII( '\\' );
            InternalWriteASCII( '\'' );

            HexConverting.ByteToHiLoChars( c, out hi, out lo );
            InternalWriteASCII( hi );
            InternalWriteASCII( lo );
            needSpaceBeforeText = false;
        }

        public void WriteControlWord( string controlWord )
        {
            InternalWriteASCII( '\\' );
            InternalWriteASCII( controlWord );
            needSpaceBeforeText = true;
        }

        /// <summary>
        /// The parameter is formatted with the invariant culture, so ("fs", 24) writes \fs24 and
        /// negative values get a plain minus sign.
        /// </summary>
        public void WriteControlWord( string controlWord, int param )
        {
            WriteControlWord( controlWord );
            InternalWriteASCII( param.ToString( CultureInfo.InvariantCulture ) );
            needSpaceBeforeText = true;
        }

        /// <summary>
        /// True writes the bare word and false appends 0, so ("b", false) writes \b0.
        /// </summary>
        public void WriteBoolControlWord( string controlWord, bool param )
        {
            WriteControlWord( controlWord );
            if( !param ) InternalWriteASCII( '0' );
            needSpaceBeforeText = true;
        }

        public void WriteText( string text )
        {
            if( !string.IsNullOrEmpty( text ) )
                textEncoder.WriteText( this, text );
        }

        public void WriteASCIIChar( byte c )
        {
            if( needSpaceBeforeText )
            {
                stream.WriteByte( 0x20 );
                needSpaceBeforeText = false;
            }
            stream.WriteByte( c );
        }

        public void WriteASCIIText( string s )
        {
            if( needSpaceBeforeText )
            {
                stream.WriteByte( 0x20 );
                needSpaceBeforeText = false;
            }
            InternalWriteASCII( s );
        }

        /// <summary>
        /// Keeps only the low byte of each char, so callers pass ASCII; these private writers
        /// ignore needSpaceBeforeText.
        /// </summary>
        private void InternalWriteASCII( char c )
        {
            stream.WriteByte( (byte)c );
        }

        private void InternalWriteASCII( string s )
        {
            foreach( var c in s )
                stream.WriteByte( (byte)c );
        }

        #endregion // Methods
    }
}
