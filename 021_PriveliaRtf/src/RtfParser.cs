/*
 * Entry point that parses RTF from a file path or stream and reports its content to a
 * ChapterVisitor. The stream is tokenized through RtfSyntaxAnalyzer and RtfBufferedTokenSource. A
 * ParsingSession then drives processing with the one DestinationDocument this parser creates and
 * reuses for every Parse call.
 */
using System;
using System.IO;
using Privelia.Rtf.Core;

namespace Privelia.Rtf
{
    [CLSCompliant(true)]
    public sealed class RtfParser
    {
        private DestinationDocument destinationDocument;

        public RtfParser()
        {
            destinationDocument = new DestinationDocument();
        }

        public void Parse( string path, ChapterVisitor visitor )
        {
            using( Stream rtfStream = File.OpenRead( path ) )
            {
                Parse( rtfStream, visitor );
            }
        }

        public void Parse( Stream rtfStream, ChapterVisitor visitor )
        {
            RtfBufferedTokenSource tokenSource = new RtfBufferedTokenSource(
                new RtfSyntaxAnalyzer( rtfStream ) );
            ParsingSession session = new ParsingSession( tokenSource,
                destinationDocument, visitor );

            session.Process();
        }
    }
}
