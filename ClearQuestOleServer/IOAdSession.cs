/*
 * Declares IOAdSession, a dispatch-only COM interface whose members the runtime invokes late-bound
 * through IDispatch::Invoke, using each member's DispId. Strings cross as BSTRs. Arguments and
 * results marked IDispatch are automation object pointers typed as object, which callers cast to
 * the interface they need. Those marked Struct are VARIANTs, so one value can carry any automation
 * type, arrays included. Because calls are resolved by number, declaration order is free, but
 * every DispId must match the server's. The numbers are written in a mix of hex and decimal, for
 * example 0x13 (19) followed by 20, and 0x1d (29) followed by 30.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only: the compiler checks only the C# signatures. A DispId or argument-type
    /// mismatch shows up only when the call is made, as a COM error raised from Invoke.
    /// </summary>
    [ComImport, Guid("94773111-72E8-11D0-A42E-00A024DED613"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOAdSession
    {
        /// <summary>
        /// DispIds in this interface start at 2, and no member uses 0 or 1, so a member's number
        /// cannot be worked out from its position.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        bool IsMetadataReadonly();
        /// <summary>
        /// The name lists come back as VARIANTs typed as object. The signature fixes no element
        /// type, so callers must test or cast the runtime type of the value before using it.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        object GetAuxEntityDefNames();
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        object GetReqEntityDefNames();
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        object GetEntityDefNames();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetSubmitEntityDefNames();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetQueryEntityDefNames();
        /// <summary>
        /// Takes the entity definition name as a BSTR and returns the new object as an IDispatch
        /// pointer typed as object. The caller casts it to reach its members, and that cast
        /// performs QueryInterface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object BuildEntity([MarshalAs(UnmanagedType.BStr)] string entity_def_name);
        /// <summary>
        /// The entity goes back to the server as an IDispatch pointer, so the argument must be a
        /// COM object the server can read, not an arbitrary managed object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        void EditEntity([MarshalAs(UnmanagedType.IDispatch)] object entity, [MarshalAs(UnmanagedType.BStr)] string edit_action_name);
        /// <summary>
        /// Both the query definition argument and the result are IDispatch pointers whose interface
        /// the signature does not fix, so the result needs a cast before use.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object BuildResultSet([MarshalAs(UnmanagedType.IDispatch)] object query_def);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object OpenQueryDef([MarshalAs(UnmanagedType.BStr)] string filename);
        /// <summary>
        /// One of two lookups for a record. This one keys on entity_def_name plus a display_name
        /// string; GetEntityByDbId keys on entity_def_name plus an integer db_id.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetEntity([MarshalAs(UnmanagedType.BStr)] string entity_def_name, [MarshalAs(UnmanagedType.BStr)] string display_name);
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetEntityByDbId([MarshalAs(UnmanagedType.BStr)] string entity_def_name, int db_id);
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void TestingThrowException(int exception_code);
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetEntityDef([MarshalAs(UnmanagedType.BStr)] string entity_def_name);
        /// <summary>
        /// Dispatch arguments are matched by position, so entity_to_mark must come before
        /// entity_it_duplicates. Swapping them still compiles, because both are typed object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x10)]
        void MarkEntityAsDuplicate([MarshalAs(UnmanagedType.IDispatch)] object entity_to_mark, [MarshalAs(UnmanagedType.IDispatch)] object entity_it_duplicates, [MarshalAs(UnmanagedType.BStr)] string duplicate_action_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x11)]
        void UnmarkEntityAsDuplicate([MarshalAs(UnmanagedType.IDispatch)] object entity, [MarshalAs(UnmanagedType.BStr)] string unduplicate_action_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x12)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetServerInfo();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x13)]
        void OutputDebugString([MarshalAs(UnmanagedType.BStr)] string the_string);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
        void OutputTextMessage([MarshalAs(UnmanagedType.BStr)] string the_message);
        /// <summary>
        /// Takes five positional arguments: BSTRs, except for session_type, which is an int.
        /// Putting the three leading strings in the wrong order is not caught by the compiler.
        /// </summary>
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void UserLogon([MarshalAs(UnmanagedType.BStr)] string login_name, [MarshalAs(UnmanagedType.BStr)] string password, [MarshalAs(UnmanagedType.BStr)] string database_name, int session_type, [MarshalAs(UnmanagedType.BStr)] string database_set);
        /// <summary>
        /// The user getters from here through GetUserMiscInfo take no arguments and each returns a
        /// BSTR; GetUserGroups differs by returning a VARIANT.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetUserLoginName();
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetUserFullName();
        [DispId(0x18), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetUserEmail();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x19), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string GetUserPhone();
        [DispId(0x1a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetUserMiscInfo();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x1b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetUserGroups();
        /// <summary>
        /// Takes three BSTRs in the order master database, login, database set, and returns a
        /// VARIANT. This order differs from UserLogon, where the database set name comes last,
        /// after the session type.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1c)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAccessibleDatabases([MarshalAs(UnmanagedType.BStr)] string master_db_name, [MarshalAs(UnmanagedType.BStr)] string user_login_name, [MarshalAs(UnmanagedType.BStr)] string db_set_name);
        [DispId(0x1d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object BuildSQLQuery([MarshalAs(UnmanagedType.BStr)] string sql_string);
        [DispId(30), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object BuildQuery([MarshalAs(UnmanagedType.BStr)] string primary_entitydef_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1f)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetSessionDatabase();
        /// <summary>
        /// Returns nothing directly. Both arguments are VARIANTs passed by reference, so the caller
        /// passes two object variables with ref, and the server can write into both.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x20)]
        void GetInstalledMasters([MarshalAs(UnmanagedType.Struct)] ref object DbSets, [MarshalAs(UnmanagedType.Struct)] ref object MasterDbs);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x21)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetDefaultEntityDef();
        [DispId(0x22), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool HasValue([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The list members here all name the list with a ListName BSTR. SetListMembers takes the
        /// whole member set as one VARIANT, while AddListMember and DeleteListMember take a single
        /// BSTR member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x23)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetListDefNames();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x24)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetListMembers([MarshalAs(UnmanagedType.BStr)] string ListName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x25)]
        void SetListMembers([MarshalAs(UnmanagedType.BStr)] string ListName, [MarshalAs(UnmanagedType.Struct)] object members);
        [DispId(0x26), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddListMember([MarshalAs(UnmanagedType.BStr)] string ListName, [MarshalAs(UnmanagedType.BStr)] string Member);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x27)]
        void DeleteListMember([MarshalAs(UnmanagedType.BStr)] string ListName, [MarshalAs(UnmanagedType.BStr)] string Member);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(40), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string GetUserEncryptedPassword();
        /// <summary>
        /// Returns a BSTR where EditEntity returns void; that string is the only value the call
        /// hands back.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x29), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string DeleteEntity([MarshalAs(UnmanagedType.IDispatch)] object entity, [MarshalAs(UnmanagedType.BStr)] string deleteActionName);
        /// <summary>
        /// DispId 0x2b (43) is declared before 0x2a (42), the NameValue indexer further down.
        /// Declaration order is irrelevant for IDispatch, so moving lines is harmless, but changing
        /// numbers is not.
        /// </summary>
        [DispId(0x2b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetWorkSpace();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x2c)]
        void ClearNameValues();
        /// <summary>
        /// IndexerName exposes the C# indexer under the name NameValue. Reads and writes both go
        /// through DispId 0x2a, as a property get and put. The value is a VARIANT, so any
        /// automation type can be stored under a BSTR name, written in C# as session["key"].
        /// </summary>
        [DispId(0x2a), System.Runtime.CompilerServices.IndexerName("NameValue")]
        object this[[MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [param: MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Takes the same pair as EditEntity, an IDispatch entity and an action-name BSTR, but
        /// returns a BSTR instead of nothing.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FireRecordScriptAlias([MarshalAs(UnmanagedType.IDispatch)] object entity, [MarshalAs(UnmanagedType.BStr)] string editActionName);
        /// <summary>
        /// RegisterSchemaRepoFromFileByDbSet at DispId 0x55 takes a database set BSTR ahead of the
        /// same file path; both return a BSTR.
        /// </summary>
        [DispId(0x2e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string RegisterSchemaRepoFromFile([MarshalAs(UnmanagedType.BStr)] string filePath);
        [DispId(0x2f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetEntityDefFamilyNames();
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x30)]
        object GetEntityDefFamily([MarshalAs(UnmanagedType.BStr)] string familyName);
        /// <summary>
        /// Takes the same single BSTR as GetEntityDefFamily and likewise returns an IDispatch
        /// pointer typed as object, so a cast is needed on the result.
        /// </summary>
        [DispId(0x31), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetEntityDefOrFamily([MarshalAs(UnmanagedType.BStr)] string familyName);
        [DispId(50), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetQueryEntityDefFamilyNames();
        [DispId(0x33), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsEmailEnabled();
        [DispId(0x34), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetEnabledPackageRevs();
        /// <summary>
        /// Package and revision are both passed as BSTRs, even where a revision looks numeric, and
        /// the result is an IDispatch pointer.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x35)]
        object GetEnabledEntityDefs([MarshalAs(UnmanagedType.BStr)] string package, [MarshalAs(UnmanagedType.BStr)] string rev);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x36)]
        bool SignOff();
        /// <summary>
        /// Messages carry a kind as a plain int alongside the BSTR text. EmitMessage,
        /// GetNextMessage, GetMessageCount and ClearMessages use consecutive DispIds 0x37 to 0x3a
        /// (55 to 58).
        /// </summary>
        [DispId(0x37), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void EmitMessage([MarshalAs(UnmanagedType.BStr)] string message, int kind);
        /// <summary>
        /// The text and kind come back through out parameters, and the BSTR one is marshaled back
        /// into a managed string. The bool return is the method's result.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x38)]
        bool GetNextMessage([MarshalAs(UnmanagedType.BStr)] out string message, out int kind);
        [DispId(0x39), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetMessageCount();
        [DispId(0x3a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ClearMessages();
        [DispId(0x3b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool CheckHeartbeat();
        /// <summary>
        /// Returns a bool rather than void; IsRestrictedUser at 0x3d reads the same state as a
        /// separate call.
        /// </summary>
        [DispId(60), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool SetRestrictedUser();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x3d)]
        bool IsRestrictedUser();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x3e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string GetNextEmission();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x3f)]
        bool IsUserAppBuilder();
        [DispId(0x40), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsUserSuperUser();
        [DispId(0x41), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetLocalReplica();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x42), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetSiteExtendedNames([MarshalAs(UnmanagedType.BStr)] string lpszEDefName, [MarshalAs(UnmanagedType.BStr)] string lpszDisplayName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x43)]
        bool IsSiteExtendedName([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns a bool, and writes the display name and replica dbid into two by-reference
        /// VARIANTs. Pass object variables with ref to receive them.
        /// </summary>
        [DispId(0x44), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool ParseSiteExtendedName([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.Struct)] ref object display_name, [MarshalAs(UnmanagedType.Struct)] ref object replica_dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x45)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetUnextendedName([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns an int for a BSTR name, unlike GetUnextendedName just above, which returns a
        /// BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(70)]
        int GetSiteExtension([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x47)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetDisplayNamesNeedingSiteExtension([MarshalAs(UnmanagedType.BStr)] string edefname);
        /// <summary>
        /// The three feature-level getters take no arguments and return ints, at DispIds 0x48 to
        /// 0x4a (72 to 74).
        /// </summary>
        [DispId(0x48), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetSessionFeatureLevel();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x49)]
        int GetMinCompatibleFeatureLevel();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x4a)]
        int GetMaxCompatibleFeatureLevel();
        [DispId(0x4b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool HasUserPrivilege(int priv_mask);
        /// <summary>
        /// Takes the same parameters as GetEntity and GetEntityByDbId (DispIds 12 and 13), under
        /// separate DispIds 0x4c and 0x4d (76 and 77).
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [DispId(0x4c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object LoadEntity([MarshalAs(UnmanagedType.BStr)] string entity_def_name, [MarshalAs(UnmanagedType.BStr)] string display_name);
        [DispId(0x4d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object LoadEntityByDbId([MarshalAs(UnmanagedType.BStr)] string entity_def_name, int db_id);
        [DispId(0x4e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsReplicated();
        [DispId(0x4f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetProductVersion();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(80)]
        string GetSuiteVersion();
        [DispId(0x51), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetStageLabel();
        /// <summary>
        /// Keyed like GetEntityByDbId but returns a bool. EntityExists, just below, is the
        /// display-name form.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x52)]
        bool EntityExistsByDbId([MarshalAs(UnmanagedType.BStr)] string entity_def_name, int db_id);
        [DispId(0x53), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool EntityExists([MarshalAs(UnmanagedType.BStr)] string entity_def_name, [MarshalAs(UnmanagedType.BStr)] string display_name);
        [DispId(0x54), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsMultisiteActivated();
        [DispId(0x55), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string RegisterSchemaRepoFromFileByDbSet([MarshalAs(UnmanagedType.BStr)] string dbset, [MarshalAs(UnmanagedType.BStr)] string filePath);
        /// <summary>
        /// Returns a bool and also writes current_rev and highest_rev into by-reference VARIANTs,
        /// so the caller passes object variables with ref.
        /// </summary>
        [DispId(0x56), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsPackageUpgradeNeeded([MarshalAs(UnmanagedType.BStr)] string package_name, [MarshalAs(UnmanagedType.Struct)] ref object current_rev, [MarshalAs(UnmanagedType.Struct)] ref object highest_rev);
        /// <summary>
        /// Returns an int, but DbIdToStringId below takes db_id as a BSTR rather than an int. A
        /// number obtained here must be turned into a string, for example 42 into "42", before it
        /// is passed there.
        /// </summary>
        [DispId(0x57), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int StringIdToDbId([MarshalAs(UnmanagedType.BStr)] string string_id);
        [DispId(0x58), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DbIdToStringId([MarshalAs(UnmanagedType.BStr)] string db_id);
        [DispId(0x59), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool IsStringInCQDataCodePage([MarshalAs(UnmanagedType.BStr)] string @string);
        [DispId(90), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool CQDataCodePageIsSet();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x5b)]
        bool IsUnsupportedClientCodePage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x5c)]
        bool IsClientCodePageCompatibleWithCQDataCodePage();
        [DispId(0x5d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCQDataCodePage();
        [DispId(0x5e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetClientCodePage();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x5f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string ValidateStringInCQDataCodePage([MarshalAs(UnmanagedType.BStr)] string @string);
        [DispId(0x60), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSuiteProductVersion();
        [DispId(0x61), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool CanSubmit([MarshalAs(UnmanagedType.BStr)] string entDefName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x62)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetEntityDefNamesForSubmit();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x63)]
        string ValidateUserCredentials([MarshalAs(UnmanagedType.BStr)] string login, [MarshalAs(UnmanagedType.BStr)] string pw);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(100)]
        string GetAuthenticationLoginName();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x65)]
        int GetUserAuthenticationMode();
        /// <summary>
        /// Paired with SetBasicReturnStringMode at 0x67. Both carry the mode as a plain int.
        /// </summary>
        [DispId(0x66), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetBasicReturnStringMode();
        [DispId(0x67), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetBasicReturnStringMode(int mode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x68)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string EchoString([MarshalAs(UnmanagedType.BStr)] string toEcho);
        /// <summary>
        /// GetFullProductVersion through GetSuiteBuildId, DispIds 0x69 to 0x76 (105 to 118), are
        /// fourteen getters that take no arguments and each return a BSTR.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x69)]
        string GetFullProductVersion();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x6a)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetPatchVersion();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x6b)]
        string GetLicenseVersion();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x6c)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetLicenseFeature();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x6d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string GetWebLicenseVersion();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(110), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        string GetCompanyName();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x6f)]
        string GetCompanyFullName();
        [DispId(0x70), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCompanyEmailAddress();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x71)]
        string GetCompanyWebAddress();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x72)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetBuildNumber();
        [DispId(0x73), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDefaultDbSetName();
        /// <summary>
        /// The major and minor API versions come back as BSTRs, not integers, so numeric comparison
        /// needs parsing first. Compared as strings, "10" sorts before "9".
        /// </summary>
        [DispId(0x74), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetClearQuestAPIVersionMajor();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x75)]
        string GetClearQuestAPIVersionMinor();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x76)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSuiteBuildId();
        /// <summary>
        /// Takes the candidate names as a VARIANT entDefNames and a type as an int. It differs from
        /// GetEntityDefOfDbId only in its first key: a display name here, and a dbid BSTR there.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x77)]
        object GetEntityDefOfName([MarshalAs(UnmanagedType.BStr)] string DisplayName, [MarshalAs(UnmanagedType.Struct)] object entDefNames, int entityDefType);
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [DispId(120), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetEntityDefOfDbId([MarshalAs(UnmanagedType.BStr)] string dbid, [MarshalAs(UnmanagedType.Struct)] object entDefNames, int entityDefType);
        /// <summary>
        /// BuildPermission and BuildPermissions take no arguments and return IDispatch pointers
        /// that need a cast before use.
        /// </summary>
        [DispId(0x79), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object BuildPermission();
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [DispId(0x7a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object BuildPermissions();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x7b)]
        string GetEveryoneGroupName();
        /// <summary>
        /// GetAllGroups and GetAllUsers both take an int extend_option and return a VARIANT.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x7c)]
        object GetAllGroups(int extend_option);
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x7d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        object GetAllUsers(int extend_option);
        /// <summary>
        /// Three get/set pairs sit at consecutive DispIds 0x7e to 0x83, each Set one higher than
        /// its Get; for example, GetConvertToLocalTime is 130 and SetConvertToLocalTime is 0x83
        /// (131). They are separate methods rather than a C# property, so each side is its own
        /// call.
        /// </summary>
        [DispId(0x7e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool GetHookSeesAllUsers();
        [DispId(0x7f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetHookSeesAllUsers(bool bHookSeesAllUsers);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x80)]
        bool GetHookSeesAllRecords();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x81)]
        void SetHookSeesAllRecords(bool bHookSeesAllRecords);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(130)]
        bool GetConvertToLocalTime();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x83)]
        void SetConvertToLocalTime(bool bNewVal);
        [DispId(0x84), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetMasterPropertyValue([MarshalAs(UnmanagedType.BStr)] string property_name);
        /// <summary>
        /// Returns an int where EntityExists returns a bool, so the result is a number rather than
        /// a flag. EntityVisibleByDbId is the dbid form.
        /// </summary>
        [DispId(0x85), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int EntityVisible([MarshalAs(UnmanagedType.BStr)] string entity_def_name, [MarshalAs(UnmanagedType.BStr)] string display_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x86)]
        int EntityVisibleByDbId([MarshalAs(UnmanagedType.BStr)] string entity_def_name, int db_id);
    }
}
