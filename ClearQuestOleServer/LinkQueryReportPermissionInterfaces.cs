/*
 * Declares managed views of IDispatch-based COM interfaces so C# code can make late-bound calls on
 * a server's link, query definition, report definition, filter node, permission and collection
 * objects. Each call goes through IDispatch::Invoke using the DispId on the member, so the
 * numbers, not the method names or their order, decide which server member runs. Strings cross as
 * BSTR, object parameters marked Struct cross as VARIANT, and results marked IDispatch arrive as
 * plain object references that callers cast to whichever interface they expect. No type here holds
 * state; all state lives in the COM objects behind the runtime callable wrappers.
 */
namespace ClearQuestOleServer
{
  using System.Reflection;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  using System;
  
  
  /// <summary>
  ///IOAdLink Interface
  ///</summary>
  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("9EC2BB70-1892-11D1-A4E4-00A0C9243B7B")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdLink
  {
    
    /// <summary>
    /// The result comes back as an untyped IDispatch reference; casting it to an interface in this
    /// namespace makes the runtime query the COM object for that interface's GUID, and the cast
    /// throws InvalidCastException if the object does not support it.
    /// </summary>
    [DispId(1)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object GetParentEntityDef();
    
    /// <summary>
    /// The returned BSTR is turned into a managed string; a null BSTR arrives as null rather than
    /// an empty string, so callers must handle both.
    /// </summary>
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetParentEntityDefName();
    
    [DispId(3)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object GetParentEntity();
    
    [DispId(4)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetParentEntityId();
    
    /// <summary>
    /// The child members repeat the parent members at DispIds 1 to 4 shifted by four. Because
    /// Invoke receives only the number, swapping two DispIds here would silently call the other
    /// server member while the managed name stayed the same.
    /// </summary>
    [DispId(5)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object GetChildEntityDef();
    
    [DispId(6)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetChildEntityDefName();
    
    [DispId(7)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object GetChildEntity();
    
    [DispId(8)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetChildEntityId();
  }
  
  /// <summary>
  ///IOAdQueryDef Interface
  ///</summary>
  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("14BE7431-785A-11D0-A431-00A024DED613")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdQueryDef
  {
    
    /// <summary>
    /// The server's VARIANT_BOOL result maps to bool, with any nonzero value read as true.
    /// </summary>
    [DispId(8)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool Save([MarshalAs(UnmanagedType.BStr)] string filename);
    
    [DispId(9)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void BuildField([MarshalAs(UnmanagedType.BStr)] string field_path);
    
    /// <summary>
    /// bool_op is sent as a raw 32-bit VT_I4 with no range check on the managed side; the server
    /// alone decides which values it accepts.
    /// </summary>
    [DispId(10)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object BuildFilterOperator(int bool_op);
    
    [DispId(11)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object BuildUniqueKeyField();
    
    /// <summary>
    /// parent is passed as IDispatch, so any COM-backed object reference can be given. op is a
    /// 16-bit short sent as VT_I2, so an int argument needs a cast, and in the default unchecked
    /// context (short)40000 wraps to -25536.
    /// </summary>
    [DispId(12)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object BuildUniqueKeyFilter([MarshalAs(UnmanagedType.IDispatch)] object parent, short op);
    
    /// <summary>
    /// position is also a short, limiting the values that can be passed to -32768 through 32767.
    /// </summary>
    [DispId(13)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object GetFieldByPosition(short position);
    
    /// <summary>
    /// This check and IsFieldLegalForFilter are separate calls, so a field name accepted by one is
    /// not shown by this code to be accepted by the other.
    /// </summary>
    [DispId(15)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool IsFieldLegalForQuery([MarshalAs(UnmanagedType.BStr)] string fieldname);
    
    [DispId(16)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool IsFieldLegalForFilter([MarshalAs(UnmanagedType.BStr)] string fieldname);
    
    [DispId(17)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetPrimaryEntityDefName();
    
    /// <summary>
    /// Like BuildFilterOperator, the int argument goes through unchecked and the node comes back
    /// untyped for the caller to cast.
    /// </summary>
    [DispId(19)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object CreateTopNode(int bool_op);
  }
  
  /// <summary>
  ///IOAdReportDef Interface
  ///</summary>
  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("7C2FB010-4D54-11D4-B501-0004AC96D6BA")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdReportDef
  {
    
    [DispId(6)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetReportFormatPath();
    
    /// <summary>
    /// The three arguments are positional in the dispatch call, with both strings as BSTR and
    /// forceEntity as VARIANT_BOOL.
    /// </summary>
    [DispId(7)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SetReportFormatPath([MarshalAs(UnmanagedType.BStr)] string entityDefName, [MarshalAs(UnmanagedType.BStr)] string path, bool forceEntity);
    
    [DispId(8)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    int GetReportFormatId();
    
    /// <summary>
    /// Id and path setters take the same forceEntity flag, so the same choice has to be made
    /// whichever way the format is identified.
    /// </summary>
    [DispId(9)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SetReportFormatId(int id, bool forceEntity);
    
    [DispId(10)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetQueryDefPath();
    
    /// <summary>
    /// Mirrors SetReportFormatPath at DispId 11 for the query definition reference.
    /// </summary>
    [DispId(11)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SetQueryDefPath([MarshalAs(UnmanagedType.BStr)] string entityDefName, [MarshalAs(UnmanagedType.BStr)] string path, bool forceEntity);
    
    [DispId(12)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    int GetQueryDefId();
    
    [DispId(13)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SetQueryDefId(int id, bool forceEntity);
    
    /// <summary>
    /// DispId 14 here and DispId 8 on IOAdQueryDef are distinct numbers on distinct interfaces;
    /// each Save call reaches only its own object.
    /// </summary>
    [DispId(14)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool Save([MarshalAs(UnmanagedType.BStr)] string filename);
  }
  
  /// <summary>
  ///IOAdQueryDefs Interface
  ///</summary>
  [ComImport()]
  [DefaultMember("item")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("24A57442-3F6C-11D1-B2C0-00A0C9851B52")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdQueryDefs
  {
    
    /// <summary>
    /// DispId 0 is the standard value member, which the DefaultMember attribute also names. Index
    /// is a by-ref VARIANT, so C# needs a variable: for example, object idx = 3; coll.item(ref
    /// idx); sends a boxed int as VT_I4, and the server may write back into idx.
    /// </summary>
    [DispId(0)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    
    /// <summary>
    /// The new entry comes back as an untyped IDispatch reference, just as item returns one.
    /// </summary>
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object Add([MarshalAs(UnmanagedType.BStr)] string PrimaryEntityDefName);
    
    [DispId(3)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object Load([MarshalAs(UnmanagedType.BStr)] string filename);
    
    /// <summary>
    /// Subscript is a VARIANT passed by value, unlike item's ref parameter, so a literal can be
    /// passed directly; the bool result reports the server's answer.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
  }
  
  /// <summary>
  ///IOAdQueryFieldDefs Interface
  ///</summary>
  [ComImport()]
  [DefaultMember("item")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("24A57433-3F6C-11D1-B2C0-00A0C9851B52")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdQueryFieldDefs
  {
    
    [DispId(0)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    
    /// <summary>
    /// item is wrapped as a VARIANT, so its runtime type sets the variant type sent, such as
    /// VT_BSTR for a string or VT_DISPATCH for a COM object.
    /// </summary>
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object Add([MarshalAs(UnmanagedType.Struct)] object item);
    
    [DispId(3)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object AddUniqueKey();
    
    /// <summary>
    /// Same by-value VARIANT subscript and bool result as IOAdQueryDefs.Remove.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
  }
  
  /// <summary>
  ///IOAdQueryFilterNode Interface
  ///</summary>
  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("3A8CCF40-4F1B-11D1-B2DD-00A0C9851B52")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdQueryFilterNode
  {
    
    [DispId(1)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object BuildFilterOperator(int bool_op);
    
    /// <summary>
    /// value is marshaled by its runtime type: a boxed int becomes VT_I4, a string VT_BSTR, and an
    /// object[] a SAFEARRAY of VARIANTs. comp_op is a raw int with no managed check.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void BuildFilter([MarshalAs(UnmanagedType.BStr)] string FieldPath, int comp_op, [MarshalAs(UnmanagedType.Struct)] object value);
  }
  
  /// <summary>
  ///IOAdPermission Interface
  ///</summary>
  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("A39B63C9-9798-401C-BD7B-7BBBF26485CF")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdPermission
  {
    
    [DispId(1)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object GetFolder();
    
    /// <summary>
    /// Takes an explicit kind code, while GetKindName at DispId 4 takes none and so works from the
    /// object's own state.
    /// </summary>
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetKindNameOf(int kind);
    
    /// <summary>
    /// The other permission is passed as IDispatch, so the comparison runs on the server, not by
    /// managed reference equality.
    /// </summary>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool IsSamePermission([MarshalAs(UnmanagedType.IDispatch)] object Permission);
    
    [DispId(4)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetKindName();
    
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    int GetKind();
    
    /// <summary>
    /// Takes the same raw int type that GetKind returns, so a value read from one permission can be
    /// passed to another.
    /// </summary>
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SetKind(int kind);
    
    /// <summary>
    /// extend_option is forwarded unchanged as VT_I4; this code does not say what each value does.
    /// </summary>
    [DispId(7)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    string GetGroup(int extend_option);
    
    [DispId(8)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SetGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
    
    [DispId(9)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    int GetObjectDbId();
    
    /// <summary>
    /// Read and write are queried by separate calls, so checking one says nothing in this code
    /// about the other.
    /// </summary>
    [DispId(10)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool AllowsRead();
    
    [DispId(11)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool AllowsWrite();
  }
  
  /// <summary>
  ///IOAdPermissions Interface
  ///</summary>
  [ComImport()]
  [DefaultMember("item")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("62975AFC-FD86-4E7A-A256-2D366AF15D54")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdPermissions
  {
    
    [DispId(0)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    
    /// <summary>
    /// Add and Remove return void, unlike the bool Remove on the query collections, so any failure
    /// can only surface as an exception from the dispatch call.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void Add([MarshalAs(UnmanagedType.IDispatch)] object Permission);
    
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void Remove([MarshalAs(UnmanagedType.IDispatch)] object Permission);
    
    /// <summary>
    /// Takes the same IDispatch argument shape as Add and Remove, so one permission reference can
    /// be checked, added and removed without conversion.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool Has([MarshalAs(UnmanagedType.IDispatch)] object Permission);
    
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool IsACL();
  }
  
  /// <summary>
  ///IOAdPackageRevs Interface
  ///</summary>
  [ComImport()]
  [DefaultMember("item")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("B9F132ED-96A9-11D2-B40F-00A0C9851B52")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdPackageRevs
  {
    
    /// <summary>
    /// Same DispId 0 default-member pattern as the other collections, with a by-ref VARIANT index.
    /// </summary>
    [DispId(0)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    
    /// <summary>
    /// Remove sits at DispId 2 here but at DispId 4 on the query collections, so the numbers cannot
    /// be shared between these interfaces.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
  }
  
  /// <summary>
  ///IOAdItems Interface
  ///</summary>
  [ComImport()]
  [DefaultMember("item")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("B9F132E9-96A9-11D2-B40F-00A0C9851B52")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOAdItems
  {
    
    /// <summary>
    /// This collection declares only the indexed item at DispId 0, giving read access by index and
    /// no add or remove member.
    /// </summary>
    [DispId(0)]
    [return: MarshalAs(UnmanagedType.IDispatch)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
  }
}
