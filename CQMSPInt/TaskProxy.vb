' Ties one Project task to one ClearQuest record and moves the owner, the parent and the mapped
' field values between them in either direction. Init builds the per-field work as FieldProxy
' objects, taken from the project proxy's mappings for the task's entity type and keyed by Project
' field ID; owner and parent are handled here directly. Direction choices rest on CRCs of the last
' synchronized values. These are kept as a key=value text list split over three task fields
' (CQData), read by UnpackCQData and written by PackCQData. ProjectProxy must be set before the
' CQ* properties or Init are used, and the stored checksums must be loaded by
' PrepareForDataExchange before Synchronize compares against them.
Imports CQMSPInt.CRC
Imports CQMSPInt.ClearQuestInterface

Public Class TaskProxy
    ''' <summary>
    ''' SynchType values for Synchronize, SynchronizeOwner and SynchronizeParent. 0 lets the stored
    ''' checksums pick the direction per item, 1 writes Project values to ClearQuest, and 2 reads
    ''' ClearQuest values into Project.
    ''' </summary>
    Public Const SYNCH_BIDIRECTIONAL = 0
    Public Const SYNCH_TO_CLEARQUEST = 1
    Public Const SYNCH_TO_MSPROJECT = 2

    Private mvarTask As MSProject.Task
    Private mvarEntity As ClearQuestOleServer.OAdEntity
    ''' <summary>
    ''' Project fields holding the record's display name and entity type on the task. They are
    ''' copied in the ProjectProxy setter, so they stay Nothing until a proxy is assigned.
    ''' </summary>
    Private mvarCQEntityIDField As MSProject.PjField
    Private mvarCQEntityDefField As MSProject.PjField
    Private mvarProjectProxy As ProjectProxy
    ''' <summary>
    ''' Field proxies keyed by the Project field ID as Integer, one per mapping of the task's entity
    ''' type, filled by Init. A lookup for a missing key gives Nothing, which callers use to skip
    ''' fields.
    ''' </summary>
    Private mvarFieldProxies As New Hashtable
    Private mvarOwner As String
    ''' <summary>
    ''' CRC32 of the owner and parent values as of the last synchronization. UnpackCQData reads them
    ''' from CQData and PackCQData writes them back; they are 0 when nothing has been stored.
    ''' </summary>
    Private mvarOwnerCRC As Integer
    Private mvarParentCRC As Integer

    ''' <summary>
    ''' Set True when an owner or parent step changes either side; PullOwnerFromCQ sets it back to
    ''' False when the user cancels resource selection.
    ''' </summary>
    Public CQChanged As Boolean = False

    Sub New()

    End Sub

    ''' <summary>
    ''' Leaves the ID and entity-type fields unset, so ProjectProxy must be assigned before
    ''' CQEntityID, CQEntityDef, CQData or Init are used.
    ''' </summary>
    Sub New(ByVal Task As MSProject.Task)
        mvarTask = Task
    End Sub

    ''' <summary>
    ''' Goes through the ProjectProxy setter so the ID and entity-type field choices are copied from
    ''' the proxy as well.
    ''' </summary>
    Sub New(ByVal Task As MSProject.Task, ByVal proxy As ProjectProxy)
        Me.Task = Task
        Me.ProjectProxy = proxy
    End Sub

    Public Property Task() As MSProject.Task
        Get
            Task = mvarTask
        End Get
        Set(ByVal value As MSProject.Task)
            mvarTask = value
        End Set
    End Property

    Public Property CQEntityIDField() As MSProject.PjField
        Get
            CQEntityIDField = mvarCQEntityIDField
        End Get
        Set(ByVal Value As MSProject.PjField)
            mvarCQEntityIDField = Value
        End Set
    End Property

    Public Property CQEntityDefField() As MSProject.PjField
        Get
            CQEntityDefField = mvarCQEntityDefField
        End Get
        Set(ByVal Value As MSProject.PjField)
            mvarCQEntityDefField = Value
        End Set
    End Property

    Public Property CQEntityID() As String
        Get
            CQEntityID = mvarTask.GetField(mvarCQEntityIDField)
        End Get
        Set(ByVal Value As String)
            mvarTask.SetField(mvarCQEntityIDField, Value)
        End Set
    End Property

    Public Property CQEntityDef() As String
        Get
            CQEntityDef = mvarTask.GetField(mvarCQEntityDefField)
        End Get
        Set(ByVal Value As String)
            mvarTask.SetField(mvarCQEntityDefField, Value)
        End Set
    End Property

    Public Property CQData() As String
        Get
            ' The checksum text is split over three task text fields and joined here in order; an
            ' empty field adds nothing.
            CQData = mvarTask.GetField(mvarProjectProxy.TaskCQDataField) + _
                     mvarTask.GetField(mvarProjectProxy.TaskCQDataField2) + _
                     mvarTask.GetField(mvarProjectProxy.TaskCQDataField3)
        End Get
        Set(ByVal Value As String)
            ' clear out any data 
            mvarTask.SetField(mvarProjectProxy.TaskCQDataField, "")
            ' All three fields are cleared first so that a shorter value leaves no tail from an
            ' earlier, longer one in the second or third field.
            mvarTask.SetField(mvarProjectProxy.TaskCQDataField2, "")
            mvarTask.SetField(mvarProjectProxy.TaskCQDataField3, "")

            ' Each field takes at most 255 characters: 1-255 go to the first, 256-510 to the
            ' second and 511-765 to the third. A 300-character value stops after the second field
            ' with 45 characters in it. A 600-character value fills all three with 255, 255 and
            ' 90. Anything past 765 is not stored.
            mvarTask.SetField(mvarProjectProxy.TaskCQDataField, Left(Value, 255))
            If Value.Length < 256 Then Exit Property
            mvarTask.SetField(mvarProjectProxy.TaskCQDataField2, Mid(Value, 256, 255))
            If Value.Length < 511 Then Exit Property
            mvarTask.SetField(mvarProjectProxy.TaskCQDataField3, Mid(Value, 511, 255))
        End Set
    End Property

    Public Property ProjectProxy() As ProjectProxy
        Get
            ProjectProxy = mvarProjectProxy
        End Get
        Set(ByVal Value As ProjectProxy)
            ' The task ID and entity-type fields follow whichever proxy was assigned last.
            mvarProjectProxy = Value
            mvarCQEntityIDField = Value.TaskCQEntityIDField
            mvarCQEntityDefField = Value.TaskCQEntityDefField
        End Set
    End Property

    Public Property Entity() As ClearQuestOleServer.OAdEntity
        Get
            Entity = mvarEntity
        End Get
        Set(ByVal Value As ClearQuestOleServer.OAdEntity)
            mvarEntity = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the outline parent's ClearQuest ID, but only when that parent holds a record of the
    ''' same entity type as this task. A parent of another type, or no parent at all, gives "". This
    ''' task's own entity-type field is read for the comparison.
    ''' </summary>
    Public ReadOnly Property Parent() As String
        Get
            Dim tskParent As MSProject.Task

            tskParent = mvarTask.OutlineParent

            If tskParent Is Nothing Then
                ' In the top level of the outline, so "" is our CQParent
                Parent = ""
            ElseIf tskParent.GetField(CQEntityDefField) <> CQEntityDef Then
                ' Our parent is not a CQ entity
                Parent = ""
            Else
                ' Return the parent entity's ID
                Parent = tskParent.GetField(CQEntityIDField)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds one FieldProxy per task field mapping whose CQRecordType equals the entity type. The
    ''' type comes from the argument or, when that is "", from the task's own entity-type field. The
    ''' error handler set before reading that field stays active for the rest of the function, so a
    ''' failure there or in any later step ends Init quietly and keeps the proxies built so far.
    ''' </summary>
    Public Function Init(Optional ByVal proxy As ProjectProxy = Nothing, _
        Optional ByVal EntityDef As String = "")

        If Not proxy Is Nothing Then ProjectProxy = proxy

        If EntityDef = "" Then
            On Error GoTo errBadEntitydef
            EntityDef = CQEntityDef
        End If

        For Each fldMap As FieldMapping In mvarProjectProxy.TaskFieldMappings.Values
            If fldMap.CQRecordType = EntityDef Then
                Dim ft As VariantType

                ' Percentages are carried as UserDefinedType, and any data type not listed falls
                ' back to String.
                If fldMap.DataType = DTYPE_STRING Then
                    ft = VariantType.String
                ElseIf fldMap.DataType = DTYPE_INT Then
                    ft = VariantType.Integer
                ElseIf fldMap.DataType = DTYPE_PERCENTAGE Then
                    ft = VariantType.UserDefinedType
                ElseIf fldMap.DataType = DTYPE_DATE_TIME Then
                    ft = VariantType.Date
                Else
                    ft = VariantType.String
                End If

                CreateFieldProxy(fldMap.MSPField, fldMap.CQField, ft, fldMap.Precedence)
            End If
        Next

errBadEntitydef:
    End Function

    ''' <summary>
    ''' Hashtable.Add raises when the Project field is already a key, so each Project field can back
    ''' only one proxy per task.
    ''' </summary>
    Private Function CreateFieldProxy(ByVal MSPField As MSProject.PjField, _
        ByVal CQField As String, ByVal DataType As VariantType, _
        ByVal Precedence As Integer)

        Dim fldPrxy As FieldProxy = New FieldProxy(Me)
        fldPrxy.MSPFieldID = MSPField
        fldPrxy.CQFieldID = CQField
        fldPrxy.DataType = DataType
        fldPrxy.Precedence = Precedence
        fldPrxy.ProjectProxy = mvarProjectProxy

        mvarFieldProxies.Add(CInt(MSPField), fldPrxy)
    End Function

    ''' <summary>
    ''' Adds an unnamed task at the end of the project and stamps it with the record's display name
    ''' and entity type. CQData is emptied so that no stale checksums apply. It needs ProjectProxy,
    ''' since the project and the ID and type fields come from it, and returns False without adding
    ''' a task when either the entity or the proxy is missing.
    ''' </summary>
    Public Function CreateTaskForEntity(ByVal ent As ClearQuestOleServer.OAdEntity) As Boolean
        If ent Is Nothing = True Or mvarProjectProxy Is Nothing = True Then
            Return False
        End If
        mvarTask = Me.ProjectProxy.Project.Tasks.Add("")
        mvarEntity = ent

        CQEntityID = ent.GetDisplayName

        CQEntityDef = ent.GetEntityDefName
        CQData = ""

        Return True
    End Function


    ''' <summary>
    ''' Reloads the record so current ClearQuest values are read, lets each field proxy prepare
    ''' against it, and then loads the stored checksums that Synchronize's direction choices compare
    ''' against.
    ''' </summary>
    Public Function PrepareForDataExchange() As Boolean
        If Not Entity Is Nothing Then
            ReloadEntity()
        End If

        For Each fld As FieldProxy In mvarFieldProxies.Values
            fld.PrepareForDataExchange(mvarEntity)
        Next

        If Not mvarEntity Is Nothing Then
            UnpackCQData()
        End If
    End Function

    ''' <summary>
    ''' Parses CQData, a space-separated list such as "owner=12 parent=0 5=99". The owner and parent
    ''' values go to the CRC fields; every other key is a Project field ID whose proxy receives the
    ''' value as its Checksum.
    ''' </summary>
    Public Function UnpackCQData()
        Dim strCQData As String = Me.CQData
        Dim fldPrxy As FieldProxy
        Dim index As Integer = 1
        Dim complete As Boolean = False
        Dim nextSpace As Integer
        Dim chunk As String
        Dim keyString As String
        Dim seperator As Integer

        ' VB compares Nothing and "" as equal for strings, so an empty CQData returns here and the
        ' stored checksums stay as they were.
        If strCQData = Nothing Then Exit Function

        While Not complete
            ' Trace of "owner=12 parent=0": from index 1 the next space is at 9, so the chunk is
            ' Mid(s, 1, 8) = "owner=12". The separator is at 6, giving key "owner" and value "12",
            ' and index moves to 10. With no further space, the last chunk runs to the end and the
            ' loop stops.
            nextSpace = InStr(index + 1, strCQData, " ", CompareMethod.Text)
            If nextSpace = 0 Then
                nextSpace = strCQData.Length + 1
                complete = True
            End If
            chunk = Mid(strCQData, index, nextSpace - index)
            seperator = InStr(1, chunk, "=", CompareMethod.Text)
            If seperator > 0 Then keyString = Mid(chunk, 1, seperator - 1)
            Dim valueString As String = Mid(chunk, seperator + 1)

            If keyString = "owner" Then
                mvarOwnerCRC = CInt(valueString)
            ElseIf keyString = "parent" Then
                mvarParentCRC = CInt(valueString)
            ElseIf keyString = Nothing Or valueString = Nothing Then
                ' don't set values on fields that don't exist.
            Else
                ' Hashtable gives Nothing for a missing key, so IDs with no proxy on this task are
                ' skipped.
                fldPrxy = mvarFieldProxies.Item(CInt(keyString))

                If Not fldPrxy Is Nothing Then
                    mvarFieldProxies.Item(CInt(keyString)).Checksum = CInt(valueString)
                End If
            End If

            index = nextSpace + 1
        End While
    End Function

    ''' <summary>
    ''' Writes the list that UnpackCQData reads: one " id=checksum" entry per proxy, using the
    ''' ClearQuest-side checksum after an import and the Project-side one otherwise, prefixed by the
    ''' owner and parent CRCs. With proxies keyed 5 and 9 the result looks like "owner=0 parent=0
    ''' 5=c5 9=c9". Key order follows the Hashtable and does not matter to the reader, which looks
    ''' each key up.
    ''' </summary>
    Public Function PackCQData(Optional ByVal IsImport As Boolean = False)
        Dim strCQData As String
        Dim fldPrxy As FieldProxy
        Dim fldID As MSProject.PjField

        For Each fldID In mvarFieldProxies.Keys
            fldPrxy = mvarFieldProxies.Item(CInt(fldID))

            If Not fldPrxy Is Nothing Then
                ' strCQData starts as Nothing, which concatenation treats as "".
                strCQData = strCQData + " " + CStr(fldID)

                If IsImport Then
                    strCQData = strCQData + "=" + CStr(fldPrxy.CQChecksum)
                Else
                    strCQData = strCQData + "=" + CStr(fldPrxy.MSPChecksum)
                End If
            End If
        Next

        'if the owner hasn't been synchronized yet then mvaronwercrc will be zero
        'which is ok.
        strCQData = "owner=" + CStr(mvarOwnerCRC) + " parent=" + CStr(mvarParentCRC) + strCQData

        Me.CQData = strCQData
    End Function

    ''' <summary>
    ''' Import order is owner first, then the parent when parent/child mapping is on, then every
    ''' mapped field in the project proxy's mapping order. A failed owner or parent step is logged
    ''' and stops before any field is pulled.
    ''' </summary>
    Public Function PullFromCQ(ByVal frm As frmProgress)

        frm.LogMessage(I18N.ResStringFormatted( _
            "strImportingRecord", mvarEntity.GetDisplayName, _
            ClearQuestInterface.GetEntityFieldString( _
                mvarEntity, "Headline")), False)

        If PullOwnerFromCQ(frm) = False Then
            frm.LogMessage(I18N.ResStringFormatted("errUnableToPullOwner"), False)
            Exit Function
        End If

        If mvarProjectProxy.ParentChildMappingEnabled = True Then
            If PullParentFromCQ(frm) = False Then
                frm.LogMessage(I18N.ResStringFormatted("errUnableToPullParent"), False)
                Exit Function
            End If
        End If

        With mvarProjectProxy.TaskFieldMappingSequence
            For i As Integer = 0 To .Count - 1
                ' Sequence entries with no proxy on this task give Nothing and are skipped.
                Dim fldPrxy As FieldProxy = mvarFieldProxies.Item(.Item(i))
                If Not fldPrxy Is Nothing Then
                    fldPrxy.PullFromCQ(frm)
                End If
            Next
        End With

    End Function

    ''' <summary>
    ''' Same order and early stop as PullFromCQ, with each step writing Project values toward the
    ''' ClearQuest entity.
    ''' </summary>
    Public Function PushToCQ(ByVal frm As frmProgress)
        If PushOwnerToCQ(frm) = False Then
            frm.LogMessage(I18N.ResStringFormatted("errUnableToPushOwner"), False)
            Exit Function
        End If
        If mvarProjectProxy.ParentChildMappingEnabled = True Then
            If PushParentToCQ(frm) = False Then
                frm.LogMessage(I18N.ResStringFormatted("errUnableToPushParent"), False)
                Exit Function
            End If
        End If

        With mvarProjectProxy.TaskFieldMappingSequence
            For i As Integer = 0 To .Count - 1
                Dim fldPrxy As FieldProxy = mvarFieldProxies.Item(.Item(i))
                If Not fldPrxy Is Nothing Then
                    fldPrxy.PushToCQ(frm)
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Owner and parent choose their own direction from SynchType; then each field, in mapping
    ''' order, is synchronized both ways, pushed or pulled. Returns False at the first failed owner,
    ''' parent or two-way field step, and, for an unknown SynchType, at the first mapped field.
    ''' </summary>
    Public Function Synchronize(ByVal frm As frmProgress, _
        Optional ByVal SynchType As Integer = SYNCH_BIDIRECTIONAL) As Boolean

        frm.LogMessage(I18N.ResStringFormatted( _
            "strSynchronizingRecord", mvarEntity.GetDisplayName, _
            ClearQuestInterface.GetEntityFieldString( _
                mvarEntity, "Headline")), False)

        If SynchronizeOwner(frm, SynchType) = False Then Return False
        If mvarProjectProxy.ParentChildMappingEnabled = True Then
            If Not SynchronizeParent(frm, SynchType) Then Return False
        End If

        With mvarProjectProxy.TaskFieldMappingSequence
            For i As Integer = 0 To .Count - 1
                Dim fldPrxy As FieldProxy = mvarFieldProxies.Item(.Item(i))
                If Not fldPrxy Is Nothing Then
                    If SynchType = SYNCH_BIDIRECTIONAL Then
                        If fldPrxy.Synchronize(frm) = False Then Return False
                    ElseIf SynchType = SYNCH_TO_CLEARQUEST Then
                        fldPrxy.PushToCQ(frm)
                    ElseIf SynchType = SYNCH_TO_MSPROJECT Then
                        fldPrxy.PullFromCQ(frm)
                    Else
                        Return False
                    End If
                End If
            Next
        End With

        Return True
    End Function

    ''' <summary>
    ''' On Error Resume Next keeps a failing BuildEntity from raising. Clearing mvarEntity first
    ''' means a failure shows as Nothing rather than as the previous entity, and the CQMSPIntRO
    ''' session value set just before is cleared again in that case.
    ''' </summary>
    Public Function BuildEntity() As Boolean
        On Error Resume Next

        mvarProjectProxy.Session.NameValue("CQMSPIntRO") = True

        mvarEntity = Nothing
        mvarEntity = mvarProjectProxy.Session.BuildEntity(CQEntityDef)
        If mvarEntity Is Nothing Then
            'We're not going to check for access rights here, but we could.
            mvarProjectProxy.Session.NameValue("CQMSPIntRO") = Nothing
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Finds the first action with type code 2 for the task's entity type and starts an edit with
    ''' it; when no such action exists the name is "" and nothing is edited.
    ''' </summary>
    Public Function EditEntity()
        Dim entityDefObj As Object = mvarProjectProxy.Session.GetEntityDef(CQEntityDef)
        Dim result As String = getModifyActionTypeName(entityDefObj)
        EditEntity = PerformCQEditEntity(result)
    End Function

    ''' <summary>
    ''' Validate returns "" for a valid record, which is then committed. Otherwise, on export, the
    ''' user is asked once per entity type whether to fill in the required fields: yes opens the
    ''' ClearQuest form, and no or a cancelled form deletes the new record. Outside export the
    ''' changes are reverted and reported. Any raised error jumps to CommitError, which deletes the
    ''' record on export or reverts it otherwise, and then logs the error.
    ''' </summary>
    Public Function CommitEntity(ByVal frm As frmProgress, _
        Optional ByVal IsExport As Boolean = False) As Boolean

        Dim EntDefObjString As String
        Dim UserEnteredRequiredData As Boolean = False

        On Error GoTo CommitError
        EntDefObjString = mvarEntity.GetEntityDefName

        Dim varResult As MsgBoxResult

        Dim strInvalidFields As String = mvarEntity.Validate

        If strInvalidFields <> "" Then
            ' If we're exporting all the CQ entities, ask if the user wants to create required fields
            ' if there are required fields

            If IsExport Then
                ' The answer is stored per entity type, the type name for yes and "" for no, so
                ' later records of the same type reuse it without asking again.
                If mvarProjectProxy.EntityTypesToComplete(EntDefObjString) Is Nothing Then
                    'The desired behavior is to ask a user at most once per entity type, 
                    'so we need to remember if we asked a question about a particular entity.
                    varResult = MsgBox(I18N.ResStringFormatted("strEntityHasRequiredFields", EntDefObjString), MsgBoxStyle.YesNo, I18N.ResString("strAppName"))
                    If varResult = MsgBoxResult.Yes Then
                        mvarProjectProxy.EntityTypesToComplete.Add(EntDefObjString, EntDefObjString)
                    Else
                        mvarProjectProxy.EntityTypesToComplete.Add(EntDefObjString, "")
                    End If
                End If
                If mvarProjectProxy.EntityTypesToComplete(EntDefObjString) = EntDefObjString Then
                    UserEnteredRequiredData = UserEntersRequiredData(frm)
                    If Not UserEnteredRequiredData Then
                        PerformCQDeleteEntity(getDeleteActionTypeName(CType(mvarProjectProxy.Session.GetEntityDef(mvarEntity.GetEntityDefName), ClearQuestOleServer.OAdEntityDef)))
                        frm.LogMessage(I18N.ResStringFormatted("strExportCancelled", Task.Name), False)
                        Return False
                    Else
                        ' The entity now comes from the submitted form, so this returns before the
                        ' Commit below.
                        Return True
                    End If
                Else
                    PerformCQDeleteEntity(getDeleteActionTypeName(CType(mvarProjectProxy.Session.GetEntityDef(mvarEntity.GetEntityDefName), ClearQuestOleServer.OAdEntityDef)))
                    frm.LogMessage(I18N.ResStringFormatted("strExportSkipped", Task.Name, Entity.GetEntityDefName), False)
                    Return False
                End If

            Else
                RevertEntity()
                frm.LogMessage(I18N.ResStringFormatted("strExportCancelled", Task.Name), False)
                frm.LogMessage(vbCrLf & strInvalidFields & vbCrLf, False)
                ' We have to call Validate here because the first time brings up the UI, 
                ' and the second time returns just the error message
                strInvalidFields = mvarEntity.Validate

                If strInvalidFields <> "" Then
                    MsgBox(strInvalidFields, MsgBoxStyle.Exclamation, I18N.ResString("strAppName"))
                    frm.LogMessage( _
                        I18N.ResStringFormatted("errInvalidChanges", mvarEntity.GetDisplayName), False)

                    If IsExport Then
                        PerformCQDeleteEntity(getDeleteActionTypeName(CType(mvarProjectProxy.Session.GetEntityDef(mvarEntity.GetEntityDefName), ClearQuestOleServer.OAdEntityDef)))
                    Else
                        RevertEntity()
                    End If
                    Return False
                End If
            End If
        End If

        ' Reached only when Validate reported nothing.
        mvarEntity.Commit()

        Return True

CommitError:
        If IsExport Then
            PerformCQDeleteEntity(getDeleteActionTypeName(CType(mvarProjectProxy.Session.GetEntityDef(mvarEntity.GetEntityDefName), ClearQuestOleServer.OAdEntityDef)))
        Else
            RevertEntity()
        End If
        frm.LogMessage(I18N.ResStringFormatted("errCommit", Err.Number, Err.Description), False)
        Err.Clear()
        Return False
    End Function

    ''' <summary>
    ''' Keeps the entity type and current owner, reverts the entity, and opens a ClearQuest form
    ''' prefilled with each proxy's Project value (dates as "General Date"), the owner and the
    ''' Project parent. StartForm returns the new record's ID, or 0 when nothing was submitted.
    ''' After a submit, the entity is replaced by the new record, and any field the user changed on
    ''' the form is pulled back into Project, as is a changed owner. These steps log to a progress
    ''' form that is never shown.
    ''' </summary>
    Private Function UserEntersRequiredData(ByVal frm As frmProgress) As Boolean
        Dim owner As String
        Dim EntDefObjString As String
        Dim newEntID As Long
        Dim completeEditBox As CCINTSVRLib.CQForm
        Dim strNewValue As String

        On Error GoTo usererror
        ' store the entity definition and the owner
        EntDefObjString = mvarEntity.GetEntityDefName
        ' Read before Revert so that the owner value survives it.
        owner = ClearQuestInterface.GetEntityFieldString(mvarEntity, "Owner")

        ' Revert the current entity so that it can be edited later
        mvarEntity.Revert()

        ' Create a form using the entity definition 
        completeEditBox = mvarProjectProxy.CQSession.CreateForm(EntDefObjString)

        ' select each field from projectproxy fieldproxies
        For Each fldProxy As FieldProxy In mvarFieldProxies.Values
            If fldProxy.DataType = VariantType.Date Then
                completeEditBox.SetFieldValue(fldProxy.CQFieldID, Format(fldProxy.MSPValue, "General Date"))
            Else
                completeEditBox.SetFieldValue(fldProxy.CQFieldID, fldProxy.MSPValue)
            End If
        Next

        ' the owner field must be set but is not autopopulated by CQ
        completeEditBox.SetFieldValue("Owner", owner)
        ' Parent is this task's outline parent ID, or "".
        completeEditBox.SetFieldValue(mvarProjectProxy.CQParentReferenceField, Parent)

        ' start the form and display the ClearQuest window
        newEntID = completeEditBox.StartForm(True)
        completeEditBox = Nothing
        If newEntID = 0 Then
            'the user must have clicked cancel here
            Return False
        Else
            'the user submitted the form, therefore we need the new entID to retrieve the entity
            mvarEntity = mvarProjectProxy.Session.GetEntity(EntDefObjString, newEntID)

            'to check to see if the field values have changed 
            'they would be put into fldproxy.cqvalue
            Dim frmUnshown As New frmProgress
            ' Only fields whose new ClearQuest value differs from the proxy's CQValue are updated
            ' and pulled.
            For Each fldProxy As FieldProxy In mvarFieldProxies.Values
                strNewValue = ClearQuestInterface.GetEntityFieldString(mvarEntity, fldProxy.CQFieldID)
                If fldProxy.CQValue <> strNewValue Then
                    fldProxy.CQValue = strNewValue
                    fldProxy.PullFromCQ(frmUnshown)
                Else
                    'field did not change 
                End If
            Next
            'to check if the owner changed
            If owner <> ClearQuestInterface.GetEntityFieldString(mvarEntity, "Owner") Then
                If PullOwnerFromCQ(frmUnshown) = False Then
                    Return False
                End If
            Else
                'owner didn't change
            End If
            Return True
        End If

usererror:
        Err.Clear()
        Return False
    End Function

    ''' <summary>
    ''' Sets CQMSPIntRO on the session before the edit; PerformCQDeleteEntity and RevertEntity clear
    ''' it. An empty action name or a raised error gives False.
    ''' </summary>
    Public Function PerformCQEditEntity(ByVal ModifyActionName As String) As Boolean
        On Error GoTo editerror
        If ModifyActionName = "" Then
            Return False
        End If
        mvarProjectProxy.Session.NameValue("CQMSPIntRO") = True
        mvarProjectProxy.Session.EditEntity(mvarEntity, ModifyActionName)

        Return True

editerror:
        Return False

    End Function

    ''' <summary>
    ''' An empty action name or a raised error returns False and leaves CQMSPIntRO as it was.
    ''' </summary>
    Public Function PerformCQDeleteEntity(ByVal DeleteActionName As String) As Boolean
        On Error GoTo deleteerror
        If DeleteActionName = "" Then
            Return False
        End If
        mvarProjectProxy.Session.DeleteEntity(mvarEntity, DeleteActionName)
        mvarProjectProxy.Session.NameValue("CQMSPIntRO") = Nothing
        Return True

deleteerror:
        Return False
    End Function

    ''' <summary>
    ''' Returns the first action name whose type code is 2, or "" when there is none; the chosen
    ''' name is also sent to the session's debug output.
    ''' </summary>
    Public Function getModifyActionTypeName(ByVal entitydefobj As ClearQuestOleServer.OAdEntityDef) As String
        Dim actiondefname As Object
        Dim myActionName As String = ""
        Dim arr As Object

        arr = entitydefobj.GetActionDefNames()
        For Each actiondefname In arr
            If entitydefobj.GetActionDefType(actiondefname) = 2 Then
                mvarProjectProxy.Session.OutputDebugString(actiondefname)
                myActionName = actiondefname
                Exit For
            End If
        Next
        getModifyActionTypeName = myActionName
    End Function

    ''' <summary>
    ''' The same search as getModifyActionTypeName, for action type code 7.
    ''' </summary>
    Public Function getDeleteActionTypeName(ByVal entitydefobj As ClearQuestOleServer.OAdEntityDef) As String
        Dim actiondefname As Object
        Dim myActionName As String = ""
        Dim arr As Object

        arr = entitydefobj.GetActionDefNames()
        For Each actiondefname In arr
            If entitydefobj.GetActionDefType(actiondefname) = 7 Then
                mvarProjectProxy.Session.OutputDebugString(actiondefname)
                myActionName = actiondefname
                Exit For
            End If
        Next
        getDeleteActionTypeName = myActionName
    End Function

    ''' <summary>
    ''' Compares the owner's CRC with the one stored at the last sync; equal means ClearQuest's
    ''' owner has not moved, and Project is left alone. Otherwise every assignment is removed. A
    ''' non-empty owner then gets one resource: the matching Project resource, a new one, or one the
    ''' user picks in frmSelectResource, which is renamed to the ClearQuest user. Cancelling that
    ''' dialog returns False with CQChanged reset and the task left without assignments.
    ''' </summary>
    Public Function PullOwnerFromCQ(ByVal frm As frmProgress) As Boolean
        Dim CQUser As String = ClearQuestInterface.GetEntityFieldString(mvarEntity, "Owner")
        Dim CQUserCRC As Integer = GenCrc32(CQUser)

        If CQUserCRC = mvarOwnerCRC Then
            frm.LogMessage(I18N.ResStringFormatted( _
                "strImportFieldHasNotChanged", "Owner"), True)
            Return True
        End If

        Dim OldOwner As String
        ' Only the first resource's name is kept, for the log message.
        If mvarTask.Resources.Count > 0 Then OldOwner = mvarTask.Resources.Item(1).Name

        CQChanged = True

        For Each assgnt As MSProject.Assignment In mvarTask.Assignments
            assgnt.Delete()
        Next

        ' An empty ClearQuest owner leaves the task unassigned; the stored owner CRC is not
        ' updated on this path.
        If CQUser = "" Then
            frm.LogMessage(I18N.ResStringFormatted("strImportCQChanged", "Owner", _
                                                   mvarProjectProxy.GetFieldName(MSProject.PjField.pjTaskName), _
                                                   OldOwner, CQUser), True)
            Return True
        End If

        ' A project with no resources at all creates them without asking the user.
        If mvarProjectProxy.Project.Resources.Count < 1 Then
            mvarProjectProxy.CreateAllResources = True
        End If

        Dim MSPRes As MSProject.Resource

        MSPRes = mvarProjectProxy.GetMatchingMSPResource(CQUser)

        If MSPRes Is Nothing Then ' need to create a new resource
            If mvarProjectProxy.CreateAllResources = True Then
                MSPRes = mvarProjectProxy.CreateMSPResourceForCQUser(CQUser)
            Else
                Dim frmRes As New frmSelectResource(mvarProjectProxy, CQUser)
                frmRes.ShowDialog()
                If frmRes.CreateAllResources = True Then
                    mvarProjectProxy.CreateAllResources = True
                End If
                If mvarProjectProxy.CreateAllResources = True Or frmRes.CreateNewResource = True Then
                    MSPRes = mvarProjectProxy.CreateMSPResourceForCQUser(CQUser)
                ElseIf frmRes.MapResource = True Then
                    MSPRes = frmRes.ResourceToMap
                    MSPRes.Name = CQUser
                Else
                    CQChanged = False
                    Return False
                End If
            End If

        End If
        frm.LogMessage(I18N.ResStringFormatted("strImportCQChanged", "Owner", _
                                               mvarProjectProxy.GetFieldName(MSProject.PjField.pjTaskName), _
                                               OldOwner, CQUser), True)
        ' Recording the new owner's CRC makes the next pull see no change until ClearQuest's owner
        ' changes again.
        mvarOwnerCRC = GenCrc32(CQUser)

        mvarTask.Assignments.Add(, MSPRes.ID)
        Return True
    End Function

    ''' <summary>
    ''' Project keeps a single owner, so assignments after the first are deleted. The first
    ''' resource's name, or "" when the task is unassigned, is written to the record's Owner field
    ''' when it differs. A resource that is not a valid ClearQuest user is first mapped through
    ''' frmSelectUser and renamed. Any non-empty reply from SetFieldValue makes this return False.
    ''' </summary>
    Public Function PushOwnerToCQ(ByVal frm As frmProgress) As Boolean
        Dim defaultOwner As Boolean = True
        Dim OldOwner As String
        Dim EntOwner As String


        If mvarTask.Assignments.Count > 1 Then
            ' If we have more than one assignment keep only the first one
            For Each assgnt As MSProject.Assignment In mvarTask.Assignments
                If defaultOwner = True Then
                    defaultOwner = False
                Else
                    assgnt.Delete()
                End If
            Next
        End If

        Dim MSPOwner As MSProject.Resource
        If mvarTask.Assignments.Count > 0 Then
            MSPOwner = mvarTask.Resources.Item(1)
            ' OldOwner holds the Project owner's name, which is the value pushed below.
            OldOwner = MSPOwner.Name
        Else
            OldOwner = ""
        End If

        EntOwner = ClearQuestInterface.GetEntityFieldString(mvarEntity, "Owner")

        If OldOwner = EntOwner Then
            frm.LogMessage(I18N.ResStringFormatted("strExportFieldHasNotChanged", "Owner"), True)
            Return True
        End If

        CQChanged = True

        Dim strRetValue As String

        ' An unassigned task clears the ClearQuest owner; the stored owner CRC is left unchanged
        ' here.
        If OldOwner = "" Then
            strRetValue = mvarEntity.SetFieldValue("Owner", OldOwner)
            If strRetValue <> "" Then Return False

            frm.LogMessage(I18N.ResStringFormatted( _
                                                   "strExportMSPChanged", "Resources", _
                                                   EntOwner, OldOwner, "Owner"), True)
            Return True
        End If

        If mvarProjectProxy.MSPResourceIsValidCQUser(MSPOwner) = True Then
            strRetValue = mvarEntity.SetFieldValue("Owner", OldOwner)
            If strRetValue <> "" Then Return False

            frm.LogMessage(I18N.ResStringFormatted( _
                           "strExportMSPChanged", "Resources", _
                           EntOwner, OldOwner, "Owner"), True)
            mvarOwnerCRC = GenCrc32(OldOwner)
            Return True
        Else
            Dim frmUser As New frmSelectUser(mvarProjectProxy, MSPOwner)
            frmUser.ShowDialog()
            If frmUser.Cancelled = True Then
                Return False
            End If
            MSPOwner.Name = frmUser.CQUser
            strRetValue = mvarEntity.SetFieldValue("Owner", MSPOwner.Name)
            If strRetValue <> "" Then Return False

            frm.LogMessage(I18N.ResStringFormatted( _
                          "strExportMSPChanged", "Resources", _
                          EntOwner, OldOwner, "Owner"), True)
            mvarOwnerCRC = GenCrc32(MSPOwner.Name)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Nothing happens when both sides already agree. Otherwise, in two-way mode, the stored CRC
    ''' shows which side moved. If ClearQuest's owner no longer matches it, ClearQuest changed and
    ''' is pulled, even when Project changed too; if it still matches, only Project changed and is
    ''' pushed. Example: last synced "ann", Project now "bob", ClearQuest still "ann": the CRC
    ''' matches, so "bob" is pushed.
    ''' </summary>
    Public Function SynchronizeOwner(ByVal frm As frmProgress, _
        ByVal SynchType As Integer) As Boolean

        Dim CQCRC As Integer
        Dim strMSPResource As String
        Dim strCQValue As String

        If mvarTask.Assignments.Count > 0 Then
            Dim MSPOwner As MSProject.Resource = mvarTask.Resources.Item(1)
            strMSPResource = MSPOwner.Name
        Else
            strMSPResource = ""
        End If

        strCQValue = ClearQuestInterface.GetEntityFieldString(mvarEntity, "Owner")

        If strMSPResource = strCQValue Then
            frm.LogMessage(I18N.ResStringFormatted("strExportFieldHasNotChanged", "Owner"), True)
            Return True
        End If

        CQCRC = CRC.GenCrc32(strCQValue)

        If SynchType = SYNCH_BIDIRECTIONAL Then
            If CQCRC <> mvarOwnerCRC Then
                Return PullOwnerFromCQ(frm)
            Else
                Return PushOwnerToCQ(frm)
            End If
        ElseIf SynchType = SYNCH_TO_CLEARQUEST Then
            Return PushOwnerToCQ(frm)
        Else
            Return PullOwnerFromCQ(frm)
        End If

    End Function

    ''' <summary>
    ''' Reload errors are cleared and ignored, and the entity is kept as it was.
    ''' </summary>
    Public Function ReloadEntity()
        On Error GoTo ReloadError

        If Not mvarEntity Is Nothing Then
            mvarEntity.Reload()
        End If
        Exit Function

ReloadError:
        Err.Clear()
        Exit Function
    End Function

    ''' <summary>
    ''' Writes the Project outline parent's ID into the record's parent reference field. A pair that
    ''' would make the two records each other's parent is logged and skipped with True, so it does
    ''' not stop the export. A rejected SetFieldValue or a raised error returns False.
    ''' </summary>
    Public Function PushParentToCQ(ByVal frm As frmProgress) As Boolean
        On Error GoTo PushParentErr
        Dim strNewParent As String
        Dim strCQParent As String
        Dim strRetValue As String
        strNewParent = Me.Parent
        strCQParent = ClearQuestInterface.GetEntityFieldString(mvarEntity, Me.ProjectProxy.CQParentReferenceField)

        If Me.IsParentChildCyclic(strNewParent, strCQParent) Then
            frm.LogMessage(I18N.ResStringFormatted("strCyclicRelationship"), False)
            Return True
        End If

        If strNewParent = strCQParent Then
            frm.LogMessage(I18N.ResStringFormatted("strExportFieldHasNotChanged", "Parent"), True)
        Else
            strRetValue = mvarEntity.SetFieldValue(Me.ProjectProxy.CQParentReferenceField, strNewParent)
            If strRetValue <> "" Then
                Return False
            End If
            CQChanged = True

            mvarParentCRC = GenCRC32(strNewParent)
            frm.LogMessage(I18N.ResStringFormatted("strExportMSPChanged", "Parent", strCQParent, strNewParent, Me.ProjectProxy.CQParentReferenceField), True)
        End If
        Return True

PushParentErr:
        Return False
    End Function

    ''' <summary>
    ''' Hands the ClearQuest parent to the project proxy's SetCQParent for this record and stores
    ''' its CRC. The same cyclic check applies; unlike the push, no error handler is set here.
    ''' </summary>
    Public Function PullParentFromCQ(ByVal frm As frmProgress) As Boolean
        Dim strNewParent As String
        Dim strCQParent As String

        strNewParent = Me.Parent
        strCQParent = ClearQuestInterface.GetEntityFieldString(mvarEntity, Me.ProjectProxy.CQParentReferenceField)

        If Me.IsParentChildCyclic(strNewParent, strCQParent) Then
            frm.LogMessage(I18N.ResStringFormatted("strCyclicRelationship"), False)
            Return True
        End If

        If strNewParent = strCQParent Then
            frm.LogMessage(I18N.ResStringFormatted("strExportFieldHasNotChanged", "Parent"), True)
        Else
            mvarProjectProxy.SetCQParent(CQEntityID, strCQParent)

            mvarParentCRC = GenCrc32(strCQParent)
            frm.LogMessage(I18N.ResStringFormatted("strImportCQChanged", Me.ProjectProxy.CQParentReferenceField, "Parent", strNewParent, strCQParent), True)

        End If

        Return True
    End Function

    ''' <summary>
    ''' Uses the same direction rule as SynchronizeOwner with the parent CRC: a ClearQuest parent
    ''' that differs from the last synced one is pulled, otherwise the Project parent is pushed.
    ''' </summary>
    Public Function SynchronizeParent(ByVal frm As frmProgress, _
        ByVal SynchType As Integer)

        Dim strNewParent As String
        Dim strCQParent As String
        Dim CQCRC As Integer

        strNewParent = Me.Parent
        strCQParent = ClearQuestInterface.GetEntityFieldString(mvarEntity, Me.ProjectProxy.CQParentReferenceField)

        If strNewParent = strCQParent Then
            frm.LogMessage(I18N.ResStringFormatted("strExportFieldHasNotChanged", "Parent"), True)
            Return True
        End If

        CQCRC = CRC.GenCrc32(strCQParent)

        If SynchType = SYNCH_BIDIRECTIONAL Then
            If CQCRC <> mvarParentCRC Then
                Return PullParentFromCQ(frm)
            Else
                Return PushParentToCQ(frm)
            End If
        ElseIf SynchType = SYNCH_TO_CLEARQUEST Then
            Return PushParentToCQ(frm)
        Else
            Return PullParentFromCQ(frm)
        End If

    End Function

    ''' <summary>
    ''' Reverts pending changes and clears CQMSPIntRO. If Revert raises, the error is cleared and
    ''' the flag is left set.
    ''' </summary>
    Public Function RevertEntity()
        On Error GoTo RevertEntityError

        If Not mvarEntity Is Nothing Then
            mvarEntity.Revert()
        End If

        mvarProjectProxy.Session.NameValue("CQMSPIntRO") = Nothing

        Exit Function

RevertEntityError:
        Err.Clear()
        Exit Function
    End Function

    ''' <summary>
    ''' Cyclic means each record would be the other's parent. With a Project parent, that parent's
    ''' ClearQuest record is loaded and checked for pointing back at this record. With no Project
    ''' parent but a ClearQuest parent, the Project task for that parent is found and checked for
    ''' sitting directly under this task.
    ''' </summary>
    Public Function IsParentChildCyclic( _
                    ByVal mspparent As String, _
                    ByVal cqparent As String _
                                        ) As Boolean
        'this checks to see if a parent/child relationship is cyclic because this kind of 
        'relationship is not allowed on the clearquest side
        Dim oldtask As MSProject.Task

        If mspparent <> "" Then
            oldtask = Me.ProjectProxy.FindAssociatedTask(mspparent)
            ' A temporary proxy reads the parent task's ID and type fields using this task's
            ' project proxy settings.
            Dim oldtaskproxy As New TaskProxy(oldtask, mvarProjectProxy)
            oldtaskproxy.Entity = mvarProjectProxy.Session.GetEntity(oldtaskproxy.CQEntityDef, oldtaskproxy.CQEntityID)
            Dim oldParentID As String
            oldParentID = ClearQuestInterface.GetEntityFieldString(oldtaskproxy.Entity, Me.ProjectProxy.CQParentReferenceField)

            If (oldParentID <> "" And StrComp(oldParentID, Me.CQEntityID) = 0) Then
                Return True
            End If
        ElseIf cqparent <> "" Then 'still have to check, because CQtask may have already been made cyclic
            oldtask = Me.ProjectProxy.FindAssociatedTask(cqparent)
            ' A ClearQuest parent with no matching Project task cannot form a cycle here.
            If oldtask Is Nothing Then
                Return False 'ie. if no parent
            End If
            If Me.Task.ID = oldtask.OutlineParent.ID Then  'cyclic relationship
                Return True
            End If
        End If

        Return False

    End Function
End Class
