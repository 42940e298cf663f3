/*
 * Wraps a COM report definition that holds a report format and a query definition. Each of the two
 * can be read or set by path or by integer ID through matching get and set pairs. Every setter
 * takes a forceEntity flag that passes straight through to the COM server, and the path setters
 * also take an entity definition name. Save writes the definition to a named file and returns a
 * bool.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface((short) 0), TypeLibType(2), Guid("7C2FB011-4D54-11D4-B501-0004AC96D6BA")]
    public class OAdReportDefClass : IOAdReportDef, OAdReportDef
    {
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetReportFormatPath();
        /// <summary>
        /// entityDefName, path and forceEntity go as two BSTRs and a bool, and SetQueryDefPath
        /// repeats the same three-argument shape.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void SetReportFormatPath([MarshalAs(UnmanagedType.BStr)] string entityDefName, [MarshalAs(UnmanagedType.BStr)] string path, bool forceEntity);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern int GetReportFormatId();
        /// <summary>
        /// The ID setters take no entity definition name, only the ID and forceEntity.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetReportFormatId(int id, bool forceEntity);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetQueryDefPath();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetQueryDefPath([MarshalAs(UnmanagedType.BStr)] string entityDefName, [MarshalAs(UnmanagedType.BStr)] string path, bool forceEntity);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetQueryDefId();
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetQueryDefId(int id, bool forceEntity);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern bool Save([MarshalAs(UnmanagedType.BStr)] string filename);
    }
}
