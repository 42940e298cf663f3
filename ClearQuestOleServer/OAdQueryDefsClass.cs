/*
 * Wraps a COM collection of query definitions. Add builds one from a primary entity definition
 * name and Load builds one from a file name, and both return it as an IDispatch object. Remove
 * takes a VARIANT subscript and returns a bool.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("24A57450-3F6C-11D1-B2C0-00A0C9851B52"), ClassInterface((short) 0), ComImport, DefaultMember("item"), TypeLibType((short) 2)]
    public class OAdQueryDefsClass : IOAdQueryDefs, OAdQueryDefs
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object Add([MarshalAs(UnmanagedType.BStr)] string PrimaryEntityDefName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object Load([MarshalAs(UnmanagedType.BStr)] string filename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
        /// <summary>
        /// Dispatch ID zero together with DefaultMember makes item the indexer, both for COM
        /// automation and for reflection callers that pass an empty member name.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
