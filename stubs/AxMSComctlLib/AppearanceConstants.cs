// Stand-in for MSComctlLib.AppearanceConstants (the appearance setting of the MSComctlLib
// controls), written for this project: flat or sunken three-dimensional.
namespace MSComctlLib
{
	public enum AppearanceConstants
	{
		ccFlat = 0,
		cc3D = 1
	}
}
