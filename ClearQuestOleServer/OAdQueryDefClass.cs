/*
 * Wraps a COM query definition and forwards each call to the COM object by its dispatch ID.
 * BuildField takes a field path, while BuildFilterOperator and CreateTopNode each take an integer
 * boolean operator and return an IDispatch filter object. Unique-key fields and filters have their
 * own builders. The two IsFieldLegal checks test a field name against the query and its filter
 * before that name is used. Save takes a file name and reports the outcome as a bool.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class is spelled OAdQuerydefClass and implements OAdQuerydef, so callers must use those
    /// spellings and not the file name.
    /// </summary>
    [ComImport, ClassInterface((short) 0), TypeLibType(2), Guid("14BE7432-785A-11D0-A431-00A024DED613")]
    public class OAdQuerydefClass : IOAdQueryDef, OAdQuerydef
    {
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool Save([MarshalAs(UnmanagedType.BStr)] string filename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern void BuildField([MarshalAs(UnmanagedType.BStr)] string field_path);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object BuildFilterOperator(int bool_op);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object BuildUniqueKeyField();
        /// <summary>
        /// parent goes as an IDispatch object and op as a 16-bit short. The returned filter is
        /// again an IDispatch object.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object BuildUniqueKeyFilter([MarshalAs(UnmanagedType.IDispatch)] object parent, short op);
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetFieldByPosition(short position);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern bool IsFieldLegalForQuery([MarshalAs(UnmanagedType.BStr)] string fieldname);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x10)]
        public virtual extern bool IsFieldLegalForFilter([MarshalAs(UnmanagedType.BStr)] string fieldname);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetPrimaryEntityDefName();
        [DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object CreateTopNode(int bool_op);
    }
}
