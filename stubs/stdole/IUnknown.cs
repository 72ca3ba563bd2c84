// Stand-in for stdole (the OLE automation type library), written for this project: IUnknown, the
// type the data layer casts the objects that CreateObject makes to.
namespace stdole
{
	public interface IUnknown { }
}
