/*
 * Binds a COM collection coclass whose only member is a default indexer that takes a VARIANT
 * index.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// DefaultMember("item") together with DispId 0 makes item the default value member, so
    /// late-bound callers can index the object directly.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("b48005ef-cf24-11d1-b37a-00a0c9851b52"), DefaultMember("item"), ClassInterface(ClassInterfaceType.None)]
    public class OAdGroupsClass : OAdGroups, IOAdGroups
    {
        ///Index "Index" is declared as VARIANT
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
