Imports ClearQuestOleServer
Imports MSProject

''' <summary>
''' Binds one Project task field to one CQ field. It holds the CQ value and the checksum of the last
''' synchronized value, which decides which side has changed since then.
''' </summary>
Public Class FieldProxy

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal TP As TaskProxy)
        MyBase.New()
        Me.TaskProxy = TP   ' Set TaskProxy for field and create field proxy
    End Sub

    Public Property TaskProxy() As TaskProxy
        Get
            TaskProxy = mvarTaskProxy
        End Get
        Set(ByVal Value As TaskProxy)
            mvarTaskProxy = Value
        End Set
    End Property

    Public Property MSPFieldID() As PjField
        Get
            MSPFieldID = mvarMSPFieldID
        End Get
        Set(ByVal Value As PjField)
            mvarMSPFieldID = Value
        End Set
    End Property

    Public Property CQFieldID() As String
        Get
            CQFieldID = mvarCQFieldID
        End Get
        Set(ByVal Value As String)
            mvarCQFieldID = Value
        End Set
    End Property

    Public Property DataType() As Microsoft.VisualBasic.VariantType
        Get
            DataType = mvarDataType
        End Get
        Set(ByVal Value As Microsoft.VisualBasic.VariantType)
            mvarDataType = Value
        End Set
    End Property

    Public Property ProjectProxy() As ProjectProxy
        Get
            ProjectProxy = mvarProjectProxy
        End Get
        Set(ByVal Value As ProjectProxy)
            mvarProjectProxy = Value
        End Set
    End Property

    Public Property Checksum() As Integer
        Get
            Checksum = mvarChecksum
        End Get
        Set(ByVal Value As Integer)
            mvarChecksum = Value
        End Set
    End Property

    ''' <summary>
    ''' Compared against Checksum in CQChanged. Any change in how this string is built makes every
    ''' date field look changed.
    ''' </summary>
    Public ReadOnly Property CQChecksum() As Integer
        Get

            ' Different treatment is necessary if we are dealing with a date.  Internally,
            ' the CQ date will be stored as a string.  Keep this string's physical layout
            ' intact to prevent spurious checksum errors.  Tried to make sure to use the
            ' right locale ("General Date").
            If (mvarDataType = VariantType.Date) Then
                Dim DateString As String

                DateString = Format(mvarCQFieldValue, "General Date")

                CQChecksum = CRC.GenCrc32(DateString)
            Else
                CQChecksum = CRC.GenCrc32(mvarCQFieldValue)
            End If 'date check

        End Get
    End Property

    ''' <summary>
    ''' Reads the live task field on every call, so edits made in Project since the last read are
    ''' included.
    ''' </summary>
    Public ReadOnly Property MSPChecksum() As Integer
        Get
            If (mvarDataType = VariantType.Date) Then
                MSPChecksum = CRC.GenCrc32(Format(MSPValue, "General Date"))
            Else
                MSPChecksum = CRC.GenCrc32(MSPValue)
            End If 'date check

        End Get
    End Property

    Public Property MSPValue() As String
        Get
            MSPValue = mvarTaskProxy.Task.GetField(MSPFieldID)

            ' For date fields the raw text is returned only when CDate accepts it. Text that is
            ' not a date, including an empty field, comes back as "".
            If (mvarDataType = VariantType.Date) Then
                On Error GoTo NOTADATE
                ' If the field value can be converted to a date, that's all we want to do with it here.  Later, readjust the formatting
                Dim tmpDate As Date = CDate(MSPValue)
                Exit Property
NOTADATE:
                Return ""

            ElseIf (mvarDataType = VariantType.UserDefinedType) Then
                ' Dealing with a percentage field, strip off the extra "%" character.
                MSPValue = MSPValue.Split(New Char() {"%"c})(0)

            End If 'date check

        End Get
        Set(ByVal Value As String)
            mvarTaskProxy.Task.SetField(MSPFieldID, Value)
        End Set
    End Property

    Public Property CQValue() As String
        Get
            CQValue = mvarCQFieldValue
        End Get
        Set(ByVal Value As String)
            mvarCQFieldValue = Value
        End Set
    End Property

    Public Property Precedence() As Integer
        Get
            Precedence = mvarPrecedence
        End Get
        Set(ByVal Value As Integer)
            ' Values outside 0 to 2 are clamped, so Synchronize always takes one of its three
            ' branches: 0 asks the user, 1 takes CQ, 2 takes Project. For example, 5 becomes 2.
            If Value < 0 Then
                Value = 0
            ElseIf Value > 2 Then
                Value = 2
            End If
            mvarPrecedence = Value
        End Set
    End Property 'Precedence

    ''' <summary>
    ''' Loads the CQ value from ent, or "" when ent is Nothing, and zeroes the baseline. Until
    ''' Checksum is set again, a side counts as changed whenever its CRC is nonzero.
    ''' </summary>
    Public Function PrepareForDataExchange(ByVal ent As OAdEntity)
        If Not ent Is Nothing Then
            mvarCQFieldValue = ClearQuestInterface.GetEntityFieldString(ent, mvarCQFieldID)
        Else
            mvarCQFieldValue = ""
        End If
        mvarChecksum = 0
    End Function

    ''' <summary>
    ''' Returns Nothing on every path. Outcomes are reported only through frm.
    ''' </summary>
    Public Function PullFromCQ(ByVal frm As frmProgress)

        Dim CustomFieldName As String
        Dim tmpCQFieldValue As String

        ' Description: Imports a field from CQ into MSP based upon the current proxy
        ' settings
        '
        ' Input: reference to progress form
        '
        ' Return: None

        ' Check if field is read only, skip if true
        If MSPFieldID = PjField.pjTaskResourceNames Then
            Return Nothing
        End If

        ' Save off persistent variables
        tmpCQFieldValue = MSPValue

        ' String, integer and percentage fields are compared and set as plain strings
        If mvarDataType = vbString Or mvarDataType = vbInteger Or mvarDataType = vbUserDefinedType Then

            ' First check if there's a string comparison to get rid of all of the
            ' numeric format idiocyncracies
            If tmpCQFieldValue = mvarCQFieldValue Then
                ' The value of the CQ field is already in MSP, don't bother resetting, etc.
                GoTo IMPORTNOCHANGE
            End If

            ' If setting the Project field fails, control jumps to IMPORTERROR1 before the
            ' checksum line, so the baseline stays as it was.
            On Error GoTo IMPORTERROR1
            MSPValue = mvarCQFieldValue

            ' Do the CRC from the CQFieldValue string and save it off in a public structure
            mvarChecksum = CRC.GenCrc32(mvarCQFieldValue)
            GoTo IMPORTDONE

        ElseIf mvarDataType = vbDate Then

            ' Equal raw strings skip the write and leave the baseline unchanged.
            If tmpCQFieldValue = mvarCQFieldValue Then
                ' The value of the CQ field is already in MSP, don't bother resetting, etc.
                GoTo IMPORTNOCHANGE
            End If

            ' An empty CQ date clears the Project field, and the CRC of "" becomes the baseline.
            If mvarCQFieldValue = "" Then
                'empty date
                'could be use case of closing tasks
                'set empty date in MSP

                ' Ignore the error in the event that an attempt is made to set the Finish value in a
                ' summary (parent) task.  Though, do indicate it in the GUI.

                On Error GoTo IMPORTERROR1

                MSPValue = ""

                ' Do the CRC from the CQFieldValue string and save it off in a public structure
                mvarChecksum = CRC.GenCrc32(mvarCQFieldValue)
                GoTo IMPORTDONE
            End If

            ' Dealing with a real date here.  There seems to be a bug in MSProject where
            ' SetField with a pjFinish mask will allow you to set a Summary Task Finish field
            ' to anything.  When you abort out of the application, as we are currently doing,
            ' MSProject will crash.

            ' Rather than risk a crash in the middle of a transaction, always ignore an attempt
            ' to set the finish date of a parent task.

            ' Convert to an MSP date
            On Error GoTo CONVERSIONERROR
            ' A CQ value that CDate cannot parse leaves Project untouched, logs nothing and keeps
            ' the old baseline.
            Dim MSPDate As Date = CDate(mvarCQFieldValue)
            ' Convert the date into a CQ format date
            On Error GoTo FINALERROR
            ' tmpCQFieldValue keeps the old Project value, which the IMPORTDONE log line reports.
            Dim CQDateString As String = Format(MSPDate, "yyyy-MM-dd HH:mm:ss")

            ' Do the two external values compare?  Always do string comparison,
            ' otherwise round-tripping of dates gets mangled due to timezone
            ' convertions for the (used to be) dialog field.
            If CQDateString = MSPValue Then
                ' The value of the CQ field is already in MSP, don't bother resetting, etc.
                GoTo IMPORTNOCHANGE
            End If

            ' Ignore the error in the event that an attempt is made to set the Finish value in a
            ' summary (parent) task.  Though, do indicate it in the GUI.

            Dim CQValueAsMSPString As String = Format(MSPDate, "General Date")

            On Error GoTo IMPORTERROR1

            ' Project receives the date in General Date layout, and the baseline CRC below is
            ' taken from that same layout, as CQChecksum and MSPChecksum take theirs.
            MSPValue = CQValueAsMSPString

            ' Do the CRC from the CQFieldValue string and save it off in a public structure
            mvarChecksum = CRC.GenCrc32(CQValueAsMSPString)
            GoTo IMPORTDONE

        End If

        Return Nothing

CONVERSIONERROR:
        ' Dealing with a date here
        Err.Clear()
        Return Nothing

FINALERROR:
        ' Dealing with a date here
        Err.Clear()
        Return Nothing

IMPORTERROR1:
        ' Check for summary task rollup error disregard here
        If Err.Number = 1101 Then
            If Me.TaskProxy.Task.Summary Then
                frm.LogMessage(I18N.ResStringFormatted("errUnableToSetParentTaskField"), True)
                Err.Clear()
            Else
                frm.LogMessage(I18N.ResStringFormatted("errUnableToSetField", mvarProjectProxy.GetFieldName(mvarMSPFieldID), mvarTaskProxy.CQEntityID), True)
                Err.Clear()
            End If
        Else
            frm.LogMessage(I18N.ResStringFormatted("errUnableToSetField", mvarProjectProxy.GetFieldName(mvarMSPFieldID), mvarTaskProxy.CQEntityID), True)
        End If
        Return Nothing

IMPORTDONE:
        ' Add a line to the output window indicating what changed from where to where.
        CustomFieldName = Me.ProjectProxy.Project.Application.CustomFieldGetName(MSPFieldID)

        If CustomFieldName = "" Then
            CustomFieldName = mvarProjectProxy.GetFieldName(MSPFieldID)
        End If

        frm.LogMessage(I18N.ResStringFormatted("strImportCQChanged", CQFieldID, CustomFieldName, tmpCQFieldValue, CQValue), True)
        Return Nothing

IMPORTNOCHANGE:
        frm.LogMessage(I18N.ResStringFormatted("strImportFieldHasNotChanged", CQFieldID), True)
        Return Nothing

    End Function

    ''' <summary>
    ''' Writes only to the in-memory CQ entity and flags the task through CQChanged. Checksum is
    ''' left as it is.
    ''' </summary>
    Public Function PushToCQ(ByVal frm As frmProgress)

        Dim CustomFieldName As String
        Dim tmpMSPFieldValue As String
        Dim tmpCQFieldValue As String

        ' Description: Exports an MS Project field to CQ based on the current proxy
        ' settings
        '
        ' Input: reference to progress form
        '
        ' Return: none

        ' Retrieve MSP value of field through task proxy
        tmpMSPFieldValue = MSPValue

        ' Check for truncation of task name if we are dealing with the task name field
        If MSPFieldID = PjField.pjTaskName Then
            ' Task names over 125 characters are cut before comparing and sending. For example, a
            ' 130-character name goes to CQ as its first 125 characters, with a warning on every
            ' export.
            If Len(tmpMSPFieldValue) > 125 Then
                frm.LogMessage(I18N.ResString("errTaskNameTooLong"), True)
                tmpMSPFieldValue = Left(tmpMSPFieldValue, 125)
            End If
        End If

        ' If we are dealing with a date, attempt to convert it to the proper
        ' CQ format.  If no conversion is possible, use an empty string.
        ' Dates are stored internally as yyyy-MM-dd HH:mm:ss in the CQ database.
        If mvarDataType = vbDate Then
            ' Nothing and "" both become "", so an empty Project date clears the CQ field whenever
            ' CQ holds a value.
            If tmpMSPFieldValue Is Nothing = True Or tmpMSPFieldValue = "" Then
                tmpMSPFieldValue = ""
            Else
                On Error GoTo DATECONVERSIONERROR
                tmpMSPFieldValue = Format(CDate(tmpMSPFieldValue), "yyyy-MM-dd HH:mm:ss")
                GoTo DATECONVERTED
DATECONVERSIONERROR:
                ' Text that CDate rejects is also sent as "", so it too blanks the CQ field.
                tmpMSPFieldValue = ""
            End If
        End If

' The comparison below is on the converted text, so a CQ date stored in another layout counts as a
' change and is overwritten.
DATECONVERTED:
        On Error GoTo 0
        ' Check if we are dealing with a custom name
        CustomFieldName = Me.ProjectProxy.Project.Application.CustomFieldGetName(MSPFieldID)
        If CustomFieldName = "" Then
            CustomFieldName = mvarProjectProxy.GetFieldName(MSPFieldID)
        End If

        ' Check if there is any change in value
        If CQValue <> tmpMSPFieldValue Then
            ' Save current CQ value for output message
            tmpCQFieldValue = CQValue

            ' Set current CQ field value to the new MSP field value
            mvarCQFieldValue = tmpMSPFieldValue

            ' Set the value in the actual CQ entity
            mvarTaskProxy.Entity.SetFieldValue(CQFieldID, tmpMSPFieldValue)

            ' Let the user know that the CQ field changed both where, and from what to what
            frm.LogMessage(I18N.ResStringFormatted("strExportMSPChanged", CustomFieldName, tmpCQFieldValue, tmpMSPFieldValue, CQFieldID), True)

            ' Set changed so that the task data will be saved out
            mvarTaskProxy.CQChanged = True

        Else
            frm.LogMessage(I18N.ResStringFormatted("strExportFieldHasNotChanged", CustomFieldName), True)
        End If

    End Function 'PushToCQ

    ''' <summary>
    ''' Returns False only when the user leaves Skip selected in the dialog. Conflicts with
    ''' Precedence 1 or 2 never prompt.
    ''' </summary>
    Public Function Synchronize(ByVal frm As frmProgress) As Boolean
        If BothChanged() Then
            If Precedence = enumPrecedence.AskUserPrecedence Then
                ' One modal dialog is shown for each conflicting field.
                Using CRForm As New frmConflictResolution(Me)
                    CRForm.ShowDialog()
                    If CRForm.rbtnCQ.Checked Then
                        PullFromCQ(frm)
                    ElseIf CRForm.rbtnMSP.Checked Then
                        PushToCQ(frm)
                    Else
                        Return False
                    End If
                End Using
            ElseIf Precedence = enumPrecedence.CQPrecedence Then
                PullFromCQ(frm)
            ElseIf Precedence = enumPrecedence.MSPPrecedence Then
                PushToCQ(frm)
            End If
            Return True
        ElseIf CQChanged() Then
            PullFromCQ(frm)
            Return True
        ElseIf MSPChanged() Then
            PushToCQ(frm)
            Return True
        Else
            Dim strCustomFieldName As String
            strCustomFieldName = mvarProjectProxy.Project.Application.CustomFieldGetName(mvarMSPFieldID)
            If strCustomFieldName = "" Then
                strCustomFieldName = mvarProjectProxy.GetFieldName(mvarMSPFieldID)
            End If
            frm.LogMessage(I18N.ResStringFormatted("strSynchronizeFieldHasNotChanged", mvarCQFieldID, strCustomFieldName), True)
            Return True
        End If
    End Function

    Public Function BothChanged() As Boolean
        BothChanged = MSPChanged() And CQChanged()
    End Function

    Public Function MSPChanged() As Boolean
        If MSPChecksum = mvarChecksum Then
            Return False
        Else
            Return True
        End If
    End Function 'MSPChanged

    Public Function CQChanged() As Boolean
        If CQChecksum = mvarChecksum Then
            Return False
        Else
            Return True
        End If
    End Function 'CQChanged

    Private mvarTaskProxy As New TaskProxy
    Private mvarMSPFieldID As PjField
    Private mvarCQFieldID As String
    Private mvarCQFieldValue As String
    Private mvarDataType As Microsoft.VisualBasic.VariantType
    Private mvarProjectProxy As ProjectProxy
    Private mvarChecksum As Integer
    ''' <summary>
    ''' A new proxy lets CQ win conflicts without asking.
    ''' </summary>
    Private mvarPrecedence As Integer = enumPrecedence.CQPrecedence

End Class 'FieldProxy

''' <summary>
''' Plain holder for one mapping row. Unlike FieldProxy.Precedence, its Precedence is stored without
''' clamping.
''' </summary>
Public Class FieldMapping
    Public Sub New(ByVal CQRecordType As String, _
            ByVal MSPField As Integer, _
            ByVal CQField As String, _
            ByVal Precedence As Integer, _
            ByVal DataType As Integer)
        mvarCQRecordType = CQRecordType
        mvarMSPField = MSPField
        mvarCQField = CQField
        mvarPrecedence = Precedence
        mvarDataType = DataType
    End Sub

    Public Property CQRecordType() As String
        Get
            CQRecordType = mvarCQRecordType
        End Get
        Set(ByVal Value As String)
            mvarCQRecordType = Value
        End Set
    End Property

    Public Property MSPField() As Integer
        Get
            MSPField = mvarMSPField
        End Get
        Set(ByVal Value As Integer)
            mvarMSPField = Value
        End Set
    End Property

    Public Property CQField() As String
        Get
            CQField = mvarCQField
        End Get
        Set(ByVal Value As String)
            mvarCQField = Value
        End Set
    End Property

    Public Property Precedence() As Integer
        Get
            Precedence = mvarPrecedence
        End Get
        Set(ByVal Value As Integer)
            mvarPrecedence = Value
        End Set
    End Property

    Public Property DataType() As Integer
        Get
            DataType = mvarDataType
        End Get
        Set(ByVal Value As Integer)
            mvarDataType = Value
        End Set
    End Property

    Private mvarCQRecordType As String
    Private mvarMSPField As Integer
    Private mvarCQField As String
    Private mvarPrecedence As Integer
    Private mvarDataType As Integer
End Class 'FieldMapping

''' <summary>
''' Who wins a conflict on a mapped field: ask the user, ClearQuest, or Project.
''' </summary>
Public Enum enumPrecedence
    AskUserPrecedence = 0
    CQPrecedence = 1
    MSPPrecedence = 2
End Enum
