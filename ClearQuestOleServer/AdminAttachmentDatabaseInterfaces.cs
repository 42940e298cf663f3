/*
 * Declares dispatch-only COM interfaces through which managed code calls an external admin
 * session, a chart manager, attachment objects and a database object. ComImport means each
 * interface is implemented by a COM object, so there are no managed method bodies. The runtime
 * routes every call through IDispatch::Invoke using the member's DispId. Strings travel as BSTRs,
 * object parameters and results marked IDispatch as COM object pointers, and Struct-marked values
 * as VARIANTs. When a returned object is cast to one of these interfaces, the runtime calls
 * QueryInterface with that interface's Guid, so each Guid must match the one the server registers.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Calls are bound by DispId, not by position in the declaration, so reordering members is
    /// harmless. Changing a DispId, however, silently invokes a different server member. The
    /// DispIds here run without gaps from 5 to 0x2c (44), one per method, 40 methods in all.
    /// </summary>
    [ComImport, Guid("B48005F5-CF24-11D1-B37A-00A0C9851B52"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IAdminSession
    {
        /// <summary>
        /// The returned IDispatch arrives as a plain object wrapping the server's COM object.
        /// Callers need another dispatch interface or dynamic binding to use it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateUser([MarshalAs(UnmanagedType.BStr)] string LoginName);
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        object GetUser([MarshalAs(UnmanagedType.BStr)] string LoginName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        object GetDatabase([MarshalAs(UnmanagedType.BStr)] string DbName);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateDatabase([MarshalAs(UnmanagedType.BStr)] string DbName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        void DeleteDatabase([MarshalAs(UnmanagedType.BStr)] string DbName);
        /// <summary>
        /// Dispatch arguments are matched by position, not by name. Swapping the parameter order
        /// here would send the password into the name slot without any error from the runtime.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        void Logon([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string password, [MarshalAs(UnmanagedType.BStr)] string masterDbName);
        /// <summary>
        /// All six arguments are sent positionally as BSTRs. The server's BSTR result comes back
        /// converted to a managed string.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string InstallAddDbSet([MarshalAs(UnmanagedType.BStr)] string dbset, [MarshalAs(UnmanagedType.BStr)] string dbVendor, [MarshalAs(UnmanagedType.BStr)] string serverArg, [MarshalAs(UnmanagedType.BStr)] string database, [MarshalAs(UnmanagedType.BStr)] string ROLogin, [MarshalAs(UnmanagedType.BStr)] string ROPassword);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string InstallDropDbSet([MarshalAs(UnmanagedType.BStr)] string dbset);
        /// <summary>
        /// One Invoke yields both the bool result and five BSTRs, which are copied into the out
        /// strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
        bool GetLastSchemaRepoInfo([MarshalAs(UnmanagedType.BStr)] out string Vendor, [MarshalAs(UnmanagedType.BStr)] out string Server, [MarshalAs(UnmanagedType.BStr)] out string database, [MarshalAs(UnmanagedType.BStr)] out string ROLogin, [MarshalAs(UnmanagedType.BStr)] out string ROPassword);
        /// <summary>
        /// 0x10 is 16, so this simply continues the sequence after GetLastSchemaRepoInfo's 15. Hex
        /// and decimal DispIds in this file are interchangeable notation.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddSchemaRepoLocationFile([MarshalAs(UnmanagedType.BStr)] string filePath);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x11)]
        void DropSchemaRepoLocationFile([MarshalAs(UnmanagedType.BStr)] string filePath);
        /// <summary>
        /// The result is a VARIANT, so its runtime type is whatever the server stores in it.
        /// Callers must test the type before casting.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object LookupSchemaRepoLocationFiles();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x13)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string RegisterSchemaRepoFromFile([MarshalAs(UnmanagedType.BStr)] string filePath);
        /// <summary>
        /// The four GetAttribute members (DispIds 20 to 23) all take obj and func, then add zero,
        /// one, two or three more strings. A managed object passed as obj reaches the server
        /// through a COM-callable wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAttribute([MarshalAs(UnmanagedType.IDispatch)] object obj, [MarshalAs(UnmanagedType.BStr)] string func);
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAttribute1([MarshalAs(UnmanagedType.IDispatch)] object obj, [MarshalAs(UnmanagedType.BStr)] string func, [MarshalAs(UnmanagedType.BStr)] string field);
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetAttribute2([MarshalAs(UnmanagedType.IDispatch)] object obj, [MarshalAs(UnmanagedType.BStr)] string func, [MarshalAs(UnmanagedType.BStr)] string field, [MarshalAs(UnmanagedType.BStr)] string arg);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x17)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAttribute3([MarshalAs(UnmanagedType.IDispatch)] object obj, [MarshalAs(UnmanagedType.BStr)] string func, [MarshalAs(UnmanagedType.BStr)] string field, [MarshalAs(UnmanagedType.BStr)] string arg1, [MarshalAs(UnmanagedType.BStr)] string arg2);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x18)]
        bool IsReplicated();
        [DispId(0x19), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsMultisiteActivated();
        /// <summary>
        /// Works like GetLastSchemaRepoInfo, except that dbset is sent first and shifts the five
        /// out strings one position later. Its DispId, 0x1a, is 26.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1a)]
        bool GetLastSchemaRepoInfoByDbSet([MarshalAs(UnmanagedType.BStr)] string dbset, [MarshalAs(UnmanagedType.BStr)] out string Vendor, [MarshalAs(UnmanagedType.BStr)] out string Server, [MarshalAs(UnmanagedType.BStr)] out string database, [MarshalAs(UnmanagedType.BStr)] out string ROLogin, [MarshalAs(UnmanagedType.BStr)] out string ROPassword);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1b)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string RegisterSchemaRepoFromFileByDbSet([MarshalAs(UnmanagedType.BStr)] string dbset, [MarshalAs(UnmanagedType.BStr)] string filePath);
        /// <summary>
        /// The @ prefix only escapes the C# keyword. Parameter names play no part in these
        /// positional dispatch calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1c)]
        bool IsStringInCQDataCodePage([MarshalAs(UnmanagedType.BStr)] string @string);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1d)]
        bool CQDataCodePageIsSet();
        [DispId(30), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsUnsupportedClientCodePage();
        [DispId(0x1f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsClientCodePageCompatibleWithCQDataCodePage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x20)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCQDataCodePage();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x21), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string GetClientCodePage();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x22)]
        string ValidateStringInCQDataCodePage([MarshalAs(UnmanagedType.BStr)] string @string);
        /// <summary>
        /// authMode is sent as a 32-bit integer, and its meaning is defined by the server.
        /// GetAuthenticationAlgorithm, at the next DispId, reads the same kind of value back.
        /// </summary>
        [DispId(0x23), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetAuthenticationAlgorithm(int authMode);
        [DispId(0x24), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetAuthenticationAlgorithm();
        /// <summary>
        /// Both login names are sent positionally as BSTRs. The new object comes back as an
        /// IDispatch wrapper, just as CreateUser's result does.
        /// </summary>
        [DispId(0x25), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateUserLDAPAuthenticated([MarshalAs(UnmanagedType.BStr)] string LDAPloginName, [MarshalAs(UnmanagedType.BStr)] string CQloginName);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x26)]
        string GetUserLoginName();
        [DispId(0x27), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ValidateUserCredentials([MarshalAs(UnmanagedType.BStr)] string login, [MarshalAs(UnmanagedType.BStr)] string pw);
        [DispId(40), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetAuthenticationLoginName();
        [DispId(0x29), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsSiteWorkingMaster();
        [DispId(0x2a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetCQLDAPMap();
        [DispId(0x2b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetEveryoneGroupName();
        /// <summary>
        /// Unlike the other Is- members here, this one returns a string rather than a bool. Name
        /// and type are sent in that order.
        /// </summary>
        [DispId(0x2c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string IsValidName([MarshalAs(UnmanagedType.BStr)] string Name, int type);
    }

    /// <summary>
    /// A result set passed to SetResultSet goes to the server as an IDispatch pointer. MakeJPEG and
    /// MakePNG take a destination path and report success as a bool.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("4C183050-FF8F-11D0-A051-00A0C9233DE1"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IChartMgr
    {
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetResultSet([MarshalAs(UnmanagedType.IDispatch)] object lpResultSet);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool MakeJPEG([MarshalAs(UnmanagedType.BStr)] string pszPathName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        bool MakePNG([MarshalAs(UnmanagedType.BStr)] string pszPathName);
    }

    /// <summary>
    /// Load sends the temporary file path as a BSTR and returns the server's result converted to
    /// bool.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("CE573C27-3B54-11D1-B2BF-00A0C9851B52"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdAttachment
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        bool Load([MarshalAs(UnmanagedType.BStr)] string TempFile);
    }

    /// <summary>
    /// DispId 0 is the dispatch default-value member. Together with DefaultMember("item"), this
    /// makes item the target of default or indexer-style access in late-bound callers. Index is a
    /// by-reference VARIANT, so C# callers must pass a variable of type object, and the server may
    /// write into it.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), DefaultMember("item"), Guid("CE573C21-3B54-11D1-B2BF-00A0C9851B52"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdAttachmentFields
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    [Guid("CE573C25-3B54-11D1-B2BF-00A0C9851B52"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), DefaultMember("item"), ComImport]
    public interface IOAdAttachments
    {
        /// <summary>
        /// Filename and description are sent as BSTRs in that order, and the result is converted to
        /// bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        bool Add([MarshalAs(UnmanagedType.BStr)] string filename, [MarshalAs(UnmanagedType.BStr)] string Description);
        /// <summary>
        /// Subscript is a by-value VARIANT, unlike item's by-reference Index. A boxed literal can
        /// therefore be passed directly.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Struct)] object Subscript);
        /// <summary>
        /// Same default-member arrangement as IOAdAttachmentFields.item. The returned IDispatch
        /// wrapper needs another interface or dynamic binding to be used.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    /// <summary>
    /// The DispIds run 0x11 to 0x16 (17 to 22) and then 0x1b (27). Through this interface, only
    /// server members with those IDs can be reached.
    /// </summary>
    [Guid("B48005F0-CF24-11D1-B37A-00A0C9851B52"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOAdDatabase
    {
        /// <summary>
        /// schemaRev must be an object that can be marshaled as IDispatch, such as a wrapper
        /// obtained from the server.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Upgrade([MarshalAs(UnmanagedType.IDispatch)] object schemaRev);
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetInitialSchemaRev([MarshalAs(UnmanagedType.IDispatch)] object schemaRev);
        /// <summary>
        /// The Optional attribute lets C# callers leave out varForceEmpty. The argument is then
        /// sent as a missing VARIANT rather than as an empty or null value.
        /// </summary>
        [DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ApplyPropertyChanges([MarshalAs(UnmanagedType.Struct), Optional] object varForceEmpty);
        /// <summary>
        /// The argument handling is identical to ApplyPropertyChanges, and the DispId follows it as
        /// decimal 20.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string ApplyPropertyChangesWithCopy([Optional, MarshalAs(UnmanagedType.Struct)] object varForceEmpty);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x15)]
        void UpgradeMasterUserInfo();
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ApplyTimeoutValuesToDb();
        /// <summary>
        /// include_inactive is converted to a VARIANT boolean. The returned collection arrives as
        /// an IDispatch wrapper whose members this interface does not describe.
        /// </summary>
        [DispId(0x1b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetAllUsers(bool include_inactive);
    }
}
