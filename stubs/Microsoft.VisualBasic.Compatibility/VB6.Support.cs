// Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support, written for this project: the VB6
// helpers CopyArray and Format. A standard module, so Visual Basic callers reach its members as
// VB6.CopyArray or Support.Format. Other VB6 members go in files of their own beside this one.
using System;
using System.Text;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
	[StandardModule]
	public static partial class Support
	{
		/// <summary>A copy of the array (its elements are shared), or Nothing for Nothing.</summary>
		public static object CopyArray(object SourceArray)
		{
			Array source = SourceArray as Array;
			return source == null ? SourceArray : source.Clone();
		}

		/// <summary>
		/// VB6 Format: numbers (also numbers held in strings) take the style as a .NET custom format; for dates, "m"/"mm" right
		/// after an hour means minutes (as "n"/"nn" always does), elsewhere months, and hours count
		/// to 23 unless the style holds AM/PM.
		/// </summary>
		public static string Format(object Expression, string Style = "")
		{
			double number;
			if (Expression is string && !string.IsNullOrEmpty(Style) && double.TryParse((string)Expression, out number))
				Expression = number;
			// Named styles ("General Date", "Short Time" ...) go to Strings.Format as they are.
			if (Expression is DateTime && !string.IsNullOrEmpty(Style) && !Style.EndsWith(" Date", StringComparison.OrdinalIgnoreCase) && !Style.EndsWith(" Time", StringComparison.OrdinalIgnoreCase))
				Style = DateStyle(Style);
			return Strings.Format(Expression, Style);
		}

		private static string DateStyle(string style)
		{
			StringBuilder result = new StringBuilder();
			bool afterHour = false;
			bool twelveHour = style.IndexOf("AM/PM", StringComparison.OrdinalIgnoreCase) >= 0;
			for (int i = 0; i < style.Length; i++)
			{
				char c = style[i];
				int run = 1;
				while (i + run < style.Length && char.ToLowerInvariant(style[i + run]) == char.ToLowerInvariant(c))
					run++;
				string token = style.Substring(i, run);
				switch (char.ToLowerInvariant(c))
				{
					case 'm':
						result.Append(afterHour ? token.ToLowerInvariant() : token.ToUpperInvariant());
						afterHour = false;
						break;
					case 'n':
						result.Append(new string('m', run));
						afterHour = false;
						break;
					case 'y':
					case 'd':
						result.Append(token.ToLowerInvariant());
						afterHour = false;
						break;
					case 'h':
						result.Append(twelveHour ? token.ToLowerInvariant() : token.ToUpperInvariant());
						afterHour = true;
						break;
					default:
						result.Append(token);
						if (char.IsLetter(c))
							afterHour = false;
						break;
				}
				i += run - 1;
			}
			return result.ToString();
		}
	}
}
