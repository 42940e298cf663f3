/*
 * Declares a creatable COM class whose managed side is only extern method stubs with no fields or
 * bodies, so every call is forwarded by the runtime to the COM object behind the instance. Strings
 * are marshaled as BSTRs, object parameters as IDispatch pointers, and object results come back
 * either as IDispatch references or as unpacked VARIANTs. Items are addressed two ways: by name or
 * path strings, or by int dbid values, and the Insert and Create methods return an int. All state
 * lives in the COM object, so two instances share nothing that this class keeps.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with the Guid and FCanCreate means that new WORKSPACEClass() asks COM to create
    /// the object registered under that class id instead of running a managed constructor; if no
    /// such class is registered, construction throws a COMException.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("C5330131-ECA3-11D0-82B3-00A0C911F0B7")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class WORKSPACEClass : IWkspcMgr, WORKSPACE
    {
        /// <summary>
        /// The argument must be something the marshaler can pass as an IDispatch pointer. The bool
        /// result crosses as a 16-bit VARIANT_BOOL, where true is -1, and is turned back into a
        /// managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(1)] public virtual extern bool SetSession([MarshalAs(UnmanagedType.IDispatch)] object SessionPtr);
        /// <summary>
        /// The selector crosses as a 16-bit short, so an int value such as 40000 has to be narrowed
        /// by the caller before the call. The result is a VARIANT converted to a boxed object, so
        /// the caller must test or cast it to the type it expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(2)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetQueryList(short QuerySelector);
        /// <summary>
        /// An IDispatch result arrives as a plain object with no managed interface type, and a null
        /// pointer from COM arrives as null. Members on it are reached late-bound, for example
        /// through dynamic.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(3)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetQueryDef([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The username is copied into a newly allocated BSTR for the length of the call; a null
        /// string is passed as a null BSTR rather than an empty one.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(4)] public virtual extern void SetUserName([MarshalAs(UnmanagedType.BStr)] string username);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(5)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetChartList(short ChartSelector);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(6)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetChartDef([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Takes no arguments, so whatever it returns depends only on state already held by the COM
        /// object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(7)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetChartMgr();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(8)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetReportList(short ReportSelector);
        /// <summary>
        /// Has the same signature as GetReportMgr8 but uses dispatch id 9 instead of 63, so the two
        /// are separate entries on the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(9)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetReportMgr([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The result is typed as object rather than string because it comes back as a VARIANT, so
        /// the caller has to check what it holds before using it as text.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(10)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object NormalizeDateTimeString([MarshalAs(UnmanagedType.BStr)] string DTStr);
        /// <summary>
        /// Returns nothing, so its only effect is on state inside the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(11)] public virtual extern void SetDateTimeFmtString([MarshalAs(UnmanagedType.BStr)] string DTFmtStr);
        /// <summary>
        /// Takes the name and the path as two separate strings, the same pair that SaveQueryDef and
        /// SaveQueryDef2 take first.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(12)] public virtual extern void ValidateQueryDefName([MarshalAs(UnmanagedType.BStr)] string qdefName, [MarshalAs(UnmanagedType.BStr)] string qdefPath);
        /// <summary>
        /// The query definition object goes across as an IDispatch pointer, and overwrite crosses
        /// as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(13)] public virtual extern void SaveQueryDef([MarshalAs(UnmanagedType.BStr)] string qdefName, [MarshalAs(UnmanagedType.BStr)] string qdefPath, [MarshalAs(UnmanagedType.IDispatch)] object pOaqdef, bool overwrite);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(14)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetAllQueriesList();
        /// <summary>
        /// key and subKey are both 32-bit ints, and SetUserPreferenceBucket below takes the same
        /// pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(15)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetUserPreferenceBucket(int key, int subKey);
        /// <summary>
        /// The data string crosses as a BSTR, and unlike a plain setter this returns a VARIANT that
        /// the caller has to unpack.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(16)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object SetUserPreferenceBucket(int key, int subKey, [MarshalAs(UnmanagedType.BStr)] string data);
        /// <summary>
        /// The bool result comes back as a VARIANT_BOOL converted to a managed bool, the same as
        /// RenameQueryDef, DeleteReportDef and the other bool-returning members.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(17)] public virtual extern bool DeleteQueryDef([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(18)] public virtual extern bool RenameQueryDef([MarshalAs(UnmanagedType.BStr)] string oldName, [MarshalAs(UnmanagedType.BStr)] string newName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(20)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetStartUpQueries();
        /// <summary>
        /// AddStartUpQuery, RemoveStartUpQuery and GetStartUpQueryType all take the same
        /// QueryPathName string, so one path value can be used with all three.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(21)] public virtual extern void AddStartUpQuery([MarshalAs(UnmanagedType.BStr)] string QueryPathName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(22)] public virtual extern void RemoveStartUpQuery([MarshalAs(UnmanagedType.BStr)] string QueryPathName);
        /// <summary>
        /// Returns a 16-bit short, the same width as the selectors taken by the list methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(23)] public virtual extern short GetStartUpQueryType([MarshalAs(UnmanagedType.BStr)] string QueryPathName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(24)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetReportFormatList();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(25)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetReportFormatQueryList();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(26)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object BuildReportDef();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(27)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetReportDef([MarshalAs(UnmanagedType.BStr)] string ReportDefPathName);
        /// <summary>
        /// Matches SaveQueryDef in shape: name and path strings, the definition passed as an
        /// IDispatch pointer, and an overwrite flag.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(28)] public virtual extern void SaveReportDef([MarshalAs(UnmanagedType.BStr)] string rdefName, [MarshalAs(UnmanagedType.BStr)] string rdefPath, [MarshalAs(UnmanagedType.IDispatch)] object pOardef, bool overwrite);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(29)] public virtual extern void ValidateReportDefName([MarshalAs(UnmanagedType.BStr)] string rdefName, [MarshalAs(UnmanagedType.BStr)] string rdefPath);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(30)] public virtual extern bool RenameReportDef([MarshalAs(UnmanagedType.BStr)] string oldName, [MarshalAs(UnmanagedType.BStr)] string newName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(31)] public virtual extern bool DeleteReportDef([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Has the same parameter list as SaveQueryDef but a separate dispatch id, 32, so the COM
        /// object can handle the two calls differently.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(32)] public virtual extern void SaveQueryDef2([MarshalAs(UnmanagedType.BStr)] string qdefName, [MarshalAs(UnmanagedType.BStr)] string qdefPath, [MarshalAs(UnmanagedType.IDispatch)] object pOaqdef, bool overwrite);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(33)] public virtual extern bool SiteHasMastership([MarshalAs(UnmanagedType.BStr)] string bucketPath);
        /// <summary>
        /// Takes the same bucketPath string as SiteHasMastership but returns a VARIANT instead of a
        /// bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(34)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetSiteExtendedNames(
            [MarshalAs(UnmanagedType.BStr)] string bucketPath);
        /// <summary>
        /// Renames by path string, whereas RenameWorkspaceItemByDbId below takes an int dbid for
        /// the same kind of operation.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(35)] public virtual extern bool RenameWorkspaceItem([MarshalAs(UnmanagedType.BStr)] string oldPath, [MarshalAs(UnmanagedType.BStr)] string newName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(36)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetPublicFolderName();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(37)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetPersonalFolderName();
        /// <summary>
        /// All four arguments are passed as given: three 32-bit ints and the entdef_name string
        /// sent as a BSTR. The returned VARIANT is unpacked into a boxed object for the caller to
        /// cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(38)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetWorkspaceItemDbIdList(int query_selector, int item_type, int parent_dbid, [MarshalAs(UnmanagedType.BStr)] string entdef_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(39)] public virtual extern bool SiteExtendedNameRequired(int dbid);
        /// <summary>
        /// extended_option is a plain int that is passed through unchanged, and
        /// GetWorkspaceItemPathName takes the same pair of arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(40)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetWorkspaceItemName(int dbid, int extended_option);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(41)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetWorkspaceItemSiteExtendedName(int dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(42)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetWorkspaceItemPathName(int dbid, int extended_option);
        /// <summary>
        /// Returns a 32-bit int, unlike GetStartUpQueryType, which returns a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(43)] public virtual extern int GetWorkspaceItemType(int dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(44)] public virtual extern bool RenameWorkspaceItemByDbId(int dbid, [MarshalAs(UnmanagedType.BStr)] string newName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(45)] public virtual extern bool DeleteWorkspaceItemByDbId(int dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(46)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetQueryDefByDbId(int dbid);
        /// <summary>
        /// Returns an int, the same type that the dbid parameters of UpdateQueryDef and
        /// GetQueryDefByDbId take. parent_dbid places the new entry under an existing dbid.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(47)] public virtual extern int InsertNewQueryDef([MarshalAs(UnmanagedType.BStr)] string newName, int parent_dbid, [MarshalAs(UnmanagedType.IDispatch)] object pOaqdef);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(48)] public virtual extern void UpdateQueryDef(int dbid, [MarshalAs(UnmanagedType.IDispatch)] object pOaqdef);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(49)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetChartDefByDbId(int dbid);
        /// <summary>
        /// The parameter is named pOaqdef like the query methods, but it belongs to the chart
        /// dispatch entry 50 and is still marshaled as IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(50)] public virtual extern int InsertNewChartDef([MarshalAs(UnmanagedType.BStr)] string new_bare_name, int parent_dbid, [MarshalAs(UnmanagedType.IDispatch)] object pOaqdef);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(51)] public virtual extern void UpdateChartDef(int dbid, [MarshalAs(UnmanagedType.IDispatch)] object pOaqdef);
        /// <summary>
        /// Looks up by report_dbid, while GetReportMgr and GetReportMgr8 take a name string.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(52)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetReportMgrByReportDbId(int report_dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(53)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetReportFormatQueryDbIdList([MarshalAs(UnmanagedType.BStr)] string entdef_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(54)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetReportDefByDbId(int dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(55)] public virtual extern int InsertNewReportDef([MarshalAs(UnmanagedType.BStr)] string newName, int parent_dbid, [MarshalAs(UnmanagedType.IDispatch)] object pOareportDef);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(56)] public virtual extern void UpdateReportDef(int dbid, [MarshalAs(UnmanagedType.IDispatch)] object pOareportDef);
        /// <summary>
        /// All four values cross unchanged as three ints and one BSTR, and the int result has the
        /// same type as parent_dbid.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(57)] public virtual extern int CreateWorkspaceFolder(int user_id, int folder_type, [MarshalAs(UnmanagedType.BStr)] string new_name, int parent_dbid);
        /// <summary>
        /// Counterpart of GetQueryList, taking the same 16-bit selector but with dispatch id 58
        /// instead of 2.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(58)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetQueryDbIdList(short QuerySelector);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(59)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetChartDbIdList(short QuerySelector);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(60)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetReportDbIdList(short ReportSelector);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(61)] [return: MarshalAs(UnmanagedType.Struct)] public virtual extern object GetReportFormatDbIdList();
        /// <summary>
        /// Takes an int dbid and returns an int, so its result has the same type that the other
        /// dbid-taking methods accept.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(62)] public virtual extern int GetWorkspaceItemParentDbId(int dbid);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(63)] [return: MarshalAs(UnmanagedType.IDispatch)] public virtual extern object GetReportMgr8([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The attributes sit on this line and the declaration on the next. The result is a VARIANT
        /// unpacked into an object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(64)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetPersonalWebFolderName();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(65)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetUneditedQueries(short QuerySelector);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(66)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetWorkspaceItemMasterReplicaName(int dbid);
        /// <summary>
        /// The argument order is the replica name string first and then the dbid, which is the
        /// reverse of most dbid methods here.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(67)] public virtual extern void SetWorkspaceItemMasterReplica([MarshalAs(UnmanagedType.BStr)] string replicaName, int dbid);
        /// <summary>
        /// GetPublicFolder and GetPersonalFolder return IDispatch objects, while
        /// GetPublicFolderName and GetPersonalFolderName return VARIANTs.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(68)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPublicFolder();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(69)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPersonalFolder();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(70)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetPersonalFolderForUser([MarshalAs(UnmanagedType.BStr)] string username);
        /// <summary>
        /// Looks up a folder by pathname string, and GetFolderByDbId below does the same lookup by
        /// int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(71)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetFolder([MarshalAs(UnmanagedType.BStr)] string pathname);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(72)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetFolderByDbId(int dbid);
        /// <summary>
        /// Takes nothing and returns nothing, so it acts only on state held inside the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [ DispId(73)] public virtual extern void Refresh();
    }
}
