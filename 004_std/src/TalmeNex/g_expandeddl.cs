/*
 * Two callback signatures: one receives a raw sbyte text pointer, one a managed string.
 */
namespace TalmeNex
{
    public unsafe delegate void LogDelegate(sbyte* text);
    public delegate void MessageDelegate(string Message);
}
