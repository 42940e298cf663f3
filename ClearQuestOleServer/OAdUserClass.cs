/*
 * Exposes a creatable COM user object whose extern methods the runtime carries out on that object.
 * They cover database subscriptions, login name and password, authentication mode, privileges,
 * mastership and upgrade information. Databases pass as IDispatch pointers, strings as BSTRs and
 * bools as VARIANT_BOOLs. The class holds no fields, so every call reads or changes the COM object
 * directly.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass OAdUser.
    //                     (OAdUserClass : OAdUser : IOAdUser) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), 
     Guid("b48005e6-cf24-11d1-b37a-00a0c9851b52"), 
     ClassInterface(ClassInterfaceType.None), 
     ComImport()]
    public class OAdUserClass : IOAdUser, OAdUser
    {
        // Methods
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SubscribeDatabase([In, MarshalAs(UnmanagedType.IDispatch)] object database);
        /// <summary>
        /// database is marshaled as an IDispatch pointer just as in SubscribeDatabase, so the same
        /// object can be handed to both.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UnsubscribeDatabase([In, MarshalAs(UnmanagedType.IDispatch)] object database);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void UnsubscribeAllDatabases();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern bool IsSubscribedToAllDatabases();
        /// <summary>
        /// bIsSubAll goes to COM as a VARIANT_BOOL. Neighbouring members list their attributes in a
        /// different order, which has no effect because only the DispId value identifies a member.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetSubscribedToAllDatabases([In] bool bIsSubAll);
        /// <summary>
        /// The new name and password both travel as BSTR strings; this class keeps no copy of
        /// either.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetLoginName([In, MarshalAs(UnmanagedType.BStr)] string new_name, [In, MarshalAs(UnmanagedType.BStr)] string new_password);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        public virtual extern bool SiteHasMastership();
        /// <summary>
        /// The upgrade information arrives as a VARIANT unwrapped to a managed object whose type
        /// depends on what the COM object returns.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object UpgradeInfo();
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetCQAuthentication([In, MarshalAs(UnmanagedType.BStr)] string newPW);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        public virtual extern void SetLDAPAuthentication([In, MarshalAs(UnmanagedType.BStr)] string LDAP_Login_name);
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetAuthenticationMode();
        /// <summary>
        /// priv selects a privilege by integer code and bNewValue is its new setting;
        /// GetUserPrivilege takes the same integer code.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetUserPrivilege([In] int priv, [In] bool bNewValue);
        [DispId(0x19), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetUserPrivilege([In] int priv);
    }
}
