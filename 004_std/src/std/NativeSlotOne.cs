/*
 * A native-layout struct whose only member copies one instance onto another by forwarding both
 * pointers to Module1.nk.
 */
using System.Runtime.CompilerServices;
using Microsoft.VisualC;

namespace std
{
    [MiscellaneousBits(64)]
    [DebugInfoInPDB]
    [NativeCppClass]
    internal struct NativeSlotOne
    {
        [SpecialName]
        public static unsafe void AssignFrom(NativeSlotOne* target, NativeSlotOne* source)
        {
            Module1.nk(target, source);
        }
    }
}
