/*
 * Document kinds; All is the only value, and Converter maps it to the text "Document".
 */
using Enums;

namespace AlvaLor.Visitors
{
	public enum DocumentType
	{
		All,
	}
}
