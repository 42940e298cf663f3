/*
 * Lets .NET code call a COM object through its IWkspcMgr automation interface using late-bound
 * IDispatch calls. Each member carries a DispId, and the runtime turns a call into an IDispatch
 * Invoke with that number. Strings travel as BSTRs, object arguments as IDispatch pointers, and
 * object results as VARIANTs converted back to managed values. Many items can be reached two ways:
 * by name or path (GetQueryDef, GetFolder, RenameWorkspaceItem), or by an integer dbid
 * (GetQueryDefByDbId, GetFolderByDbId, RenameWorkspaceItemByDbId). The members whose names end in
 * DbIdList belong with the second form.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ClearQuestOleServer
{
	/// <summary>
	/// ComImport with this Guid means that casting a COM object to IWkspcMgr issues QueryInterface
	/// for this IID, so the Guid must match the server's interface or the cast throws
	/// InvalidCastException. Because the interface is IDispatch-only, members are found by DispId
	/// and not by vtable slot. Reordering these declarations is harmless, but changing a DispId
	/// makes the call reach a different server member.
	/// </summary>
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("C5330130-ECA3-11D0-82B3-00A0C911F0B7")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IWkspcMgr
	{
		/// <summary>
		/// The session argument is marshalled as an IDispatch pointer, so it must be a COM object
		/// or a value the runtime can expose through IDispatch. The bool result comes back as a
		/// VARIANT boolean and is converted to true or false.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)]
		bool SetSession([MarshalAs(UnmanagedType.IDispatch)] [In] object SessionPtr);

		/// <summary>
		/// The selector is sent as a 16-bit short, so only values from -32768 to 32767 can be
		/// passed. The result is a VARIANT converted to object: an empty VARIANT becomes null and a
		/// SAFEARRAY becomes a managed array, so check the runtime type before casting.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetQueryList([In] short QuerySelector);

		/// <summary>
		/// The name goes over as a BSTR. The IDispatch result arrives as a runtime callable
		/// wrapper, or null if the server returns a null pointer, and it holds a COM reference
		/// until it is released or collected.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetQueryDef([MarshalAs(UnmanagedType.BStr)] [In] string Name);

		/// <summary>
		/// A null username is passed as a null BSTR, which is not the same as an empty BSTR, so it
		/// is not converted to an empty string on the way out.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(4)]
		void SetUserName([MarshalAs(UnmanagedType.BStr)] [In] string username);

		/// <summary>
		/// Marshals the same way as GetQueryList: a short selector goes in and a VARIANT comes out,
		/// which may be null or an array.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetChartList([In] short ChartSelector);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetChartDef([MarshalAs(UnmanagedType.BStr)] [In] string Name);

		/// <summary>
		/// Takes no arguments and returns an IDispatch wrapper, so it depends only on the server
		/// object's own state.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetChartMgr();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetReportList([In] short ReportSelector);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(9)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetReportMgr([MarshalAs(UnmanagedType.BStr)] [In] string Name);

		/// <summary>
		/// The result is declared as a VARIANT, not a string, so callers must cast or convert it,
		/// and should expect null when the VARIANT is empty.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object NormalizeDateTimeString([MarshalAs(UnmanagedType.BStr)] [In] string DTStr);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(11)]
		void SetDateTimeFmtString([MarshalAs(UnmanagedType.BStr)] [In] string DTFmtStr);

		/// <summary>
		/// Returns nothing, so any outcome the server reports reaches the caller only through the
		/// COM call's failure path, not through a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(12)]
		void ValidateQueryDefName([MarshalAs(UnmanagedType.BStr)] [In] string qdefName, [MarshalAs(UnmanagedType.BStr)] [In] string qdefPath);

		/// <summary>
		/// overwrite is sent as a VARIANT boolean, and pOaqdef must be exposable as IDispatch, just
		/// as in SetSession.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(13)]
		void SaveQueryDef([MarshalAs(UnmanagedType.BStr)] [In] string qdefName, [MarshalAs(UnmanagedType.BStr)] [In] string qdefPath, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOaqdef, [In] bool overwrite);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(14)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetAllQueriesList();

		/// <summary>
		/// key and subKey are 32-bit ints; the bucket comes back as a VARIANT-converted object, not
		/// as a typed string.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetUserPreferenceBucket([In] int key, [In] int subKey);

		/// <summary>
		/// Although this sets a value, it still returns a VARIANT, so the caller gets back whatever
		/// object the server places in that result.
		/// </summary>
		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object SetUserPreferenceBucket([In] int key, [In] int subKey, [MarshalAs(UnmanagedType.BStr)] [In] string data);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(17)]
		bool DeleteQueryDef([MarshalAs(UnmanagedType.BStr)] [In] string Name);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(18)]
		bool RenameQueryDef([MarshalAs(UnmanagedType.BStr)] [In] string oldName, [MarshalAs(UnmanagedType.BStr)] [In] string newName);

		/// <summary>
		/// DispIds jump from 18 to 20. They need not be contiguous, because each call is looked up
		/// by its number, not by its position.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(20)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetStartUpQueries();

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddStartUpQuery([MarshalAs(UnmanagedType.BStr)] [In] string QueryPathName);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(22)]
		void RemoveStartUpQuery([MarshalAs(UnmanagedType.BStr)] [In] string QueryPathName);

		/// <summary>
		/// Returns a 16-bit short directly, not a VARIANT, so no null check is needed on the
		/// result.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(23)]
		short GetStartUpQueryType([MarshalAs(UnmanagedType.BStr)] [In] string QueryPathName);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(24)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetReportFormatList();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(25)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetReportFormatQueryList();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(26)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object BuildReportDef();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(27)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetReportDef([MarshalAs(UnmanagedType.BStr)] [In] string ReportDefPathName);

		/// <summary>
		/// Has the same argument shape as SaveQueryDef, except that the third argument is pOardef.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(28)]
		void SaveReportDef([MarshalAs(UnmanagedType.BStr)] [In] string rdefName, [MarshalAs(UnmanagedType.BStr)] [In] string rdefPath, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOardef, [In] bool overwrite);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(29)]
		void ValidateReportDefName([MarshalAs(UnmanagedType.BStr)] [In] string rdefName, [MarshalAs(UnmanagedType.BStr)] [In] string rdefPath);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(30)]
		bool RenameReportDef([MarshalAs(UnmanagedType.BStr)] [In] string oldName, [MarshalAs(UnmanagedType.BStr)] [In] string newName);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(31)]
		bool DeleteReportDef([MarshalAs(UnmanagedType.BStr)] [In] string Name);

		/// <summary>
		/// overwrite has no [In] attribute, but a by-value bool is marshalled one way in either
		/// case, so it travels exactly as in SaveQueryDef.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(32)]
		void SaveQueryDef2([MarshalAs(UnmanagedType.BStr)] [In] string qdefName, [MarshalAs(UnmanagedType.BStr)] [In] string qdefPath, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOaqdef, bool overwrite);

		/// <summary>
		/// bucketPath is a BSTR path string, while SiteExtendedNameRequired below takes a dbid for
		/// a similar yes/no answer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(33)]
		bool SiteHasMastership([MarshalAs(UnmanagedType.BStr)] [In] string bucketPath);

		[DispId(34)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetSiteExtendedNames([MarshalAs(UnmanagedType.BStr)] [In] string bucketPath);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(35)]
		bool RenameWorkspaceItem([MarshalAs(UnmanagedType.BStr)] [In] string oldPath, [MarshalAs(UnmanagedType.BStr)] [In] string newName);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(36)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetPublicFolderName();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(37)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetPersonalFolderName();

		/// <summary>
		/// All four filters are passed in a single call: three 32-bit ints and an entdef_name BSTR.
		/// The VARIANT result may be an array or null.
		/// </summary>
		[DispId(38)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetWorkspaceItemDbIdList([In] int query_selector, [In] int item_type, [In] int parent_dbid, [MarshalAs(UnmanagedType.BStr)] [In] string entdef_name);

		[DispId(39)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SiteExtendedNameRequired([In] int dbid);

		/// <summary>
		/// extended_option is a plain int passed through unchanged, and GetWorkspaceItemPathName
		/// takes the same pair of arguments.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(40)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetWorkspaceItemName([In] int dbid, [In] int extended_option);

		[DispId(41)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetWorkspaceItemSiteExtendedName([In] int dbid);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(42)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetWorkspaceItemPathName([In] int dbid, [In] int extended_option);

		/// <summary>
		/// Returns a 32-bit int by value, so the item type comes back without VARIANT conversion.
		/// </summary>
		[DispId(43)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetWorkspaceItemType([In] int dbid);

		[DispId(44)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool RenameWorkspaceItemByDbId([In] int dbid, [MarshalAs(UnmanagedType.BStr)] [In] string newName);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(45)]
		bool DeleteWorkspaceItemByDbId([In] int dbid);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(46)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetQueryDefByDbId([In] int dbid);

		/// <summary>
		/// The int result is the server's return value for the insert and can be used with the
		/// ByDbId members; parent_dbid places the new item under an existing dbid.
		/// </summary>
		[DispId(47)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int InsertNewQueryDef([MarshalAs(UnmanagedType.BStr)] [In] string newName, [In] int parent_dbid, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOaqdef);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(48)]
		void UpdateQueryDef([In] int dbid, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOaqdef);

		[DispId(49)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetChartDefByDbId([In] int dbid);

		/// <summary>
		/// Follows the same pattern as InsertNewQueryDef, but is named for a chart, and its name
		/// parameter is new_bare_name.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(50)]
		int InsertNewChartDef([MarshalAs(UnmanagedType.BStr)] [In] string new_bare_name, [In] int parent_dbid, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOaqdef);

		[DispId(51)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void UpdateChartDef([In] int dbid, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOaqdef);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(52)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetReportMgrByReportDbId([In] int report_dbid);

		[DispId(53)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetReportFormatQueryDbIdList([MarshalAs(UnmanagedType.BStr)] [In] string entdef_name);

		[DispId(54)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetReportDefByDbId([In] int dbid);

		/// <summary>
		/// Follows the same pattern as InsertNewQueryDef; UpdateReportDef below then takes that int
		/// dbid back with a new pOareportDef.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(55)]
		int InsertNewReportDef([MarshalAs(UnmanagedType.BStr)] [In] string newName, [In] int parent_dbid, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOareportDef);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(56)]
		void UpdateReportDef([In] int dbid, [MarshalAs(UnmanagedType.IDispatch)] [In] object pOareportDef);

		/// <summary>
		/// Takes user_id, folder_type and parent_dbid as 32-bit ints plus a BSTR name, and returns
		/// an int.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(57)]
		int CreateWorkspaceFolder([In] int user_id, [In] int folder_type, [MarshalAs(UnmanagedType.BStr)] [In] string new_name, [In] int parent_dbid);

		/// <summary>
		/// Shares its short selector type with GetQueryList, but is named as returning dbids, not
		/// names.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(58)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetQueryDbIdList([In] short QuerySelector);

		[DispId(59)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetChartDbIdList([In] short QuerySelector);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(60)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetReportDbIdList([In] short ReportSelector);

		[DispId(61)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetReportFormatDbIdList();

		/// <summary>
		/// Returns the parent as an int. Combined with GetFolderByDbId, this lets callers walk
		/// upward from any dbid without handling VARIANTs.
		/// </summary>
		[DispId(62)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetWorkspaceItemParentDbId([In] int dbid);

		/// <summary>
		/// Has the same signature as GetReportMgr but a separate DispId (63), so each reaches a
		/// distinct server member.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(63)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetReportMgr8([MarshalAs(UnmanagedType.BStr)] [In] string Name);

		[DispId(64)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetPersonalWebFolderName();

		[DispId(65)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetUneditedQueries([In] short QuerySelector);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(66)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetWorkspaceItemMasterReplicaName([In] int dbid);

		[DispId(67)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetWorkspaceItemMasterReplica([MarshalAs(UnmanagedType.BStr)] [In] string replicaName, [In] int dbid);

		/// <summary>
		/// Takes no arguments and returns an IDispatch wrapper; GetPersonalFolder has the same
		/// shape.
		/// </summary>
		[DispId(68)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetPublicFolder();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(69)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetPersonalFolder();

		/// <summary>
		/// username is a BSTR, and the folder result is an IDispatch wrapper or null.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(70)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetPersonalFolderForUser([MarshalAs(UnmanagedType.BStr)] [In] string username);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(71)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetFolder([MarshalAs(UnmanagedType.BStr)] [In] string pathname);

		[DispId(72)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetFolderByDbId([In] int dbid);

		/// <summary>
		/// Takes no arguments and returns nothing; any effect it has shows up only in the results
		/// of later calls on this same object.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(73)]
		void Refresh();

	}
}
