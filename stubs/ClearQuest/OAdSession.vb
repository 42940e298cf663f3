' Stand-in for the objects of ClearQuest's OLE server that the add-in calls: the session
' (ClearQuestOleServer.Session), records (OAdEntity), record types (OAdEntityDef), field values
' (OAdFieldInfo), the database description (OAdDBDescription), and, reached late bound, query
' definitions, filter nodes, result sets and package revisions. Each class holds only the members
' the add-in calls and works on the session's CQDatabase. The first five are handed out wrapped in
' a ByNameProxy, so the add-in can cast them to the interfaces.
Imports System.Runtime.InteropServices

Namespace ClearQuestStandIn

    Friend Module CQErrors
        ' An error raised by the server arrives as an automation exception (DISP_E_EXCEPTION)
        ' carrying its text.
        Friend Function CQError(ByVal Text As String) As Exception
            Return New COMException(Text, &H80020009)
        End Function
    End Module

    Public Class OAdSession
        Inherits MarshalByRefObject

        Private mvarDatabase As CQDatabase
        Private mvarNameValues As New Hashtable
        Private mvarReturnStringMode As Integer

        Public Sub New(ByVal db As CQDatabase)
            mvarDatabase = db
        End Sub

        Public ReadOnly Property Database() As CQDatabase
            Get
                Database = mvarDatabase
            End Get
        End Property

        ' Values kept for the session by name; Nothing for a name never set.
        Public Property NameValue(ByVal Name As String) As Object
            Get
                NameValue = mvarNameValues(Name)
            End Get
            Set(ByVal Value As Object)
                mvarNameValues(Name) = Value
            End Set
        End Property

        ' Kept only: every value here is a String already.
        Public Sub SetBasicReturnStringMode(ByVal mode As Integer)
            mvarReturnStringMode = mode
        End Sub

        Public Sub OutputDebugString(ByVal the_string As String)
            System.Diagnostics.Debug.WriteLine(the_string)
        End Sub

        Public Function GetSessionDatabase() As Object
            Return ByNameProxy.Wrap(New OAdDBDescription(mvarDatabase.Name), GetType(ClearQuestOleServer.OAdDBDescription))
        End Function

        Public Function GetEnabledPackageRevs() As Object
            Return New ArrayList(mvarDatabase.Packages)
        End Function

        ' The record types of the package, when rev is the package's enabled revision.
        Public Function GetEnabledEntityDefs(ByVal package As String, ByVal rev As String) As Object
            Dim defs As New ArrayList
            For Each p As OAdPackageRev In mvarDatabase.Packages
                If p.PackageName = package And p.RevString = rev Then
                    For Each rt As CQRecordType In mvarDatabase.RecordTypes
                        If rt.Package = package Then defs.Add(GetEntityDef(rt.Name))
                    Next
                    Return defs
                End If
            Next
            Throw CQError("Package " & package & " revision " & rev & " is not enabled in " & mvarDatabase.Name & ".")
        End Function

        Public Function GetEntityDef(ByVal entity_def_name As String) As Object
            Return ByNameProxy.Wrap(New OAdEntityDef(Me, RecordType(entity_def_name)), GetType(ClearQuestOleServer.OAdEntityDef))
        End Function

        ' A record type can be submitted when it has an action of type 1 (submit).
        Public Function CanSubmit(ByVal entDefName As String) As Boolean
            Return RecordType(entDefName).ActionTypes.ContainsValue(1)
        End Function

        Public Function BuildEntity(ByVal entity_def_name As String) As Object
            If Not CanSubmit(entity_def_name) Then Throw CQError("Records of type " & entity_def_name & " cannot be submitted.")
            Return ByNameProxy.Wrap(New OAdEntity(mvarDatabase, RecordType(entity_def_name), Nothing), GetType(ClearQuestOleServer.OAdEntity))
        End Function

        ' display_name is the record's display name, or its database id.
        Public Function GetEntity(ByVal entity_def_name As String, ByVal display_name As String) As Object
            Dim r As CQRecord = mvarDatabase.FindRecord(RecordType(entity_def_name).Name, display_name)
            If r Is Nothing Then Throw CQError("No " & entity_def_name & " record " & display_name & " in " & mvarDatabase.Name & ".")
            Return ByNameProxy.Wrap(New OAdEntity(mvarDatabase, RecordType(entity_def_name), r), GetType(ClearQuestOleServer.OAdEntity))
        End Function

        Public Sub EditEntity(ByVal entity As Object, ByVal edit_action_name As String)
            CType(ByNameProxy.Unwrap(entity), OAdEntity).BeginEdit(edit_action_name)
        End Sub

        Public Function DeleteEntity(ByVal entity As Object, ByVal deleteActionName As String) As String
            CType(ByNameProxy.Unwrap(entity), OAdEntity).Delete(deleteActionName)
            Return ""
        End Function

        Public Function BuildQuery(ByVal primary_entitydef_name As String) As Object
            Return New OAdQueryDef(RecordType(primary_entitydef_name))
        End Function

        Public Function BuildResultSet(ByVal query_def As Object) As Object
            Return New OAdResultSet(mvarDatabase, query_def)
        End Function

        Friend Function RecordType(ByVal Name As String) As CQRecordType
            RecordType = mvarDatabase.RecordType(Name)
            If RecordType Is Nothing Then Throw CQError("No record type " & Name & " in " & mvarDatabase.Name & ".")
        End Function
    End Class

    Public Class OAdDBDescription
        Inherits MarshalByRefObject
        Private mvarName As String

        Public Sub New(ByVal Name As String)
            mvarName = Name
        End Sub

        Public Function GetDatabaseName() As String
            Return mvarName
        End Function
    End Class

    Public Class OAdPackageRev
        Private mvarPackageName As String
        Private mvarRevString As String

        Public Sub New(ByVal PackageName As String, ByVal RevString As String)
            mvarPackageName = PackageName
            mvarRevString = RevString
        End Sub

        Public ReadOnly Property PackageName() As String
            Get
                PackageName = mvarPackageName
            End Get
        End Property

        Public ReadOnly Property RevString() As String
            Get
                RevString = mvarRevString
            End Get
        End Property
    End Class

    Public Class OAdEntityDef
        Inherits MarshalByRefObject
        Private mvarSession As OAdSession
        Private mvarType As CQRecordType

        Public Sub New(ByVal Session As OAdSession, ByVal RecordType As CQRecordType)
            mvarSession = Session
            mvarType = RecordType
        End Sub

        Public Function GetName() As String
            Return mvarType.Name
        End Function

        Public Function GetFieldDefNames() As Object
            Dim names As New ArrayList
            For Each f As CQFieldDef In mvarType.Fields
                names.Add(f.Name)
            Next
            Return names.ToArray()
        End Function

        Public Function GetFieldDefType(ByVal field_def_name As String) As Integer
            Return FieldDef(field_def_name).FieldType
        End Function

        Public Function GetFieldReferenceEntityDef(ByVal fieldname As String) As Object
            Return mvarSession.GetEntityDef(FieldDef(fieldname).Reference)
        End Function

        Public Function GetActionDefNames() As Object
            Return mvarType.Actions.ToArray()
        End Function

        Public Function GetActionDefType(ByVal action_def_name As String) As Integer
            If Not mvarType.ActionTypes.ContainsKey(action_def_name) Then Throw CQError("No action " & action_def_name & " in record type " & mvarType.Name & ".")
            Return mvarType.ActionTypes(action_def_name)
        End Function

        Private Function FieldDef(ByVal Name As String) As CQFieldDef
            FieldDef = mvarType.Field(Name)
            If FieldDef Is Nothing Then Throw CQError("No field " & Name & " in record type " & mvarType.Name & ".")
        End Function
    End Class

    ' A record as the add-in holds it. A built record has no CQRecord until its first commit. Field
    ' values can be set only while the record is open: built and not yet committed, or opened with
    ' EditEntity.
    Public Class OAdEntity
        Inherits MarshalByRefObject
        Private mvarDatabase As CQDatabase
        Private mvarType As CQRecordType
        Private mvarRecord As CQRecord
        Private mvarValues As Hashtable
        Private mvarEditing As Boolean

        Public Sub New(ByVal db As CQDatabase, ByVal RecordType As CQRecordType, ByVal Record As CQRecord)
            mvarDatabase = db
            mvarType = RecordType
            mvarRecord = Record
            If Record Is Nothing Then
                mvarValues = New Hashtable
                mvarEditing = True
            Else
                mvarValues = CType(Record.Values.Clone(), Hashtable)
            End If
        End Sub

        Public ReadOnly Property Database() As CQDatabase
            Get
                Database = mvarDatabase
            End Get
        End Property

        Public ReadOnly Property RecordType() As CQRecordType
            Get
                RecordType = mvarType
            End Get
        End Property

        ' The database id, 0 until the record is committed.
        Public ReadOnly Property DbId() As Integer
            Get
                If mvarRecord Is Nothing Then Return 0
                Return mvarRecord.DbId
            End Get
        End Property

        ' The display name, "" until the record is committed.
        Public Function GetDisplayName() As String
            If mvarRecord Is Nothing Then Return ""
            Return mvarRecord.Id
        End Function

        Public Function GetEntityDefName() As String
            Return mvarType.Name
        End Function

        Public Function GetFieldValue(ByVal fieldname As String) As Object
            If mvarType.Field(fieldname) Is Nothing Then Throw CQError("No field " & fieldname & " in record type " & mvarType.Name & ".")
            Return ByNameProxy.Wrap(New OAdFieldInfo(mvarValues(fieldname)), GetType(ClearQuestOleServer.OAdFieldInfo))
        End Function

        ' Returns "" when the value is taken, otherwise the reason it is refused.
        Public Function SetFieldValue(ByVal fieldname As String, ByVal new_value As Object) As String
            Dim f As CQFieldDef = mvarType.Field(fieldname)
            If f Is Nothing Then Return "No field " & fieldname & " in record type " & mvarType.Name & "."
            If Not mvarEditing Then Return "The record is not open for editing."
            Dim v As String = ""
            If new_value IsNot Nothing Then v = CStr(new_value).Trim()
            If v <> "" Then
                If f.Choices IsNot Nothing AndAlso Not f.Choices.Contains(v) Then
                    Return "'" & v & "' is not in the choice list of " & fieldname & "."
                End If
                Select Case f.FieldType
                    Case 3
                        Dim n As Integer
                        If Not Integer.TryParse(v, n) Then Return "'" & v & "' is not a number."
                        v = CStr(n)
                    Case 4
                        If Not IsDate(v) Then Return "'" & v & "' is not a date."
                        v = Format(CDate(v), "yyyy-MM-dd HH:mm:ss")
                    Case 5, 6
                        ' A reference names records of the target type, one a line in a list.
                        For Each ref As String In v.Split(New Char() {vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
                            If mvarDatabase.FindRecord(f.Reference, ref.Trim()) Is Nothing Then
                                Return "No " & f.Reference & " record " & ref.Trim() & "."
                            End If
                        Next
                End Select
            End If
            mvarValues(fieldname) = v
            Return ""
        End Function

        Public Function GetFieldChoiceList(ByVal fieldname As String) As Object
            Dim f As CQFieldDef = mvarType.Field(fieldname)
            If f Is Nothing Then Throw CQError("No field " & fieldname & " in record type " & mvarType.Name & ".")
            If f.Choices Is Nothing Then Return Nothing
            Return f.Choices.ToArray()
        End Function

        ' The names of the required fields left empty, one a line; "" when the record is valid.
        Public Function Validate() As String
            Dim missing As New ArrayList
            For Each f As CQFieldDef In mvarType.Fields
                If f.Required And mvarValues(f.Name) = "" Then missing.Add(f.Name)
            Next
            Return String.Join(vbCrLf, CType(missing.ToArray(GetType(String)), String()))
        End Function

        ' Writes the open record to the database file; a new record gets its id here. Returns ""
        ' when committed, otherwise the reason it was not.
        Public Function Commit() As String
            If Not mvarEditing Then Return "The record is not open for editing."
            Dim invalid As String = Validate()
            If invalid <> "" Then Return invalid
            If mvarRecord Is Nothing Then mvarRecord = mvarDatabase.AddRecord(mvarType.Name)
            mvarRecord.Values = CType(mvarValues.Clone(), Hashtable)
            mvarDatabase.Save()
            mvarEditing = False
            Return ""
        End Function

        ' Drops the changes since the record was opened; a built record is dropped whole.
        Public Sub Revert()
            If mvarRecord Is Nothing Then
                mvarValues = New Hashtable
            Else
                mvarValues = CType(mvarRecord.Values.Clone(), Hashtable)
            End If
            mvarEditing = False
        End Sub

        ' Reads the record's values again, unless it is open for editing.
        Public Sub Reload()
            If mvarRecord IsNot Nothing And Not mvarEditing Then mvarValues = CType(mvarRecord.Values.Clone(), Hashtable)
        End Sub

        Friend Sub BeginEdit(ByVal ActionName As String)
            If Not mvarType.ActionTypes.ContainsKey(ActionName) Then Throw CQError("No action " & ActionName & " in record type " & mvarType.Name & ".")
            If mvarRecord Is Nothing Then Throw CQError("The record is not committed yet.")
            Reload()
            mvarEditing = True
        End Sub

        ' Removes the record from the database file; a record never committed is only dropped.
        Friend Sub Delete(ByVal ActionName As String)
            If mvarType.ActionTypes(ActionName) <> 7 Then Throw CQError("No delete action " & ActionName & " in record type " & mvarType.Name & ".")
            If mvarRecord IsNot Nothing Then
                mvarDatabase.Records.Remove(mvarRecord)
                mvarDatabase.Save()
                mvarRecord = Nothing
            End If
            mvarValues = New Hashtable
            mvarEditing = False
        End Sub
    End Class

    Public Class OAdFieldInfo
        Inherits MarshalByRefObject
        Private mvarValue As String

        Public Sub New(ByVal Value As String)
            mvarValue = Value
        End Sub

        ' 2 when the field has a value, 1 when it is empty.
        Public Function GetValueStatus() As Integer
            If mvarValue = "" Then Return 1
            Return 2
        End Function

        Public Function GetValue() As String
            Return mvarValue
        End Function
    End Class

    ' A query on one record type (or "users"): the columns to return and one filter node.
    Public Class OAdQueryDef
        Private mvarType As CQRecordType
        Private mvarColumns As New ArrayList
        Private mvarFilter As OAdQueryFilterNode

        Public Sub New(ByVal RecordType As CQRecordType)
            mvarType = RecordType
        End Sub

        Public ReadOnly Property RecordType() As CQRecordType
            Get
                RecordType = mvarType
            End Get
        End Property

        Public ReadOnly Property Columns() As ArrayList
            Get
                Columns = mvarColumns
            End Get
        End Property

        Public ReadOnly Property Filter() As OAdQueryFilterNode
            Get
                Filter = mvarFilter
            End Get
        End Property

        ' "id" is the display name (a user's login name); other names are fields.
        Public Sub BuildField(ByVal FieldName As String)
            If FieldName <> "id" And mvarType.Field(FieldName) Is Nothing Then Throw CQError("No field " & FieldName & " in record type " & mvarType.Name & ".")
            mvarColumns.Add(FieldName)
        End Sub

        Public Function BuildFilterOperator(ByVal bool_operator As Integer) As Object
            mvarFilter = New OAdQueryFilterNode(bool_operator)
            Return mvarFilter
        End Function
    End Class

    ' Filters joined by AND (1) or OR (2). A node without filters lets every record through.
    Public Class OAdQueryFilterNode
        Private mvarOperator As Integer
        Private mvarFields As New ArrayList
        Private mvarValues As New ArrayList

        Public Sub New(ByVal BoolOperator As Integer)
            mvarOperator = BoolOperator
        End Sub

        ' Only the equality comparison (1) is held.
        Public Sub BuildFilter(ByVal FieldName As String, ByVal comparison_operator As Integer, ByVal Value As Object)
            If comparison_operator <> 1 Then Throw CQError("Only the equality comparison (1) is supported.")
            mvarFields.Add(FieldName)
            mvarValues.Add(CStr(Value))
        End Sub

        Public Function Matches(ByVal r As CQRecord) As Boolean
            If mvarFields.Count = 0 Then Return True
            For i As Integer = 0 To mvarFields.Count - 1
                Dim hit As Boolean = (OAdResultSet.ColumnOf(r, mvarFields(i)) = mvarValues(i))
                If hit And mvarOperator = 2 Then Return True
                If Not hit And mvarOperator <> 2 Then Return False
            Next
            Return mvarOperator <> 2
        End Function
    End Class

    Public Class OAdResultSet
        Private mvarDatabase As CQDatabase
        Private mvarQuery As OAdQueryDef
        Private mvarRows As New ArrayList
        Private mvarRow As Integer = -1

        Public Sub New(ByVal db As CQDatabase, ByVal Query As OAdQueryDef)
            mvarDatabase = db
            mvarQuery = Query
        End Sub

        Public Sub Execute()
            mvarRows.Clear()
            mvarRow = -1
            For Each r As CQRecord In mvarDatabase.RecordsOf(mvarQuery.RecordType.Name)
                If mvarQuery.Filter Is Nothing OrElse mvarQuery.Filter.Matches(r) Then
                    Dim row As New ArrayList
                    For Each c As String In mvarQuery.Columns
                        row.Add(ColumnOf(r, c))
                    Next
                    mvarRows.Add(row)
                End If
            Next
        End Sub

        ' 1 while there is a row, 2 past the last.
        Public Function MoveNext() As Integer
            mvarRow += 1
            If mvarRow < mvarRows.Count Then Return 1
            Return 2
        End Function

        ' Columns count from 1, in BuildField order.
        Public Function GetColumnValue(ByVal column_num As Integer) As String
            Return mvarRows(mvarRow)(column_num - 1)
        End Function

        Friend Shared Function ColumnOf(ByVal r As CQRecord, ByVal FieldName As String) As String
            If FieldName = "id" Then Return r.Id
            Return CStr(r.Values(FieldName))
        End Function
    End Class

End Namespace
