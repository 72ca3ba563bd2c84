// Stand-in for the RegObj registry COM library, written for this project: keys, values and their
// collections over Microsoft.Win32.Registry. Paths read "\HKEY_CURRENT_USER\Software\...".
using System;
using System.Collections;
using System.Collections.Generic;
using Microsoft.Win32;

namespace RegObj
{
	/// <summary>The value types, numbered as the Win32 REG_ types.</summary>
	public enum RegValueType
	{
		NONE = 0,
		SZ = 1,
		EXPSZ = 2,
		BIN = 3,
		REG_DWORD = 4,
		MSZ = 7,
		QWRD = 11,
		REG_SZ = SZ,
	}

	/// <summary>The root keys, numbered as the Win32 predefined handles.</summary>
	public enum RegReg
	{
		HKEY_CLASSES_ROOT = unchecked((int)0x80000000),
		HKEY_CURRENT_USER = unchecked((int)0x80000001),
		HKEY_LOCAL_MACHINE = unchecked((int)0x80000002),
		HKEY_USERS = unchecked((int)0x80000003),
		HKEY_PERFORMANCE_DATA = unchecked((int)0x80000004),
		HKEY_CURRENT_CONFIG = unchecked((int)0x80000005),
	}

	/// <summary>The library's creatable class, as the client's code names it.</summary>
	public class Registry : RegistryClass { }

	public class RegistryClass
	{
		/// <summary>The key at a path that starts with the root name; throws if it is missing.</summary>
		public RegKey RegKeyFromString(string path)
		{
			string[] parts = path.Trim('\\').Split(new[] { '\\' }, 2);
			RegistryKey root;
			switch (parts[0].ToUpperInvariant())
			{
				case "HKEY_CLASSES_ROOT": root = Microsoft.Win32.Registry.ClassesRoot; break;
				case "HKEY_CURRENT_USER": root = Microsoft.Win32.Registry.CurrentUser; break;
				case "HKEY_LOCAL_MACHINE": root = Microsoft.Win32.Registry.LocalMachine; break;
				case "HKEY_USERS": root = Microsoft.Win32.Registry.Users; break;
				case "HKEY_PERFORMANCE_DATA": root = Microsoft.Win32.Registry.PerformanceData; break;
				case "HKEY_CURRENT_CONFIG": root = Microsoft.Win32.Registry.CurrentConfig; break;
				default: throw new ArgumentException("Unknown root key: " + parts[0]);
			}
			RegKey key = new RegKey(root, parts.Length > 1 ? parts[1] : "");
			using (key.Open(false)) { }
			return key;
		}
	}

	public class RegKey
	{
		private readonly RegistryKey mRoot;
		private readonly string mPath;

		internal RegKey(RegistryKey root, string path)
		{
			mRoot = root;
			mPath = path;
		}

		public string Name
		{
			get
			{
				int slash = mPath.LastIndexOf('\\');
				return slash < 0 ? mPath : mPath.Substring(slash + 1);
			}
		}

		public RegKeys SubKeys { get { return new RegKeys(this); } }

		public RegValues Values { get { return new RegValues(this); } }

		internal RegKey Child(string name)
		{
			return new RegKey(mRoot, mPath.Length == 0 ? name : mPath + "\\" + name);
		}

		internal RegistryKey Open(bool writable)
		{
			RegistryKey key = mPath.Length == 0 ? mRoot : mRoot.OpenSubKey(mPath, writable);
			if (key == null)
				throw new ArgumentException("Registry key not found: " + mPath);
			return key;
		}
	}

	public class RegKeys : IEnumerable
	{
		private readonly RegKey mParent;

		internal RegKeys(RegKey parent) { mParent = parent; }

		/// <summary>The named subkey; throws if it is missing.</summary>
		public RegKey Item(string name)
		{
			RegKey child = mParent.Child(name);
			using (child.Open(false)) { }
			return child;
		}

		public RegKey Add(string name)
		{
			using (RegistryKey key = mParent.Open(true))
				key.CreateSubKey(name).Close();
			return mParent.Child(name);
		}

		public IEnumerator GetEnumerator()
		{
			List<RegKey> keys = new List<RegKey>();
			using (RegistryKey key = mParent.Open(false))
				foreach (string name in key.GetSubKeyNames())
					keys.Add(mParent.Child(name));
			return keys.GetEnumerator();
		}
	}

	public class RegValues : IEnumerable
	{
		private readonly RegKey mKey;

		internal RegValues(RegKey key) { mKey = key; }

		public int Count
		{
			get { using (RegistryKey key = mKey.Open(false)) return key.ValueCount; }
		}

		/// <summary>The named value; throws if it is missing.</summary>
		public RegValue Item(string name)
		{
			using (RegistryKey key = mKey.Open(false))
			{
				object value = key.GetValue(name);
				if (value == null)
					throw new ArgumentException("Registry value not found: " + name);
				return new RegValue(name, value);
			}
		}

		public RegValue Add(string name, object value, RegValueType type)
		{
			using (RegistryKey key = mKey.Open(true))
				key.SetValue(name, value, ToKind(type));
			return new RegValue(name, value);
		}

		public IEnumerator GetEnumerator()
		{
			List<RegValue> values = new List<RegValue>();
			using (RegistryKey key = mKey.Open(false))
				foreach (string name in key.GetValueNames())
					values.Add(new RegValue(name, key.GetValue(name)));
			return values.GetEnumerator();
		}

		private static RegistryValueKind ToKind(RegValueType type)
		{
			switch (type)
			{
				case RegValueType.SZ: return RegistryValueKind.String;
				case RegValueType.EXPSZ: return RegistryValueKind.ExpandString;
				case RegValueType.BIN: return RegistryValueKind.Binary;
				case RegValueType.REG_DWORD: return RegistryValueKind.DWord;
				case RegValueType.MSZ: return RegistryValueKind.MultiString;
				case RegValueType.QWRD: return RegistryValueKind.QWord;
				// RegValueType.NONE and any type not listed map to RegistryValueKind.Unknown, and
				// with that kind SetValue takes the kind from the value's .NET type (a string is
				// stored as REG_SZ, an int as REG_DWORD), so Add never writes a REG_NONE value.
				default: return RegistryValueKind.Unknown;
			}
		}
	}

	public class RegValue
	{
		internal RegValue(string name, object value)
		{
			Name = name;
			Value = value;
		}

		public string Name { get; private set; }

		public object Value { get; private set; }
	}
}
