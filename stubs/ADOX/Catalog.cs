// Stand-in for the ADOX COM library's Catalog, written for this project. Catalog.Create makes a
// new Jet (.mdb) database file; the Jet engine is not to be had here, so Create refuses.
using System;
using System.Runtime.InteropServices;

namespace ADOX
{
	[ProgId("ADOX.Catalog")]
	public class Catalog
	{
		/// <summary>The connection Create opened; its caller closes it.</summary>
		public object ActiveConnection;

		/// <summary>Creates the database the connection string names (a Jet file).</summary>
		public object Create(string ConnectString)
		{
			throw new NotSupportedException("Jet databases cannot be created here: " + ConnectString);
		}
	}
}
