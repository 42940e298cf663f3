/*
 * Wraps a COM collection of query field definitions. Add takes its item as a VARIANT and
 * AddUniqueKey takes nothing, and each returns an IDispatch object. Remove and the default item
 * member take a VARIANT subscript or index.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [DefaultMember("item"), ClassInterface((short) 0), Guid("24A57441-3F6C-11D1-B2C0-00A0C9851B52"), TypeLibType((short) 2), ComImport]
    public class OAdQueryFieldDefsClass : IOAdQueryFieldDefs, OAdQueryFieldDefs
    {
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object Add([MarshalAs(UnmanagedType.Struct)] object item);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object AddUniqueKey();
        /// <summary>
        /// Subscript is passed by value, unlike item's Index, so the caller's variable is never
        /// rewritten.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
