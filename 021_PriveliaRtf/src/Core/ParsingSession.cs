/*
 * Drives parsing of one RTF source: Process reads tokens one at a time and dispatches each by type
 * through a handler table, while the root DestinationDocument buffers text and keeps group state.
 * Buffered text is flushed to the current destination before every group boundary and control
 * word. A control word right after "{" may open a child destination; the parent and its group
 * depth are pushed on a stack and restored when the child's group closes.
 */
using System;
using System.Collections.Generic;

namespace Privelia.Rtf.Core {
	/// <summary>Provides methods for parsing an RTF source.</summary>
	internal sealed class ParsingSession {
		private delegate void TokenFunc();
		/// <summary>
		/// Indexed by the integer value of RtfTokenType, with five slots for the five handled
		/// types.
		/// </summary>
		private readonly TokenFunc[] tokenHandlers;
		private readonly Stack<DestinationParams> destinationsStack;
		private readonly RtfBufferedTokenSource tokenSource;
		private readonly DestinationDocument destinationDocument;
		private RtfToken token;
		/// <summary>
		/// OnGroupStart sets nextGroupStart and the loop moves it into wasGroupStart, so only the
		/// token right after "{" sees it set.
		/// </summary>
		private bool nextGroupStart;
		private bool wasGroupStart;
		private bool documentEnd;
		/// <summary>
		/// Depth counted from the current destination's opening brace; a child starts at 0 and the
		/// parent's depth waits on the stack.
		/// </summary>
		private int destinationGroupLevel;
		private IRtfDestination destination;
		private bool inChild;

		private struct DestinationParams {
			public readonly IRtfDestination destination;
			public readonly int level;
			public DestinationParams(IRtfDestination destination, int level) {
				this.destination = destination;
				this.level = level;
			}
		}

		/// <summary>Instantiates a new parsing session.</summary>
		/// <param name="tokenSource">Source of parsing tokens.</param>
		/// <param name="destinationDocument">Root RTF destination document.</param>
		/// <param name="visitor">Document model builder visitor.</param>
		public ParsingSession(RtfBufferedTokenSource tokenSource, DestinationDocument destinationDocument, ChapterVisitor visitor) {
			this.tokenSource = tokenSource;
			this.destinationDocument = destinationDocument;
			this.destinationsStack = new Stack<DestinationParams>();

			destinationDocument.Initialize(new CVDocumentProcessor(visitor), tokenSource.AsTokenPeekSource());

			// Token handling delegates
			tokenHandlers = new TokenFunc[5];
			tokenHandlers[(int)RtfTokenType.Control] = OnControl;
			tokenHandlers[(int)RtfTokenType.GroupStart] = OnGroupStart;
			tokenHandlers[(int)RtfTokenType.GroupEnd] = OnGroupEnd;
			tokenHandlers[(int)RtfTokenType.Text] = OnText;
			tokenHandlers[(int)RtfTokenType.Eos] = OnEos;
		}

		/// <summary>Starts the parsing process.</summary>
		public void Process() {
			destinationDocument.HandleStart(destinationDocument.DocumentState);
			inChild = false;
			tokenSource.ReadToken(out token);
			destination = destinationDocument;
			documentEnd = false;
			nextGroupStart = false;
			while (!documentEnd) {
				wasGroupStart = nextGroupStart;
				nextGroupStart = false;
				tokenHandlers[(int)token.Type]();
			}
			FlushText(destination);
			destinationDocument.HandleEnd();
		}

		private void OnControl() {
			if ( destinationDocument.PreviewTextControlWord(token.Name, token.Parameter) ) {
				tokenSource.ReadToken(out token);
				return;
			}
			// Computed before FlushText, which clears TextPending.
			bool canResetDocumentParagraphFlag = destination == destinationDocument && !destinationDocument.ParagraphStarted && destinationDocument.TextPending;
			FlushText(destination);
			bool readNextToken = true;
			if(wasGroupStart) {
				// \* marks an optional destination; it is skipped so the following control word
				// names the destination.
				bool isSpecialDestination = token.Name.Length == 1 && token.Name[0] == '*';
				if(isSpecialDestination) {
					tokenSource.ReadToken(out token);
				}
				if(token.Type == RtfTokenType.Control) {
					IRtfDestination newDestination;
					bool handled =	destination.HandleDestination(token.Name, out newDestination)
									|| (inChild && destinationDocument.HandleChildDestination(destination, token.Name, out newDestination));
					if(handled && newDestination != null) {
						inChild = true;
						destinationsStack.Push(new DestinationParams(destination, destinationGroupLevel));
						destinationGroupLevel = 0;
						destination = newDestination;
						destination.HandleStart(destinationDocument.DocumentState);
						readNextToken = false;
						tokenSource.ReadToken(out token);
					} else if(handled && newDestination == null || !handled && isSpecialDestination) {
						readNextToken = false;
						SkipTokensUntilGroupEnd(tokenSource, out token);
					}
				}
			}
			// A \par right after flushed root text that did not start a paragraph is consumed
			// without being passed on.
			if ( readNextToken && canResetDocumentParagraphFlag && !destinationDocument.ParagraphStarted && token.Name == "par" ) {
				readNextToken = false;
				tokenSource.ReadToken(out token);
			}
			if(readNextToken) {
				if(!destination.HandleControlWord(token.Name, token.Parameter) && inChild) {
					destinationDocument.HandleChildControlWord(destination, token.Name, token.Parameter);
				}
				tokenSource.ReadToken(out token);
			}
		}

		private void OnGroupStart() {
			FlushText(destination);
			nextGroupStart = true;
			++destinationGroupLevel;
			destinationDocument.PushState();
			tokenSource.ReadToken(out token);
		}

		private void OnGroupEnd() {
			FlushText(destination);
			if(!destinationDocument.PopState()) {
				documentEnd = true;
			} else {
				// Depth 0 in a child means this brace closes the child's group. Example for
				// {\rtf1{\fonttbl...}}: the outer { gives 1 and the inner { 2; fonttbl pushes 2
				// and resets to 0, its } pops back to 2 and decrements to 1, and the last } brings
				// the root to 0, ending the parse.
				if(inChild && destinationGroupLevel == 0) {
					destination.HandleEnd();
					var p = destinationsStack.Pop();
					destination = p.destination;
					destinationGroupLevel = p.level;
					inChild = destinationsStack.Count > 0;
				}
				destinationGroupLevel--;
				if(!inChild && destinationGroupLevel <= 0) {
					documentEnd = true;
				} else {
					tokenSource.ReadToken(out token);
				}
			}
		}

		private void OnText() {
			destinationDocument.OnTextToken(token.Name);
			tokenSource.ReadToken(out token);
		}

		private void OnEos() {
			documentEnd = true;
		}

		private void FlushText(IRtfDestination destination) {
			if(destinationDocument.TextPending) {
				string text = destinationDocument.Text;
				// Refused text goes to the document only when the destination is a child; the
				// buffer is cleared either way.
				if(!destination.HandleText(text)) {
					if(destination != destinationDocument) {
						destinationDocument.HandleChildText(destination, text);
					}
				}
				destinationDocument.ResetText();
			}
		}

		private static void SkipTokensUntilGroupEnd(RtfBufferedTokenSource tokenSource, out RtfToken token) {
			// Starts at 1 because the opening brace was already read; stops at the matching brace
			// or at end of stream.
			int level = 1;
			do {
				tokenSource.ReadToken(out token);
				if ( token.Type == RtfTokenType.GroupStart ) {
					++level;
				} else if ( token.Type == RtfTokenType.GroupEnd ) {
					--level;
				}
			} while ( level > 0 && token.Type != RtfTokenType.Eos );
		}
	}
}
