namespace ClearQuestOleServer
{
    using System.Runtime.InteropServices;
    using System;

    #region IOAdEntityActionHookEvents_AccessControlEventHandler
    /// <summary>
    /// Invoke AccessControl with access control parameters.
    /// </summary>
    /// <param name="actionname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
    /// Name of the action to modify.
    /// </param>
    /// <param name="actiontype">
    /// [in]System.Int32 actiontype
    /// Type of the hook.
    /// </param>
    /// <param name="username">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String username
    /// Name of the user.
    /// </param>
    [ComVisible(false)]
    public delegate bool IOAdEntityActionHookEvents_AccessControlEventHandler([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype, [In, MarshalAs(UnmanagedType.BStr)] string username);
    #endregion
    
    #region IOAdEntityActionHookEvents_CommitEventHandler
    /// <summary>
    /// Invoke Commit with commit parameters.
    /// </summary>
    /// <param name="actionname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
    /// Name of the action to modify.
    /// </param>
    /// <param name="actiontype">
    /// [in]System.Int32 actiontype
    /// Type of the hook.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdEntityActionHookEvents_CommitEventHandler([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
    #endregion
    
    #region IOAdEntityActionHookEvents_InitializationEventHandler
    /// <summary>
    /// Invoke Initialization with initialization parameters.
    /// </summary>
    /// <param name="actionname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
    /// Name of the action to modify.
    /// </param>
    /// <param name="actiontype">
    /// [in]System.Int32 actiontype
    /// Type of the hook.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdEntityActionHookEvents_InitializationEventHandler([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
    #endregion
    
    #region IOAdEntityActionHookEvents_NamedHookEventHandler
    /// <summary>
    /// Invoke NamedHook with named hook parameters.
    /// </summary>
    /// <param name="hookName">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String hookName
    /// Name of hook that was passed in when IOADEntityActionHook.MapHookToNamedHook was called.
    /// </param>
    /// <param name="parm">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String parm
    /// String that was passed in to IOADEntityActionHook.NamedActionDispatch.
    /// </param>
    /// <param name="pDispEntity">
    /// [in,MarshalAs(UnmanagedType.IDispatch)]System.Object pDispEntity
    /// IOADEntity object passed in to IOADEntityActionHook.NamedActionDispatch.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdEntityActionHookEvents_NamedHookEventHandler([In, MarshalAs(UnmanagedType.BStr)] string hookName, [In, MarshalAs(UnmanagedType.BStr)] string parm,
                                               [In, MarshalAs(UnmanagedType.IDispatch)] object pDispEntity);
    #endregion
    
    #region IOAdEntityActionHookEvents_NotificationEventHandler
    /// <summary>
    /// Invoke Notification with notify parameters.
    /// </summary>
    /// <param name="actionname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
    /// Name of the action to modify.
    /// </param>
    /// <param name="actiontype">
    /// [in]System.Int32 actiontype
    /// Type of the hook.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdEntityActionHookEvents_NotificationEventHandler([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
    #endregion
    
    #region IOAdEntityActionHookEvents_ValidationEventHandler
    /// <summary>
    /// Invoke Validation with validation parameters.
    /// </summary>
    /// <param name="actionname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
    /// Name of the action to modify.
    /// </param>
    /// <param name="actiontype">
    /// [in]System.Int32 actiontype
    /// Type of the hook.
    /// </param>
    /// <returns>
    /// [MarshalAs(UnmanagedType.BStr)]System.String
    /// </returns>
    [ComVisible(false)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public delegate string IOAdEntityActionHookEvents_ValidationEventHandler([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
    #endregion
    
    #region IOAdEntityActionHookEvents
    /// <summary>
    /// COM event interface.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("E9F82951-73A9-11D0-A42E-10A024DED613")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    public interface IOAdEntityActionHookEvents
    {
        /// <summary>
        /// Called to test if an action is legal.
        /// </summary>
        /// <param name="actionname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
        /// Name of the action to modify.
        /// </param>
        /// <param name="actiontype">
        /// [in]System.Int32 actiontype
        /// Type of the hook.
        /// </param>
        /// <param name="username">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String username
        /// Name of the user.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool AccessControl([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype, [In, MarshalAs(UnmanagedType.BStr)] string username);
        
        /// <summary>
        /// Called at first record save, to initialize newly defaulted entities.
        /// </summary>
        /// <param name="actionname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
        /// Name of the action to modify.
        /// </param>
        /// <param name="actiontype">
        /// [in]System.Int32 actiontype
        /// Type of the hook.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Initialization([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
        
        /// <summary>
        /// Called first before database update. Allows validation.
        /// </summary>
        /// <param name="actionname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
        /// Name of the action to modify.
        /// </param>
        /// <param name="actiontype">
        /// [in]System.Int32 actiontype
        /// Type of the hook.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Validation([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
        
        /// <summary>
        /// Called after database updated and committed.
        /// </summary>
        /// <param name="actionname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
        /// Name of the action to modify.
        /// </param>
        /// <param name="actiontype">
        /// [in]System.Int32 actiontype
        /// Type of the hook.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Commit([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
        
        /// <summary>
        /// Called after all internal hooks and validation passed; after Commit event.
        /// </summary>
        /// <param name="actionname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String actionname
        /// Name of the action to modify.
        /// </param>
        /// <param name="actiontype">
        /// [in]System.Int32 actiontype
        /// Type of the hook.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void Notification([In, MarshalAs(UnmanagedType.BStr)] string actionname, [In] int actiontype);
        
        /// <summary>
        /// Called for named hook.
        /// </summary>
        /// <param name="hookName">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String hookName
        /// Name of hook that was passed in when IOADEntityActionHook.MapHookToNamedHook was called.
        /// </param>
        /// <param name="parm">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String parm
        /// String that was passed in to IOADEntityActionHook.NamedActionDispatch.
        /// </param>
        /// <param name="pDispEntity">
        /// [in,MarshalAs(UnmanagedType.IDispatch)]System.Object pDispEntity
        /// IOADEntity object passed in to IOADEntityActionHook.NamedActionDispatch.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void NamedHook([In, MarshalAs(UnmanagedType.BStr)] string hookName, [In, MarshalAs(UnmanagedType.BStr)] string parm, [In, MarshalAs(UnmanagedType.IDispatch)] object pDispEntity);
    }
    #endregion
    
    #region IOAdEntityDef
    /// <summary>
    /// Object that defines an AD entity for the ClearQuest™ object model.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("04A2C910-C552-11D0-A47F-00A024DED613")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    public interface IOAdEntityDef
    {
        /// <summary>
        /// Gets the entity name.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetName();
        
        /// <summary>
        /// Gets a list of entity definitions for the fields of the entity in the current schema.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetFieldDefNames();
        
        /// <summary>
        /// Gets a list of action names that can be performed on the entity.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetActionDefNames();
        
        /// <summary>
        /// Gets a list of state names within which the entity is defined.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetStateDefNames();
        
        /// <summary>
        /// Gets the type for a field entity definition.
        /// </summary>
        /// <param name="field_def_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String field_def_name
        /// Name of field.
        /// </param>
        /// <returns>
        /// System.Int32
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int GetFieldDefType([In, MarshalAs(UnmanagedType.BStr)] string field_def_name);
        
        /// <summary>
        /// Gets the type for an action entity definition.
        /// </summary>
        /// <param name="action_def_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String action_def_name
        /// Name of action.
        /// </param>
        /// <returns>
        /// System.Int32
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int GetActionDefType([In, MarshalAs(UnmanagedType.BStr)] string action_def_name);
        
        /// <summary>
        /// Gets the type of an entity.
        /// </summary>
        /// <returns>
        /// System.Int32
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        int GetType();
        
        /// <summary>
        /// Gets a form definition from an action definition.
        /// </summary>
        /// <param name="action_def_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String action_def_name
        /// Name of action.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetActionDefForm([In, MarshalAs(UnmanagedType.BStr)] string action_def_name);
        
        /// <summary>
        /// Determines whether a name is in use locally to identify the entity (for example, to identify a field).
        /// </summary>
        /// <param name="Name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String Name
        /// Name literal to be tested.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        bool IsFieldDefName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Determines whether a name is in use to identify the entity&apos;s action entity definition.
        /// </summary>
        /// <param name="Name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String Name
        /// Name literal to be tested.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        bool IsActionDefName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Determines whether a name is in use to identify a state.
        /// </summary>
        /// <param name="Name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String Name
        /// Name literal to be tested.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        bool IsStateDefName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Determines whether a field is a system-owned field (Cannot be modified by user).
        /// </summary>
        /// <param name="field_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String field_name
        /// Name of field to determine ownership.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        bool IsSystemOwnedFieldDefName([In, MarshalAs(UnmanagedType.BStr)] string field_name);
        
        /// <summary>
        /// Gets a list of local field names.
        /// </summary>
        /// <param name="visible_only">
        /// [in]System.Boolean visible_only
        /// Boolean value that controls whether only those fields that are visible in the user interface are returned.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetLocalFieldPathNames([In] bool visible_only);
        
        /// <summary>
        /// Gets the IOADEntityDef that is the referenced entity type for the field specified by the fieldname parameter.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of field.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetFieldReferenceEntityDef([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
        
        /// <summary>
        /// Determines whether a state transition exists for an entity.
        /// </summary>
        /// <param name="sourceState">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String sourceState
        /// State name of source state.
        /// </param>
        /// <param name="destState">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String destState
        /// State name of destination state.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object DoesTransitionExist([In, MarshalAs(UnmanagedType.BStr)] string sourceState, [In, MarshalAs(UnmanagedType.BStr)] string destState);
        
        /// <summary>
        /// Gets a list of hook names.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetHookDefNames();
        
        /// <summary>
        /// Determines whether an entity definition object represents a family of entities.
        /// </summary>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        bool IsFamily();
        
        /// <summary>
        /// Gets the destination state name for an action.
        /// </summary>
        /// <param name="action_def_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String action_def_name
        /// Name of action.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetActionDestStateName([In, MarshalAs(UnmanagedType.BStr)] string action_def_name);
        
        /// <summary>
        /// Gets a list of source state names for an action.
        /// </summary>
        /// <param name="action_def_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String action_def_name
        /// Name of action.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetActionSourceStateNames([In, MarshalAs(UnmanagedType.BStr)] string action_def_name);
        
        /// <summary>
        /// Gets the name of the Microsoft® Access database that ClearQuestOleServer maintains for a data definition.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDbName();
        
        /// <summary>
        /// Determines whether an entity definition object represents the security Owner of a designated database.
        /// </summary>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        bool IsSecurityContext();
        
        /// <summary>
        /// Determines whether an entity definition object can represent the security Owner of a designated database.
        /// </summary>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        bool CanBeSecurityContext();
        
        /// <summary>
        /// Determines whether an entity definition object represents the security Owner field of a designated database.
        /// </summary>
        /// <param name="Name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String Name
        /// Of field (label).
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        bool IsSecurityContextField([In, MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Determines whether an entity definition object can represent the security Owner field in a designated database.
        /// </summary>
        /// <param name="Name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String Name
        /// Field (label)
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        bool CanBeSecurityContextField([In, MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Gets the field definition name from the equivalent label from the Microsoft® Access database.
        /// </summary>
        /// <param name="field_db_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String field_db_name
        /// Name of field in Microsoft® Access database.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LookupFieldDefNameByDbName([In, MarshalAs(UnmanagedType.BStr)] string field_db_name);
        
        /// <summary>
        /// Gets the equivalent Microsoft® Access database name from the field definition.
        /// </summary>
        /// <param name="field_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String field_name
        /// Name of field in definition.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LookupFieldDefDbNameByName([In, MarshalAs(UnmanagedType.BStr)] string field_name);
        
        /// <summary>
        /// Determines whether a field is required.
        /// </summary>
        /// <param name="field_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String field_name
        /// Name of field.
        /// </param>
        /// <param name="state_name">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String state_name
        /// Name of state.
        /// </param>
        /// <returns>
        /// System.Int32
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        int GetFieldRequiredness([In, MarshalAs(UnmanagedType.BStr)] string field_name, [In, MarshalAs(UnmanagedType.BStr)] string state_name);
        
        /// <summary>
        /// Gets a textual description of the entity definition&apos;s action type.
        /// </summary>
        /// <param name="actiontype">
        /// [in]System.Int32 actiontype
        /// Type of action.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetActionTypeName(int actiontype);
        
        /// <summary>
        /// Gets a collection of entity definition objects for all the children within a family of entities.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetFamilyMembers();
        
        /// <summary>
        /// Gets a collection of entity definition objects for all the parents children.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetParentFamilies();
        
        /// <summary>
        /// Determines whether an entity is built-in by ClearQuest and is system owned.
        /// </summary>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        bool IsBuiltInSystemOwned();
        
        /// <summary>
        /// Gets a list of display name fields for the entity definition.
        /// </summary>
        /// <returns>
        /// [MarshalAs(UnmanagedType.Struct)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetDisplayNameFields();
    }
    #endregion
    
    #region IOAdEntityDefs
    /// <summary>
    /// Repository &apos;subprojects&apos; are defined as folders.
    /// All data definitions subordinate to a subproject are defined as entries in this collection.
    /// </summary>
    [System.Reflection.DefaultMemberAttribute("item")]
    [System.Runtime.InteropServices.GuidAttribute("B9F132EB-96A9-11D2-B40F-00A0C9851B52")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    public interface IOAdEntityDefs
    {
        /// <summary>
        /// Removes a specified item from a collection.
        /// </summary>
        /// <param name="Subscript">
        /// [in,MarshalAs(UnmanagedType.Struct)]System.Object Subscript
        /// Ordinal position or name of the item to remove.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        bool Remove([In, MarshalAs(UnmanagedType.Struct)] object Subscript);
        
        /// <summary>
        /// Retrieves an object from a collection.
        /// </summary>
        /// <param name="Index">
        /// [in,out,MarshalAs(UnmanagedType.Struct)]System.Object Index
        /// Locator information.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
    #endregion
    
    #region IOAdFieldFilter
    /// <summary>
    /// Used to restrict queries to particular entity field values.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("24A57401-3F6C-11D1-B2C0-00A0C9851B52")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    public interface IOAdFieldFilter
    {
        /// <summary>
        /// Determines whether the specified comparison operator can be used with this filter.
        /// </summary>
        /// <param name="compOs">
        /// [in]System.Int32 compOs
        /// One of the ADCOMP enumeration constants.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        bool IsLegalCompOp(int compOs);
        
        /// <summary>
        /// Determines whether the specified filter value is legal within the filter object.
        /// </summary>
        /// <param name="values">
        /// [in,MarshalAs(UnmanagedType.Struct)]System.Object values
        /// Array or value.
        /// </param>
        /// <param name="errMsg">
        /// [in,out,MarshalAs(UnmanagedType.Struct)]System.Object errMsg
        /// Error message.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        bool IsLegalValues([In, MarshalAs(UnmanagedType.Struct)] object values, [MarshalAs(UnmanagedType.Struct)] ref object errMsg);
    }
    #endregion
    
    #region IOAdFieldFilters
    /// <summary>
    /// A collection of field filters used to restrict the results of a query.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("24A57412-3F6C-11D1-B2C0-00A0C9851B52")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    [System.Reflection.DefaultMemberAttribute("item")]
    public interface IOAdFieldFilters
    {
        /// <summary>
        /// Adds a filter to the internal collection.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of the field.
        /// </param>
        /// <param name="CompOp">
        /// [in]System.Int32 CompOp
        /// One of the ADCOMP enumeration constants.
        /// </param>
        /// <param name="values">
        /// [in,MarshalAs(UnmanagedType.Struct)]System.Object values
        /// Filter value to test the field against.
        /// </param>
        /// <param name="isUnique">
        /// [in,Optional,MarshalAs(UnmanagedType.Struct)]System.Object isUnique
        /// Whether found values should be unique.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object Add([In, MarshalAs(UnmanagedType.BStr)] string fieldname, [In] int CompOp, [In, MarshalAs(UnmanagedType.Struct)] object values, [In, Optional, 
                                            MarshalAs(UnmanagedType.Struct)] object isUnique);
        
        /// <summary>
        /// Removes an item from the internal collection.
        /// </summary>
        /// <param name="Subscript">
        /// [in,MarshalAs(UnmanagedType.Struct)]System.Object Subscript
        /// Index into the collection.
        /// </param>
        /// <returns>
        /// System.Boolean
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        bool Remove([In, MarshalAs(UnmanagedType.Struct)] object Subscript);
        
        /// <summary>
        /// Returns the specified value in the collection.
        /// </summary>
        /// <param name="Index">
        /// [in,out,MarshalAs(UnmanagedType.Struct)]System.Object Index
        /// Index into the collection.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.IDispatch)]System.Object
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object item([MarshalAs(UnmanagedType.Struct)] ref object Index);
    }
    #endregion
    
    #region IOAdFieldHookEvents_DefaultValueEventHandler
    /// <summary>
    /// Invoke DefaultValue with field byname parameter.
    /// </summary>
    /// <param name="fieldname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
    /// Name of field.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdFieldHookEvents_DefaultValueEventHandler([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
    #endregion
    
    #region IOAdFieldHookEvents_ValidationEventHandler
    /// <summary>
    /// Invoke Validation with field byname parameter.
    /// </summary>
    /// <param name="fieldname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
    /// Name of field.
    /// </param>
    /// <returns>
    /// [MarshalAs(UnmanagedType.BStr)]System.String
    /// </returns>
    [ComVisible(false)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public delegate string IOAdFieldHookEvents_ValidationEventHandler([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
    #endregion

    #region IOAdFieldHookEvents_ValueChangedEventHandler
    /// <summary>
    /// Invoke ValueChanged with field byname parameter.
    /// </summary>
    /// <param name="fieldname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
    /// Name of field.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdFieldHookEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
    #endregion
    
    #region IOAdFieldHookEvents_PermissionEventHandler
    /// <summary>
    /// Invoke Permission with field byname parameter.
    /// </summary>
    /// <param name="fieldname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
    /// Name of field.
    /// </param>
    /// <param name="username">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String username
    /// </param>
    /// <returns>
    /// System.Int32
    /// </returns>
    [ComVisible(false)]
    public delegate int IOAdFieldHookEvents_PermissionEventHandler([In, MarshalAs(UnmanagedType.BStr)] string fieldname, [In, MarshalAs(UnmanagedType.BStr)] string username);
    #endregion
    
    #region IOAdFieldHookEvents_choiceListEventHandler
    /// <summary>
    /// Invoke choiceList with field byname parameter.
    /// </summary>
    /// <param name="fieldname">
    /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
    /// Name of field.
    /// </param>
    /// <param name="listobject">
    /// [in,MarshalAs(UnmanagedType.IDispatch)]System.Object listobject
    /// Name of the listobject.
    /// </param>
    [ComVisible(false)]
    public delegate void IOAdFieldHookEvents_choiceListEventHandler([In, MarshalAs(UnmanagedType.BStr)] string fieldname, [In, MarshalAs(UnmanagedType.IDispatch)] object listobject);
    #endregion
    
    #region IOAdFieldHookEvents
    /// <summary>
    /// COM event interface.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("754F0160-B0EF-11D0-A475-10A024DED613")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute((short)(4096))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    public interface IOAdFieldHookEvents
    {
        /// <summary>
        /// Called to get the default value for a field.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of field.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void DefaultValue([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
        
        /// <summary>
        /// Called to determine field access permissions.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of field.
        /// </param>
        /// <param name="username">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String username
        /// </param>
        /// <returns>
        /// System.Int32
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int Permission([In, MarshalAs(UnmanagedType.BStr)] string fieldname, [In, MarshalAs(UnmanagedType.BStr)] string username);
        
        /// <summary>
        /// Called to get the choice list.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of field.
        /// </param>
        /// <param name="listobject">
        /// [in,MarshalAs(UnmanagedType.IDispatch)]System.Object listobject
        /// Name of the listobject.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void choiceList([In, MarshalAs(UnmanagedType.BStr)] string fieldname, [In, MarshalAs(UnmanagedType.IDispatch)] object listobject);
        
        /// <summary>
        /// Called when the value of the field changes.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of field.
        /// </param>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void ValueChanged([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
        
        /// <summary>
        /// Called prior to any database updates.
        /// </summary>
        /// <param name="fieldname">
        /// [in,MarshalAs(UnmanagedType.BStr)]System.String fieldname
        /// Name of field.
        /// </param>
        /// <returns>
        /// [MarshalAs(UnmanagedType.BStr)]System.String
        /// </returns>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Validation([In, MarshalAs(UnmanagedType.BStr)] string fieldname);
    }
#endregion
}
