/*
 * Declares a COM collection class whose members are implemented by the COM server registered under
 * its CLSID. Calls reach that server by dispatch ID, and item is the default member.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface((short) 0), Guid("B9F132EE-96A9-11D2-B40F-00A0C9851B52"), TypeLibType(2), DefaultMember("item")]
    public class OAdPackageRevsClass : IOAdPackageRevs, OAdPackageRevs
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
        /// <summary>
        /// Dispatch ID zero is the automation default value, so indexing the collection resolves
        /// here. Index travels by reference as a VARIANT.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
