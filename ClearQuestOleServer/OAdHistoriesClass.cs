/*
 * Binds a COM collection coclass that exposes only a default item lookup by VARIANT index.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// item carries DispId 0 and is named by DefaultMember, so late-bound indexing of the object is
    /// routed to it.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), DefaultMember("item"), Guid("ce573ca6-3b54-11d1-b2bf-00a0c9851b52")]
    public class OAdHistoriesClass : OAdHistories, IOAdHistories
    {
        ///Index "Index" is declared as VARIANT
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
