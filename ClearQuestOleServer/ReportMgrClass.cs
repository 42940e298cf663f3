/*
 * Exposes a creatable COM report-manager object whose five extern methods run on that object. They
 * fetch the query definition as an IDispatch object, set an HTML path, run the report, read
 * print-job status and choose a format.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass ReportMgr.
    //                     (ReportMgrClass : ReportMgr : IReportMgr) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), 
     Guid("3ace8ef3-52fb-11d1-8c59-00a0c92337e5"), 
     ClassInterface(ClassInterfaceType.None), 
     ComImport()]
    public class ReportMgrClass : IReportMgr, ReportMgr
    {
        // Methods
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetQueryDef();
        /// <summary>
        /// HTMLPath is sent as a BSTR, and this class stores nothing, so the path lives only in the
        /// COM object.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetHTMLFileName([In, MarshalAs(UnmanagedType.BStr)] string HTMLPath);
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ExecuteReport();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern int GetReportPrintJobStatus();
        /// <summary>
        /// format is an integer code passed unchanged; ReportMgr8Class has no counterpart to this
        /// member.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetFormat([In] int format);
    }
}
