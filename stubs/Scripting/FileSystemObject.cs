// Stand-in for the Scripting COM library's FileSystemObject, written for this project on
// System.IO: the members the callers use, with the COM library's names.
using System.IO;
using System.Runtime.InteropServices;

namespace Scripting
{
	[ProgId("Scripting.FileSystemObject")]
	public class FileSystemObject
	{
		/// <summary>Whether the folder exists.</summary>
		public bool FolderExists(string FolderSpec)
		{
			return Directory.Exists(FolderSpec);
		}
	}

	/// <summary>The creatable class of FileSystemObject, as the COM library names it.</summary>
	public class FileSystemObjectClass : FileSystemObject
	{
	}
}
