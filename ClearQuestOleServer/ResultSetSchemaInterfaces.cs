/*
 * Declares dispatch-only COM interfaces through which managed code calls a COM server's result-set
 * and schema objects. InterfaceType 2 is InterfaceIsIDispatch, so each call goes through
 * IDispatch::Invoke and is matched by the DispId on the method, not by declaration order. Strings
 * cross as BSTRs and object values as VARIANTs. Methods returning IDispatch hand back further COM
 * objects wrapped for managed use. The runtime supplies every method body, so these declarations
 * hold no state of their own.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid must equal the server's interface ID, and TypeLibType 4096 marks the interface
    /// dispatchable. Because binding is by DispId, reordering members is harmless, but changing any
    /// DispId would invoke a different server member.
    /// </summary>
    [ComImport, Guid("14BE7434-785A-11D0-A431-00A024DED613"), TypeLibType(4096), InterfaceType(2)]
    public interface IOAdResultSet
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means no managed body exists, and the runtime
        /// forwards the call to the COM object. The int is whatever the server returns, and nothing
        /// here interprets its values.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        int GetColumnType(int ordinal_column_number);
        /// <summary>
        /// The returned BSTR is converted to a managed string, and a null BSTR arrives as null.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)][return: MarshalAs(UnmanagedType.BStr)]
        string GetColumnLabel(int ordinal_column_number);
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNumberOfColumns();
        /// <summary>
        /// MarshalAs Struct makes the result a VARIANT, so the caller gets whatever boxed type the
        /// server placed in it and should check that type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)][return: MarshalAs(UnmanagedType.Struct)]
        object GetColumnValue(int ordinal_column_number);
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int MoveNext();
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Execute();
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNumberOfParams();
        [return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        string GetParamPrompt(int param_number);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetParamFieldType(int param_number);
        [return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        string GetParamLabel(int param_number);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)][return: MarshalAs(UnmanagedType.Struct)]
        object GetParamChoiceList(int param_number);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddParamValue(int param_number, [MarshalAs(UnmanagedType.Struct)] object value);
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ClearParamValues(int param_number);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        int GetParamComparisonOperator(int param_number);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)][return: MarshalAs(UnmanagedType.BStr)]
        string GetSQL();
        /// <summary>
        /// DispIds are written in hexadecimal from here on, with 0x10 being 16. The sequence skips
        /// 17, 20, 24, 25 and 27, so each value must be copied from the server's definition and not
        /// inferred from position.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.BStr)]
        string LookupPrimaryEntityDefName();
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int MoveAbsolute(int row);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        int ExecuteAndCountRecords();
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.BStr)]
        string GetRowEntityDefName();
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EnableRecordCount();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        void SetParamComparisonOperator(int param_number, int param);
        /// <summary>
        /// For a dispatch call, bMoveNext is sent as a VARIANT_BOOL. The result is an untyped
        /// VARIANT, so its shape must be checked before use.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)][DispId(0x1a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        object GetAllColumnValues(bool bMoveNext);
        [DispId(0x1c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetQueryLimit(int queryLimitType);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        int ResultSetIsLimited();
        /// <summary>
        /// All three arguments are marshalled as BSTRs, and a null string is sent as a null BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30)]
        void ExecuteAndSave([MarshalAs(UnmanagedType.BStr)] string filename, [MarshalAs(UnmanagedType.BStr)] string delimiter, [MarshalAs(UnmanagedType.BStr)] string options);
    }

    [ComImport, InterfaceType(2), Guid("E79F83D9-D096-11D1-B37A-00A0C9851B52"), TypeLibType(4096)]
    public interface IOAdSchemaRev
    {
        /// <summary>
        /// Both strings go out as BSTRs. The result is returned as an IDispatch pointer in a
        /// runtime-callable wrapper, so members must be reached by casting or late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)][return: MarshalAs(UnmanagedType.IDispatch)]
        object GetEnabledEntityDefs([MarshalAs(UnmanagedType.BStr)] string package, [MarshalAs(UnmanagedType.BStr)] string rev);
        [return: MarshalAs(UnmanagedType.IDispatch)][DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        object GetEnabledPackageRevs();
    }

    /// <summary>
    /// DefaultMember("item") together with DispId 0 (DISPID_VALUE) makes item the collection's
    /// default member, so late-bound clients can index the collection directly.
    /// </summary>
    [ComImport, InterfaceType(2), Guid("E79F83DC-D096-11D1-B37A-00A0C9851B52"), TypeLibType(4096), DefaultMember("item")]
    public interface IOAdSchemaRevs
    {
        /// <summary>
        /// Index is a VARIANT passed by reference: the caller boxes an index or key, and the server
        /// may write back into the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0)][return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    [InterfaceType(2), Guid("E79F83D6-D096-11D1-B37A-00A0C9851B52"), DefaultMember("item"), ComImport, TypeLibType(4096)]
    public interface IOAdSchemas
    {
        /// <summary>
        /// This has the same signature as IOAdSchemaRevs.item, but its Guid differs, so a wrapper
        /// for one collection cannot be cast to the other.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0)][return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
