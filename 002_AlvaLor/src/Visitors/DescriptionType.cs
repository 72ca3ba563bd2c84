namespace AlvaLor.Visitors
{
	/// <summary>
	/// Project is the only value, and the converter maps it to "projekttekst".
	/// </summary>
	public enum DescriptionType
	{
		Project,
	}
}
