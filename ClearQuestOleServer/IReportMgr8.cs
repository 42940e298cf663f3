/*
 * Declares a second report manager dispatch interface with its own Guid. It has the same method
 * names as IReportMgr except SetFormat, but ExecuteReport is DispId 2, GetReportPrintJobStatus is
 * 3 and SetHTMLFileName is 4.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace ClearQuestOleServer
{
	[TypeLibType(4096)]
	[ComImport]
	[InterfaceType(2)]
	[Guid("FC4DA50E-50B2-4E50-A779-D2F57EA3CC5D")]
	public interface IReportMgr8
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetQueryDef();

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ExecuteReport();

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int GetReportPrintJobStatus();

		/// <summary>
		/// Because dispatch goes by DispId, an object must be cast to the interface whose numbers
		/// its server uses, or a call would reach a different method.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		void SetHTMLFileName([MarshalAs(UnmanagedType.BStr)] [In] string HTMLPath);
	}
}
