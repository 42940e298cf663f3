' Keeps the ClearQuest link settings of one Microsoft Project project in memory and in the
' project's custom document properties, and opens the ClearQuest session the project is linked to.
' Assigning Project runs ReadProperties, which loads the format version, the login data, the five
' link field ids, the cached record types, the task field mappings and the parent-child setting,
' then connects when HasLinkData holds. WriteProperties and RecordLinkData write the same set
' back. Field mappings live in a hashtable keyed "rectype.cqfield", and AddTaskFieldMapping keeps
' two ordered lists of MSP field ids in step with it. The other methods use the session and the
' mappings to find linked tasks, offer fields that can be mapped on each side, keep MSP resources
' and value lists in line with ClearQuest, and rebuild the task outline from recorded parent ids.
Option Explicit On
Imports System.Windows.Forms

Public Class ProjectProxy


    ' The currently active project
    Private mvarProject As MSProject.Project
    ''' <summary>
    ''' Read as 0 when the property is absent, then raised to 1 by ReadProperties.
    ''' ValidateFileFormatVersion treats any value above 1 as current, and ConvertFileFormat sets it
    ''' to CURRENT_FILE_FORMAT_VERSION.
    ''' </summary>
    Private mvarFileFormatVersion As Integer

    ''' <summary>
    ''' Both come from the custom properties at load time. A successful ConnectToClearQuest
    ''' overwrites them with the caller id it was given and the database the session actually
    ''' opened, which differs when the user accepts another database in ValidateDBName.
    ''' </summary>
    Private mvarCQCallerID As String
    Private mvarCQDatabaseName As String

    ''' <summary>
    ''' These five hold MSP task field ids, not values: the entity id, the record type and the
    ''' packed data of each task live in the custom fields they name. Zero means unset, and
    ''' HasLinkData, ValidateFileFormatVersion and MSPTaskFieldIsMappable all rely on that.
    ''' </summary>
    Private mvarTaskCQDataField As Integer
    Private mvarTaskCQDataField2 As Integer
    Private mvarTaskCQDataField3 As Integer
    Private mvarTaskCQEntityDefField As Integer
    Private mvarTaskCQEntityIDField As Integer

    ''' <summary>
    ''' Record type names. Additions made by this class go through AddCQRecordType, which skips
    ''' names already present. The list is persisted space-separated under PROJ_CQ_RECORD_TYPES and
    ''' is the default set for CreateDefaultTaskFieldMappings.
    ''' </summary>
    Private mvarCQRecordTypes As New ArrayList
    ''' <summary>
    ''' FieldMapping objects keyed by "rectype.cqfield", for example "Defect.Headline".
    ''' AddTaskFieldMapping refuses a second mapping of the same CQ field within one record type, so
    ''' its Hashtable.Add never meets a duplicate key.
    ''' </summary>
    Private mvarTaskFieldMappings As New Hashtable
    ''' <summary>
    ''' MSP field ids in display order. AddTaskFieldMapping appends a non-default id only when it is
    ''' absent, and the eleven default ids arrive as one block from AppendDefaultFieldSequence.
    ''' Removing a mapping leaves its id here.
    ''' </summary>
    Private mvarTaskFieldMappingSequence As New ArrayList
    ''' <summary>
    ''' The eleven default MSP field ids in the order AppendDefaultFieldSequence adds them. That
    ''' method copies its first eleven entries onto the mapping sequence.
    ''' </summary>
    Private mvarDefaultFieldSequence As New ArrayList
    ''' <summary>
    ''' The field name and the flag are persisted together in one property, "field,1" or "field,0",
    ''' by WriteParentChildMappings and parsed back by ReadParentChildMappings.
    ''' </summary>
    Private mvarCQParentReferenceField As String
    Private mvarParentChildMappingEnabled As Boolean

    ''' <summary>
    ''' Maps a child record id to its parent record id. SetCQParent fills it and
    ''' ApplyParentChildRelationships walks it. No method of this class clears it, so entries stay
    ''' for the life of the proxy.
    ''' </summary>
    Private mvarCQParents As New hashtable

    ''' <summary>
    ''' Two views of one session: mvarSession is the OAdSession of mvarCQSession, cast to the OLE
    ''' server type. Both are set together, only at the end of a successful ConnectToClearQuest.
    ''' Connected and the query methods test mvarSession.
    ''' </summary>
    Private mvarSession As ClearQuestOleServer.Session
    Private mvarCQSession As CCINTSVRLib.CQSession
    ''' <summary>
    ''' Only stored and returned by the CreateAllResources property in this class. It starts as
    ''' False.
    ''' </summary>
    Private mvarCreateAllResources As Boolean = False

    Public EntityTypesToComplete As New Hashtable


    ''' <summary>
    ''' Leaves Project unset. No properties are read and no connection is made until Project is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        ' default constructor
    End Sub

    ''' <summary>
    ''' Goes through the Project setter rather than the field, so the properties are read and the
    ''' automatic connection is tried during construction.
    ''' </summary>
    Public Sub New(ByVal proj As MSProject.Project)
        Me.Project = proj
    End Sub

    ''' <summary>
    ''' Assigning a project reloads every setting from its custom properties, then connects only
    ''' when HasLinkData finds all seven link settings present. A connection that fails leaves the
    ''' proxy loaded but with no session.
    ''' </summary>
    Public Property Project() As MSProject.Project
        Get
            Return mvarProject
        End Get
        Set(ByVal Value As MSProject.Project)
            mvarProject = Value
            If Not mvarProject Is Nothing Then
                ' The read must come first: HasLinkData tests the values it loads, and the
                ' connection uses the caller id and database name it reads.
                ReadProperties()
                ' 3.0s design change: connect to CQ backend automatically now
                If Me.HasLinkData Then
                    Me.ConnectToClearQuest(mvarCQCallerID, mvarCQDatabaseName)
                End If

            Else
                ' Raises a runtime error for a Nothing project. By this point the field has
                ' already been set to Nothing.
                Error 424
            End If
        End Set
    End Property


    ''' <summary>
    ''' Set only by ReadProperties, ConnectToClearQuest and RecordLinkData, so it holds either the
    ''' name last read from the project or the database of the last successful connection.
    ''' </summary>
    Public ReadOnly Property CQDatabaseName() As String
        Get
            CQDatabaseName = mvarCQDatabaseName
        End Get
    End Property

    Public ReadOnly Property CQCallerID() As String
        Get
            CQCallerID = mvarCQCallerID
        End Get
    End Property

    ''' <summary>
    ''' Nothing until a ConnectToClearQuest call succeeds. No method of this class clears it
    ''' afterwards.
    ''' </summary>
    Public ReadOnly Property CQSession() As CCINTSVRLib.CQSession
        Get
            Return mvarCQSession
        End Get
    End Property


    Public ReadOnly Property Session() As ClearQuestOleServer.Session
        Get
            Return mvarSession
        End Get
    End Property

    ''' <summary>
    ''' The setters of the link field ids change memory only. WriteProperties or RecordLinkData must
    ''' run for the new ids to reach the project file.
    ''' </summary>
    Public Property TaskCQDataField() As Integer
        Get
            TaskCQDataField = mvarTaskCQDataField
        End Get
        Set(ByVal Value As Integer)
            mvarTaskCQDataField = Value
        End Set
    End Property

    Public Property TaskCQDataField2() As Integer
        Get
            TaskCQDataField2 = mvarTaskCQDataField2
        End Get
        Set(ByVal Value As Integer)
            mvarTaskCQDataField2 = Value
        End Set
    End Property

    Public Property TaskCQDataField3() As Integer
        Get
            TaskCQDataField3 = mvarTaskCQDataField3
        End Get
        Set(ByVal Value As Integer)
            mvarTaskCQDataField3 = Value
        End Set
    End Property


    Public Property TaskCQEntityDefField() As Integer
        Get
            TaskCQEntityDefField = mvarTaskCQEntityDefField
        End Get
        Set(ByVal Value As Integer)
            mvarTaskCQEntityDefField = Value
        End Set
    End Property

    Public Property TaskCQEntityIDField() As Integer
        Get
            TaskCQEntityIDField = mvarTaskCQEntityIDField
        End Get
        Set(ByVal Value As Integer)
            mvarTaskCQEntityIDField = Value
        End Set
    End Property

    Public Property CreateAllResources() As Boolean
        Get
            Return Me.mvarCreateAllResources
        End Get
        Set(ByVal Value As Boolean)
            Me.mvarCreateAllResources = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live hashtable. Entries a caller adds or removes directly bypass the duplicate
    ''' checks and the sequence bookkeeping of AddTaskFieldMapping.
    ''' </summary>
    Public ReadOnly Property TaskFieldMappings() As Hashtable
        Get
            TaskFieldMappings = mvarTaskFieldMappings
        End Get
    End Property

    ''' <summary>
    ''' Persisted only by WriteProperties or WriteParentChildMappings. ApplyParentChildRelationships
    ''' does nothing while it is False.
    ''' </summary>
    Public Property ParentChildMappingEnabled() As Boolean
        Get
            ParentChildMappingEnabled = mvarParentChildMappingEnabled
        End Get
        Set(ByVal Value As Boolean)
            mvarParentChildMappingEnabled = Value
        End Set
    End Property

    Public Property CQParentReferenceField() As String
        Get
            CQParentReferenceField = mvarCQParentReferenceField
        End Get
        Set(ByVal Value As String)
            mvarCQParentReferenceField = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting a value above 1 makes ValidateFileFormatVersion pass without offering a conversion.
    ''' </summary>
    Public Property FileFormatVersion() As Integer
        Get
            Return mvarFileFormatVersion
        End Get
        Set(ByVal Value As Integer)
            mvarFileFormatVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' The live list. AppendDefaultFieldSequence appends to it through this property.
    ''' </summary>
    Public ReadOnly Property TaskFieldMappingSequence() As ArrayList
        Get
            Return mvarTaskFieldMappingSequence
        End Get
    End Property
    Public ReadOnly Property DefaultFieldSequence() As ArrayList
        Get
            Return mvarDefaultFieldSequence
        End Get
    End Property

    ' Publicly available collection of CQ record types
    Public ReadOnly Property CQRecordTypes() As ArrayList
        Get
            ' The live list. ClearCQRecordTypes swaps in a new list, so a reference taken here
            ' before that call no longer reflects the cache.
            Return Me.mvarCQRecordTypes
        End Get
    End Property


#Region "Properties/methods for active CQ session"
    ''' <summary>
    ''' The steps run in a fixed order, and each can end the attempt with False: the file format
    ''' check, which may offer a conversion, then the server connection, the login, the code page
    ''' check and the database check. The fields are written only after every check passes, so a
    ''' failed attempt keeps any earlier session. A session that comes back Nothing, or any runtime
    ''' error, ends at err with the connect-failure message.
    ''' </summary>
    Public Function ConnectToClearQuest(ByVal CallerID As String, ByVal Database As String) As Boolean
        On Error GoTo err

        ' Runs before any contact with the server, so a version 1 file with link data is converted
        ' or refused before a login can start.
        If Not ValidateFileFormatVersion() Then
            Return False
        End If
        ' A server connection that comes back Nothing ends the attempt quietly, without the err
        ' message.
        Dim cqApp As CCINTSVRLib.CQApplication = ClearQuestInterface.ConnectToClearQuestServer
        If cqApp Is Nothing Then Return False
        Dim cqsess As CCINTSVRLib.CQSession = cqApp.GetSession(CallerID, , , Database, , , , )
        If cqsess Is Nothing Then
            GoTo err
        End If

        ' A non-empty ratl:codePageMismatch session value is treated as a code page mismatch. The
        ' server connection is dropped through ClearQuestInterface and the session is discarded.
        If cqsess.OAdSession.NameValue("ratl:codePageMismatch") <> "" Then
            MsgBox(I18N.ResString("errCodePageMismatch"))
            ClearQuestInterface.DisconnectFromClearQuestServer()
            cqsess = Nothing
            Return False
        End If

        ' Checks against the name the caller asked for. When the Project setter connects, that is
        ' the name read from the project.
        If Not ValidateDBName(cqsess, Database) Then
            cqsess = Nothing
            Return False
        End If

        mvarCQSession = cqsess
        mvarSession = CType(cqsess.OAdSession, ClearQuestOleServer.Session)
        mvarCQCallerID = CallerID
        ' The stored name comes from the session, not from the Database argument. When the user
        ' accepts another database in ValidateDBName, that database is the one the next
        ' WriteProperties saves.
        mvarCQDatabaseName = mvarSession.GetSessionDatabase.GetDatabaseName

        Return True

err:
        MsgBox(I18N.ResString("errUnableToConnect"), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, I18N.ResString("strAppName"))
        Return False

    End Function


    ' Make sure that cqsess's DB is the same as that given, which
    ' came from the MSP custom properties.  This will typically be the case,
    ' but they could have, through a GetSession dialog, logged into a different
    ' db than the one we're expecting.
    Private Function ValidateDBName(ByVal cqsess As CCINTSVRLib.CQSession, ByVal ExpectedDatabase As String) As Boolean
        ' Returns True when the names match, when no name was expected, or when the user answers
        ' Yes to carry on with the other database. Only a No answer fails. Example: expected "A",
        ' session on "B": a prompt appears, Yes gives True and No gives False.
        Dim cqdbdesc As ClearQuestOleServer.OAdDBDescription
        Dim cqsession As ClearQuestOleServer.Session = CType(cqsess.OAdSession, ClearQuestOleServer.Session)
        cqdbdesc = CType(cqsession.GetSessionDatabase, ClearQuestOleServer.OAdDBDescription)
        ' An empty database name indicates that we shouldn't bother to do this check
        If (cqdbdesc.GetDatabaseName <> ExpectedDatabase) And ExpectedDatabase <> "" Then
            If MsgBox(I18N.ResStringFormatted("errWrongDatabase", ExpectedDatabase, cqdbdesc.GetDatabaseName), MsgBoxStyle.YesNo, I18N.ResString("strAppName")) = MsgBoxResult.Yes Then
                Return True
            End If
            Return False
        End If
        Return True

    End Function


    ''' <summary>
    ''' Decides whether link data may be used. Version 2 or higher passes. A version 1 file passes
    ''' only if none of the seven link settings is set, whereas HasLinkData needs all seven set.
    ''' Example: a version 1 file with only the entity id field set counts as linked here and brings
    ''' up the conversion prompt. After the dialog, True comes back only when it reports
    ''' ConvertedSuccessfully. A No answer or a failed conversion gives False.
    ''' </summary>
    Public Function ValidateFileFormatVersion() As Boolean

        Dim r As MsgBoxResult

        ' No problem if file format version is correct one
        If mvarFileFormatVersion > 1 Then Return True

        ' No problem if file isn't linked at all
        If Not (mvarTaskCQDataField <> 0 Or mvarTaskCQDataField2 <> 0 Or mvarTaskCQDataField3 <> 0 Or _
                mvarTaskCQEntityDefField <> 0 Or mvarTaskCQEntityIDField <> 0 Or _
                mvarCQCallerID <> Nothing Or mvarCQDatabaseName <> Nothing) Then Return True


        ' If file has link data in it but is at version 1, we need to
        ' offer to convert.
        r = MsgBox(I18N.ResString("strFileFormatIncorrect"), MsgBoxStyle.YesNo, I18N.ResString("strAppName"))
        If r = MsgBoxResult.Yes Then
            ' The dialog gets this proxy. The outcome is read from its ConvertedSuccessfully flag
            ' after the modal ShowDialog returns.
            Dim dlg As New frmConvertFileFormat(Me)
            dlg.ShowDialog()
            If dlg.ConvertedSuccessfully Then
                Return True
            End If
        End If
        ' Linked data but user doesn't want it converted
        Return False


    End Function

    ''' <summary>
    ''' Shows only whether ConnectToClearQuest stored a session. Nothing here checks that the
    ''' session still works or that it belongs to this project's database.
    ''' </summary>
    Public Function Connected() As Boolean
        Connected = (Session IsNot Nothing)
    End Function


    ' true if there is any link info for the project
    ' If this function returns true, it does not indicate that we are
    ' connected to a cq session for which this project is linked; it only
    ' tells us that there IS link info in this project.
    Public Function HasLinkData() As Boolean
        ' All seven settings must be present: five nonzero field ids, plus a caller id and a
        ' database name that are not empty. A String compared with Nothing is compared as empty. A
        ' project with only some of them set counts as unlinked here, so the Project setter does
        ' not connect it.
        If mvarTaskCQDataField <> 0 And mvarTaskCQDataField2 <> 0 And mvarTaskCQDataField3 <> 0 And _
                mvarTaskCQEntityDefField <> 0 And mvarTaskCQEntityIDField <> 0 And _
                mvarCQCallerID <> Nothing And mvarCQDatabaseName <> Nothing Then
            HasLinkData = True
        Else
            HasLinkData = False
        End If
    End Function


#End Region

    'Load all our custom property values
    Public Function ReadProperties()
        ' Reads into the existing collections without clearing them. Reading twice into one proxy
        ' adds only record types that are new, and offers each mapping again to
        ' AddTaskFieldMapping, which skips those already present.
        mvarFileFormatVersion = GetCustomInteger(PROJ_FILE_FORMAT_VERSION)
        mvarCQCallerID = GetCustomString(PROJ_CALLER_ID)
        mvarCQDatabaseName = GetCustomString(PROJ_DATABASE_NAME)

        ' Task fields
        mvarTaskCQDataField = GetCustomInteger(PROJ_TASK_DATA)
        mvarTaskCQDataField2 = GetCustomInteger(PROJ_TASK_DATA2)
        mvarTaskCQDataField3 = GetCustomInteger(PROJ_TASK_DATA3)
        mvarTaskCQEntityDefField = GetCustomInteger(PROJ_TASK_TYPE)
        mvarTaskCQEntityIDField = GetCustomInteger(PROJ_TASK_ID)

        ' If not set, file is at initial version level
        If mvarFileFormatVersion < 2 Then mvarFileFormatVersion = 1

        ' Record types are read before the mappings. Each mapping entry carries its own record
        ' type, so ReadTaskFieldMappings does not depend on this list.
        ReadCQRecordTypes()
        ReadTaskFieldMappings()
        ReadParentChildMappings()

    End Function

    ''' <summary>
    ''' Example: "parent_ref,1" gives field "parent_ref" with mapping enabled, and "parent_ref,0"
    ''' gives it disabled. The field is the text before the first comma, and the flag is the last
    ''' character of the whole value, so anything other than a final "1" disables mapping. A missing
    ''' property, or one with no comma, gives an empty field with mapping disabled.
    ''' </summary>
    Public Function ReadParentChildMappings()
        Dim cqparentref As String
        Dim enabled As String
        Dim str As String = GetCustomString(PROJ_PARENT_CHILD_MAPPING)
        Dim firstcomma As Integer = InStr(1, str, ",", CompareMethod.Text)
        If firstcomma < 1 Then
            cqparentref = ""
            enabled = "0"
        Else
            cqparentref = Left(str, firstcomma - 1)
            enabled = Right(str, 1)
        End If


        CQParentReferenceField = cqparentref

        If enabled = "1" Then
            ParentChildMappingEnabled = True
        Else
            ParentChildMappingEnabled = False
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the mappings from the value WriteTaskFieldMappings writes. The base property and
    ''' its continuations (TaskFieldMapping2, TaskFieldMapping3 and so on) are read in order and
    ''' joined until the first missing one, then split on spaces. Each entry goes through
    ''' AddTaskFieldMapping, so duplicates are dropped and the sequence lists are updated as if the
    ''' mappings had been added by hand.
    ''' </summary>
    Public Function ReadTaskFieldMappings()
        ' Get mappings from CQ fields to MSP fields.
        Dim str As String
        str = GetCustomString(PROJ_TASK_FIELD_MAPPING)
        ' Append any continuation lines
        Dim linenum As Integer = 2
        Dim done As Boolean = False
        Do Until done
            ' A missing property comes back from GetCustomString as Nothing, which ends the loop.
            ' A property with an empty value also reads as Nothing, so the chain stops at the
            ' first gap either way.
            Dim line As String = GetCustomString(PROJ_TASK_FIELD_MAPPING & CStr(linenum))
            If line Is Nothing Then
                done = True
            Else
                str = str & line
            End If
            linenum = linenum + 1
        Loop
        If str <> Nothing Then
            ' Now, parse the data into the TaskFieldMappings as FieldMapping objects.
            ' Entries are separated by spaces and have this structure:
            '   cqrec.cqfield=mspfield,master,dtype
            ' dtype values are 1=text, 20=list, 3=number, 4=date
            Dim start As Integer = 1
            Dim entirevalue As String
            Dim done2 As Boolean = False

            On Error GoTo nextentry
            Do Until done2
                ' InStr returns 0 when no space follows, and 0 equals Nothing for an Integer, so
                ' the last entry runs to the end of the string and ends the loop. Example:
                ' "Defect.Headline=188743694,1,1 Defect.am_planned_work=188743680,1,1" starts at 1
                ' with its first space at 30, so the first entry is characters 1 to 29.
                Dim nextspace As Integer = InStr(start + 1, str, " ")
                If nextspace = Nothing Then
                    nextspace = str.Length + 1
                    done2 = True
                End If

                ' start is reused below as a position inside the entry. The start of the next
                ' entry is rebuilt from nextspace at nextentry.
                Dim substr As String = Mid$(str, start, nextspace - start)
                start = InStr(1, substr, "=")
                ' Do we need to validate for punctuation in cq field string?
                Dim cqfield As String = Mid$(substr, 1, start - 1)
                entirevalue = Mid$(substr, start + 1)

                start = InStr(1, entirevalue, ",")
                ' Continuing the example: "=" at 16 gives cqfield "Defect.Headline" and the rest
                ' "188743694,1,1". The first comma gives mspfield 188743694, and the second splits
                ' master 1 from dtype 1.
                Dim mspfield As Integer = CInt(Mid$(entirevalue, 1, start - 1))
                Dim dataremainder As String = Mid$(entirevalue, start + 1)
                start = InStr(1, dataremainder, ",", CompareMethod.Text)
                Dim master As Integer = CInt(Mid$(dataremainder, 1, start - 1))
                Dim dtype As Integer = CInt(Mid$(dataremainder, start + 1))

                ' The record type is the text before the first dot and the field is the text after
                ' it: "Defect.Headline" gives "Defect" and "Headline". An entry with no "=", comma
                ' or dot produces a negative length or non-numeric text, raises an error and jumps
                ' to nextentry, so only that entry is skipped.
                Dim rectype As String = Left(cqfield, InStr(1, cqfield, ".") - 1)
                Dim cqfieldbase As String = Right(cqfield, cqfield.Length - InStr(1, cqfield, "."))


                ' mspfield compared with Nothing means nonzero, and cqfield compared with Nothing
                ' means not empty.
                If cqfield <> Nothing And mspfield <> Nothing Then
                    AddTaskFieldMapping(rectype, cqfieldbase, mspfield, master, dtype)
                End If

' Reached both after a good entry and after a parse error. Resetting the error state here lets the
' handler take a later bad entry as well.
nextentry:
                On Error GoTo -1
                start = nextspace + 1
            Loop
        End If

    End Function

    ''' <summary>
    ''' Writes the same settings ReadProperties reads, in the same order. Each SetCustomProperty
    ''' call replaces its property, and the two list writers also delete leftover continuation
    ''' properties.
    ''' </summary>
    Public Function WriteProperties()
        ' Integer settings become number properties and strings become text properties.
        ' SetCustomProperty deletes the old property first and adds nothing for any other type, so
        ' a caller id or database name that is Nothing leaves that property absent.
        SetCustomProperty(PROJ_FILE_FORMAT_VERSION, mvarFileFormatVersion)
        SetCustomProperty(PROJ_CALLER_ID, mvarCQCallerID)
        SetCustomProperty(PROJ_DATABASE_NAME, mvarCQDatabaseName)

        SetCustomProperty(PROJ_TASK_DATA, mvarTaskCQDataField)
        SetCustomProperty(PROJ_TASK_DATA2, mvarTaskCQDataField2)
        SetCustomProperty(PROJ_TASK_DATA3, mvarTaskCQDataField3)
        SetCustomProperty(PROJ_TASK_TYPE, mvarTaskCQEntityDefField)
        SetCustomProperty(PROJ_TASK_ID, mvarTaskCQEntityIDField)

        WriteCQRecordTypes()

        WriteTaskFieldMappings()
        WriteParentChildMappings()

    End Function

    ' Write the parent-child field mapping
    Public Function WriteParentChildMappings()
        ' Example: field "parent_ref" with mapping enabled is written as "parent_ref,1". An empty
        ' field with mapping disabled is written as ",0", which ReadParentChildMappings reads back
        ' as an empty field with mapping disabled.
        Dim str As String = mvarCQParentReferenceField
        If ParentChildMappingEnabled Then
            str = str & ",1"
        Else
            str = str & ",0"
        End If
        SetCustomProperty(PROJ_PARENT_CHILD_MAPPING, str)

    End Function


    ''' <summary>
    ''' Writes each FieldMapping as "rectype.cqfield=mspfield,precedence,datatype", space-separated,
    ''' in hashtable enumeration order. That order is not the display order kept in the sequence
    ''' lists. ReadTaskFieldMappings parses exactly this shape, so the parts and separators must
    ''' change together.
    ''' </summary>
    Public Function WriteTaskFieldMappings()
        ' The written syntax is a space-separated list of
        '   cqrec.cqfield=mspfield,master,dtype
        Dim entries As IDictionaryEnumerator = mvarTaskFieldMappings.GetEnumerator
        Dim str As String = ""
        ' The first entry gets no leading space, so the value never starts with a separator. With
        ' no mappings, str stays empty; it is written as an empty property, which reads back as
        ' Nothing and so as no mappings.
        If entries.MoveNext() Then
            str = entries.Value.CQRecordType & "." & entries.Value.CQField & "=" & entries.Value.MSPField & "," & entries.Value.Precedence & "," & entries.Value.DataType
        End If
        Do While entries.MoveNext
            str = str & " " & entries.Value.CQRecordType & "." & entries.Value.CQField & "=" & entries.Value.MSPField & "," & entries.Value.Precedence & "," & entries.Value.DataType
        Loop


        ' Now, write str out to MSP custom properties
        ' MSP has a character limit on each custom property value... 255
        ' So we'll have to split across multiple custom properties.

        Dim line As Integer = 2


        ' A value of up to 255 characters fits in the base property. Example of a longer one: for
        ' 600 characters the base gets characters 1 to 255, TaskFieldMapping2 gets 256 to 510 and
        ' TaskFieldMapping3 gets 511 to 600. The next piece is empty, so the loop stops with line
        ' at 5, and the decrement leaves 4.
        If str.Length <= 255 Then
            SetCustomProperty(PROJ_TASK_FIELD_MAPPING, str)
        Else
            ' Write all lines until there are no more lines left.
            Dim done As Boolean = False
            SetCustomProperty(PROJ_TASK_FIELD_MAPPING, Left(str, 255))
            Do Until done
                Dim substr As String = Mid$(str, 255 * (line - 1) + 1, 255)
                If substr Is "" Then
                    done = True
                Else
                    SetCustomProperty(PROJ_TASK_FIELD_MAPPING & CStr(line), substr)
                End If
                line = line + 1
            Loop
            ' line now names the first numbered property not written in this pass: 2 for a short
            ' value, 4 in the example. The deletion that follows removes pieces left from an
            ' earlier, longer value, which ReadTaskFieldMappings would otherwise append.
            line = line - 1
        End If
        'Finally delete all subsequent lines, if any
        DeleteCustomProperties(PROJ_TASK_FIELD_MAPPING, line)

    End Function

    ' Deletes the continuation properties propname & line, propname & line + 1, and so on, up to the
    ' first one that does not exist.
    Private Function DeleteCustomProperties(ByVal propname As String, ByVal line As Integer)
        ' The loop has no exit condition of its own. Indexing a missing property raises the error
        ' that ends it, so a name past a gap in the numbering is never reached, just as in the
        ' readers.
        On Error GoTo nomorelines
        Dim props As Object
        props = mvarProject.CustomDocumentProperties
        Do  ' Until an error occurs
            props(propname & line).Delete()
            line = line + 1
        Loop
nomorelines:
    End Function


    ' Store the link settings in the project.
    Public Sub RecordLinkData(ByVal taskCQID As Long, ByVal taskCQType As Long, ByVal taskCQData As Long, ByVal taskCQData2 As Long, ByVal taskCQData3 As Long, ByVal CallerID As String, ByVal Database As String)
        ' Stores the five field ids and the login settings, then writes every setting, not only
        ' these. The current record types, mappings and parent-child setting are therefore
        ' persisted too. The Long arguments are stored in Integer fields.
        mvarTaskCQEntityIDField = taskCQID
        mvarTaskCQEntityDefField = taskCQType
        mvarTaskCQDataField = taskCQData
        mvarTaskCQDataField2 = taskCQData2
        mvarTaskCQDataField3 = taskCQData3
        mvarCQCallerID = CallerID
        mvarCQDatabaseName = Database
        WriteProperties()
    End Sub


#Region "Property access methods for both generic and particular MSP custom document props"

    ' Generic function to access a custom property by name
    Private Function GetCustomProperty(ByVal propname As String) As String
        ' Walk the custom properties until the name matches; a missing
        ' property raises an error and yields Nothing.
        On Error GoTo err
        ' A property whose value has zero length also falls through to err and returns Nothing, so
        ' callers cannot tell an empty property from a missing one. name starts as Nothing, which
        ' the loop condition treats as different from any non-empty propname.
        Dim i As Integer
        Dim props As Object
        props = mvarProject.CustomDocumentProperties
        Dim prop As Object
        Dim name As String
        i = 1
        Do While name <> propname
            prop = props.item(i)
            name = prop.Name
            i = i + 1
        Loop
        Dim res As Object = prop.Value
        If Len(res) Then Return CStr(res)
err:
        Return Nothing
    End Function

    ' Generic function to set a custom doc property.
    Private Function SetCustomProperty(ByVal propname As String, ByVal value As Object)
        ' props is fetched before the Delete that may fail, so it is still set after the jump to
        ' dne. Deleting first and then adding is how a value of a different type replaces the old
        ' one. Only String and Integer values are added; a Long, a Nothing or any other type
        ' leaves the name deleted with nothing in its place.
        On Error GoTo dne   ' Does Not Exist error
        Dim props As Object
        props = mvarProject.CustomDocumentProperties
        ' Delete existing like-named prop
        props.item(propname).Delete()
dne:
        ' Create new prop
        On Error GoTo 0
        If VarType(value) = VariantType.String Then
            props.Add(propname, False, Office.MsoDocProperties.msoPropertyTypeString, value)
        ElseIf VarType(value) = VariantType.Integer Then
            props.Add(propname, False, Office.MsoDocProperties.msoPropertyTypeNumber, value)

        End If
    End Function

    ''' <summary>
    ''' Returns the text only when GetCustomProperty produced a String. Missing and empty properties
    ''' give Nothing, which the continuation loops use as their stop signal.
    ''' </summary>
    Private Function GetCustomString(ByVal propname As String) As String
        Dim val As Object
        val = GetCustomProperty(propname)
        If VarType(val) = VariantType.String Then
            Return val
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' The text is converted with CInt before the type test, so the test sees an Integer, and the
    ''' value is returned widened to Long.
    ''' </summary>
    Private Function GetCustomInteger(ByVal propname As String) As Long
        Dim val As Object
        val = CInt(GetCustomProperty(propname))
        If VarType(val) = VariantType.Integer Then
            Return val
        End If
        Return 0
    End Function


#End Region

    ''' <summary>
    ''' Adds one mapping and keeps the sequence lists in step. It returns False and adds nothing
    ''' when the CQ field already has a mapping in this record type, or when the MSP field is
    ''' already mapped in it; the same MSP field can still be mapped once for each record type. On
    ''' success the mapping is stored under "rectype.cqfield", so the CQ-field check is also what
    ''' keeps the hashtable key unique.
    ''' </summary>
    Public Function AddTaskFieldMapping(ByVal CQRecordType As String, _
                                        ByVal cqfield As String, ByVal mspfield As Integer, _
                                        ByVal master As Integer, ByVal dtype As Integer) As Boolean

        ' disallow mapping two cq fields to the same msp field, etc.

        Dim already_in_sequence As Boolean = False

        ' CQ field already exists as a mapping
        If ClearQuestTaskFieldIsMapped(CQRecordType, cqfield) Then
            Return False
        End If

        ' MSP field already exists as a mapping
        If ProjectTaskFieldIsMapped(CQRecordType, mspfield) Then
            Return False
        End If

        Dim fieldmap As New FieldMapping(CQRecordType, mspfield, cqfield, master, dtype)
        ' CQRecordType.CQField is the unique key of a task mapping

        mvarTaskFieldMappings.Add(CQRecordType & "." & fieldmap.CQField, fieldmap)

        ' Make sure to add the new field in its proper sequence.
        Dim i As Integer
        ' The scan covers every record type. An MSP field already in the sequence for one record
        ' type is not added again for another.
        For i = 0 To mvarTaskFieldMappingSequence.Count - 1 Step 1
            If mvarTaskFieldMappingSequence(i) = mspfield Then
                already_in_sequence = True
            End If
        Next
        ' These eleven ids are the ones CreateDefaultTaskFieldMappings maps. They are not added
        ' one by one. Instead mvarDefaultMappingCount counts successful mappings to them, and
        ' AppendDefaultFieldSequence appends all eleven in a fixed order when the count reaches
        ' exactly 11.
        If mspfield = 188743694 Or mspfield = 188743680 Or mspfield = 188743716 Or _
                mspfield = 188743715 Or mspfield = 188743709 Or mspfield = 188743684 Or _
                mspfield = 188743711 Or mspfield = 188743708 Or mspfield = 188743682 Or _
                mspfield = 188743721 Or mspfield = 188743722 Then
            mvarDefaultMappingCount = mvarDefaultMappingCount + 1
        Else
            If Not already_in_sequence Then
                mvarTaskFieldMappingSequence.Add(mspfield)
            End If
        End If


        ' mvarDefaultMappingCount only ever grows in this class, so the fixed block is appended at
        ' most once per ProjectProxy. Defaults for one record type reach 11; a second record type
        ' takes the count to 22 without appending again.
        If mvarDefaultMappingCount = 11 Then AppendDefaultFieldSequence()

        Return True

    End Function

    ''' <summary>
    ''' With IsMSPField False, field is the CQ field name, and at most one mapping is removed by its
    ''' key; a missing key changes nothing. With True, field is an MSP field id in text form, and
    ''' every mapping of that record type that uses it is removed. Neither path touches the sequence
    ''' lists or the default mapping count.
    ''' </summary>
    Public Function RemoveTaskFieldMapping(ByVal CQRecordType As String, ByVal field As String, _
                                           Optional ByVal IsMSPField As Boolean = False)
        If Not IsMSPField Then
            mvarTaskFieldMappings.Remove(CQRecordType & "." & field)
        Else
            ' Find the mappings of this record type that use the MSP field
            Dim mspfield As Integer
            Dim key As String
            ' Keys are collected first and removed after the enumeration ends, because changing a
            ' Hashtable while it is being enumerated invalidates the enumerator.
            Dim toremove As New ArrayList
            Dim entries As IDictionaryEnumerator = mvarTaskFieldMappings.GetEnumerator()
            mspfield = CInt(field)
            Do While entries.MoveNext
                If entries.Value.MSPField = mspfield And _
                    entries.Value.CQRecordType = CQRecordType Then
                    toremove.Add(entries.Key)
                End If
            Loop
            For Each key In toremove
                mvarTaskFieldMappings.Remove(key)
            Next
        End If


    End Function

    ''' <summary>
    ''' Linear scan over all mappings that matches both the CQ field and the record type. "Headline"
    ''' mapped for one record type therefore does not count as mapped for another.
    ''' </summary>
    Public Function ClearQuestTaskFieldIsMapped(ByVal CQRecordType As String, ByVal cqfield As String) As Boolean
        Dim entries As IDictionaryEnumerator = mvarTaskFieldMappings.GetEnumerator()
        Do While entries.MoveNext
            If entries.Value.CQField = cqfield And _
                 entries.Value.CQRecordType = CQRecordType Then
                Return True
            End If

        Loop
        Return False
    End Function

    ''' <summary>
    ''' The same scan, keyed on the MSP field id. This per-record-type scope is what lets the
    ''' default mappings be applied to each record type in turn.
    ''' </summary>
    Public Function ProjectTaskFieldIsMapped(ByVal CQRecordType As String, ByVal mspfield As Integer) As Boolean
        Dim entries As IDictionaryEnumerator = mvarTaskFieldMappings.GetEnumerator()
        Do While entries.MoveNext
            If entries.Value.MSPField = mspfield And _
                entries.Value.CQRecordType = CQRecordType Then
                Return True
            End If
        Loop
        Return False
    End Function


    ''' <summary>
    ''' Returns a table from entity id to Task for every task whose TaskProxy reports both a record
    ''' type and an entity id. With OnlyFindSelected the active selection is used; an empty or
    ''' unavailable selection, or a single cell, widens to the whole project. Under Resume Next, a
    ''' failing Hashtable.Add for an entity id already present is skipped, so the first task found
    ''' keeps that id.
    ''' </summary>
    Public Function FindLinkedTasks(Optional ByVal OnlyFindSelected As Boolean = False) As Hashtable
        On Error Resume Next
        Dim ht As Hashtable = New Hashtable

        Dim tasks As MSProject.Tasks
        If OnlyFindSelected Then
            tasks = mvarProject.Application.ActiveSelection.Tasks
            ' An empty selection or a single selected cell means the whole project
            If Not (tasks Is Nothing) Then
                If tasks.Count = 0 Or (tasks.Count = 1 And mvarProject.Application.ActiveSelection.FieldIDList.Count < 2) Then
                    tasks = mvarProject.Tasks
                End If
            Else
                tasks = mvarProject.Tasks
            End If
        Else
            tasks = mvarProject.Tasks
        End If

        Dim t As MSProject.Task
        For Each t In tasks
            If Not t Is Nothing Then
                Dim p As New TaskProxy(t, Me)
                If Not p.CQEntityDef = "" And Not p.CQEntityID = "" Then
                    ht.Add(p.CQEntityID, t)
                End If
            End If
        Next

        Return ht

    End Function


    ' When this function is called, the user should already be asked
    ' whether they are exporting the new task selection or the whole project.
    ' This function might be called twice in a certain scenario of
    ' exporting the whole project
    Public Function FindTasksToExport() As Collection

        ' Collects a TaskProxy for every task that is not a milestone, has a name and has its
        ' record type field set. Unlike FindLinkedTasks it does not need an entity id, so tasks
        ' never exported are included. On Error GoTo 0 passes errors to the caller rather than
        ' suppressing them.
        Dim tasks As MSProject.Tasks
        tasks = CType(Project.Application.ActiveSelection, MSProject.Selection).Tasks
        Dim toexport As New Collection

        Dim t As MSProject.Task

        ' Initialize a temporary task data proxy to handle the checks
        Dim p As New TaskProxy
        On Error GoTo 0

        If Not tasks Is Nothing Then
            ' An empty selection or a single selected cell means the whole project
            If tasks.Count = 0 Or (tasks.Count = 1 And mvarProject.Application.ActiveSelection.FieldIDList.Count < 2) Then
                tasks = mvarProject.Tasks
            End If
        Else
            tasks = mvarProject.Tasks
        End If

        ' One probe proxy is initialized once and pointed at each task in turn, so the filter does
        ' not build a proxy per task. Only tasks that pass get their own TaskProxy.
        p.Init(Me, "")
        For Each t In tasks
            If Not t Is Nothing Then
                If Not t.Milestone And Not t.Name = "" Then
                    p.Task = t
                    If Not p.CQEntityDef = "" Then
                        toexport.Add(New TaskProxy(t, Me))
                    End If
                End If
            End If
        Next


        Dim i As Integer
        ' Init runs on the kept proxies only after the whole scan, in collection order. Collection
        ' indexes start at 1.
        For i = 1 To toexport.Count Step 1
            toexport.Item(i).Init()
        Next


        Return toexport

    End Function


    ' Enumerate MSP's global set of resources and see if the given
    ' cq creator/modifier/owner has any "equivalents" with which
    ' it could be linked.  "Equivalent" is defined to be
    '  having the same name
    Public Function GetMatchingMSPResource(ByVal cquser As String) As MSProject.Resource
        ' Returns the first resource whose name equals cquser, or Nothing. Empty slots in
        ' Resources come back as Nothing and are skipped.
        Dim r As MSProject.Resource
        For Each r In Project.Resources
            If Not r Is Nothing Then
                If r.Name = cquser Then
                    Return r
                End If
            End If
        Next
        Return Nothing
    End Function


    ' Make sure a given MSP resource isn't just a user name. It could be a group, etc.
    Public Function MSPResourceIsValidCQUser(ByVal resource As MSProject.Resource) As Boolean
        ' Needs a connected session. It queries the users record type for login_name (column 1)
        ' and is_active (column 2), and loops while MoveNext returns 1. Rows where is_active is
        ' "0" are skipped. It returns True on the first active login equal to the resource name,
        ' and False after the last row.
        If mvarSession Is Nothing Or resource Is Nothing Then
            Return False
        End If
        Dim i As Object
        Dim res As Integer
        Dim builtquery As Object
        builtquery = mvarSession.BuildQuery("users")
        builtquery.BuildField("login_name")
        builtquery.BuildField("is_active")
        i = mvarSession.BuildResultSet(builtquery)
        res = i.Execute()
        res = i.MoveNext()
        Do While res = 1
            If i.GetColumnValue(2) <> "0" Then
                If i.GetColumnValue(1) = resource.Name Then
                    Return True
                End If
            End If

            res = i.MoveNext()

        Loop
        MSPResourceIsValidCQUser = False

    End Function

    ''' <summary>
    ''' Uses the same users query as MSPResourceIsValidCQUser and collects every active login_name.
    ''' It returns Nothing when there is no session, but an empty Collection when no active user is
    ''' found, so callers must handle both.
    ''' </summary>
    Public Function GetValidCQUsers() As Collection
        ' Get the login names of all active users.
        Dim ar As New Collection

        If mvarSession Is Nothing Then
            Return Nothing
        End If

        Dim i As Object
        Dim res As Integer
        Dim builtquery As Object
        builtquery = mvarSession.BuildQuery("users")
        builtquery.BuildField("login_name")
        builtquery.BuildField("is_active")
        i = mvarSession.BuildResultSet(builtquery)
        res = i.Execute()
        res = i.MoveNext()
        Do While res = 1
            If i.GetColumnValue(2) <> "0" Then
                ar.Add(i.GetColumnValue(1), , , )
            End If

            res = i.MoveNext()

        Loop

        Return ar

    End Function

    ' Given a valid CQUser (login name) add it to the global resource
    ' pool only if another MSP resource with the same name does not already exist.
    ' Should not mistakenly create a duplicate a resource.
    Public Function CreateMSPResourceForCQUser(ByVal CQUser As String) As MSProject.Resource
        ' Returns the new resource, or Nothing when a resource of that name already exists, so
        ' Nothing here does not mean failure. The existence test is the same name scan
        ' GetMatchingMSPResource uses.
        If Not MSPResourceExists(CQUser) Then
            Return Project.Resources.Add(CQUser)
        End If
        Return Nothing
    End Function

    Public Function MSPResourceExists(ByVal name As String) As Boolean
        Dim r As MSProject.Resource
        For Each r In Project.Resources
            If Not r Is Nothing Then
                If r.Name = name Then
                    Return True
                End If
            End If
        Next
        MSPResourceExists = False
    End Function


    ''' <summary>
    ''' Prompts only when the project has unsaved changes. title and message are resource keys
    ''' passed through I18N.ResString, not display text. On OK, a project whose RevisionNumber
    ''' converts to zero goes through SaveAs with no arguments; any other is saved again under its
    ''' own path and name in MPP format. An unsaved project, Cancel and OK all return without a
    ''' value.
    ''' </summary>
    Public Function Save(ByVal title As String, ByVal message As String)
        If mvarProject.Saved Then Exit Function
        ' Prompt user to save these changes.

        Dim res As MsgBoxResult
        title = I18N.ResString(title)
        message = I18N.ResString(message)

        res = MsgBox(message, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, title)


        If res = MsgBoxResult.Ok Then
            On Error GoTo err

            ' Save without a dialog if possible
            Dim proj_name As String = mvarProject.Path & "\" & mvarProject.Name
            If CInt(mvarProject.RevisionNumber) = 0 Or CInt(mvarProject.RevisionNumber) = Nothing Then
                mvarProject.SaveAs()
            Else
                mvarProject.SaveAs(proj_name, MSProject.PjFileFormat.pjMPP)
            End If

        ElseIf res = MsgBoxResult.Cancel Then
            Return Nothing

        End If

        Exit Function

err:
        ' One specific error number ends the save silently. Any other error is reported with its
        ' number and description. Either way the function returns without retrying.
        If Err.Number <> -2147467259 Then
            MsgBox(I18N.ResStringFormatted("errGeneral", Err.Number, Err.Description), MsgBoxStyle.OkOnly, I18N.ResString("strAppName"))
        Else
            Return Nothing
        End If


    End Function


    ' For the given record type, return the string, integer and date fields
    ' that are not currently used for mapping, with their data type
    ' (20 for fields that have a choice list).
    Public Function FindMappableCQTaskFields(ByVal EntityDefName As String) As Hashtable
        ' Field types come from GetFieldDefType. Choice lists come from a scratch entity made by
        ' GetEntityForValidFieldValues on the first eligible field, and dummy_needed also records
        ' whether that entity exists and must be reverted. Any error shows its description,
        ' reverts the entity if one was made, and returns Nothing rather than a partial table.
        Dim entityDefObj As ClearQuestOleServer.OAdEntityDef
        Dim fn As String
        Dim _sess As ClearQuestOleServer.Session
        _sess = Session
        Dim ht As Hashtable = New Hashtable
        On Error GoTo err

        entityDefObj = CType(_sess.GetEntityDef(EntityDefName), ClearQuestOleServer.OAdEntityDef)
        Dim ftype As Long

        ' Need a dummy record each time this function is run to
        ' determine if any list fields in this rec type are empty
        ' Clearquest Technote #5931
        Dim dummy As ClearQuestOleServer.OAdEntity
        Dim dummy_needed As Boolean = True

        For Each fn In entityDefObj.GetFieldDefNames()
            ' Is this field already mapped?
            If Not ClearQuestTaskFieldIsMapped(EntityDefName, fn) Then
                ftype = entityDefObj.GetFieldDefType(fn)
                ' String, integer and date/time fields
                If ftype = DTYPE_STRING Or _
                        ftype = DTYPE_INT Or _
                        ftype = DTYPE_DATE_TIME Then
                    ' Create a dummy entity only for the first such field
                    If dummy_needed Then
                        dummy_needed = False
                        dummy = GetEntityForValidFieldValues(EntityDefName)
                    End If
                    Dim vfv As Object
                    vfv = dummy.GetFieldChoiceList(fn)
                    ' A field whose choice list comes back Nothing keeps its own type, and any
                    ' other is reported as DTYPE_SPECIAL. The one scratch entity serves every
                    ' field of the record type.
                    If vfv Is Nothing Then
                        ht.Add(fn, ftype)
                    Else
                        ht.Add(fn, DTYPE_SPECIAL)
                    End If

                End If
            End If ' AlreadyMapped
        Next
        If Not dummy_needed Then dummy.Revert()

        Return ht

err:
        MsgBox(Err.Description)
        If Not dummy Is Nothing Then dummy.Revert()
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a table from field name to type for reference fields that can be used in every valid
    ''' record type. After a message, it returns Nothing when the record type query fails or finds
    ''' none. Example: with three valid record types, a field counted three times is present in all
    ''' of them; it is kept when its type equals refmin and the record type it refers to is one of
    ''' the three.
    ''' </summary>
    Public Function FindMappableCQReferenceFields(Optional ByVal MultiRefs As Boolean = False) As Hashtable
        ' Given: A complete list of good entitydef names
        ' Find any REFERENCE (5) field (REFERENCE_LIST (6) if MultiRefs) that
        ' exists in every entitydef.
        ' This supports the notion that mapping to multi-references leaves the user with the responsiblity
        ' of ensuring that the data is in equivalent tables.

        ' Using a hashtable, count every field name over ALL the entityDefs.
        ' Then, if a field occurs in all of them, check that it is a reference field
        ' pointing at one of the valid entitydefs.

        Dim _sess As ClearQuestOleServer.Session = Session
        ' field, count:
        Dim fieldcount As New Hashtable()
        Dim reffields As New Hashtable

        '   1. How many entity types must a field occur in?
        Dim rectypesobj As Object
        Dim numrectypes As Integer
        Dim ok As Boolean
        rectypesobj = ClearQuestInterface.GetValidEntityDefNames(_sess, numrectypes, ok)

        If Not ok Then
            MsgBox(I18N.ResStringFormatted("errUnableToQuery"), MsgBoxStyle.Critical, I18N.ResString("strAppName"))
        Else
            Dim rectype As Object
            If numrectypes < 1 Then
                MsgBox(I18N.ResString("errNoValidRecordTypes"), MsgBoxStyle.Critical, I18N.ResString("strAppName"))
            Else


                '   2. Count up how many occurrences of each field name there is

                Dim entityDefObj As ClearQuestOleServer.OAdEntityDef
                Dim fn As String
                For Each rectype In rectypesobj
                    entityDefObj = CType(_sess.GetEntityDef(CStr(rectype)), ClearQuestOleServer.OAdEntityDef)
                    For Each fn In entityDefObj.GetFieldDefNames()
                        If fieldcount.ContainsKey(fn) Then
                            fieldcount(fn) = fieldcount(fn) + 1
                        Else
                            fieldcount(fn) = 1
                        End If
                    Next
                Next

                ' Number of fields that have that name == number of entitydefs == reffield
                Dim refmin As Integer
                If MultiRefs Then
                    refmin = 6
                Else
                    refmin = 5
                End If


                ' The type and the referenced record type are read from entityDefObj, which still
                ' holds the last record type of the counting loop, so both checks use that record
                ' type's definition of the field. GoTo skip leaves the inner loop at the first
                ' match, so each field is added once.
                For Each fn In fieldcount.Keys
                    If fieldcount(fn) = numrectypes Then
                        Dim reftype As Long = entityDefObj.GetFieldDefType(fn)
                        If reftype = refmin Then
                            ' a reference field
                            ' Referenced entitydefname must be present in our list of record types
                            Dim retn As ClearQuestOleServer.OAdEntityDef
                            retn = CType(entityDefObj.GetFieldReferenceEntityDef(fn), ClearQuestOleServer.OAdEntityDef)
                            For Each rectype In rectypesobj
                                If retn.GetName() = rectype Then
                                    ' include it as a reffield
                                    reffields.Add(fn, reftype)
                                    GoTo skip
                                End If
                            Next
                        End If

                    End If

skip:
                Next
                ' The Return sits inside the success branch. Both failure branches fall off the
                ' end and return Nothing.
                Return reffields

            End If
        End If
    End Function

    ' Given a cq field, return the mapped-to project field
    Public Function GetTaskFieldMapping(ByVal CQField As String) As FieldMapping
        ' mvarTaskFieldMappings is a hashtable keyed by "rectype.cqfield",
        ' so search whole hashtable for key == cqfield
        Dim key As String

        ' Keys have the form "rectype.cqfield", so a match needs CQField in that full form, such
        ' as "Defect.Headline". A bare "Headline" finds nothing.
        For Each key In mvarTaskFieldMappings.Keys
            If key = CQField Then
                Return CType(mvarTaskFieldMappings(key), FieldMapping)
            End If
        Next

        Return Nothing

    End Function

    ' Given a cq rec type and msp fieldid, tell if it's ok to map it or not
    Public Function MSPTaskFieldIsMappable(ByVal CQRecordType As String, ByVal MSPField As Integer) As Boolean
        ' Can only map it if msp fld is not mapped.
        If ProjectTaskFieldIsMapped(CQRecordType, MSPField) Then Return False
        ' The five link fields are never offered, whatever the record type, because they hold the
        ' link data itself. A link field id of zero only rules out field id 0.
        If MSPField = mvarTaskCQDataField Or _
             MSPField = mvarTaskCQEntityDefField Or _
             MSPField = mvarTaskCQEntityIDField Or _
             MSPField = mvarTaskCQDataField2 Or _
             MSPField = mvarTaskCQDataField3 Then
            Return False
        End If
        ' CQRecordType was included in the param list of this function in case
        ' this function is ever updated to return more complex information Like
        ' being allowed to double-map *only* reffields.
        MSPTaskFieldIsMappable = True

    End Function


    ' Return a hashtable of MSP fieldid/CQ datatype for unmapped, usable MSP task fields.
    ' These include the task fields known to MSP, except for the task custom fields
    ' that are already being used by the ProjectProxy
    Public Function FindMappableMSPTaskFields(ByVal CQRecordType As String) As Hashtable

        ' Maps candidate MSP field ids to the CQ data type each can take, using the codes listed
        ' in ReadTaskFieldMappings (1 text, 20 list, 3 number, 4 date); a few ids carry 5.
        ' GetFieldName names them: the twenty ids with 20 are Text1 to Text30, for example
        ' 188743731 is strpjTaskText1. Each id is kept only if MSPTaskFieldIsMappable allows it
        ' for this record type, so ids already mapped or used as link fields drop out.
        Dim ht As Hashtable
        ht = New Hashtable

        If MSPTaskFieldIsMappable(CQRecordType, 188743731) Then ht.Add(188743731, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743734) Then ht.Add(188743734, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743737) Then ht.Add(188743737, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743740) Then ht.Add(188743740, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743743) Then ht.Add(188743743, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743746) Then ht.Add(188743746, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743747) Then ht.Add(188743747, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743748) Then ht.Add(188743748, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743749) Then ht.Add(188743749, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743750) Then ht.Add(188743750, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743997) Then ht.Add(188743997, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743998) Then ht.Add(188743998, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743999) Then ht.Add(188743999, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744000) Then ht.Add(188744000, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744001) Then ht.Add(188744001, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744002) Then ht.Add(188744002, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744003) Then ht.Add(188744003, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744004) Then ht.Add(188744004, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744005) Then ht.Add(188744005, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744006) Then ht.Add(188744006, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744007) Then ht.Add(188744007, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744008) Then ht.Add(188744008, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744009) Then ht.Add(188744009, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744010) Then ht.Add(188744010, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744011) Then ht.Add(188744011, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744012) Then ht.Add(188744012, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744013) Then ht.Add(188744013, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744014) Then ht.Add(188744014, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744015) Then ht.Add(188744015, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188744016) Then ht.Add(188744016, 20)
        If MSPTaskFieldIsMappable(CQRecordType, 188743687) Then ht.Add(188743687, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743849) Then ht.Add(188743849, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743844) Then ht.Add(188743844, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743800) Then ht.Add(188743800, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188744046) Then ht.Add(188744046, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743686) Then ht.Add(188743686, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743707) Then ht.Add(188743707, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743724) Then ht.Add(188743724, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743723) Then ht.Add(188743723, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743681) Then ht.Add(188743681, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743691) Then ht.Add(188743691, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743692) Then ht.Add(188743692, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743698) Then ht.Add(188743698, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743792) Then ht.Add(188743792, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743685) Then ht.Add(188743685, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743786) Then ht.Add(188743786, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743787) Then ht.Add(188743787, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743788) Then ht.Add(188743788, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743938) Then ht.Add(188743938, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743939) Then ht.Add(188743939, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743940) Then ht.Add(188743940, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743941) Then ht.Add(188743941, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743942) Then ht.Add(188743942, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743943) Then ht.Add(188743943, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743944) Then ht.Add(188743944, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743773) Then ht.Add(188743773, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743763) Then ht.Add(188743763, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743945) Then ht.Add(188743945, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743946) Then ht.Add(188743946, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743947) Then ht.Add(188743947, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743948) Then ht.Add(188743948, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743949) Then ht.Add(188743949, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743950) Then ht.Add(188743950, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743951) Then ht.Add(188743951, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743952) Then ht.Add(188743952, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743953) Then ht.Add(188743953, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743954) Then ht.Add(188743954, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188744117) Then ht.Add(188744117, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743783) Then ht.Add(188743783, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743784) Then ht.Add(188743784, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743785) Then ht.Add(188743785, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743955) Then ht.Add(188743955, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743956) Then ht.Add(188743956, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743957) Then ht.Add(188743957, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743958) Then ht.Add(188743958, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743959) Then ht.Add(188743959, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743960) Then ht.Add(188743960, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743961) Then ht.Add(188743961, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743710) Then ht.Add(188743710, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743718) Then ht.Add(188743718, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743717) Then ht.Add(188743717, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743733) Then ht.Add(188743733, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743736) Then ht.Add(188743736, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743739) Then ht.Add(188743739, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743742) Then ht.Add(188743742, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743745) Then ht.Add(188743745, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743963) Then ht.Add(188743963, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743965) Then ht.Add(188743965, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743967) Then ht.Add(188743967, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743969) Then ht.Add(188743969, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743971) Then ht.Add(188743971, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743726) Then ht.Add(188743726, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743688) Then ht.Add(188743688, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743701) Then ht.Add(188743701, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743897) Then ht.Add(188743897, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743898) Then ht.Add(188743898, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743900) Then ht.Add(188743900, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743899) Then ht.Add(188743899, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743719) Then ht.Add(188743719, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743720) Then ht.Add(188743720, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743700) Then ht.Add(188743700, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743767) Then ht.Add(188743767, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743768) Then ht.Add(188743768, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743769) Then ht.Add(188743769, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743770) Then ht.Add(188743770, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743771) Then ht.Add(188743771, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743982) Then ht.Add(188743982, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743983) Then ht.Add(188743983, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743984) Then ht.Add(188743984, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743985) Then ht.Add(188743985, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743986) Then ht.Add(188743986, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743987) Then ht.Add(188743987, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743988) Then ht.Add(188743988, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743989) Then ht.Add(188743989, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743990) Then ht.Add(188743990, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743991) Then ht.Add(188743991, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743992) Then ht.Add(188743992, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743993) Then ht.Add(188743993, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743994) Then ht.Add(188743994, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743995) Then ht.Add(188743995, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743996) Then ht.Add(188743996, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743777) Then ht.Add(188743777, 3)
        If MSPTaskFieldIsMappable(CQRecordType, 188743848) Then ht.Add(188743848, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743843) Then ht.Add(188743843, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188744050) Then ht.Add(188744050, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188744049) Then ht.Add(188744049, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743764) Then ht.Add(188743764, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743846) Then ht.Add(188743846, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743690) Then ht.Add(188743690, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743850) Then ht.Add(188743850, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743845) Then ht.Add(188743845, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743779) Then ht.Add(188743779, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743732) Then ht.Add(188743732, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743735) Then ht.Add(188743735, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743738) Then ht.Add(188743738, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743741) Then ht.Add(188743741, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743744) Then ht.Add(188743744, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743962) Then ht.Add(188743962, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743964) Then ht.Add(188743964, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743966) Then ht.Add(188743966, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743968) Then ht.Add(188743968, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743970) Then ht.Add(188743970, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743725) Then ht.Add(188743725, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743780) Then ht.Add(188743780, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743706) Then ht.Add(188743706, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743693) Then ht.Add(188743693, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743702) Then ht.Add(188743702, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188744121) Then ht.Add(188744121, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743683) Then ht.Add(188743683, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743712) Then ht.Add(188743712, 5)
        If MSPTaskFieldIsMappable(CQRecordType, 188743713) Then ht.Add(188743713, 5)
        If MSPTaskFieldIsMappable(CQRecordType, 188744047) Then ht.Add(188744047, 5)
        If MSPTaskFieldIsMappable(CQRecordType, 188743680) Then ht.Add(188743680, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743684) Then ht.Add(188743684, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743715) Then ht.Add(188743715, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743716) Then ht.Add(188743716, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743709) Then ht.Add(188743709, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743711) Then ht.Add(188743711, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743721) Then ht.Add(188743721, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743722) Then ht.Add(188743722, 4)
        If MSPTaskFieldIsMappable(CQRecordType, 188743682) Then ht.Add(188743682, 1)
        If MSPTaskFieldIsMappable(CQRecordType, 188743705) Then ht.Add(188743705, 1)


        Return ht

    End Function

    ''' <summary>
    ''' Returns the localized display name of a task field id, or "" for ids not listed. Every If is
    ''' evaluated, so when an id appears twice the later line wins: 188743700 is listed as
    ''' strpjTaskDelay and again as strpjTaskLevelDelay, and returns the LevelDelay text. The names
    ''' are resource keys resolved by I18N.ResString.
    ''' </summary>
    Public Function GetFieldName(ByVal MSPField As Integer)

        Dim theres As String

        ' Since many custom fields can have the same name, there is no
        ' inverse hash of msp field names->values, so we check each id.

        If MSPField = 188743687 Then theres = I18N.ResString("strpjTaskActualCost")
        If MSPField = 188743708 Then theres = I18N.ResString("strpjTaskActualDuration")
        If MSPField = 188743722 Then theres = I18N.ResString("strpjTaskActualFinish")
        If MSPField = 188743849 Then theres = I18N.ResString("strpjTaskActualOvertimeCost")
        If MSPField = 188743844 Then theres = I18N.ResString("strpjTaskActualOvertimeWork")
        If MSPField = 188743721 Then theres = I18N.ResString("strpjTaskActualStart")
        If MSPField = 188743682 Then theres = I18N.ResString("strpjTaskActualWork")
        If MSPField = 188743800 Then theres = I18N.ResString("strpjTaskACWP")
        If MSPField = 188744046 Then theres = I18N.ResString("strpjTaskAssignmentDelay")
        If MSPField = 188744047 Then theres = I18N.ResString("strpjTaskAssignmentUnits")
        If MSPField = 188743686 Then theres = I18N.ResString("strpjTaskBaselineCost")
        If MSPField = 188743707 Then theres = I18N.ResString("strpjTaskBaselineDuration")
        If MSPField = 188744093 Then theres = I18N.ResString("strpjTaskBaselineDurationEstimated")
        If MSPField = 188743724 Then theres = I18N.ResString("strpjTaskBaselineFinish")
        If MSPField = 188743723 Then theres = I18N.ResString("strpjTaskBaselineStart")
        If MSPField = 188743681 Then theres = I18N.ResString("strpjTaskBaselineWork")
        If MSPField = 188743691 Then theres = I18N.ResString("strpjTaskBCWP")
        If MSPField = 188743692 Then theres = I18N.ResString("strpjTaskBCWS")
        If MSPField = 188744082 Then theres = I18N.ResString("strpjTaskCalendar")
        If MSPField = 188743790 Then theres = I18N.ResString("strpjTaskConfirmed")
        If MSPField = 188743698 Then theres = I18N.ResString("strpjTaskConstraintDate")
        If MSPField = 188743697 Then theres = I18N.ResString("strpjTaskConstraintType")
        If MSPField = 188743792 Then theres = I18N.ResString("strpjTaskContact")
        If MSPField = 188743685 Then theres = I18N.ResString("strpjTaskCost")
        If MSPField = 188743786 Then theres = I18N.ResString("strpjTaskCost1")
        If MSPField = 188743787 Then theres = I18N.ResString("strpjTaskCost2")
        If MSPField = 188743788 Then theres = I18N.ResString("strpjTaskCost3")
        If MSPField = 188743938 Then theres = I18N.ResString("strpjTaskCost4")
        If MSPField = 188743939 Then theres = I18N.ResString("strpjTaskCost5")
        If MSPField = 188743940 Then theres = I18N.ResString("strpjTaskCost6")
        If MSPField = 188743941 Then theres = I18N.ResString("strpjTaskCost7")
        If MSPField = 188743942 Then theres = I18N.ResString("strpjTaskCost8")
        If MSPField = 188743943 Then theres = I18N.ResString("strpjTaskCost9")
        If MSPField = 188743944 Then theres = I18N.ResString("strpjTaskCost10")
        If MSPField = 188744048 Then theres = I18N.ResString("strpjTaskCostRateTable")
        If MSPField = 188743689 Then theres = I18N.ResString("strpjTaskCostVariance")
        If MSPField = 188743773 Then theres = I18N.ResString("strpjTaskCreated")
        If MSPField = 188743699 Then theres = I18N.ResString("strpjTaskCritical")
        If MSPField = 188743763 Then theres = I18N.ResString("strpjTaskCV")
        If MSPField = 188743945 Then theres = I18N.ResString("strpjTaskDate1")
        If MSPField = 188743946 Then theres = I18N.ResString("strpjTaskDate2")
        If MSPField = 188743947 Then theres = I18N.ResString("strpjTaskDate3")
        If MSPField = 188743948 Then theres = I18N.ResString("strpjTaskDate4")
        If MSPField = 188743949 Then theres = I18N.ResString("strpjTaskDate5")
        If MSPField = 188743950 Then theres = I18N.ResString("strpjTaskDate6")
        If MSPField = 188743951 Then theres = I18N.ResString("strpjTaskDate7")
        If MSPField = 188743952 Then theres = I18N.ResString("strpjTaskDate8")
        If MSPField = 188743953 Then theres = I18N.ResString("strpjTaskDate9")
        If MSPField = 188743954 Then theres = I18N.ResString("strpjTaskDate10")
        If MSPField = 188744117 Then theres = I18N.ResString("strpjTaskDeadline")
        If MSPField = 188743700 Then theres = I18N.ResString("strpjTaskDelay")
        If MSPField = 188743709 Then theres = I18N.ResString("strpjTaskDuration")
        If MSPField = 188743783 Then theres = I18N.ResString("strpjTaskDuration1")
        If MSPField = 188744083 Then theres = I18N.ResString("strpjTaskDuration1Estimated")
        If MSPField = 188743784 Then theres = I18N.ResString("strpjTaskDuration2")
        If MSPField = 188744084 Then theres = I18N.ResString("strpjTaskDuration2Estimated")
        If MSPField = 188743785 Then theres = I18N.ResString("strpjTaskDuration3")
        If MSPField = 188744085 Then theres = I18N.ResString("strpjTaskDuration3Estimated")
        If MSPField = 188743955 Then theres = I18N.ResString("strpjTaskDuration4")
        If MSPField = 188744086 Then theres = I18N.ResString("strpjTaskDuration4Estimated")
        If MSPField = 188743956 Then theres = I18N.ResString("strpjTaskDuration5")
        If MSPField = 188744087 Then theres = I18N.ResString("strpjTaskDuration5Estimated")
        If MSPField = 188743957 Then theres = I18N.ResString("strpjTaskDuration6")
        If MSPField = 188744088 Then theres = I18N.ResString("strpjTaskDuration6Estimated")
        If MSPField = 188743958 Then theres = I18N.ResString("strpjTaskDuration7")
        If MSPField = 188744089 Then theres = I18N.ResString("strpjTaskDuration7Estimated")
        If MSPField = 188743959 Then theres = I18N.ResString("strpjTaskDuration8")
        If MSPField = 188744090 Then theres = I18N.ResString("strpjTaskDuration8Estimated")
        If MSPField = 188743960 Then theres = I18N.ResString("strpjTaskDuration9")
        If MSPField = 188744091 Then theres = I18N.ResString("strpjTaskDuration9Estimated")
        If MSPField = 188743961 Then theres = I18N.ResString("strpjTaskDuration10")
        If MSPField = 188744092 Then theres = I18N.ResString("strpjTaskDuration10Estimated")
        If MSPField = 188743710 Then theres = I18N.ResString("strpjTaskDurationVariance")
        If MSPField = 188743718 Then theres = I18N.ResString("strpjTaskEarlyFinish")
        If MSPField = 188743717 Then theres = I18N.ResString("strpjTaskEarlyStart")
        If MSPField = 188743812 Then theres = I18N.ResString("strpjTaskEffortDriven")
        If MSPField = 188744076 Then theres = I18N.ResString("strpjTaskEstimated")
        If MSPField = 188743912 Then theres = I18N.ResString("strpjTaskExternalTask")
        If MSPField = 188743716 Then theres = I18N.ResString("strpjTaskFinish")
        If MSPField = 188743733 Then theres = I18N.ResString("strpjTaskFinish1")
        If MSPField = 188743736 Then theres = I18N.ResString("strpjTaskFinish2")
        If MSPField = 188743739 Then theres = I18N.ResString("strpjTaskFinish3")
        If MSPField = 188743742 Then theres = I18N.ResString("strpjTaskFinish4")
        If MSPField = 188743745 Then theres = I18N.ResString("strpjTaskFinish5")
        If MSPField = 188743963 Then theres = I18N.ResString("strpjTaskFinish6")
        If MSPField = 188743965 Then theres = I18N.ResString("strpjTaskFinish7")
        If MSPField = 188743967 Then theres = I18N.ResString("strpjTaskFinish8")
        If MSPField = 188743969 Then theres = I18N.ResString("strpjTaskFinish9")
        If MSPField = 188743971 Then theres = I18N.ResString("strpjTaskFinish10")
        If MSPField = 188744119 Then theres = I18N.ResString("strpjTaskFinishSlack")
        If MSPField = 188743726 Then theres = I18N.ResString("strpjTaskFinishVariance")
        If MSPField = 188743688 Then theres = I18N.ResString("strpjTaskFixedCost")
        If MSPField = 188743880 Then theres = I18N.ResString("strpjTaskFixedCostAccrual")
        If MSPField = 188743714 Then theres = I18N.ResString("strpjTaskFixedDuration")
        If MSPField = 188743752 Then theres = I18N.ResString("strpjTaskFlag1")
        If MSPField = 188743753 Then theres = I18N.ResString("strpjTaskFlag2")
        If MSPField = 188743754 Then theres = I18N.ResString("strpjTaskFlag3")
        If MSPField = 188743755 Then theres = I18N.ResString("strpjTaskFlag4")
        If MSPField = 188743756 Then theres = I18N.ResString("strpjTaskFlag5")
        If MSPField = 188743757 Then theres = I18N.ResString("strpjTaskFlag6")
        If MSPField = 188743758 Then theres = I18N.ResString("strpjTaskFlag7")
        If MSPField = 188743759 Then theres = I18N.ResString("strpjTaskFlag8")
        If MSPField = 188743760 Then theres = I18N.ResString("strpjTaskFlag9")
        If MSPField = 188743761 Then theres = I18N.ResString("strpjTaskFlag10")
        If MSPField = 188743972 Then theres = I18N.ResString("strpjTaskFlag11")
        If MSPField = 188743973 Then theres = I18N.ResString("strpjTaskFlag12")
        If MSPField = 188743974 Then theres = I18N.ResString("strpjTaskFlag13")
        If MSPField = 188743975 Then theres = I18N.ResString("strpjTaskFlag14")
        If MSPField = 188743976 Then theres = I18N.ResString("strpjTaskFlag15")
        If MSPField = 188743977 Then theres = I18N.ResString("strpjTaskFlag16")
        If MSPField = 188743978 Then theres = I18N.ResString("strpjTaskFlag17")
        If MSPField = 188743979 Then theres = I18N.ResString("strpjTaskFlag18")
        If MSPField = 188743980 Then theres = I18N.ResString("strpjTaskFlag19")
        If MSPField = 188743981 Then theres = I18N.ResString("strpjTaskFlag20")
        If MSPField = 188743701 Then theres = I18N.ResString("strpjTaskFreeSlack")
        If MSPField = 188744126 Then theres = I18N.ResString("strpjTaskGroupBySummary")
        If MSPField = 188743789 Then theres = I18N.ResString("strpjTaskHideBar")
        If MSPField = 188743897 Then theres = I18N.ResString("strpjTaskHyperlink")
        If MSPField = 188743898 Then theres = I18N.ResString("strpjTaskHyperlinkAddress")
        If MSPField = 188743900 Then theres = I18N.ResString("strpjTaskHyperlinkHref")
        If MSPField = 188744132 Then theres = I18N.ResString("strpjTaskHyperlinkScreenTip")
        If MSPField = 188743899 Then theres = I18N.ResString("strpjTaskHyperlinkSubAddress")
        If MSPField = 188744079 Then theres = I18N.ResString("strpjTaskIgnoreResourceCalendar")
        If MSPField = 188743703 Then theres = I18N.ResString("strpjTaskID")
        If MSPField = 188744040 Then theres = I18N.ResString("strpjTaskIndex")
        If MSPField = 188743885 Then theres = I18N.ResString("strpjTaskIndicators")
        If MSPField = 188743904 Then theres = I18N.ResString("strpjTaskIsAssignment")
        If MSPField = 188743720 Then theres = I18N.ResString("strpjTaskLateFinish")
        If MSPField = 188743719 Then theres = I18N.ResString("strpjTaskLateStart")
        If MSPField = 188743933 Then theres = I18N.ResString("strpjTaskLevelAssignments")
        If MSPField = 188743932 Then theres = I18N.ResString("strpjTaskLevelCanSplit")
        If MSPField = 188743700 Then theres = I18N.ResString("strpjTaskLevelDelay")
        If MSPField = 188743778 Then theres = I18N.ResString("strpjTaskLinkedFields")
        If MSPField = 188743751 Then theres = I18N.ResString("strpjTaskMarked")
        If MSPField = 188743704 Then theres = I18N.ResString("strpjTaskMilestone")
        If MSPField = 188743694 Then theres = I18N.ResString("strpjTaskName")
        If MSPField = 188743695 Then theres = I18N.ResString("strpjTaskNotes")
        If MSPField = 188743767 Then theres = I18N.ResString("strpjTaskNumber1")
        If MSPField = 188743768 Then theres = I18N.ResString("strpjTaskNumber2")
        If MSPField = 188743769 Then theres = I18N.ResString("strpjTaskNumber3")
        If MSPField = 188743770 Then theres = I18N.ResString("strpjTaskNumber4")
        If MSPField = 188743771 Then theres = I18N.ResString("strpjTaskNumber5")
        If MSPField = 188743982 Then theres = I18N.ResString("strpjTaskNumber6")
        If MSPField = 188743983 Then theres = I18N.ResString("strpjTaskNumber7")
        If MSPField = 188743984 Then theres = I18N.ResString("strpjTaskNumber8")
        If MSPField = 188743985 Then theres = I18N.ResString("strpjTaskNumber9")
        If MSPField = 188743986 Then theres = I18N.ResString("strpjTaskNumber10")
        If MSPField = 188743987 Then theres = I18N.ResString("strpjTaskNumber11")
        If MSPField = 188743988 Then theres = I18N.ResString("strpjTaskNumber12")
        If MSPField = 188743989 Then theres = I18N.ResString("strpjTaskNumber13")
        If MSPField = 188743990 Then theres = I18N.ResString("strpjTaskNumber14")
        If MSPField = 188743991 Then theres = I18N.ResString("strpjTaskNumber15")
        If MSPField = 188743992 Then theres = I18N.ResString("strpjTaskNumber16")
        If MSPField = 188743993 Then theres = I18N.ResString("strpjTaskNumber17")
        If MSPField = 188743994 Then theres = I18N.ResString("strpjTaskNumber18")
        If MSPField = 188743995 Then theres = I18N.ResString("strpjTaskNumber19")
        If MSPField = 188743996 Then theres = I18N.ResString("strpjTaskNumber20")
        If MSPField = 188743777 Then theres = I18N.ResString("strpjTaskObjects")
        If MSPField = 188744096 Then theres = I18N.ResString("strpjTaskOutlineCode1")
        If MSPField = 188744098 Then theres = I18N.ResString("strpjTaskOutlineCode2")
        If MSPField = 188744100 Then theres = I18N.ResString("strpjTaskOutlineCode3")
        If MSPField = 188744102 Then theres = I18N.ResString("strpjTaskOutlineCode4")
        If MSPField = 188744104 Then theres = I18N.ResString("strpjTaskOutlineCode5")
        If MSPField = 188744106 Then theres = I18N.ResString("strpjTaskOutlineCode6")
        If MSPField = 188744108 Then theres = I18N.ResString("strpjTaskOutlineCode7")
        If MSPField = 188744110 Then theres = I18N.ResString("strpjTaskOutlineCode8")
        If MSPField = 188744112 Then theres = I18N.ResString("strpjTaskOutlineCode9")
        If MSPField = 188744114 Then theres = I18N.ResString("strpjTaskOutlineCode10")
        If MSPField = 188743782 Then theres = I18N.ResString("strpjTaskOutlineNumber")
        If MSPField = 188743905 Then theres = I18N.ResString("strpjTaskOverallocated")
        If MSPField = 188743848 Then theres = I18N.ResString("strpjTaskOvertimeCost")
        If MSPField = 188743843 Then theres = I18N.ResString("strpjTaskOvertimeWork")
        If MSPField = 188743712 Then theres = I18N.ResString("strpjTaskPercentComplete")
        If MSPField = 188743713 Then theres = I18N.ResString("strpjTaskPercentWorkComplete")
        If MSPField = 188743727 Then theres = I18N.ResString("strpjTaskPredecessors")
        If MSPField = 188744050 Then theres = I18N.ResString("strpjTaskPreleveledFinish")
        If MSPField = 188744049 Then theres = I18N.ResString("strpjTaskPreleveledStart")
        If MSPField = 188743705 Then theres = I18N.ResString("strpjTaskPriority")
        If MSPField = 188743764 Then theres = I18N.ResString("strpjTaskProject")
        If MSPField = 188743809 Then theres = I18N.ResString("strpjTaskRecurring")
        If MSPField = 188743846 Then theres = I18N.ResString("strpjTaskRegularWork")
        If MSPField = 188743690 Then theres = I18N.ResString("strpjTaskRemainingCost")
        If MSPField = 188743711 Then theres = I18N.ResString("strpjTaskRemainingDuration")
        If MSPField = 188743850 Then theres = I18N.ResString("strpjTaskRemainingOvertimeCost")
        If MSPField = 188743845 Then theres = I18N.ResString("strpjTaskRemainingOvertimeWork")
        If MSPField = 188743684 Then theres = I18N.ResString("strpjTaskRemainingWork")
        If MSPField = 188743793 Then theres = I18N.ResString("strpjTaskResourceGroup")
        If MSPField = 188743730 Then theres = I18N.ResString("strpjTaskResourceInitials")
        If MSPField = 188743729 Then theres = I18N.ResString("strpjTaskResourceNames")
        If MSPField = 188744029 Then theres = I18N.ResString("strpjTaskResourcePhonetics")
        If MSPField = 188744131 Then theres = I18N.ResString("strpjTaskResourceType")
        If MSPField = 188743930 Then theres = I18N.ResString("strpjTaskResponsePending")
        If MSPField = 188743779 Then theres = I18N.ResString("strpjTaskResume")
        If MSPField = 188743781 Then theres = I18N.ResString("strpjTaskResumeNoEarlierThan")
        If MSPField = 188743762 Then theres = I18N.ResString("strpjTaskRollup")
        If MSPField = 188743774 Then theres = I18N.ResString("strpjTaskSheetNotes")
        If MSPField = 188743715 Then theres = I18N.ResString("strpjTaskStart")
        If MSPField = 188743732 Then theres = I18N.ResString("strpjTaskStart1")
        If MSPField = 188743735 Then theres = I18N.ResString("strpjTaskStart2")
        If MSPField = 188743738 Then theres = I18N.ResString("strpjTaskStart3")
        If MSPField = 188743741 Then theres = I18N.ResString("strpjTaskStart4")
        If MSPField = 188743744 Then theres = I18N.ResString("strpjTaskStart5")
        If MSPField = 188743962 Then theres = I18N.ResString("strpjTaskStart6")
        If MSPField = 188743964 Then theres = I18N.ResString("strpjTaskStart7")
        If MSPField = 188743966 Then theres = I18N.ResString("strpjTaskStart8")
        If MSPField = 188743968 Then theres = I18N.ResString("strpjTaskStart9")
        If MSPField = 188743970 Then theres = I18N.ResString("strpjTaskStart10")
        If MSPField = 188744118 Then theres = I18N.ResString("strpjTaskStartSlack")
        If MSPField = 188743725 Then theres = I18N.ResString("strpjTaskStartVariance")
        If MSPField = 188743780 Then theres = I18N.ResString("strpjTaskStop")
        If MSPField = 188743706 Then theres = I18N.ResString("strpjTaskSubproject")
        If MSPField = 188743926 Then theres = I18N.ResString("strpjTaskSubprojectReadOnly")
        If MSPField = 188743728 Then theres = I18N.ResString("strpjTaskSuccessors")
        If MSPField = 188743772 Then theres = I18N.ResString("strpjTaskSummary")
        If MSPField = 188743693 Then theres = I18N.ResString("strpjTaskSV")
        If MSPField = 188743931 Then theres = I18N.ResString("strpjTaskTeamStatusPending")
        If MSPField = 188743731 Then theres = I18N.ResString("strpjTaskText1")
        If MSPField = 188743734 Then theres = I18N.ResString("strpjTaskText2")
        If MSPField = 188743737 Then theres = I18N.ResString("strpjTaskText3")
        If MSPField = 188743740 Then theres = I18N.ResString("strpjTaskText4")
        If MSPField = 188743743 Then theres = I18N.ResString("strpjTaskText5")
        If MSPField = 188743746 Then theres = I18N.ResString("strpjTaskText6")
        If MSPField = 188743747 Then theres = I18N.ResString("strpjTaskText7")
        If MSPField = 188743748 Then theres = I18N.ResString("strpjTaskText8")
        If MSPField = 188743749 Then theres = I18N.ResString("strpjTaskText9")
        If MSPField = 188743750 Then theres = I18N.ResString("strpjTaskText10")
        If MSPField = 188743997 Then theres = I18N.ResString("strpjTaskText11")
        If MSPField = 188743998 Then theres = I18N.ResString("strpjTaskText12")
        If MSPField = 188743999 Then theres = I18N.ResString("strpjTaskText13")
        If MSPField = 188744000 Then theres = I18N.ResString("strpjTaskText14")
        If MSPField = 188744001 Then theres = I18N.ResString("strpjTaskText15")
        If MSPField = 188744002 Then theres = I18N.ResString("strpjTaskText16")
        If MSPField = 188744003 Then theres = I18N.ResString("strpjTaskText17")
        If MSPField = 188744004 Then theres = I18N.ResString("strpjTaskText18")
        If MSPField = 188744005 Then theres = I18N.ResString("strpjTaskText19")
        If MSPField = 188744006 Then theres = I18N.ResString("strpjTaskText20")
        If MSPField = 188744007 Then theres = I18N.ResString("strpjTaskText21")
        If MSPField = 188744008 Then theres = I18N.ResString("strpjTaskText22")
        If MSPField = 188744009 Then theres = I18N.ResString("strpjTaskText23")
        If MSPField = 188744010 Then theres = I18N.ResString("strpjTaskText24")
        If MSPField = 188744011 Then theres = I18N.ResString("strpjTaskText25")
        If MSPField = 188744012 Then theres = I18N.ResString("strpjTaskText26")
        If MSPField = 188744013 Then theres = I18N.ResString("strpjTaskText27")
        If MSPField = 188744014 Then theres = I18N.ResString("strpjTaskText28")
        If MSPField = 188744015 Then theres = I18N.ResString("strpjTaskText29")
        If MSPField = 188744016 Then theres = I18N.ResString("strpjTaskText30")
        If MSPField = 188743702 Then theres = I18N.ResString("strpjTaskTotalSlack")
        If MSPField = 188743808 Then theres = I18N.ResString("strpjTaskType")
        If MSPField = 188744121 Then theres = I18N.ResString("strpjTaskVAC")
        If MSPField = 188743680 Then theres = I18N.ResString("strpjTaskWork")
        If MSPField = 188743936 Then theres = I18N.ResString("strpjTaskWorkContour")
        If MSPField = 188743683 Then theres = I18N.ResString("strpjTaskWorkVariance")

        ' theres is still Nothing when no id matched, and the caller gets "" in that case.
        If Not theres Is Nothing Then
            Return theres
        Else
            Return ""

        End If

    End Function

    ''' <summary>
    ''' Returns True as soon as one of four checks finds the field in use: it is one of the five
    ''' link fields, the custom field has been renamed, it has a formula, or some task has a
    ''' non-empty value in it. An error while reading the formula skips ahead to the task scan, and
    ''' an error during the scan lands at nov2 and returns False. The scan covers the application's
    ''' active project, which need not be mvarProject.
    ''' </summary>
    Public Function MSPFieldInUse(ByVal id As Integer)
        Dim theres As String

        If id = mvarTaskCQDataField Or id = mvarTaskCQEntityDefField Or id = mvarTaskCQEntityIDField Or id = mvarTaskCQDataField2 Or id = mvarTaskCQDataField3 Then Return True

        ' Now see if this mspfield has been renamed... if so, it's in use
        theres = mvarProject.Application.CustomFieldGetName(id)
        ' Any name returned for the custom field is taken to mean it is in use.
        If theres <> "" Then Return True

        ' Now see if the customfield has a formula attached. If so, it's in use.

        On Error GoTo nov
        Dim formula As String
        formula = mvarProject.Application.CustomFieldGetFormula(id)
        If formula <> "" Then Return True


nov:
        ' Now check every single task to see if it has a value set. If so, return true
        Err.Clear()
        On Error GoTo nov2
        Dim p As MSProject.Project = mvarProject.Application.ActiveProject
        Dim t As MSProject.Task
        Dim val As String
        For Each t In p.Tasks
            If Not t Is Nothing Then val = t.GetField(id)
            If val <> "" Then Return True
        Next
nov2:

        Err.Clear()
        Return False

    End Function


    ''' <summary>
    ''' Example: "Defect.Headline" has its dot at 7, Remove(0, 7) leaves "Headline", and the result
    ''' is True. A name with no dot is compared whole, because InStr returns 0 and Remove(0, 0)
    ''' changes nothing.
    ''' </summary>
    Public Function IsReservedCQField(ByVal field As String)
        ' Strip the record type and check for "Headline"
        field = field.Remove(0, InStr(field, ".", 0))
        Return field = "Headline"

    End Function


    ' For the particular given recordtype and msp field mapped to
    ' a cq field, get the choice list of that cq field.  If there is one, update the corresponding
    ' MSP custom field to have & display those same values, for the user's convenience.
    ' We do this by removing all currently-assoc'd values from the CF, and then adding the new ones.
    Public Function SetValidFieldValues(ByVal CQRecordType As String, ByVal MSPField As Integer)
        ' Find the corresponding CQ field
        Dim a As FieldMapping
        ' Finds the mapping of this record type that uses MSPField. When at least one mapping
        ' exists but none matches, a is left as the last mapping enumerated, and the check below
        ' returns Nothing because its MSP field differs.
        For Each a In mvarTaskFieldMappings.Values
            If a.MSPField = MSPField And a.CQRecordType = CQRecordType Then
                Exit For
            End If
        Next

        If Not a.MSPField = MSPField Then Return Nothing ' Should not happen

        Dim list As Object

        ' The scratch entity is reverted as soon as the choice list is read, before any MSP
        ' change, as GetEntityForValidFieldValues requires. A CQ field with no choice list leaves
        ' the MSP field untouched.
        Dim dummyrec As ClearQuestOleServer.OAdEntity = GetEntityForValidFieldValues(CQRecordType)
        list = dummyrec.GetFieldChoiceList(a.CQField)
        dummyrec.Revert()
        If list Is Nothing Then Return Nothing
        On Error GoTo noset
        ' Deletes from the value list again and again; the loop ends only when a delete raises an
        ' error. Error 1101 is ignored and any other is shown, and the list is rebuilt either way.
        Do
            mvarProject.Application.CustomFieldValueListDelete(MSPField)
        Loop
noset:

        If Err.Number = 1101 Then
            ' don't bother to do anything about this error
            Err.Clear()
        ElseIf Err.Number > 0 Then
            MsgBox(I18N.ResStringFormatted("errGeneral", Err.Number, Err.Description), MsgBoxStyle.OkOnly, I18N.ResString("strAppName"))
        End If

        ' The field is switched to a value-list attribute and its list options are reset. Then the
        ' CQ choices are added one by one, in the order the choice list returns them.
        mvarProject.Application.CustomFieldProperties(MSPField, MSProject.PjCustomFieldAttribute.pjFieldAttributeValueList, MSProject.PjSummaryCalc.pjCalcNone)
        mvarProject.Application.CustomFieldValueList(MSPField, False, "", False, True, True, MSProject.PjListOrder.pjListOrderDefault)

        Dim cqlistitemobj As Object
        For Each cqlistitemobj In list
            mvarProject.Application.CustomFieldValueListAdd(MSPField, cqlistitemobj)
        Next

    End Function

    ' Get an OAdEntity for reading valid field values.
    ' So Revert() must be called on an entity returned by this func.
    Public Function GetEntityForValidFieldValues(ByVal EntityDef As String) As ClearQuestOleServer.OAdEntity
        ' Returns an entity to read valid values from. It is a new one when the session may submit
        ' this record type, or otherwise the first record a query returns, opened for modify. Both
        ' paths leave the entity open for editing in the session until Revert, which is why every
        ' caller here reverts it. A connected session is needed, and the query path needs at least
        ' one existing record of the type.
        Dim result As ClearQuestOleServer.OAdEntity
        Dim _sess As ClearQuestOleServer.Session
        _sess = Session
        If _sess.CanSubmit(EntityDef) Then
            result = _sess.BuildEntity(EntityDef)
        Else
            ' Find an existing record of this record type
            ' and open it for editing.
            Dim query As Object
            Dim filternode As Object
            query = _sess.BuildQuery(EntityDef)
            query.BuildField("id")
            filternode = query.BuildFilterOperator(2)

            Dim resultset As Object
            resultset = _sess.BuildResultSet(query)
            resultset.Execute()
            resultset.MoveNext() ' The first record is enough
            result = _sess.GetEntity(EntityDef, resultset.GetColumnValue(1))
            _sess.EditEntity(result, "modify") ' Could not retrieve valid field values without "modify"
        End If
        Return result
    End Function


    ' Sets given MSPField to have the name CQField
    Public Function SetFieldName(ByVal MSPField As Integer, ByVal CQField As String)
        ' Rename failures are ignored, so the caller gets no sign that the name did not change.
        On Error Resume Next
        mvarProject.Application.CustomFieldRename(MSPField, CQField)
    End Function

    ''' <summary>
    ''' Linear scan that compares each task's entity-id field with id; the first match wins.
    ''' SetParent depends on this: while a task is moved, the old copy's id is cleared so that
    ''' lookups find the new copy.
    ''' </summary>
    Public Function FindAssociatedTask(ByVal id As String) As MSProject.Task
        Dim t As MSProject.Task

        For Each t In Project.Tasks
            If Not t Is Nothing AndAlso t.GetField(mvarTaskCQEntityIDField) = id Then
                Return t
            End If
        Next
        Return Nothing
    End Function

    ' Records the CQ parent id of the given record id
    Public Function SetCQParent(ByVal ID As String, ByVal Parent As String)
        ' Hashtable.Add throws for an ID already recorded, so each record's parent can be set only
        ' once per proxy.
        mvarCQParents.Add(ID, Parent)
    End Function

    ''' <summary>
    ''' Does nothing unless parent-child mapping is enabled. For each recorded child it reads the
    ''' entity id of the child's current MSP outline parent and calls SetParent when that differs
    ''' from the recorded parent. A record listed as its own parent, compared without regard to
    ''' case, is left alone. SetParent recreates tasks and deletes originals, so each iteration
    ''' looks its task up again by id.
    ''' </summary>
    Public Function ApplyParentChildRelationships()

        If Not ParentChildMappingEnabled Then
            ' nothing to do
            Exit Function
        End If

        Dim key As String
        Dim t As MSProject.Task
        Dim parent As String
        Dim mspparenttask As MSProject.Task
        For Each key In mvarCQParents.Keys
            ' A top-level task has no outline parent, so its parent id is taken as Nothing.
            t = FindAssociatedTask(key)
            mspparenttask = t.OutlineParent
            If mspparenttask Is Nothing Then
                parent = Nothing
            Else
                parent = mspparenttask.GetField(TaskCQEntityIDField)
            End If
            ' A match means the task already sits under the right parent. Skipping it avoids
            ' needless copies, since every SetParent call recreates the task.
            If parent = mvarCQParents(key) Then
                ' skip it, everything ok
            ElseIf ((StrComp(CStr(key), CStr(mvarCQParents(key)), CompareMethod.Text) <> 0)) Then
                ' Don't let a task become its own parent
                SetParent(key, mvarCQParents(key))
            End If

        Next

    End Function

    ' Moves the task of record cid under the task of record pid, recreating it
    ' (and, recursively, its children) at the new position.
    Public Function SetParent(ByVal cid As String, ByVal pid As String, Optional ByVal Recursive As Boolean = False)
        ' Both tasks are looked up by record id, and nothing happens when no task holds cid. When
        ' the parent is found, the child is copied rather than moved. A new task is added under p
        ' after p's last descendant and all fields are cloned onto it. Then the old task's id is
        ' cleared, each child is moved under the copy by recursive calls, and the original is
        ' deleted by the outermost call only.
        Dim p As MSProject.Task = FindAssociatedTask(pid)
        Dim c As MSProject.Task = FindAssociatedTask(cid)
        Dim oldp As MSProject.Task
        If Not c Is Nothing Then
            oldp = c.OutlineParent
        Else
            Exit Function
        End If

        ' No task holds the parent's record (or the record has no parent): the child is outdented
        ' until it reaches outline level 1.
        If p Is Nothing Then

            If oldp Is Nothing Then
                Exit Function
            End If

            ' Outdents one level at a time until the task reaches level 1. The task keeps its
            ' place and data, and no copy is made on this path.
            While c.OutlineLevel > 1   ' Until we are top-level
                c.OutlineOutdent()
            End While

        Else

            ' Find the id of the parent
            Dim parentrow As Integer = p.ID

            ' Position after the last descendant of p
            Dim firstsubtask As Integer = (parentrow + CountChildren(p) + 1)

            ' Create new task with like name
            Dim n As MSProject.Task = p.OutlineChildren.Add(c.Name, firstsubtask)

            ' Setup the new task with all data like original task
            CloneTask(c, n)

            ' Example: p at ID 5 has two children, one of which has a child, so CountChildren is 3
            ' and the copy goes in at row 9, right after row 8, the last descendant. The two loops
            ' then set the copy to p's outline level plus one: outdent while it is deeper, indent
            ' while it is at or above p's level.
            Do While n.OutlineLevel - 1 > p.OutlineLevel
                n.OutlineOutdent()
            Loop
            Do While n.OutlineLevel <= p.OutlineLevel
                n.OutlineIndent()
            Loop


            ' Rehome any of its children
            ' Clear the old task's entityid field
            c.SetField(TaskCQEntityIDField, "")
            ' The old task's id was cleared just above, after CloneTask had copied it onto the
            ' copy. From here on FindAssociatedTask(cid) returns the copy, so the recursive calls
            ' below place each child under it, not under the original.
            Dim t As MSProject.Task
            Dim childid As String

            For Each t In c.OutlineChildren
                childid = t.GetField(mvarTaskCQEntityIDField)
                ' A linked child moves under its own id. Recursive True stops the inner call from
                ' deleting the original child.
                If childid <> "" Then
                    SetParent(childid, cid, True)
                Else
                    ' Give unlinked children a temporary id so they can be moved too
                    childid = CType(CRC.GenCrc32(t.Name), String) & CType(New System.Random().Next(1, 1000000), String)
                    ' The temporary id is a CRC of the child's name followed by a random number,
                    ' set only so the recursive call can find the child. The inner call clears the
                    ' original child's id, so the lookup that follows finds the copy, and its id
                    ' is cleared again to leave it unlinked.
                    t.SetField(mvarTaskCQEntityIDField, childid)
                    SetParent(childid, cid, True)
                    t = FindAssociatedTask(childid)
                    t.SetField(mvarTaskCQEntityIDField, "")

                End If
            Next

            ' Delete old task, unless we were called by ourselves in the
            ' above loop.
            If Not Recursive Then c.Delete()


        End If

    End Function

    ''' <summary>
    ''' Copies every PjField value from src to dest by enumerating the enum's values, so no field
    ''' list is kept here. A field that cannot be read or set raises an error that Resume Next
    ''' skips, leaving dest's own value. The test below leaves out one field id.
    ''' </summary>
    Public Function CloneTask(ByVal src As MSProject.Task, ByVal dest As MSProject.Task)
        ' PjField includes all fields.
        Dim t As Type = GetType(MSProject.PjField)
        Dim f As MSProject.PjField
        Dim tArray As Array
        tArray = System.Enum.GetValues(t)
        ' In case of error, go on with the next field
        On Error Resume Next
        For Each f In tArray
            If Not f = 188743765 Then
                dest.SetField(f, src.GetField(f))
            End If
        Next
    End Function

    ''' <summary>
    ''' Counts all descendants, not just direct children. Each child counts once in
    ''' OutlineChildren.Count and adds its own descendants through recursion. Example: two children,
    ''' one of which has a child, give 2 + 1 + 0 = 3. SetParent uses this count to place a new child
    ''' after the whole subtree.
    ''' </summary>
    Public Function CountChildren(ByVal Parent As MSProject.Task) As Integer
        Dim result As Integer = Parent.OutlineChildren.Count

        Dim t As MSProject.Task

        For Each t In Parent.OutlineChildren
            If Not t Is Nothing Then
                result = result + CountChildren(t)
            End If
        Next t

        Return result
    End Function


    ' Change the file format of the selected project from
    ' version 1 to version 2, by moving the link data there
    ' to a new location (for now, overwriting existing infn).
    ' DataField2 and DataField3 are the ids of the MSP custom fields
    ' that will hold the additional CQ data.
    Public Function ConvertFileFormat(ByVal DataField2 As Integer, ByVal DataField3 As Integer) As Boolean
        ' Get all currently-linked tasks.
        Dim tasks As Hashtable = FindLinkedTasks()
        ' Linked tasks are collected while the version 1 settings still apply, before the new data
        ' field ids are assigned. The steps then name and reset the two new custom fields and
        ' rebuild the record type cache from the record-type field's value list. After that come
        ' the default mappings for those record types, a repack of each linked task through a
        ' TaskProxy, the raised version, and a write of everything through RecordLinkData.
        Dim t As MSProject.Task
        mvarProject.Application.CustomFieldRename(DataField2, I18N.ResString("strData2"))
        mvarProject.Application.CustomFieldProperties(DataField2, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, MSProject.PjSummaryCalc.pjCalcNone)

        mvarProject.Application.CustomFieldRename(DataField3, I18N.ResString("strData3"))
        mvarProject.Application.CustomFieldProperties(DataField3, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, MSProject.PjSummaryCalc.pjCalcNone)


        ' Populate the entity type list
        Dim i As Integer = 1
        Dim str As String

        On Error GoTo doneerr ' the list ends with an error
        Do

            ' Items are read from index 1 upward until a read raises the error that lands at
            ' doneerr. AddCQRecordType drops repeated names.
            str = mvarProject.Application.CustomFieldValueListGetItem(mvarTaskCQEntityDefField, MSProject.PjValueListItem.pjValueListValue, i)

            AddCQRecordType(str)
            i = i + 1

        Loop

doneerr:
        ' Create the default task field mappings
        CreateDefaultTaskFieldMappings()

        ' Until this point the fields for Data2 and Data3 still hold their version 1 values.
        ' RecordLinkData below stores the new ids again and writes them with everything else.
        mvarTaskCQDataField2 = DataField2
        mvarTaskCQDataField3 = DataField3

        Dim tp As TaskProxy
        For Each t In tasks.Values
            tp = New TaskProxy(t, Me)
            tp.Init(Nothing, "")
            tp.PackCQData(False)
        Next

        ' Set before RecordLinkData so the raised version is included in the properties it writes.
        mvarFileFormatVersion = CURRENT_FILE_FORMAT_VERSION


        RecordLinkData(mvarTaskCQEntityIDField, mvarTaskCQEntityDefField, mvarTaskCQDataField, DataField2, DataField3, mvarCQCallerID, mvarCQDatabaseName)

        Return True

    End Function

    ''' <summary>
    ''' Adds eleven fixed mappings per record type, all with precedence 1 and data type 1 (text) or
    ''' 4 (date) in the ReadTaskFieldMappings codes. Each goes through AddTaskFieldMapping, so a
    ''' mapping already taken on either side is skipped without stopping the others. Example: record
    ''' types A and B give 22 calls, and the eleventh successful default mapping triggers
    ''' AppendDefaultFieldSequence once.
    ''' </summary>
    Public Function CreateDefaultTaskFieldMappings(Optional ByVal RecType As String = Nothing)
        ' Applies the default field mappings for the cached record types.
        ' Mappings whose CQ or MSP field is already mapped are skipped.
        ' If RecType is specified, we only alter that record type, otherwise
        ' alter them all.

        Dim rt As String
        Dim recs As ArrayList

        ' Nothing selects the whole cache; recs then refers to mvarCQRecordTypes itself, not to a
        ' copy.
        If RecType Is Nothing Then
            recs = mvarCQRecordTypes
        Else
            recs = New ArrayList
            recs.Add(RecType)
        End If

        For Each rt In recs
            AddTaskFieldMapping(rt, "Headline", 188743694, 1, 1)
            AddTaskFieldMapping(rt, "am_planned_work", 188743680, 1, 1)
            AddTaskFieldMapping(rt, "am_planned_rem_work", 188743684, 1, 1)
            AddTaskFieldMapping(rt, "am_planned_start_date", 188743715, 1, 4)
            AddTaskFieldMapping(rt, "am_planned_end_date", 188743716, 1, 4)
            AddTaskFieldMapping(rt, "am_planned_duration", 188743709, 1, 1)
            AddTaskFieldMapping(rt, "am_planned_rem_duration", 188743711, 1, 1)
            AddTaskFieldMapping(rt, "am_actual_start_date", 188743721, 1, 4)
            AddTaskFieldMapping(rt, "am_actual_end_date", 188743722, 1, 4)
            AddTaskFieldMapping(rt, "am_actual_work", 188743682, 1, 1)
            AddTaskFieldMapping(rt, "am_actual_duration", 188743708, 1, 1)
        Next

    End Function

    ' Sort key of an MSP field in the mapping sequence:
    ' Work first, then Remaining Work, other known fields before them, unknown fields -1.
    Private Function GetMSPFieldSequenceID(ByVal MSPField As Integer) As Integer
        ' Sort key for QuickSortTaskFieldMappings, which orders keys ascending: -1 for ids not
        ' listed, 0 for listed ids, 1 for 188743680 and 2 for 188743684. GetFieldName names those
        ' two strpjTaskWork and strpjTaskRemainingWork. Example: Remaining Work, Name and Work
        ' have keys 2, 0 and 1 and sort to Name, Work, Remaining Work.
        If MSPField = 188743687 Then
            Return 0
        End If
        If MSPField = 188743708 Then
            Return 0
        End If
        If MSPField = 188743722 Then
            Return 0
        End If
        If MSPField = 188743849 Then
            Return 0
        End If
        If MSPField = 188743844 Then
            Return 0
        End If
        If MSPField = 188743721 Then
            Return 0
        End If
        If MSPField = 188743682 Then
            Return 0
        End If
        If MSPField = 188743800 Then
            Return 0
        End If
        If MSPField = 188744046 Then
            Return 0
        End If
        If MSPField = 188744047 Then
            Return 0
        End If
        If MSPField = 188743686 Then
            Return 0
        End If
        If MSPField = 188743707 Then
            Return 0
        End If
        If MSPField = 188744093 Then
            Return 0
        End If
        If MSPField = 188743724 Then
            Return 0
        End If
        If MSPField = 188743723 Then
            Return 0
        End If
        If MSPField = 188743681 Then
            Return 0
        End If
        If MSPField = 188743691 Then
            Return 0
        End If
        If MSPField = 188743692 Then
            Return 0
        End If
        If MSPField = 188744082 Then
            Return 0
        End If
        If MSPField = 188743790 Then
            Return 0
        End If
        If MSPField = 188743698 Then
            Return 0
        End If
        If MSPField = 188743697 Then
            Return 0
        End If
        If MSPField = 188743792 Then
            Return 0
        End If
        If MSPField = 188743685 Then
            Return 0
        End If
        If MSPField = 188743786 Then
            Return 0
        End If
        If MSPField = 188743787 Then
            Return 0
        End If
        If MSPField = 188743788 Then
            Return 0
        End If
        If MSPField = 188743938 Then
            Return 0
        End If
        If MSPField = 188743939 Then
            Return 0
        End If
        If MSPField = 188743940 Then
            Return 0
        End If
        If MSPField = 188743941 Then
            Return 0
        End If
        If MSPField = 188743942 Then
            Return 0
        End If
        If MSPField = 188743943 Then
            Return 0
        End If
        If MSPField = 188743944 Then
            Return 0
        End If
        If MSPField = 188744048 Then
            Return 0
        End If
        If MSPField = 188743689 Then
            Return 0
        End If
        If MSPField = 188743773 Then
            Return 0
        End If
        If MSPField = 188743699 Then
            Return 0
        End If
        If MSPField = 188743763 Then
            Return 0
        End If
        If MSPField = 188743945 Then
            Return 0
        End If
        If MSPField = 188743946 Then
            Return 0
        End If
        If MSPField = 188743947 Then
            Return 0
        End If
        If MSPField = 188743948 Then
            Return 0
        End If
        If MSPField = 188743949 Then
            Return 0
        End If
        If MSPField = 188743950 Then
            Return 0
        End If
        If MSPField = 188743951 Then
            Return 0
        End If
        If MSPField = 188743952 Then
            Return 0
        End If
        If MSPField = 188743953 Then
            Return 0
        End If
        If MSPField = 188743954 Then
            Return 0
        End If
        If MSPField = 188744117 Then
            Return 0
        End If
        If MSPField = 188743700 Then
            Return 0
        End If
        If MSPField = 188743709 Then
            Return 0
        End If
        If MSPField = 188743783 Then
            Return 0
        End If
        If MSPField = 188744083 Then
            Return 0
        End If
        If MSPField = 188743784 Then
            Return 0
        End If
        If MSPField = 188744084 Then
            Return 0
        End If
        If MSPField = 188743785 Then
            Return 0
        End If
        If MSPField = 188744085 Then
            Return 0
        End If
        If MSPField = 188743955 Then
            Return 0
        End If
        If MSPField = 188744086 Then
            Return 0
        End If
        If MSPField = 188743956 Then
            Return 0
        End If
        If MSPField = 188744087 Then
            Return 0
        End If
        If MSPField = 188743957 Then
            Return 0
        End If
        If MSPField = 188744088 Then
            Return 0
        End If
        If MSPField = 188743958 Then
            Return 0
        End If
        If MSPField = 188744089 Then
            Return 0
        End If
        If MSPField = 188743959 Then
            Return 0
        End If
        If MSPField = 188744090 Then
            Return 0
        End If
        If MSPField = 188743960 Then
            Return 0
        End If
        If MSPField = 188744091 Then
            Return 0
        End If
        If MSPField = 188743961 Then
            Return 0
        End If
        If MSPField = 188744092 Then
            Return 0
        End If
        If MSPField = 188743710 Then
            Return 0
        End If
        If MSPField = 188743718 Then
            Return 0
        End If
        If MSPField = 188743717 Then
            Return 0
        End If
        If MSPField = 188743812 Then
            Return 0
        End If
        If MSPField = 188744076 Then
            Return 0
        End If
        If MSPField = 188743912 Then
            Return 0
        End If
        If MSPField = 188743716 Then
            Return 0
        End If
        If MSPField = 188743733 Then
            Return 0
        End If
        If MSPField = 188743736 Then
            Return 0
        End If
        If MSPField = 188743739 Then
            Return 0
        End If
        If MSPField = 188743742 Then
            Return 0
        End If
        If MSPField = 188743745 Then
            Return 0
        End If
        If MSPField = 188743963 Then
            Return 0
        End If
        If MSPField = 188743965 Then
            Return 0
        End If
        If MSPField = 188743967 Then
            Return 0
        End If
        If MSPField = 188743969 Then
            Return 0
        End If
        If MSPField = 188743971 Then
            Return 0
        End If
        If MSPField = 188744119 Then
            Return 0
        End If
        If MSPField = 188743726 Then
            Return 0
        End If
        If MSPField = 188743688 Then
            Return 0
        End If
        If MSPField = 188743880 Then
            Return 0
        End If
        If MSPField = 188743714 Then
            Return 0
        End If
        If MSPField = 188743752 Then
            Return 0
        End If
        If MSPField = 188743753 Then
            Return 0
        End If
        If MSPField = 188743754 Then
            Return 0
        End If
        If MSPField = 188743755 Then
            Return 0
        End If
        If MSPField = 188743756 Then
            Return 0
        End If
        If MSPField = 188743757 Then
            Return 0
        End If
        If MSPField = 188743758 Then
            Return 0
        End If
        If MSPField = 188743759 Then
            Return 0
        End If
        If MSPField = 188743760 Then
            Return 0
        End If
        If MSPField = 188743761 Then
            Return 0
        End If
        If MSPField = 188743972 Then
            Return 0
        End If
        If MSPField = 188743973 Then
            Return 0
        End If
        If MSPField = 188743974 Then
            Return 0
        End If
        If MSPField = 188743975 Then
            Return 0
        End If
        If MSPField = 188743976 Then
            Return 0
        End If
        If MSPField = 188743977 Then
            Return 0
        End If
        If MSPField = 188743978 Then
            Return 0
        End If
        If MSPField = 188743979 Then
            Return 0
        End If
        If MSPField = 188743980 Then
            Return 0
        End If
        If MSPField = 188743981 Then
            Return 0
        End If
        If MSPField = 188743701 Then
            Return 0
        End If
        If MSPField = 188744126 Then
            Return 0
        End If
        If MSPField = 188743789 Then
            Return 0
        End If
        If MSPField = 188743897 Then
            Return 0
        End If
        If MSPField = 188743898 Then
            Return 0
        End If
        If MSPField = 188743900 Then
            Return 0
        End If
        If MSPField = 188744132 Then
            Return 0
        End If
        If MSPField = 188743899 Then
            Return 0
        End If
        If MSPField = 188744079 Then
            Return 0
        End If
        If MSPField = 188743703 Then
            Return 0
        End If
        If MSPField = 188744040 Then
            Return 0
        End If
        If MSPField = 188743885 Then
            Return 0
        End If
        If MSPField = 188743904 Then
            Return 0
        End If
        If MSPField = 188743720 Then
            Return 0
        End If
        If MSPField = 188743719 Then
            Return 0
        End If
        If MSPField = 188743933 Then
            Return 0
        End If
        If MSPField = 188743932 Then
            Return 0
        End If
        If MSPField = 188743700 Then
            Return 0
        End If
        If MSPField = 188743778 Then
            Return 0
        End If
        If MSPField = 188743751 Then
            Return 0
        End If
        If MSPField = 188743704 Then
            Return 0
        End If
        If MSPField = 188743694 Then
            Return 0
        End If
        If MSPField = 188743695 Then
            Return 0
        End If
        If MSPField = 188743767 Then
            Return 0
        End If
        If MSPField = 188743768 Then
            Return 0
        End If
        If MSPField = 188743769 Then
            Return 0
        End If
        If MSPField = 188743770 Then
            Return 0
        End If
        If MSPField = 188743771 Then
            Return 0
        End If
        If MSPField = 188743982 Then
            Return 0
        End If
        If MSPField = 188743983 Then
            Return 0
        End If
        If MSPField = 188743984 Then
            Return 0
        End If
        If MSPField = 188743985 Then
            Return 0
        End If
        If MSPField = 188743986 Then
            Return 0
        End If
        If MSPField = 188743987 Then
            Return 0
        End If
        If MSPField = 188743988 Then
            Return 0
        End If
        If MSPField = 188743989 Then
            Return 0
        End If
        If MSPField = 188743990 Then
            Return 0
        End If
        If MSPField = 188743991 Then
            Return 0
        End If
        If MSPField = 188743992 Then
            Return 0
        End If
        If MSPField = 188743993 Then
            Return 0
        End If
        If MSPField = 188743994 Then
            Return 0
        End If
        If MSPField = 188743995 Then
            Return 0
        End If
        If MSPField = 188743996 Then
            Return 0
        End If
        If MSPField = 188743777 Then
            Return 0
        End If
        If MSPField = 188744096 Then
            Return 0
        End If
        If MSPField = 188744098 Then
            Return 0
        End If
        If MSPField = 188744100 Then
            Return 0
        End If
        If MSPField = 188744102 Then
            Return 0
        End If
        If MSPField = 188744104 Then
            Return 0
        End If
        If MSPField = 188744106 Then
            Return 0
        End If
        If MSPField = 188744108 Then
            Return 0
        End If
        If MSPField = 188744110 Then
            Return 0
        End If
        If MSPField = 188744112 Then
            Return 0
        End If
        If MSPField = 188744114 Then
            Return 0
        End If
        If MSPField = 188743782 Then
            Return 0
        End If
        If MSPField = 188743905 Then
            Return 0
        End If
        If MSPField = 188743848 Then
            Return 0
        End If
        If MSPField = 188743843 Then
            Return 0
        End If
        If MSPField = 188743712 Then
            Return 0
        End If
        If MSPField = 188743713 Then
            Return 0
        End If
        If MSPField = 188743727 Then
            Return 0
        End If
        If MSPField = 188744050 Then
            Return 0
        End If
        If MSPField = 188744049 Then
            Return 0
        End If
        If MSPField = 188743705 Then
            Return 0
        End If
        If MSPField = 188743764 Then
            Return 0
        End If
        If MSPField = 188743809 Then
            Return 0
        End If
        If MSPField = 188743846 Then
            Return 0
        End If
        If MSPField = 188743690 Then
            Return 0
        End If
        If MSPField = 188743711 Then
            Return 0
        End If
        If MSPField = 188743850 Then
            Return 0
        End If
        If MSPField = 188743845 Then
            Return 0
        End If
        If MSPField = 188743684 Then
            Return 2 ' remaining work
        End If
        If MSPField = 188743793 Then
            Return 0
        End If
        If MSPField = 188743730 Then
            Return 0
        End If
        If MSPField = 188743729 Then
            Return 0
        End If
        If MSPField = 188744029 Then
            Return 0
        End If
        If MSPField = 188744131 Then
            Return 0
        End If
        If MSPField = 188743930 Then
            Return 0
        End If
        If MSPField = 188743779 Then
            Return 0
        End If
        If MSPField = 188743781 Then
            Return 0
        End If
        If MSPField = 188743762 Then
            Return 0
        End If
        If MSPField = 188743774 Then
            Return 0
        End If
        If MSPField = 188743715 Then
            Return 0
        End If
        If MSPField = 188743732 Then
            Return 0
        End If
        If MSPField = 188743735 Then
            Return 0
        End If
        If MSPField = 188743738 Then
            Return 0
        End If
        If MSPField = 188743741 Then
            Return 0
        End If
        If MSPField = 188743744 Then
            Return 0
        End If
        If MSPField = 188743962 Then
            Return 0
        End If
        If MSPField = 188743964 Then
            Return 0
        End If
        If MSPField = 188743966 Then
            Return 0
        End If
        If MSPField = 188743968 Then
            Return 0
        End If
        If MSPField = 188743970 Then
            Return 0
        End If
        If MSPField = 188744118 Then
            Return 0
        End If
        If MSPField = 188743725 Then
            Return 0
        End If
        If MSPField = 188743780 Then
            Return 0
        End If
        If MSPField = 188743706 Then
            Return 0
        End If
        If MSPField = 188743926 Then
            Return 0
        End If
        If MSPField = 188743728 Then
            Return 0
        End If
        If MSPField = 188743772 Then
            Return 0
        End If
        If MSPField = 188743693 Then
            Return 0
        End If
        If MSPField = 188743931 Then
            Return 0
        End If
        If MSPField = 188743731 Then
            Return 0
        End If
        If MSPField = 188743734 Then
            Return 0
        End If
        If MSPField = 188743737 Then
            Return 0
        End If
        If MSPField = 188743740 Then
            Return 0
        End If
        If MSPField = 188743743 Then
            Return 0
        End If
        If MSPField = 188743746 Then
            Return 0
        End If
        If MSPField = 188743747 Then
            Return 0
        End If
        If MSPField = 188743748 Then
            Return 0
        End If
        If MSPField = 188743749 Then
            Return 0
        End If
        If MSPField = 188743750 Then
            Return 0
        End If
        If MSPField = 188743997 Then
            Return 0
        End If
        If MSPField = 188743998 Then
            Return 0
        End If
        If MSPField = 188743999 Then
            Return 0
        End If
        If MSPField = 188744000 Then
            Return 0
        End If
        If MSPField = 188744001 Then
            Return 0
        End If
        If MSPField = 188744002 Then
            Return 0
        End If
        If MSPField = 188744003 Then
            Return 0
        End If
        If MSPField = 188744004 Then
            Return 0
        End If
        If MSPField = 188744005 Then
            Return 0
        End If
        If MSPField = 188744006 Then
            Return 0
        End If
        If MSPField = 188744007 Then
            Return 0
        End If
        If MSPField = 188744008 Then
            Return 0
        End If
        If MSPField = 188744009 Then
            Return 0
        End If
        If MSPField = 188744010 Then
            Return 0
        End If
        If MSPField = 188744011 Then
            Return 0
        End If
        If MSPField = 188744012 Then
            Return 0
        End If
        If MSPField = 188744013 Then
            Return 0
        End If
        If MSPField = 188744014 Then
            Return 0
        End If
        If MSPField = 188744015 Then
            Return 0
        End If
        If MSPField = 188744016 Then
            Return 0
        End If
        If MSPField = 188743702 Then
            Return 0
        End If
        If MSPField = 188743808 Then
            Return 0
        End If
        If MSPField = 188744121 Then
            Return 0
        End If
        If MSPField = 188743680 Then
            Return 1 ' work
        End If
        If MSPField = 188743936 Then
            Return 0
        End If
        If MSPField = 188743683 Then
            Return 0
        End If

        ' Every id not listed above gets this key and so sorts ahead of all listed ids.
        Return -1
    End Function

    ' Sort the task field mappings in the current proxy
    ' Note: this only reorders the members of the sequence list, not the mappings themselves
    Private Function SortTaskFieldMappings()
        ' Sorts the whole sequence in place by GetMSPFieldSequenceID. The list needs at least one
        ' id, because QuickSortTaskFieldMappings reads the item at left before it compares the
        ' bounds.
        QuickSortTaskFieldMappings(mvarTaskFieldMappingSequence, 0, mvarTaskFieldMappingSequence.Count - 1)
    End Function

    ' Arraylist is a reference object, so sorts will change underlying reference to mvarTaskFieldMappingSequence object
    ' note: sequence is ByRef
    Private Function QuickSortTaskFieldMappings(ByRef sequence As ArrayList, ByVal left As Integer, ByVal right As Integer)
        ' Partitions by moving items into a hole. The pivot item at left is held in temp, keys
        ' below the pivot end up to its left and keys above it to its right, and temp drops into
        ' the last hole. Example with keys [2, 0, 1] (Remaining Work, Name, Work): the pivot is 2,
        ' Work moves to index 0, the scan passes Name, and temp fills index 2. Sorting indices 0
        ' to 1 then gives Name, Work, Remaining Work.
        Dim i As Integer = left
        Dim j As Integer = right
        Dim pivot As Integer
        Dim temp As Integer
        ' Divide problem into 2 smaller ones, sort those recursively
        pivot = GetMSPFieldSequenceID(CType(sequence.Item(left), Integer))
        temp = CType(sequence.Item(left), Integer)
        Do While left < right
            ' The right scan stops at the first key below the pivot, and the left scan stops at
            ' the first key above it. Both stay within the current bounds.
            While ((GetMSPFieldSequenceID(CType(sequence.Item(right), Integer)) >= pivot) And _
                   (left < right))
                right = right - 1
            End While
            If (left <> right) Then
                sequence.Item(left) = sequence.Item(right)
                left = left + 1
            End If

            While (GetMSPFieldSequenceID(CType(sequence.Item(left), Integer)) <= pivot) And _
                (left < right)
                left = left + 1
            End While
            If (left <> right) Then
                sequence.Item(right) = sequence.Item(left)
                right = right - 1
            End If

        Loop 'left >= right
        ' left now marks the hole. The saved pivot item fills it, and that index splits the range
        ' for the recursive calls on each side.
        sequence.Item(left) = temp
        pivot = left
        left = i
        right = j
        ' recursively sort
        If (left < pivot) Then QuickSortTaskFieldMappings(sequence, left, pivot - 1)
        If (right > pivot) Then QuickSortTaskFieldMappings(sequence, pivot + 1, right)

    End Function

#Region "ProjectProxy Private Constants"

    ''' <summary>
    ''' Names of the custom document properties. The two list-valued ones, TaskFieldMapping and
    ''' CQRecordTypes, may continue in properties with the suffix 2, 3 and so on, written and read
    ''' in that order.
    ''' </summary>
    Private Const PROJ_FILE_FORMAT_VERSION As String = "ClearQuestIntegrationData:FileFormatVersion"
    Private Const PROJ_CALLER_ID As String = "ClearQuestIntegrationData:CallerID"
    Private Const PROJ_DATABASE_NAME As String = "ClearQuestIntegrationData:DB"

    Private Const PROJ_TASK_ID As String = "ClearQuestIntegrationData:TID"
    Private Const PROJ_TASK_TYPE As String = "ClearQuestIntegrationData:Type"
    Private Const PROJ_TASK_DATA As String = "ClearQuestIntegrationData:Data"

    Private Const PROJ_TASK_DATA2 As String = "ClearQuestIntegrationData:Data2"
    Private Const PROJ_TASK_DATA3 As String = "ClearQuestIntegrationData:Data3"
    Private Const PROJ_TASK_FIELD_MAPPING As String = "ClearQuestIntegrationData:TaskFieldMapping"
    Private Const PROJ_PARENT_CHILD_MAPPING As String = "ClearQuestIntegrationData:ParentChildMapping"
    Private Const PROJ_CQ_RECORD_TYPES As String = "ClearQuestIntegrationData:CQRecordTypes"


#End Region


#Region "Cached record type list access methods"

    ''' <summary>
    ''' Appends type unless an equal name is already cached, so repeated reads and conversions do
    ''' not duplicate record types.
    ''' </summary>
    Public Function AddCQRecordType(ByVal type As String)
        Dim rt As String
        Dim present As Boolean = False
        For Each rt In mvarCQRecordTypes
            If rt = type Then present = True
        Next
        If Not present Then
            mvarCQRecordTypes.Add(type)
        End If


    End Function

    ''' <summary>
    ''' Replaces the list rather than emptying it. Anyone holding the old list from CQRecordTypes
    ''' keeps the old contents.
    ''' </summary>
    Public Function ClearCQRecordTypes()
        mvarCQRecordTypes = New ArrayList
    End Function

    ' Write the cached list of record types
    Public Function WriteCQRecordTypes()
        ' Every type is followed by a space, the last one included: ["Defect", "Task"] becomes
        ' "Defect Task ". The trailing space matters, because ReadCQRecordTypes takes an entry
        ' only when it finds the space after it. The split into 255-character pieces and the
        ' deletion of leftovers work as in WriteTaskFieldMappings. An empty list is written as an
        ' empty value, which reads back as Nothing.
        Dim line As Integer
        Dim rectype As String
        Dim reclist As String = ""

        For Each rectype In mvarCQRecordTypes
            reclist = reclist & rectype & " "
        Next

        line = 2
        If reclist.Length <= 255 Then
            SetCustomProperty(PROJ_CQ_RECORD_TYPES, reclist)
        Else
            Dim done As Boolean = False
            SetCustomProperty(PROJ_CQ_RECORD_TYPES, Left(reclist, 255))
            Do Until done
                Dim substr As String = Mid$(reclist, 255 * (line - 1) + 1, 255)
                If substr Is "" Then
                    done = True
                Else
                    SetCustomProperty(PROJ_CQ_RECORD_TYPES & CStr(line), substr)
                End If

                line = line + 1
            Loop
            line = line - 1
        End If
        ' Pieces left from a longer list are deleted, so reading stops at the last one written.
        DeleteCustomProperties(PROJ_CQ_RECORD_TYPES, line)


    End Function

    ''' <summary>
    ''' Joins the base property and its numbered continuations before parsing, so a name split
    ''' across two 255-character pieces comes back whole. Trace for "Defect Task ": from start 1 the
    ''' space is at 7, giving "Defect". From start 8 the space is at 12, giving "Task". From start
    ''' 13 no space is found, InStr returns 0, which equals Nothing, and the loop ends.
    ''' </summary>
    Public Function ReadCQRecordTypes()
        Dim str As String = GetCustomString(PROJ_CQ_RECORD_TYPES)


        ' Append any continuation lines
        Dim linenum As Integer = 2
        Dim done As Boolean = False
        Do Until done
            Dim line As String = GetCustomString(PROJ_CQ_RECORD_TYPES & CStr(linenum))
            If line Is Nothing Then
                done = True
            Else
                str = str + line
            End If
            linenum = linenum + 1
        Loop

        If Not str = Nothing Then
            Dim done2 As Boolean = False

            Dim start As Integer = 1
            On Error GoTo nextentry
            Do Until done2
                Dim nextspace As Integer = InStr(start + 1, str, " ")
                If nextspace = Nothing Then
                    done2 = True
                Else
                    Dim substr As String = Mid$(str, start, nextspace - start)
                    AddCQRecordType(substr)
                End If
nextentry:
                start = nextspace + 1
            Loop


        End If

    End Function


#End Region


#Region "Default field sequence"
    ''' <summary>
    ''' Adds the eleven default ids to DefaultFieldSequence, in the order GetFieldName calls Name,
    ''' Work, Finish, Start, Duration, Remaining Work, Remaining Duration, Actual Duration, Actual
    ''' Work, Actual Start and Actual Finish. It then copies entries 0 to 10 of that list onto the
    ''' end of the mapping sequence without checking for ids already there. A second call would add
    ''' another eleven to DefaultFieldSequence but still copy entries 0 to 10. It always returns
    ''' True.
    ''' </summary>
    Public Function AppendDefaultFieldSequence() As Boolean
        mvarDefaultFieldSequence.Add(188743694)
        mvarDefaultFieldSequence.Add(188743680)
        mvarDefaultFieldSequence.Add(188743716)
        mvarDefaultFieldSequence.Add(188743715)
        mvarDefaultFieldSequence.Add(188743709)
        mvarDefaultFieldSequence.Add(188743684)
        mvarDefaultFieldSequence.Add(188743711)
        mvarDefaultFieldSequence.Add(188743708)
        mvarDefaultFieldSequence.Add(188743682)
        mvarDefaultFieldSequence.Add(188743721)
        mvarDefaultFieldSequence.Add(188743722)

        For i As Integer = 0 To 10
            Me.TaskFieldMappingSequence.Add(Me.DefaultFieldSequence(i))
        Next
        Return True
    End Function

    ''' <summary>
    ''' A class-level field although it is declared at the end. It starts at 0 for each proxy and is
    ''' used only by AddTaskFieldMapping.
    ''' </summary>
    Private mvarDefaultMappingCount As Integer

#End Region


End Class
