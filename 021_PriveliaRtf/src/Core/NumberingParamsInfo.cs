/*
 * Immutable bundle of paragraph numbering parameters, copied by value and set once in the
 * constructor; ListHelper compares the Style and StartAt of two such values to decide whether a
 * list continues.
 */
namespace Privelia.Rtf.Core {
	internal struct NumberingParamsInfo {
		public readonly NumberingStyle? Style;
		public readonly int? Indent;
		public readonly int? FontIndex;
		public readonly int? FontSize;
		public readonly int? StartAt;
		public readonly string TextBefore;
		public readonly string TextAfter;

		public NumberingParamsInfo(NumberingStyle? style, int? indent, int? fontIndex, int? fontSize, int? startAt, string textBefore, string textAfter) {
			this.Style = style;
			this.Indent = indent;
			this.FontIndex = fontIndex;
			this.FontSize = fontSize;
			this.StartAt = startAt;
			this.TextBefore = textBefore;
			this.TextAfter = textAfter;
		}
	}
}
