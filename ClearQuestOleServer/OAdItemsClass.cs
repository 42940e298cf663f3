/*
 * Binds a COM collection coclass with one default member that looks up an element by a VARIANT
 * index.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// As in the other collections here, DispId 0 plus DefaultMember("item") make item the default
    /// value member under IDispatch.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("b9f132ea-96a9-11d2-b40f-00a0c9851b52"), ClassInterface(ClassInterfaceType.None), DefaultMember("item")]
    public class OAdItemsClass : OAdItems, IOAdItems
    {
        ///Index "Index" is declared as VARIANT
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
