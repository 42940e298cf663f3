/*
 * Binds a COM coclass that reports both ends of a link. For the parent side and the child side it
 * exposes the definition object, the definition name, the entity object and the entity id. Object
 * results come back as IDispatch wrappers, while names and ids come back as BSTR strings, so an
 * entity id here is text rather than a number.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Like the other coclasses here, it is created through COM by CLSID. No class interface is
    /// generated, so callers use OAdLink or IOAdLink.
    /// </summary>
    [Guid("9ec2bb71-1892-11d1-a4e4-00a0c9243b7b"), ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class OAdLinkClass : OAdLink, IOAdLink
    {
        /// <summary>
        /// The getters are paired by DispId: the odd identifiers 1, 3, 5 and 7 return IDispatch
        /// objects, and the even ones 2, 4, 6 and 8 return BSTR strings.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetParentEntityDef();
        
        /// Return type: BSTR->OLECHAR*
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetParentEntityDefName();
        
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetParentEntity();
        
        /// Return type: BSTR->OLECHAR*
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetParentEntityId();
        
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetChildEntityDef();
        
        /// Return type: BSTR->OLECHAR*
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetChildEntityDefName();
        
        /// <summary>
        /// The child entity is returned as an untyped IDispatch wrapper, so it needs a cast before
        /// use. GetChildEntityId below gives its id as a string.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetChildEntity();
        
        /// Return type: BSTR->OLECHAR*
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetChildEntityId();
    }
}
