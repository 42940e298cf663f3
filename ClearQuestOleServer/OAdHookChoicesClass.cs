namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("60a7b42e-b5a3-11d0-a477-00a024ded613")]
    public class OAdHookChoicesClass : OAdHookChoices, IOAdHookChoices
    {
        /// Return type: void
        ///Argument "item" is declared as BSTR
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void AddItem([MarshalAs(UnmanagedType.BStr)] string item);
        
        /// Return type: void
        ///sortAscending -> sortAscending: VARIANT
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Sort([MarshalAs(UnmanagedType.Struct)] object sortAscending);
        
        /// Return type: void
        ///Argument "items" is declared as VARIANT
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void AddItems([MarshalAs(UnmanagedType.Struct)] object items);
    }
}
