/*
 * Carries a font's charset, codepage, name and AlternameName as fields fixed at construction;
 * charset and codepage may be null.
 */
namespace Privelia.Rtf.Core
{
	internal struct FontParamsInfo
	{
		public readonly int? Charset;
		public readonly int? Codepage;
		public readonly string Name;
		public readonly string AlternameName;

		public FontParamsInfo(int? charset, int? codepage, string name, string alternameName)
		{
			Charset = charset;
			Codepage = codepage;
			Name = name;
			AlternameName = alternameName;
		}
	}
}
