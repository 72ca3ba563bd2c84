using System;
using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
	/// <summary>
	/// Encapsulates an underlying RTF stream, adding a layer of buffered tokens that can be
	/// read within the limits of memory requirements, instead of by reading the stream once.
	/// </summary>
	internal sealed class RtfBufferedTokenSource : IRtfTokenSource, IRtfTokenPeekSource
	{
		/// <summary>
		/// Tokens read ahead by peeking wait here until ReadToken takes them. readIndex is the next
		/// one to hand out.
		/// </summary>
		private readonly IRtfTokenSource inputSource;
		private readonly List<RtfToken> tokenList;
		private int readIndex;
		private int validEnumeratorId;

		/// <summary>
		/// Constructs a new <see cref="RtfBufferedTokenSource"/>.
		/// </summary>
		/// <param name="inputSource">The source to buffer.</param>
		public RtfBufferedTokenSource(IRtfTokenSource inputSource)
		{
			this.inputSource = inputSource;
			this.tokenList = new List<RtfToken>();
			this.readIndex = 0;
			this.validEnumeratorId = 1;
		}

		/// <summary>
		/// Reads the next token from the stream.
		/// </summary>
		/// <param name="token">On exit gets the next token in the stream.</param>
		public void ReadToken(out RtfToken token)
		{
			// Every read invalidates all peek enumerators taken out before it, even when it is
			// served from the buffer.
			validEnumeratorId++;

			if (tokenList.Count > 0)
			{
				token = tokenList[readIndex++];

				// Cached everything? Reset list.
				if (readIndex == tokenList.Count)
				{
					// The buffer is cleared once fully taken, so a long run of peeks does not grow
					// it forever.
					tokenList.Clear();
					readIndex = 0;
				}
			}
			else
			{
				ReadInputToken(out token);
			}
		}

		/// <summary>
		/// Reads the next token from the stream without removing it from the stream.
		/// </summary>
		/// <param name="token">On exit gets the next token in the stream.</param>
		public void PeekToken(out RtfToken token)
		{
			if (readIndex < tokenList.Count)
			{
				token = tokenList[readIndex];
			}
			else
			{
				// Goes through ReadToken, which also invalidates enumerators. The token is then
				// buffered so the next read returns it.
				ReadToken(out token);

				// non-destructive Read - put back.
				tokenList.Add(token);
			}
		}

		/// <summary>
		/// Gets an <see cref="IEnumerator{T}"/> used to <see cref="IRtfTokenSource.PeekToken"/>
		/// repeatedly over a number of <see cref="RtfToken"/> on an <see cref="IRtfTokenSource"/>.
		/// </summary>
		/// <remarks>
		/// Peeking enumerators become invalid when any non-peek token is read <see cref="IRtfTokenSource.ReadToken"/>.
		/// Accessing an invalidated enumerator throws an <see cref="InvalidOperationException"/>.
		/// </remarks>
		public IEnumerator<RtfToken> GetPeekEnumerator()
		{
			// Peeking starts at the first token not yet read and walks through the buffer before
			// pulling new input.
			int peekIndex = readIndex;
			int myEnumeratorId = validEnumeratorId;

			// The enumerator never ends by itself; the caller must stop, usually at an Eos token.
			while (true)
			{
				if (myEnumeratorId != validEnumeratorId)
					throw new InvalidOperationException("PeekEnumerator was invalidated by a non-peeking ReadToken() call");

				RtfToken result;

				if (peekIndex < tokenList.Count)
				{
					result = tokenList[peekIndex++];
				}
				else
				{
					// New tokens are added to the buffer so a later ReadToken still returns them
					// in order.
					ReadInputToken(out result);
					tokenList.Add(result);

					// Never forget where we got to!
					peekIndex = tokenList.Count;
				}

				yield return result;
			}
		}

		/// <summary>
		/// Gets an (optional) interface allowing reading of <see cref="RtfToken"/> without removing them from the input.
		/// </summary>
		/// <returns>The <see cref="IRtfTokenPeekSource"/> if it is supported, otherwise <value>null</value>.</returns>
		public IRtfTokenPeekSource AsTokenPeekSource()
		{
			return this;
		}

		private void ReadInputToken(out RtfToken token)
		{
			inputSource.ReadToken(out token);
		}
	}
}
