/*
 * Accumulates text while sparing a StringBuilder copy in the single-piece case: the first
 * non-empty string is kept as is in text and returned unchanged by ToString. Any later append
 * moves it into the StringBuilder first, so order is kept.
 */
using System;
using System.Text;

namespace Privelia.Rtf.Utils {
	internal sealed class TextBuilder {
		private bool empty;
		private string text;
		private StringBuilder stringBuilder;

		public bool IsEmpty {
			get {
				return empty;
			}
		}

		public TextBuilder() {
			stringBuilder = new StringBuilder();
			empty = true;
		}

		public override string ToString() {
			string result;
			if(text != null) {
				result = text;
			} else if(IsEmpty) {
				result = String.Empty;
			} else {
				result = stringBuilder.ToString();
			}
			return result;
		}

		public void Append(string value) {
			// Null and empty strings leave the builder unchanged, including its empty state.
			if(!String.IsNullOrEmpty(value)) {
				if(IsEmpty) {
					text = value;
				} else {
					if(text != null) {
						FlushQuickCash();
					}
					stringBuilder.Append(value);
				}
				empty = false;
			}
		}

		public void Append(char value) {
			if(text != null) {
				FlushQuickCash();
			}
			stringBuilder.Append(value);
			empty = false;
		}

		public void Append(string value, int startIndex, int charCount) {
			if(charCount > 0) {
				if(text != null) {
					FlushQuickCash();
				}
				stringBuilder.Append(value, startIndex, charCount);
				empty = false;
			}
		}

		public void Reset() {
			text = null;
			stringBuilder.Length = 0;
			empty = true;
		}

		public void Cleanup() {
			// Beyond Reset, this also drops the StringBuilder's allocated capacity.
			Reset();
			stringBuilder.Capacity = 0;
		}

		private void FlushQuickCash() {
			stringBuilder.Append(text);
			text = null;
		}
	}
}
