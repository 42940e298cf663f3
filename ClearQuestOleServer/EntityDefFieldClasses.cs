/*
 * Declares managed wrappers for five COM classes: an entity definition, a collection of those,
 * field information, field filters with their collection, and a filter tree node. Each class is
 * marked ComImport and has no method bodies, so every call goes through the runtime to the COM
 * object behind it. Arguments and results are converted by their MarshalAs attributes: strings as
 * BSTR, plain objects as VARIANT, and returned objects as IDispatch pointers. The shown members
 * have no shared state and no required call order; any ordering rules belong to the COM server.
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the CLSID, so constructing this class with new asks COM to create that object.
    /// ClassInterface((short) 0) is ClassInterfaceType.None: no class interface is generated, and
    /// callers reach the members through the two interfaces listed. DefaultMember("item") together
    /// with DispId(0) on item makes item the default member, so late-bound callers can index the
    /// collection directly.
    /// </summary>
    [ComImport, Guid("B9F132EC-96A9-11D2-B40F-00A0C9851B52"), TypeLibType(2), DefaultMember("item"), ClassInterface((short) 0)]
    public class OAdEntityDefsClass : IOAdEntityDefs, OAdEntityDefs
    {
        /// <summary>
        /// Index is passed by reference as a VARIANT, so its type, such as a number or a name, is
        /// decided by the caller. The result arrives as an IDispatch pointer typed as object, and
        /// callers cast it to the element interface they expect.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
        /// <summary>
        /// Subscript is marshalled as a VARIANT by value, unlike item's by-reference Index. The
        /// boolean result comes straight from the COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
    }

    /// <summary>
    /// Same pattern as the collection above, but without a default member. Its DispIds run without
    /// gaps from 1 to 32, although some are written in hex and some in decimal: 0x10 is 16, then
    /// 20, 0x15 is 21, 30, and 0x20 is 32.
    /// </summary>
    [ComImport, Guid("04A2C920-C552-11D0-A47F-00A024DED613"), ClassInterface((short) 0), TypeLibType(2)]
    public class OAdEntityDefClass : IOAdEntityDef, OAdEntityDef
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetName();
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetFieldDefNames();
        [return: MarshalAs(UnmanagedType.Struct)][DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern object GetActionDefNames();
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetStateDefNames();
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetFieldDefType([MarshalAs(UnmanagedType.BStr)] string field_def_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern int GetActionDefType([MarshalAs(UnmanagedType.BStr)] string action_def_name);
        /// <summary>
        /// This member hides object.GetType and returns an int instead of a System.Type. To get the
        /// managed runtime type, call GetType through an object reference instead.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetType();
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetActionDefForm([MarshalAs(UnmanagedType.BStr)] string action_def_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool IsFieldDefName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsActionDefName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsStateDefName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsSystemOwnedFieldDefName([MarshalAs(UnmanagedType.BStr)] string field_name);
        /// <summary>
        /// visible_only is passed as a managed bool, and the result is another VARIANT that callers
        /// must unpack.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetLocalFieldPathNames(bool visible_only);
        [return: MarshalAs(UnmanagedType.IDispatch)][DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern object GetFieldReferenceEntityDef([MarshalAs(UnmanagedType.BStr)] string fieldname);
        /// <summary>
        /// Both state names are sent as BSTRs. The answer comes back as a VARIANT, not a bool, so
        /// callers cannot assume its type.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object DoesTransitionExist([MarshalAs(UnmanagedType.BStr)] string sourceState, [MarshalAs(UnmanagedType.BStr)] string destState);
        [return: MarshalAs(UnmanagedType.Struct)][DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern object GetHookDefNames();
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsFamily();
        [return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x12)]
        public virtual extern string GetActionDestStateName([MarshalAs(UnmanagedType.BStr)] string action_def_name);
        /// <summary>
        /// Although the method name is plural, the result is a single BSTR string and not a VARIANT
        /// array.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)][DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string GetActionSourceStateNames([MarshalAs(UnmanagedType.BStr)] string action_def_name);
        [return: MarshalAs(UnmanagedType.BStr)][DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string GetDbName();
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsSecurityContext();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x16)]
        public virtual extern bool CanBeSecurityContext();
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsSecurityContextField([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x18)]
        public virtual extern bool CanBeSecurityContextField([MarshalAs(UnmanagedType.BStr)] string Name);
        [return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x19)]
        public virtual extern string LookupFieldDefNameByDbName([MarshalAs(UnmanagedType.BStr)] string field_db_name);
        [DispId(0x1a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string LookupFieldDefDbNameByName([MarshalAs(UnmanagedType.BStr)] string field_name);
        /// <summary>
        /// Takes two BSTR names and returns an int code; the meaning of each code is defined by the
        /// COM server.
        /// </summary>
        [DispId(0x1b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetFieldRequiredness([MarshalAs(UnmanagedType.BStr)] string field_name, [MarshalAs(UnmanagedType.BStr)] string state_name);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1c)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetActionTypeName(int actiontype);
        /// <summary>
        /// Returns an IDispatch object and not a VARIANT of names. Callers have to cast it to the
        /// interface they need before using it.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)][DispId(0x1d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern object GetFamilyMembers();
        [return: MarshalAs(UnmanagedType.IDispatch)][MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(30)]
        public virtual extern object GetParentFamilies();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1f)]
        public virtual extern bool IsBuiltInSystemOwned();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x20)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetDisplayNameFields();
    }

    /// <summary>
    /// Has only DispIds 8 and 9, so the other filter operations are reached through the implemented
    /// interfaces and not through members declared here.
    /// </summary>
    [ComImport, Guid("24A57411-3F6C-11D1-B2C0-00A0C9851B52"), ClassInterface((short) 0), TypeLibType(2)]
    public class OAdFieldFilterClass : IOAdFieldFilter, OAdFieldFilter
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern bool IsLegalCompOp(int compOs);
        /// <summary>
        /// values goes in by value as a VARIANT, and errMsg is a by-reference VARIANT. The COM side
        /// can therefore write text back into it, and the caller reads it after the call returns.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsLegalValues([MarshalAs(UnmanagedType.Struct)] object values, [MarshalAs(UnmanagedType.Struct)] ref object errMsg);
    }

    /// <summary>
    /// A collection with item as its default member through DispId(0), the same arrangement as
    /// OAdEntityDefsClass.
    /// </summary>
    [ComImport, Guid("24A57420-3F6C-11D1-B2C0-00A0C9851B52"), ClassInterface((short) 0), TypeLibType(2), DefaultMember("item")]
    public class OAdFieldFiltersClass : IOAdFieldFilters, OAdFieldFilters
    {
        /// <summary>
        /// isUnique is marked Optional, so C# callers may leave it out. values can be any VARIANT,
        /// for example a single value or an array.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object Add([MarshalAs(UnmanagedType.BStr)] string fieldname, int CompOp, [MarshalAs(UnmanagedType.Struct)] object values, [MarshalAs(UnmanagedType.Struct), Optional] object isUnique);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern bool Remove([MarshalAs(UnmanagedType.Struct)] object Subscript);
        /// <summary>
        /// Declared after Add and Remove but still holds DispId(0), so item stays the default
        /// member whatever its position in the class.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }

    /// <summary>
    /// Its fourteen members have DispIds 1 to 14 without gaps. All of them take no arguments and
    /// return the field's name, its codes, its text or its change flags.
    /// </summary>
    [ComImport, Guid("21E00E99-3996-11D1-A4F4-00A0C9243B7B"), ClassInterface((short) 0), TypeLibType(2)]
    public class OAdFieldInfoClass : IOAdFieldInfo, OAdFieldInfo
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetName();
        /// <summary>
        /// Like OAdEntityDefClass.GetType, this hides object.GetType and returns an int code, not a
        /// System.Type.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern int GetType();
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetRequiredness();
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetValueStatus();
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetValidationStatus();
        [return: MarshalAs(UnmanagedType.BStr)][DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string GetMessageText();
        /// <summary>
        /// Returns the value as one BSTR string. GetValueAsList, the next member, returns the value
        /// as a VARIANT instead.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetValue();
        [return: MarshalAs(UnmanagedType.Struct)][DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern object GetValueAsList();
        /// <summary>
        /// The six flag methods from here down differ only in what they report, value or validity,
        /// and over which span: this SetValue, this group, or this action.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ValidityChangedThisSetValue();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern bool ValueChangedThisSetValue();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool ValueChangedThisGroup();
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool ValueChangedThisAction();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern bool ValidityChangedThisGroup();
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool ValidityChangedThisAction();
    }

    /// <summary>
    /// A node in a filter tree. Children are added, fetched and deleted through the three members
    /// below, and each child comes back as an IDispatch object.
    /// </summary>
    [ComImport, Guid("24A5742F-3F6C-11D1-B2C0-00A0C9851B52"), TypeLibType(2), ClassInterface((short) 0)]
    public class OAdFilterNodeClass : IOAdFilterNode, OAdFilterNode
    {
        /// <summary>
        /// boolOp is an int operator code. The new child is returned as an IDispatch pointer for
        /// further building.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)][MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern object AddChild(int boolOp);
        /// <summary>
        /// N is a 16-bit short, so callers holding an int index must cast it, and values above
        /// 32767 cannot be passed.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetChild(short N);
        /// <summary>
        /// Unlike GetChild, Index here is a VARIANT, so the caller decides its type. The method
        /// returns void, so it gives the caller no success flag.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void DeleteChild([MarshalAs(UnmanagedType.Struct)] object Index);
    }
}
