/*
 * Exposes a user collection whose item member uses DispId 0, the COM default member. Its Index
 * VARIANT is passed by reference, so the server may overwrite it.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Reflection;

namespace ClearQuestOleServer
{
	[TypeLibType(4096)]
	[InterfaceType(2)]
	[Guid("B48005E7-CF24-11D1-B37A-00A0C9851B52")]
	[ComImport]
	[DefaultMember("item")]
	public interface IOAdUsers
	{
		[DispId(0)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object item([MarshalAs(UnmanagedType.Struct)] [In] [Out] ref object Index);
	}
}
