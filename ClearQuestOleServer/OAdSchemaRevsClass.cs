namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass OAdSchemaRevs.
    //                     (OAdSchemaRevsClass : OAdSchemaRevs : IOAdSchemaRevs) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), 
     Guid("e79f83de-d096-11d1-b37a-00a0c9851b52"), 
     ClassInterface(ClassInterfaceType.None), 
     ComImport(), 
     DefaultMember("item")]
    public class OAdSchemaRevsClass : IOAdSchemaRevs, OAdSchemaRevs
    {
        // Methods
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([In, MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
