/*
 * Wraps a COM permission collection. Add, Remove and Has each take a permission as an IDispatch
 * object. The item member is the default, reached by dispatch ID zero with a VARIANT index passed
 * by reference.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("B93A6649-FD66-45AB-8F44-12C4897D33E1"), DefaultMember("item"), ClassInterface((short) 0), TypeLibType(2)]
    public class OAdPermissionsClass : IOAdPermissions, OAdPermissions
    {
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Add([MarshalAs(UnmanagedType.IDispatch)] object Permission);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([MarshalAs(UnmanagedType.IDispatch)] object Permission);
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool Has([MarshalAs(UnmanagedType.IDispatch)] object Permission);
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsACL();
        /// <summary>
        /// Index is a ref VARIANT, so the server may write back into the caller's variable. The
        /// result arrives as an IDispatch object that the caller must cast to use.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
