/*
 * Declares a callback type that takes one log message string.
 */
namespace AlvaLor
{
	public delegate void LogDelegate(string message);
}
