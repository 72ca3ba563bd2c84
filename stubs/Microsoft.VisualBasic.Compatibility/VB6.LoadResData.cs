// Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support.LoadResData and the four-argument
// Format, written for this project. LoadResData reads a custom resource of the calling
// assembly: VB6's resource of type T and id N is the .resx resource named "T_N" (or "N").
using System;
using System.Globalization;
using System.Reflection;
using System.Resources;
using Microsoft.VisualBasic;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
	public static partial class Support
	{
		public static object LoadResData(object id, object type)
		{
			Assembly assembly = Assembly.GetCallingAssembly();
			foreach (string name in assembly.GetManifestResourceNames())
			{
				if (!name.EndsWith(".resources", StringComparison.Ordinal))
					continue;
				ResourceManager manager = new ResourceManager(name.Substring(0, name.Length - ".resources".Length), assembly);
				object value = manager.GetObject(Convert.ToString(type, CultureInfo.InvariantCulture) + "_" + Convert.ToString(id, CultureInfo.InvariantCulture))
					?? manager.GetObject(Convert.ToString(id, CultureInfo.InvariantCulture));
				if (value != null)
					return value;
			}
			throw new ArgumentException("Resource " + type + " " + id + " not found");
		}

		/// <summary>VB6 Format with the week settings, which only week-based styles use.</summary>
		public static string Format(object Expression, string Style, FirstDayOfWeek DayOfWeek, FirstWeekOfYear WeekOfYear)
		{
			return Format(Expression, Style);
		}
	}
}
