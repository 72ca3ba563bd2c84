// Stand-in for the Scripting COM library's FileSystemObject, written for this project on
// System.IO: the members the callers use, with the COM library's names.
using System.IO;
using System.Runtime.InteropServices;

namespace Scripting
{
	/// <summary>The interface of FileSystemObject that callers declare their variables as.</summary>
	public interface IFileSystem3
	{
		bool FolderExists(string FolderSpec);
		bool FileExists(string FileSpec);
	}

	[ProgId("Scripting.FileSystemObject")]
	public class FileSystemObject : IFileSystem3
	{
		/// <summary>Whether the folder exists.</summary>
		public bool FolderExists(string FolderSpec)
		{
			return Directory.Exists(FolderSpec);
		}

		/// <summary>Whether the file exists.</summary>
		public bool FileExists(string FileSpec)
		{
			return File.Exists(FileSpec);
		}
	}

	/// <summary>The creatable class of FileSystemObject, as the COM library names it.</summary>
	public class FileSystemObjectClass : FileSystemObject
	{
	}
}
