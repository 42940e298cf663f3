/*
 * Binds a COM coclass whose extern methods forward to the COM object: adding and removing users
 * and nested groups, subscribing to and unsubscribing from databases, and a mastership check.
 * Users, groups and databases are passed as IDispatch pointers. The class holds no state of its
 * own, so membership and subscriptions exist only on the COM side.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The DispIds start at 6 and skip 14 and 15. They must match the identifiers the COM server
    /// assigns, because late-bound calls through IDispatch are routed by them, so they cannot be
    /// renumbered to close the gaps. bIsSubAll has no MarshalAs, so it uses the COM interop default
    /// for bool, VARIANT_BOOL.
    /// </summary>
    [ComImport, Guid("b48005ec-cf24-11d1-b37a-00a0c9851b52"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class OAdGroupClass : OAdGroup, IOAdGroup
    {
        /// Return type: void
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void AddUser([MarshalAs(UnmanagedType.IDispatch)] object user);
        
        /// Return type: void
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void SubscribeDatabase([MarshalAs(UnmanagedType.IDispatch)] object database);
        
        /// Return type: void
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void UnsubscribeDatabase([MarshalAs(UnmanagedType.IDispatch)] object database);
        
        /// Return type: void
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void UnsubscribeAllDatabases();
        
        /// Return type: VARIANT_BOOL->BOOL
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern bool IsSubscribedToAllDatabases();
        
        /// Return type: void
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void SetSubscribedToAllDatabases(bool bIsSubAll);
        
        /// Return type: void
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void RemoveUser([MarshalAs(UnmanagedType.IDispatch)] object user);
        
        /// Return type: VARIANT_BOOL->BOOL
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern bool SiteHasMastership();
        
        /// Return type: void
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void AddGroup([MarshalAs(UnmanagedType.IDispatch)] object group);
        
        /// Return type: void
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void RemoveGroup([MarshalAs(UnmanagedType.IDispatch)] object group);
    }
}
