/*
 * Stores each description passed to AddDescription in mDescription and then calls
 * DescriptionSetted, so subclasses run after the field is set. Each new call replaces the previous
 * description.
 */
using System.Xml.Linq;

using Enums;

namespace AlvaLor
{
	public abstract class DatabaseXmlVisitorImpl : DatabaseXmlVisitor
	{
		protected XElement mDescription;

		public abstract void VisitProject(string name, enmProjectType type);
		public abstract void LeaveProject();
		public abstract void VisitFolder(string name);
		public abstract void LeaveFolder();

		public abstract void DescriptionSetted();
		public void AddDescription(XElement description)
		{
			mDescription = description;

			this.DescriptionSetted();
		}
	}
}
