/*
 * Maps enum values to LINQ to XML pieces: description type to an element, document type to a text
 * node, and project type to a "type" attribute. Any unmapped value throws a plain Exception.
 */
using System.Xml.Linq;

using Enums;
using ZennoLio;

namespace AlvaLor
{
	public static class Converter
	{
		public static XElement Convert(Visitors.DescriptionType textType)
		{
			switch (textType)
			{
				case Visitors.DescriptionType.Project:
					return new XElement("projekttekst");
				default:
					throw new System.Exception();
			}
		}

		public static XText Convert(Visitors.DocumentType docType)
		{
			switch (docType)
			{
				case Visitors.DocumentType.All:
					return new XText("Document");
				default:
					throw new System.Exception();
			}
		}

		public static XAttribute Convert(enmProjectType projectType)
		{
			switch (projectType)
			{
				case enmProjectType.Draft:	// 0
					return new XAttribute("type", "projekt");
				case enmProjectType.Production:
					return new XAttribute("type", "produktbank");
                default:
                    throw new System.Exception();
            }
		}
	}
}
