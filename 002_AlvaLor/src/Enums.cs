namespace Enums
{
	/// <summary>
	/// The kind of a project in a Velvotro XML: Draft is a project ("projekt"), Production a
	/// product bank ("produktbank"). Project is the name the database parser uses for Draft,
	/// ProductBank the client's name for Production.
	/// </summary>
	public enum enmProjectType
	{
		Draft,
		Production,
		Project = Draft,
		ProductBank = Production,
	}
}
