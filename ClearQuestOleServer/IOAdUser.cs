/*
 * Declares the late-bound COM dispatch interface through which managed code drives an
 * administrative user object: database subscriptions, login name and password, authentication
 * mode, user privileges and mastership. Every call is routed through IDispatch by its DispId, so
 * each number must match the server's type library, while the order of the declarations here has
 * no effect.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace ClearQuestOleServer
{
	/// <summary>
	/// TypeLibType 4096 marks the interface dispatchable and InterfaceType 2 makes it
	/// IDispatch-only, so the runtime issues Invoke calls rather than vtable calls.
	/// </summary>
	[TypeLibType(4096)]
	[ComImport]
	[Guid("B48005E4-CF24-11D1-B37A-00A0C9851B52")]
	[InterfaceType(2)]
	public interface IOAdUser
	{
		/// <summary>
		/// The database argument is marshaled as an IDispatch pointer, so it must be a COM object
		/// that exposes IDispatch.
		/// </summary>
		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SubscribeDatabase([MarshalAs(UnmanagedType.IDispatch)] [In] object database);

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UnsubscribeDatabase([MarshalAs(UnmanagedType.IDispatch)] [In] object database);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(15)]
		void UnsubscribeAllDatabases();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(16)]
		bool IsSubscribedToAllDatabases();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(17)]
		void SetSubscribedToAllDatabases(bool bIsSubAll);

		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetLoginName([MarshalAs(UnmanagedType.BStr)] [In] string new_name, [MarshalAs(UnmanagedType.BStr)] [In] string new_password);

		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool SiteHasMastership();

		/// <summary>
		/// The result arrives as a VARIANT and is converted to an object of the matching managed
		/// type, so callers should check its type before casting.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(20)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object UpgradeInfo();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(21)]
		void SetCQAuthentication([MarshalAs(UnmanagedType.BStr)] [In] string newPW);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(22)]
		void SetLDAPAuthentication([MarshalAs(UnmanagedType.BStr)] [In] string LDAP_Login_name);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int GetAuthenticationMode();

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetUserPrivilege(int priv, bool bNewValue);

		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetUserPrivilege(int priv);
	}
}
