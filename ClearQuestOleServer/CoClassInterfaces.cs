/*
 * Declares the COM interop types through which managed code reaches the server's automation
 * objects. Each empty interface pairs a server interface with a coclass through CoClassAttribute,
 * so in C# `new OAdDatabase()` creates an OAdDatabaseClass instance and hands it back typed as the
 * interface. Session and OAdEntity carry no CoClass, so C# forbids `new` on them and they are
 * reached only by casting objects received from the server. The two interfaces declared in full
 * here are dispatch-only, so the runtime routes each call by its DispId through IDispatch::Invoke
 * rather than by vtable slot. OAdDBDescription, OAdDatabases and Session reuse the GUID of the
 * interface they extend, which ties both names to one COM interface identity.
 */
namespace ClearQuestOleServer
{
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only collection interface. DefaultMember("item") together with DispId 0, the
    /// IDispatch default-member id, makes item the member a late-bound caller reaches when it
    /// indexes the object directly.
    /// </summary>
    [ComImport, Guid("9CAD5594-5DF6-4771-B9E9-D0C936A05730"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), DefaultMember("item")]
    public interface IOAdDatabases
    {
        
        /// <summary>
        /// Index travels as a VARIANT passed by reference, so it can carry any automation type the
        /// server accepts, and the server may write back into it. The result is a bare IDispatch
        /// pointer typed as object, so the caller must cast it, which performs QueryInterface.
        /// </summary>
        [DispIdAttribute(0)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    /// <summary>
    /// Dispatch-only interface with seven argument-free getters at DispIds 1 through 7, numbered in
    /// declaration order. Because calls go by DispId, reordering the declarations is harmless, but
    /// renumbering one redirects it to a different server member.
    /// </summary>
    [ComImport, Guid("585A1BC1-09DA-4F7A-94BF-F78DE740C764"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOAdDatabaseDesc
    {
        
        /// <summary>
        /// The BSTR result is turned into a managed string by the interop marshaler, so callers
        /// never handle the native string.
        /// </summary>
        [DispIdAttribute(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDatabaseName();
        
        [DispIdAttribute(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDatabaseSetName();
        
        [DispIdAttribute(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDatabaseConnectString();
        
        /// <summary>
        /// The result arrives through IDispatch as an automation boolean, and the runtime converts
        /// it to a C# bool.
        /// </summary>
        [DispIdAttribute(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool GetIsMaster();
        
        [DispIdAttribute(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDescription();
        
        [DispIdAttribute(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetLogin();
        
        [DispIdAttribute(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetPassword();
    }

    /// <summary>
    /// The CoClass attribute makes `new OADQUERYFILTERNODE()` create an OADQUERYFILTERNODEClass.
    /// The all-capitals name must be kept exactly as written, since C# names are case-sensitive.
    /// </summary>
    [ComImport, Guid("3A8CCF40-4F1B-11D1-B2DD-00A0C9851B52"), CoClass(typeof(OADQUERYFILTERNODEClass))]
    public interface OADQUERYFILTERNODE : IOAdQueryFilterNode
    {
    }

    [ComImport, Guid("CE573C27-3B54-11D1-B2BF-00A0C9851B52"), CoClass(typeof(OAdAttachmentClass))]
    public interface OAdAttachment : IOAdAttachment
    {
    }

    [ComImport, Guid("CE573C21-3B54-11D1-B2BF-00A0C9851B52"), CoClass(typeof(OAdAttachmentFieldsClass))]
    public interface OAdAttachmentFields : IOAdAttachmentFields
    {
    }

    [ComImport, Guid("CE573C25-3B54-11D1-B2BF-00A0C9851B52"), CoClass(typeof(OAdAttachmentsClass))]
    public interface OAdAttachments : IOAdAttachments
    {
    }

    /// <summary>
    /// Shares its GUID with IOAdDatabaseDesc, so a cast to either name issues the same
    /// QueryInterface. `new OAdDBDescription()` creates an OAdDBDescriptionClass.
    /// </summary>
    [ComImport, Guid("585A1BC1-09DA-4F7A-94BF-F78DE740C764"), CoClass(typeof(OAdDBDescriptionClass))]
    public interface OAdDBDescription : IOAdDatabaseDesc
    {
    }

    [ComImport, Guid("B48005F0-CF24-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdDatabaseClass))]
    public interface OAdDatabase : IOAdDatabase
    {
    }

    /// <summary>
    /// Shares its GUID with IOAdDatabases, so both names refer to one COM interface, and `new
    /// OAdDatabases()` creates an OAdDatabasesClass.
    /// </summary>
    [ComImport, Guid("9CAD5594-5DF6-4771-B9E9-D0C936A05730"), CoClass(typeof(OAdDatabasesClass))]
    public interface OAdDatabases : IOAdDatabases
    {
    }

    [ComImport, Guid("04A2C910-C552-11D0-A47F-00A024DED613"), CoClass(typeof(OAdEntityDefClass))]
    public interface OAdEntityDef : IOAdEntityDef
    {
    }

    [ComImport, Guid("B9F132EB-96A9-11D2-B40F-00A0C9851B52"), CoClass(typeof(OAdEntityDefsClass))]
    public interface OAdEntityDefs : IOAdEntityDefs
    {
    }

    [ComImport, Guid("24A57401-3F6C-11D1-B2C0-00A0C9851B52"), CoClass(typeof(OAdFieldFilterClass))]
    public interface OAdFieldFilter : IOAdFieldFilter
    {
    }

    [ComImport, Guid("24A57412-3F6C-11D1-B2C0-00A0C9851B52"), CoClass(typeof(OAdFieldFiltersClass))]
    public interface OAdFieldFilters : IOAdFieldFilters
    {
    }

    [ComImport, Guid("21E00E8C-3996-11D1-A4F4-00A0C9243B7B"), CoClass(typeof(OAdFieldInfoClass))]
    public interface OAdFieldInfo : IOAdFieldInfo
    {
    }

    [ComImport, Guid("24A57421-3F6C-11D1-B2C0-00A0C9851B52"), CoClass(typeof(OAdFilterNodeClass))]
    public interface OAdFilterNode : IOAdFilterNode
    {
    }

    [ComImport, Guid("98720365-0491-4910-82A5-93266CFC84B2"), CoClass(typeof(OAdFolderClass))]
    public interface OAdFolder : IOAdFolder
    {
    }

    [ComImport, Guid("950B1875-3E96-481B-8C26-84E0B4CB54A7"), CoClass(typeof(OAdFoldersClass))]
    public interface OAdFolders : IOAdFolders
    {
    }

    [ComImport, Guid("B48005EA-CF24-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdGroupClass))]
    public interface OAdGroup : IOAdGroup
    {
    }

    [ComImport, Guid("B48005ED-CF24-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdGroupsClass))]
    public interface OAdGroups : IOAdGroups
    {
    }

    [ComImport, Guid("CE573C98-3B54-11D1-B2BF-00A0C9851B52"), CoClass(typeof(OAdHistoriesClass))]
    public interface OAdHistories : IOAdHistories
    {
    }

    [ComImport, Guid("CE573C7A-3B54-11D1-B2BF-00A0C9851B52"), CoClass(typeof(OAdHistoryFieldsClass))]
    public interface OAdHistoryFields : IOAdHistoryFields
    {
    }

    [ComImport, Guid("60A7B420-B5A3-11D0-A477-00A024DED613"), CoClass(typeof(OAdHookChoicesClass))]
    public interface OAdHookChoices : IOAdHookChoices
    {
    }

    [ComImport, Guid("B9F132E9-96A9-11D2-B40F-00A0C9851B52"), CoClass(typeof(OAdItemsClass))]
    public interface OAdItems : IOAdItems
    {
    }

    [ComImport, Guid("9EC2BB70-1892-11D1-A4E4-00A0C9243B7B"), CoClass(typeof(OAdLinkClass))]
    public interface OAdLink : IOAdLink
    {
    }

    [ComImport, Guid("B9F132ED-96A9-11D2-B40F-00A0C9851B52"), CoClass(typeof(OAdPackageRevsClass))]
    public interface OAdPackageRevs : IOAdPackageRevs
    {
    }

    [ComImport, Guid("A39B63C9-9798-401C-BD7B-7BBBF26485CF"), CoClass(typeof(OAdPermissionClass))]
    public interface OAdPermission : IOAdPermission
    {
    }

    [ComImport, Guid("62975AFC-FD86-4E7A-A256-2D366AF15D54"), CoClass(typeof(OAdPermissionsClass))]
    public interface OAdPermissions : IOAdPermissions
    {
    }

    [ComImport, Guid("24A57442-3F6C-11D1-B2C0-00A0C9851B52"), CoClass(typeof(OAdQueryDefsClass))]
    public interface OAdQueryDefs : IOAdQueryDefs
    {
    }

    [ComImport, Guid("24A57433-3F6C-11D1-B2C0-00A0C9851B52"), CoClass(typeof(OAdQueryFieldDefsClass))]
    public interface OAdQueryFieldDefs : IOAdQueryFieldDefs
    {
    }

    /// <summary>
    /// The name uses a lower-case d, while its base IOAdQueryDef uses an upper-case D. Both
    /// spellings must stay as written, because C# names are case-sensitive.
    /// </summary>
    [ComImport, Guid("14BE7431-785A-11D0-A431-00A024DED613"), CoClass(typeof(OAdQuerydefClass))]
    public interface OAdQuerydef : IOAdQueryDef
    {
    }

    [ComImport, Guid("7C2FB010-4D54-11D4-B501-0004AC96D6BA"), CoClass(typeof(OAdReportDefClass))]
    public interface OAdReportDef : IOAdReportDef
    {
    }

    /// <summary>
    /// OAdResultset has a lower-case s, while its base IOAdResultSet has an upper-case S. Renaming
    /// either breaks every reference to it.
    /// </summary>
    [ComImport, Guid("14BE7434-785A-11D0-A431-00A024DED613"), CoClass(typeof(OAdResultsetClass))]
    public interface OAdResultset : IOAdResultSet
    {
    }

    [ComImport, Guid("E79F83D9-D096-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdSchemaRevClass))]
    public interface OAdSchemaRev : IOAdSchemaRev
    {
    }

    [ComImport, Guid("E79F83DC-D096-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdSchemaRevsClass))]
    public interface OAdSchemaRevs : IOAdSchemaRevs
    {
    }

    [ComImport, Guid("E79F83D6-D096-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdSchemasClass))]
    public interface OAdSchemas : IOAdSchemas
    {
    }

    [ComImport, Guid("B48005E4-CF24-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdUserClass))]
    public interface OAdUser : IOAdUser
    {
    }

    [ComImport, Guid("B48005E7-CF24-11D1-B37A-00A0C9851B52"), CoClass(typeof(OAdUsersClass))]
    public interface OAdUsers : IOAdUsers
    {
    }

    [ComImport, Guid("3ACE8EF0-52FB-11D1-8C59-00A0C92337E5"), CoClass(typeof(ReportMgrClass))]
    public interface ReportMgr : IReportMgr
    {
    }

    [ComImport, Guid("FC4DA50E-50B2-4E50-A779-D2F57EA3CC5D"), CoClass(typeof(ReportMgr8Class))]
    public interface ReportMgr8 : IReportMgr8
    {
    }

    /// <summary>
    /// WORKSPACE extends IWkspcMgr rather than an interface named after itself, and `new
    /// WORKSPACE()` creates a WORKSPACEClass.
    /// </summary>
    [ComImport, Guid("C5330130-ECA3-11D0-82B3-00A0C911F0B7"), CoClass(typeof(WORKSPACEClass))]
    public interface WORKSPACE : IWkspcMgr
    {
    }

    /// <summary>
    /// Has no CoClass attribute, so `new Session()` does not compile. A Session is reached by
    /// casting a server object, which issues QueryInterface for the GUID it shares with
    /// IOAdSession.
    /// </summary>
    [ComImport, Guid("94773111-72E8-11D0-A42E-00A024DED613")]
    public interface Session : IOAdSession
    {
    }

    /// <summary>
    /// Also has no CoClass, so values of this type come only from casting objects the server hands
    /// back, for example the object results of IOAdSession calls.
    /// </summary>
    [ComImport, Guid("E9F82951-73A9-11D0-A42E-00A024DED613")]
    public interface OAdEntity : IOAdEntity
    {
    }
}
