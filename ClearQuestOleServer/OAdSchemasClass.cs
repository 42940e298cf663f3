namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass OAdSchemas.
    //                     (OAdSchemasClass : OAdSchemas : IOAdSchemas) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), 
     Guid("e79f83d8-d096-11d1-b37a-00a0c9851b52"), 
     ClassInterface(ClassInterfaceType.None), 
     ComImport(), 
     DefaultMember("item")]
    public class OAdSchemasClass : IOAdSchemas, OAdSchemas
    {
        // Methods
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([In, MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
}
