/*
 * Exposes a creatable COM report-manager object whose four extern methods the runtime carries out
 * on that object. They return the query definition as an IDispatch object, run the report, read
 * print-job status as an int and set an HTML path.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    // 
    // This class is a wrapper for the CoClass ReportMgr8.
    //                     (ReportMgr8Class : ReportMgr8 : IReportMgr8) 
    // 
    [TypeLibType(TypeLibTypeFlags.FCanCreate), 
     Guid("a0fadb3d-03d2-421c-82f3-32f6a0dd3184"), 
     ClassInterface(ClassInterfaceType.None), 
     ComImport()]
    public class ReportMgr8Class : IReportMgr8, ReportMgr8
    {
        // Methods
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetQueryDef();
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ExecuteReport();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern int GetReportPrintJobStatus();
        /// <summary>
        /// The DispIds differ from ReportMgrClass: SetHTMLFileName is 4 here and 2 there.
        /// Late-bound callers must therefore use the numbers of the class they actually hold.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetHTMLFileName([In, MarshalAs(UnmanagedType.BStr)] string HTMLPath);
    }
}
