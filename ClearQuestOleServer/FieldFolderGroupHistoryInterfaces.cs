/*
 * Declares late-bound COM dispatch interfaces through which managed code calls an external OLE
 * automation server for field details, filter nodes, folders, groups, history collections and hook
 * choice lists. Each is ComImport and InterfaceIsIDispatch, so the runtime turns every call into
 * an IDispatch invocation keyed by the member's DispId, and no method has a managed body. Many
 * methods return a bare object marshaled as IDispatch; callers cast it to whichever interface they
 * expect, and that cast issues a QueryInterface using the target interface's Guid. The four
 * collection interfaces expose a single item member at DispId 0 marked as the default member. No
 * managed state is kept, so everything these calls change lives in the server objects behind the
 * runtime callable wrappers.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid must equal the IID the server reports for this interface; casting a wrapper to a
    /// type whose Guid the server does not answer throws InvalidCastException.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("21E00E8C-3996-11D1-A4F4-00A0C9243B7B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOAdFieldInfo
    {
        /// <summary>
        /// On a dispatch-only interface the DispId, not the declaration order, selects the server
        /// member, so reordering members is harmless while editing a DispId silently calls a
        /// different member. The BStr return is allocated by the server, copied into a managed
        /// string and freed by the marshaler.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetName();
        /// <summary>
        /// Raw integer codes pass through unchanged; their meaning is defined by the server, and no
        /// enum for them is declared here.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetType();
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetRequiredness();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        int GetValueStatus();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        int GetValidationStatus();
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetMessageText();
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetValue();
        /// <summary>
        /// Marshaling as Struct treats the result as a VARIANT, so an array arrives as a managed
        /// array and an empty VARIANT arrives as null; callers must test for null before iterating.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetValueAsList();
        /// <summary>
        /// These six flag queries are numbered 9 through 14 in declaration order, so their DispIds
        /// follow member position only by coincidence of layout.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool ValidityChangedThisSetValue();
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool ValueChangedThisSetValue();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool ValueChangedThisGroup();
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool ValueChangedThisAction();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        bool ValidityChangedThisGroup();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        bool ValidityChangedThisAction();
    }

    /// <summary>
    /// Numbering in this interface begins at 5, so only DispIds 5, 6 and 7 are reachable through
    /// this declaration.
    /// </summary>
    [Guid("24A57421-3F6C-11D1-B2C0-00A0C9851B52"), TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOAdFilterNode
    {
        /// <summary>
        /// The returned child comes back as a plain object; callers cast it to the interface they
        /// need, which queries the server by that interface's Guid.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object AddChild(int boolOp);
        /// <summary>
        /// A short is sent as a 16-bit integer, so indexes above 32767 cannot be passed.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetChild(short N);
        /// <summary>
        /// The index is boxed into a VARIANT, so a number or a string both marshal; which kinds the
        /// server accepts is decided by the server.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeleteChild([MarshalAs(UnmanagedType.Struct)] object Index);
    }

    /// <summary>
    /// DispIds run without a gap from 1 to 33 but switch between bases: 0x10 is 16, 20 is decimal,
    /// 0x15 is 21, 30 is decimal and 0x21 is 33.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("98720365-0491-4910-82A5-93266CFC84B2"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdFolder
    {
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetName();
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetPathname(int extend_option);
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetDbId();
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetParent();
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool SiteHasMastership();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetMasterReplicaName();
        /// <summary>
        /// A managed string is copied into a new BSTR for the call, and a null string is passed as
        /// a null BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        void SetMasterReplicaName([MarshalAs(UnmanagedType.BStr)] string replicaName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateFolder([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DeleteFolder([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RenameFolder([MarshalAs(UnmanagedType.BStr)] string oldName, [MarshalAs(UnmanagedType.BStr)] string newName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        void Refresh();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetSubfolders();
        /// <summary>
        /// The three arguments are forwarded unchanged, and the result is a VARIANT that may hold
        /// an array or be empty, in which case null is returned.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetChildNames(int item_type, bool asFullPathname, int name_option);
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetChildDbIds(int itemType);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetPossiblePermissions();
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetPermission();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x11)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetPermissionForGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetPermissionForUser([MarshalAs(UnmanagedType.BStr)] string username);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x13)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetAppliedPermissions();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetAppliedPermissionsForGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x15)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetAppliedPermissionsForUser([MarshalAs(UnmanagedType.BStr)] string username);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x16)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object DiscoverPermissionsForGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x17)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object DiscoverPermissionsForUser([MarshalAs(UnmanagedType.BStr)] string username);
        /// <summary>
        /// The argument is marshaled as an IDispatch pointer, so it should be a COM object such as
        /// one returned by another call on this interface rather than an arbitrary managed object.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetPermissions([MarshalAs(UnmanagedType.IDispatch)] object pOapermissions);
        [DispId(0x19), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddPermissions([MarshalAs(UnmanagedType.IDispatch)] object pOapermissions);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1a)]
        void RemovePermissions([MarshalAs(UnmanagedType.IDispatch)] object pOapermissions);
        /// <summary>
        /// Commit and revert take no arguments, so they act only on state held in the server
        /// object; the managed side keeps none between calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1b)]
        void CommitPermissions();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1c)]
        void RevertPermissions();
        [DispId(0x1d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAllGroupPermissions(int kindAsName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(30)]
        bool IsReadable();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1f)]
        bool IsWritable();
        [DispId(0x20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool CanChangePermissions();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x21)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetSubfolder([MarshalAs(UnmanagedType.BStr)] string childName);
    }

    /// <summary>
    /// DefaultMember together with DispId 0 marks item as the dispatch value member, letting
    /// late-bound clients index the object directly; C# callers must still call item explicitly,
    /// since no indexer is declared.
    /// </summary>
    [DefaultMember("item"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("950B1875-3E96-481B-8C26-84E0B4CB54A7")]
    public interface IOAdFolders
    {
        /// <summary>
        /// The index is passed as a VARIANT by reference, so callers need a variable, for example
        /// object i = 0; folders.item(ref i), and the server may write back into it.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
        /// <summary>
        /// DispId 2 takes a plain string instead of a VARIANT, so no ref variable is needed.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object ItemByName([MarshalAs(UnmanagedType.BStr)] string strIndex);
    }

    /// <summary>
    /// DispIds run 6 through 13, then continue at 16 and 17.
    /// </summary>
    [Guid("B48005EA-CF24-11D1-B37A-00A0C9851B52"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdGroup
    {
        /// <summary>
        /// The user argument is marshaled as IDispatch and should be an object obtained from the
        /// server.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddUser([MarshalAs(UnmanagedType.IDispatch)] object user);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        void SubscribeDatabase([MarshalAs(UnmanagedType.IDispatch)] object database);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        void UnsubscribeDatabase([MarshalAs(UnmanagedType.IDispatch)] object database);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void UnsubscribeAllDatabases();
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsSubscribedToAllDatabases();
        /// <summary>
        /// The flag is passed by value; IsSubscribedToAllDatabases at DispId 10 reads the value
        /// this call sets.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetSubscribedToAllDatabases(bool bIsSubAll);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        void RemoveUser([MarshalAs(UnmanagedType.IDispatch)] object user);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        bool SiteHasMastership();
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddGroup([MarshalAs(UnmanagedType.IDispatch)] object group);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x11)]
        void RemoveGroup([MarshalAs(UnmanagedType.IDispatch)] object group);
    }

    /// <summary>
    /// Only a single indexed item member is declared, at DispId 0 as the default member, so callers
    /// read entries one at a time.
    /// </summary>
    [Guid("B48005ED-CF24-11D1-B37A-00A0C9851B52"), DefaultMember("item"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdGroups
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    /// <summary>
    /// Declared in the same shape as the other collections: a single item member at DispId 0 taking
    /// a VARIANT index by reference.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable), DefaultMember("item"), Guid("CE573C98-3B54-11D1-B2BF-00A0C9851B52"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport]
    public interface IOAdHistories
    {
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    /// <summary>
    /// Each returned entry is a plain object that callers cast to the interface they expect.
    /// </summary>
    [Guid("CE573C7A-3B54-11D1-B2BF-00A0C9851B52"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), DefaultMember("item"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdHistoryFields
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    /// <summary>
    /// Every argument on this interface is either a BSTR or a VARIANT, and each call returns
    /// nothing.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("60A7B420-B5A3-11D0-A477-00A024DED613"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdHookChoices
    {
        /// <summary>
        /// Each call passes one string, copied into a BSTR for the duration of the call.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddItem([MarshalAs(UnmanagedType.BStr)] string item);
        /// <summary>
        /// Typed as object, so the argument goes as a VARIANT; a boxed bool becomes a VARIANT
        /// boolean, and the server decides how to read other kinds.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void Sort([MarshalAs(UnmanagedType.Struct)] object sortAscending);
        /// <summary>
        /// A managed array passed here is wrapped in a VARIANT holding a SAFEARRAY, for example a
        /// string array becomes a SAFEARRAY of BSTR, letting many entries go in one call.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddItems([MarshalAs(UnmanagedType.Struct)] object items);
    }
}
