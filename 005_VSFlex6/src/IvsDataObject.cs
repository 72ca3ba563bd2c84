namespace VSFlex6 {
    /// <summary>
    /// The interfaces of the vsDataObject coclass: its dispatch interface, and the coclass
    /// interface that names it.
    /// </summary>
    public interface IvsDataObject {
        void Clear();
        bool get_GetFormat(short Format);
        string get_Files(short Index);
        void SetData(object Value, object Format);
    }

    public interface vsDataObject : IvsDataObject {
    }
}
