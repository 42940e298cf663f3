/*
 * Declares a .NET binding for a COM coclass. None of its methods has a managed body: each is
 * extern with InternalCall, so every call is forwarded by the runtime to the COM object behind the
 * instance. Strings cross as BSTR, object results as IDispatch pointers and VARIANT-typed results
 * as boxed objects. The class has no fields, so any state, such as permission changes made between
 * AddPermissions or RemovePermissions and CommitPermissions or RevertPermissions, lives only in
 * the COM object. Nothing in this class enforces an order among those calls.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport together with the Guid makes new OAdFolderClass() ask COM to create the object
    /// registered under that CLSID instead of running managed construction. ClassInterfaceType.None
    /// means no class interface is generated, so the members are reached through the implemented
    /// interfaces OAdFolder and IOAdFolder. Each DispId is the dispatch identifier used when the
    /// same member is invoked late-bound through IDispatch, so changing one makes it stop matching
    /// the COM server.
    /// </summary>
    [ComImport, Guid("98720366-0491-4910-82a5-93266cfc84b2"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class OAdFolderClass : OAdFolder, IOAdFolder
    {
        /// Return type: BSTR->OLECHAR*
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetName();
        
        /// Return type: BSTR->OLECHAR*
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetPathname(int extend_option);
        
        /// <summary>
        /// An int result needs no MarshalAs because it maps directly to a 32-bit integer, and the
        /// value is passed through from the COM method unchanged.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern int GetDbId();
        
        /// <summary>
        /// The result arrives as an IDispatch pointer wrapped in a runtime callable wrapper and
        /// typed only as object, so callers must cast it to the interface they expect. A cast to an
        /// interface the COM object does not support throws InvalidCastException.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetParent();
        
        /// Return type: VARIANT_BOOL->BOOL
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern bool SiteHasMastership();
        
        /// Return type: BSTR->OLECHAR*
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetMasterReplicaName();
        
        /// Return type: void
        ///Argument "replicaName" is declared as BSTR
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void SetMasterReplicaName([MarshalAs(UnmanagedType.BStr)] string replicaName);
        
        ///Argument "Name" is declared as BSTR
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object CreateFolder([MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// Return type: void
        ///Argument "Name" is declared as BSTR
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void DeleteFolder([MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// Return type: void
        ///Argument "oldName" is declared as BSTR
        ///Argument "newName" is declared as BSTR
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void RenameFolder([MarshalAs(UnmanagedType.BStr)] string oldName, [MarshalAs(UnmanagedType.BStr)] string newName);
        
        /// Return type: void
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Refresh();
        
        /// <summary>
        /// Like GetParent, this returns an untyped IDispatch wrapper. Which interface the object
        /// supports is not fixed by this declaration, so a caller has to cast it before use.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetSubfolders();
        
        /// Return type: VARIANT->VARIANT
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetChildNames(int item_type, bool asFullPathname, int name_option);
        
        /// Return type: VARIANT->VARIANT
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetChildDbIds(int itemType);
        
        /// <summary>
        /// The permission getters below return IDispatch objects, marshalled the same way as the
        /// arguments of SetPermissions, AddPermissions and RemovePermissions. Such an object can
        /// therefore be passed to those calls without conversion, though the COM object decides
        /// whether it accepts it.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPossiblePermissions();
        
        /// <summary>
        /// Takes no user or group argument, unlike GetPermissionForGroup and GetPermissionForUser
        /// that follow, which take the name as a BSTR.
        /// </summary>
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPermission();
        
        ///Argument "GroupName" is declared as BSTR
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPermissionForGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        
        ///Argument "username" is declared as BSTR
        [DispId(18), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPermissionForUser([MarshalAs(UnmanagedType.BStr)] string username);
        
        /// <summary>
        /// GetAppliedPermissions and its ForGroup and ForUser variants follow the same three shapes
        /// as the GetPermission calls: no argument, a group name, or a user name, each name passed
        /// as BSTR and each result an IDispatch object.
        /// </summary>
        [DispId(19), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetAppliedPermissions();
        
        ///Argument "GroupName" is declared as BSTR
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetAppliedPermissionsForGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        
        ///Argument "username" is declared as BSTR
        [DispId(21), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetAppliedPermissionsForUser([MarshalAs(UnmanagedType.BStr)] string username);
        
        ///Argument "GroupName" is declared as BSTR
        [DispId(22), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object DiscoverPermissionsForGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        
        ///Argument "username" is declared as BSTR
        [DispId(23), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object DiscoverPermissionsForUser([MarshalAs(UnmanagedType.BStr)] string username);
        
        /// Return type: void
        [DispId(24), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void SetPermissions([MarshalAs(UnmanagedType.IDispatch)] object pOapermissions);
        
        /// Return type: void
        [DispId(25), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void AddPermissions([MarshalAs(UnmanagedType.IDispatch)] object pOapermissions);
        
        /// Return type: void
        [DispId(26), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void RemovePermissions([MarshalAs(UnmanagedType.IDispatch)] object pOapermissions);
        
        /// Return type: void
        [DispId(27), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void CommitPermissions();
        
        /// Return type: void
        [DispId(28), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void RevertPermissions();
        
        /// Return type: VARIANT->VARIANT
        [DispId(29), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAllGroupPermissions(int kindAsName);
        
        /// Return type: VARIANT_BOOL->BOOL
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern bool IsReadable();
        
        /// Return type: VARIANT_BOOL->BOOL
        [DispId(31), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern bool IsWritable();
        
        /// Return type: VARIANT_BOOL->BOOL
        [DispId(32), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern bool CanChangePermissions();
        
        ///Argument "childName" is declared as BSTR
        [DispId(33), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetSubfolder([MarshalAs(UnmanagedType.BStr)] string childName);
    }
}
