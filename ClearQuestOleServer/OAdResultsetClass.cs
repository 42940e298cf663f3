/*
 * Exposes a COM result-set object to managed code. The Guid and ComImport attributes tie the class
 * to a COM class, so creating it with new asks COM for that class. Each extern method has no
 * managed body and is carried out by the runtime on the COM object. Members cover query parameters
 * (count, prompts, labels, choice lists, comparison operators, values), execution (plain,
 * counting, saving to a file) and row reading (moving, column count, types, labels, values). The
 * class holds no fields, so any call order the queries need is kept by the COM object, not here.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass OAdResultset.
    //                     (OAdResultsetClass : OAdResultset : IOAdResultSet) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), 
     Guid("14be7435-785a-11d0-a431-00a024ded613"), 
     ClassInterface(ClassInterfaceType.None), 
     ComImport()]
    public class OAdResultsetClass : IOAdResultSet, OAdResultset
    {
        // Methods
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetColumnType([In] int ordinal_column_number);
        /// <summary>
        /// The BSTR result becomes a managed string. The DispId number, not declaration order,
        /// identifies each member to late-bound IDispatch callers, so changing one would send such
        /// calls to a different member.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetColumnLabel([In] int ordinal_column_number);
        /// <summary>
        /// The count comes straight from the COM object, so it reflects that object's state at the
        /// moment of the call.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetNumberOfColumns();
        /// <summary>
        /// The VARIANT result is unwrapped to the managed type matching its contents, so callers
        /// must test or cast the returned object.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetColumnValue([In] int ordinal_column_number);
        /// <summary>
        /// The int is returned unchanged; its meaning is defined by the COM object.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int MoveNext();
        /// <summary>
        /// Execute returns nothing, so its outcome can only be read afterwards through the other
        /// methods.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetNumberOfParams();
        /// <summary>
        /// Parameter methods take a param_number that selects one query parameter;
        /// GetNumberOfParams gives how many exist.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetParamPrompt([In] int param_number);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetParamFieldType([In] int param_number);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetParamLabel([In] int param_number);
        /// <summary>
        /// The choice list arrives as a VARIANT turned into a managed object whose exact type
        /// depends on what the COM object stores in it.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetParamChoiceList([In] int param_number);
        /// <summary>
        /// value is marshaled as a VARIANT, so any managed value that COM can express as a VARIANT
        /// can be passed.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddParamValue([In] int param_number, [In, MarshalAs(UnmanagedType.Struct)] object value);
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearParamValues([In] int param_number);
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetParamComparisonOperator([In] int param_number);
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSQL();
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string LookupPrimaryEntityDefName();
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int MoveAbsolute([In] int row);
        [DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int ExecuteAndCountRecords();
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetRowEntityDefName();
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void EnableRecordCount();
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetParamComparisonOperator([In] int param_number, [In] int param);
        /// <summary>
        /// bMoveNext is passed to COM as a VARIANT_BOOL, and the VARIANT result is unwrapped to a
        /// managed object whose type depends on the COM object.
        /// </summary>
        [DispId(0x1a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAllColumnValues([In] bool bMoveNext);
        /// <summary>
        /// queryLimitType selects which limit is read; both the argument and the result pass
        /// through as plain ints.
        /// </summary>
        [DispId(0x1c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetQueryLimit([In] int queryLimitType);
        [DispId(0x1d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int ResultSetIsLimited();
        /// <summary>
        /// All three strings are sent as BSTRs and nothing comes back, so the result shows only in
        /// what the COM object writes to filename.
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ExecuteAndSave([In, MarshalAs(UnmanagedType.BStr)] string filename, [In, MarshalAs(UnmanagedType.BStr)] string delimiter, [In, MarshalAs(UnmanagedType.BStr)] string options);
    }
}
