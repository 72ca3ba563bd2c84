/*
 * A native-layout struct whose only member copies one instance onto another by forwarding both
 * pointers to Module1.po.
 */
using System.Runtime.CompilerServices;
using Microsoft.VisualC;

namespace std
{
    [MiscellaneousBits(64)]
    [NativeCppClass]
    [DebugInfoInPDB]
    internal struct NativeSlotThree
    {
        [SpecialName]
        public static unsafe void AssignFrom(NativeSlotThree* target, NativeSlotThree* source)
        {
            Module1.po(target, source);
        }
    }
}
