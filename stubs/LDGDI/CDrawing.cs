// Stand-in for the LDGDI COM drawing library, written for this project: the CDrawing interface
// and its creatable class CDrawingClass, as PrinoDex's UpgradeSupport creates one shared
// instance. No caller calls a drawing member, so the class has none.
namespace LDGDI
{
	public interface CDrawing
	{
	}

	public class CDrawingClass : CDrawing
	{
	}
}
