/*
 * Lazily splits a line into parameters separated by spaces, where a double-quoted parameter keeps
 * its spaces and an empty pair of quotes yields an empty string.
 */
using System.Collections.Generic;

namespace Privelia.Rtf.Utils
{
	internal static class ExtensionParamSplit
	{
		public static IEnumerable<string> ParamSplit(this string line)
		{
			int readIndex = 0;

			while (readIndex < line.Length)
			{
				while (readIndex < line.Length && line[readIndex] == ' ')
					readIndex++;

				if (readIndex < line.Length)
				{
					bool inQuote = (line[readIndex] == '"');
					if (inQuote)
						readIndex++;

					int endIndex = readIndex;
					for (; ; )
					{
						if (endIndex == line.Length || (inQuote && line[endIndex] == '"') || (!inQuote && line[endIndex] == ' '))
						{
							if (endIndex > readIndex)
								yield return line.Substring(readIndex, endIndex - readIndex);
							else if (inQuote)
								yield return string.Empty;

							break;
						}
						else
						{
							endIndex = endIndex + 1;
						}
					}

					// Steps past the closing quote or separator; an unclosed quote takes the rest
					// of the line.
					readIndex = endIndex + 1;
				}
			}
		}
	}
}
