/*
 * Exposes a creatable COM schema-revision object whose two extern methods the runtime carries out
 * on that object, each returning an IDispatch reference as a late-bound managed object.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass OAdSchemaRev.
    //                     (OAdSchemaRevClass :  OAdSchemaRev : IOAdSchemaRev) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("e79f83db-d096-11d1-b37a-00a0c9851b52"), ClassInterface(ClassInterfaceType.None), ComImport()]
    public class OAdSchemaRevClass : IOAdSchemaRev, OAdSchemaRev
    {
        // Methods
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetEnabledEntityDefs([In, MarshalAs(UnmanagedType.BStr)] string package, [In, MarshalAs(UnmanagedType.BStr)] string rev);
        /// <summary>
        /// Takes no arguments, and the returned IDispatch object's members are reached by late
        /// binding or by casting to a matching interface.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetEnabledPackageRevs();
    }
}
