/*
 * Declares managed wrappers for COM classes covering database collections and descriptions, record
 * attachments and query filter nodes. None of them holds managed state: the runtime turns each
 * extern method into a call on the underlying COM object. Strings cross the boundary as BSTRs,
 * objects as IDispatch pointers and loosely typed arguments as VARIANTs. Collection classes expose
 * item at dispatch ID 0, which late-bound callers treat as the default member. Passing an index to
 * item yields an IDispatch element that the caller must cast to its specific interface.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport binds the class to the COM class identifier in the Guid attribute, so new on it
    /// creates the COM object. Type library flag 2 is FCanCreate. ClassInterfaceType.None means
    /// calls go through the listed interfaces rather than a generated class interface.
    /// </summary>
    [ComImport()]
    [GuidAttribute("1F632613-D0B1-11D1-B37A-00A0C9851B52")]
    [TypeLibTypeAttribute(((short)(2)))]
    [DefaultMemberAttribute("item")]
    [ClassInterface(ClassInterfaceType.None)]
    public class OAdDatabasesClass : IOAdDatabases, OAdDatabases
    {
        
        /// <summary>
        /// Index travels as a VARIANT by reference, so the COM side receives a pointer to it. The
        /// element comes back as an IDispatch pointer typed object.
        /// </summary>
        [DispIdAttribute(0)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public extern virtual object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
    
    [ComImport()]
    [GuidAttribute("B48005F2-CF24-11D1-B37A-00A0C9851B52")]
    [TypeLibTypeAttribute(((short)(2)))]
    [ClassInterface(ClassInterfaceType.None)]
    public class OAdDatabaseClass : IOAdDatabase, OAdDatabase
    {
        
        /// <summary>
        /// schemaRev is marshaled as an IDispatch pointer, so the managed declaration accepts any
        /// object and leaves the type to the COM side.
        /// </summary>
        [DispIdAttribute(17)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual void Upgrade([MarshalAs(UnmanagedType.IDispatch)] object schemaRev);
        
        [DispIdAttribute(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual void SetInitialSchemaRev([MarshalAs(UnmanagedType.IDispatch)] object schemaRev);
        
        /// <summary>
        /// Because the VARIANT parameter is marked Optional, C# callers may omit it, and
        /// Type.Missing is then sent. The returned BSTR is converted to a managed string.
        /// </summary>
        [DispIdAttribute(19)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string ApplyPropertyChanges([Optional()] [MarshalAs(UnmanagedType.Struct)] object varForceEmpty);
        
        /// <summary>
        /// Takes the same optional VARIANT as ApplyPropertyChanges, under a separate dispatch ID.
        /// </summary>
        [DispIdAttribute(20)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string ApplyPropertyChangesWithCopy([Optional()] [MarshalAs(UnmanagedType.Struct)] object varForceEmpty);
        
        [DispIdAttribute(21)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual void UpgradeMasterUserInfo();
        
        [DispIdAttribute(22)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual void ApplyTimeoutValuesToDb();
        
        /// <summary>
        /// Under COM interop defaults, include_inactive is sent as a VARIANT_BOOL. The result is an
        /// untyped IDispatch that must be cast by the caller.
        /// </summary>
        [DispIdAttribute(27)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public extern virtual object GetAllUsers(bool include_inactive);
    }
    
    /// <summary>
    /// Each getter reads one property of a single database description over COM. All of them return
    /// BSTRs converted to managed strings, except GetIsMaster, which returns a bool.
    /// </summary>
    [ComImport()]
    [GuidAttribute("D267C191-245F-11D1-A4ED-00A0C9243B7B")]
    [TypeLibTypeAttribute(((short)(2)))]
    [ClassInterface(ClassInterfaceType.None)]
    public class OAdDBDescriptionClass : IOAdDatabaseDesc, OAdDBDescription
    {
        
        [DispIdAttribute(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetDatabaseName();
        
        [DispIdAttribute(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetDatabaseSetName();
        
        [DispIdAttribute(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetDatabaseConnectString();
        
        [DispIdAttribute(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual bool GetIsMaster();
        
        [DispIdAttribute(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetDescription();
        
        [DispIdAttribute(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetLogin();
        
        [DispIdAttribute(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetPassword();
    }
    
    [ComImport()]
    [GuidAttribute("CE573C28-3B54-11D1-B2BF-00A0C9851B52")]
    [TypeLibTypeAttribute(((short)(2)))]
    [ClassInterface(ClassInterfaceType.None)]
    public class OAdAttachmentClass : IOAdAttachment, OAdAttachment
    {
        
        /// <summary>
        /// TempFile is a path sent as a BSTR, and the bool result is whatever the COM method
        /// reports.
        /// </summary>
        [DispIdAttribute(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual bool Load([MarshalAs(UnmanagedType.BStr)] string TempFile);
    }
    
    [ComImport()]
    [GuidAttribute("CE573C26-3B54-11D1-B2BF-00A0C9851B52")]
    [TypeLibTypeAttribute(((short)(2)))]
    [DefaultMemberAttribute("item")]
    [ClassInterface(ClassInterfaceType.None)]
    public class OAdAttachmentsClass : IOAdAttachments, OAdAttachments
    {
        
        /// <summary>
        /// Both the file name and the description are sent as BSTRs, and the bool result comes
        /// straight from the COM call.
        /// </summary>
        [DispIdAttribute(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual bool Add([MarshalAs(UnmanagedType.BStr)] string filename, [MarshalAs(UnmanagedType.BStr)] string Description);
        
        /// <summary>
        /// Subscript is a VARIANT passed by value, unlike item's Index, which goes by reference.
        /// </summary>
        [DispIdAttribute(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual bool Delete([MarshalAs(UnmanagedType.Struct)] object Subscript);
        
        [DispIdAttribute(0)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public extern virtual object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
    
    [ComImport()]
    [GuidAttribute("CE573C22-3B54-11D1-B2BF-00A0C9851B52")]
    [TypeLibTypeAttribute(((short)(2)))]
    [DefaultMemberAttribute("item")]
    [ClassInterface(ClassInterfaceType.None)]
    public class OAdAttachmentFieldsClass : IOAdAttachmentFields, OAdAttachmentFields
    {
        
        /// <summary>
        /// Follows the same default-member item pattern as the other collections: a VARIANT index
        /// in, an IDispatch element out.
        /// </summary>
        [DispIdAttribute(0)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public extern virtual object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    [ComImport()]
    [GuidAttribute("3A8CCF50-4F1B-11D1-B2DD-00A0C9851B52")]
    [TypeLibTypeAttribute(((short)(2)))]
    [ClassInterface(ClassInterfaceType.None)]
    public class OADQUERYFILTERNODEClass : IOAdQueryFilterNode, OADQUERYFILTERNODE
    {
        
        /// <summary>
        /// bool_op is a plain int passed unchanged, so its meaning is set entirely by the COM side.
        /// The returned operator node arrives as an IDispatch pointer.
        /// </summary>
        [DispIdAttribute(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public extern virtual object BuildFilterOperator(int bool_op);
        
        /// <summary>
        /// FieldPath goes as a BSTR and comp_op as an int. value is wrapped in a VARIANT, so any
        /// value convertible to a VARIANT can be supplied.
        /// </summary>
        [DispIdAttribute(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public extern virtual void BuildFilter([MarshalAs(UnmanagedType.BStr)] string FieldPath, int comp_op, [MarshalAs(UnmanagedType.Struct)] object value);
    }
}
