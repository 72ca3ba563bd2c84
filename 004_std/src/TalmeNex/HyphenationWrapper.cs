/*
 * Holds a pointer to a native hyphenation object and frees it through the library's destructor
 * when disposed. A static callback turns native byte strings into managed strings and raises the
 * static event with them.
 */
using System;
using System.Runtime.InteropServices;

namespace TalmeNex
{
    public class HyphenationWrapper : IDisposable
    {
        private unsafe UnmanagedHyphenationWrapper* mUnmanagedWrapper;
        static HyphenationWrapper mWrapper;
        GCHandle gch;
        IntPtr ip;
        public static event MessageDelegate mMessage;
        static unsafe void UnmanagedMessage(sbyte* c)
        {
            string s=null;
            s = new string(c);
            // Copying the event to a local means a subscriber leaving between the null check and
            // the call cannot cause a null invocation.
            MessageDelegate handler = mMessage;
            if (handler != null)
            {
                handler(s);
            }
        }
        unsafe void st()
        {
            void* t;
            UnmanagedHyphenationWrapper* tmp = mUnmanagedWrapper;
            if (tmp != null)
            {
                // Clearing the field before destruction makes a repeated Dispose find null and
                // skip the destructor.
                mUnmanagedWrapper = null;
                t=ModTorvaTraHyphenationLib.destructUnmanagedHyphenationWrapper(tmp,1);
            }
        }
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                st();
            }
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
