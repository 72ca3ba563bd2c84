/*
 * A native-layout struct whose only member copies one instance onto another by forwarding both
 * pointers to Module1.sl.
 */
using System.Runtime.CompilerServices;
using Microsoft.VisualC;

namespace std
{
    [MiscellaneousBits(64)]
    [DebugInfoInPDB]
    [NativeCppClass]
    internal struct NativeSlotTwo
    {
        [SpecialName]
        public static unsafe void AssignFrom(NativeSlotTwo* target, NativeSlotTwo* source)
        {
            Module1.sl(target, source);
        }
    }
}
