/*
 * Binds a COM collection coclass whose elements are fetched either by a VARIANT index through the
 * default member or by a BSTR name through ItemByName.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, DefaultMember("item"), Guid("ac15542a-5b43-4433-b5de-dc29322376ea"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class OAdFoldersClass : OAdFolders, IOAdFolders
    {
        /// <summary>
        /// DispId 0 is DISPID_VALUE, which together with DefaultMember("item") makes item the
        /// default member for late-bound indexing. Index is passed by reference as a VARIANT.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
        
        ///Argument "strIndex" is declared as BSTR
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object ItemByName([MarshalAs(UnmanagedType.BStr)] string strIndex);
    }
}
