/*
 * Wraps a COM permission object. Creating the class asks COM for the object registered under its
 * CLSID, and each extern method forwards to it by the dispatch ID shown, with strings marshaled as
 * BSTR and objects as IDispatch. The kind is an integer: GetKind reads it, SetKind changes it, and
 * GetKindName turns it into text, while GetKindNameOf does the same for any kind value passed in.
 * Group, folder and database ID accessors sit beside the read and write checks.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface zero means no class interface is generated, so callers reach these members
    /// only through the implemented interfaces.
    /// </summary>
    [ComImport, ClassInterface((short) 0), Guid("A39B63CA-9798-401C-BD7B-7BBBF26485CF"), TypeLibType(2)]
    public class OAdPermissionClass : IOAdPermission, OAdPermission
    {
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetFolder();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetKindNameOf(int kind);
        /// <summary>
        /// Takes the other permission as an IDispatch object and returns the server's bool answer.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern bool IsSamePermission([MarshalAs(UnmanagedType.IDispatch)] object Permission);
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetKindName();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern int GetKind();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void SetKind(int kind);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetGroup(int extend_option);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void SetGroup([MarshalAs(UnmanagedType.BStr)] string GroupName);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetObjectDbId();
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool AllowsRead();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool AllowsWrite();
    }
}
