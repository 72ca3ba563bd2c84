/*
 * Declares callbacks for entering and leaving projects and folders and for receiving a description
 * element.
 */
using System.Xml.Linq;
using Enums;

namespace AlvaLor
{
	public interface DatabaseXmlVisitor
	{
		void VisitProject(string name, enmProjectType type);
		void LeaveProject();
		void VisitFolder(string name);
		void LeaveFolder();

		void AddDescription(XElement description);
	}
}
