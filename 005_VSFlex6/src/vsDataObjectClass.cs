/*
 * Wraps a COM object as a managed class: every member is an extern internal call, so the runtime
 * forwards each call to the COM object, and this class keeps no state of its own. The dispatch IDs
 * tie each member to its slot in the COM dispatch interface.
 */
namespace VSFlex6 {
    /// <summary>
    /// Because of ComImport and the Guid, `new` creates the COM object registered under that class
    /// ID. ClassInterfaceType.None means callers reach members only through the two implemented
    /// interfaces.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("364E5626-11FC-11D2-B4AF-30C204C10000")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class vsDataObjectClass : IvsDataObject, vsDataObject {
                [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

                /// <summary>
                /// SpecialName marks this as a property getter that takes a short argument.
                /// </summary>
                [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName()]
        public virtual extern bool get_GetFormat(short Format);

                /// <summary>
                /// The COM BSTR result is marshalled back as a managed string.
                /// </summary>
                [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName()]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_Files(short Index);

                /// <summary>
                /// Both arguments are marshalled as VARIANTs, and callers may omit Format.
                /// </summary>
                [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetData([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Value, [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Format);
    }
}
