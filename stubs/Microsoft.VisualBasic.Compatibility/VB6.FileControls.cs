// Stand-in for the DirListBox and DriveListBox of Microsoft.VisualBasic.Compatibility.VB6,
// written for this project on Windows Forms and System.IO. The folder list shows the folders
// from the root down to Path, then Path's subfolders; as in VB6, DirListIndex numbers Path -1,
// its parents -2, -3 ... and its subfolders from 0, and a double click opens the folder.
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
	public class DirListBox : ListBox
	{
		private string path = "";
		private readonly List<string> parents = new List<string>();   // root first, Path last
		private readonly List<string> subfolders = new List<string>();

		public DirListBox()
		{
			IntegralHeight = false;
		}

		/// <summary>The open folder; setting it lists that folder.</summary>
		public string Path
		{
			get { return path; }
			set
			{
				string full = System.IO.Path.GetFullPath(value);
				if (!Directory.Exists(full))
					throw new DirectoryNotFoundException("Path not found: " + value);
				path = full;
				parents.Clear();
				for (DirectoryInfo d = new DirectoryInfo(full); d != null; d = d.Parent)
					parents.Insert(0, d.FullName);
				subfolders.Clear();
				subfolders.AddRange(Directory.GetDirectories(full));
				subfolders.Sort(StringComparer.CurrentCultureIgnoreCase);
				BeginUpdate();
				Items.Clear();
				for (int i = 0; i < parents.Count; i++)
					Items.Add(new string(' ', 2 * i) + FolderName(parents[i]));
				foreach (string sub in subfolders)
					Items.Add(new string(' ', 2 * parents.Count) + FolderName(sub));
				EndUpdate();
				SelectedIndex = parents.Count - 1;
			}
		}

		/// <summary>The full path of the folder DirListIndex Index names.</summary>
		public string DirList(int Index)
		{
			return Index < 0 ? parents[parents.Count + Index] : subfolders[Index];
		}

		/// <summary>The selected folder's number (-1 for Path).</summary>
		public int DirListIndex
		{
			get { return SelectedIndex - parents.Count; }
			set { SelectedIndex = value + parents.Count; }
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			if (SelectedIndex >= 0)
				Path = DirList(DirListIndex);
			base.OnDoubleClick(e);
		}

		private static string FolderName(string folder)
		{
			string name = System.IO.Path.GetFileName(folder.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar));
			return name.Length > 0 ? name : folder;
		}
	}

	public class DriveListBox : ComboBox
	{
		public DriveListBox()
		{
			DropDownStyle = ComboBoxStyle.DropDownList;
			foreach (DriveInfo drive in DriveInfo.GetDrives())
				Items.Add(DriveName(drive.Name));
		}

		/// <summary>The selected drive ("C:", or "/"); set with the drive's letter or name.</summary>
		public string Drive
		{
			get { return SelectedItem as string ?? ""; }
			set
			{
				string wanted = Bare(value);
				for (int i = 0; i < Items.Count; i++)
				{
					string name = Bare((string)Items[i]);
					if (string.Equals(name, wanted, StringComparison.OrdinalIgnoreCase))
					{
						SelectedIndex = i;
						return;
					}
				}
				throw new IOException("Device unavailable: " + value);
			}
		}

		private static string DriveName(string root)
		{
			return root.Length > 1 ? root.TrimEnd('\\', '/') : root;
		}

		private static string Bare(string drive)
		{
			return drive.Length > 1 ? drive.TrimEnd('\\', '/', ':') : drive;
		}
	}
}
