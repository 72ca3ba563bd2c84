/*
 * Parses a string into T, returning defaultMember when Enum.Parse rejects it with an
 * ArgumentException.
 */
using System;

namespace Privelia.Rtf.Utils {
	internal static class EnumHelper<T> {
		public static T ParseOrMember(string value, T defaultMember) {
			try {
				return (T)Enum.Parse(typeof(T), value);
			} catch ( ArgumentException ) {
				return defaultMember;
			}
		}
	}
}
