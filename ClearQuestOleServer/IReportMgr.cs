/*
 * Declares the dispatch interface of a report manager, with members to fetch its query definition,
 * set an HTML output path and an output format, run the report and read the print job status.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace ClearQuestOleServer
{
	[TypeLibType(4096)]
	[InterfaceType(2)]
	[Guid("3ACE8EF0-52FB-11D1-8C59-00A0C92337E5")]
	[ComImport]
	public interface IReportMgr
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetQueryDef();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		void SetHTMLFileName([MarshalAs(UnmanagedType.BStr)] [In] string HTMLPath);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		void ExecuteReport();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		int GetReportPrintJobStatus();

		/// <summary>
		/// The format code is an integer passed unchanged to the server. Of the two report manager
		/// interfaces, only this one declares it.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetFormat(int format);
	}
}
