' Stand-in for Microsoft Project's Application object (namespace MSProject): the one open project,
' the host's "Tools" command bar, the selection the host window reports, and the custom task fields
' (name, formula, properties and value list per field id), kept in the active project.
Namespace MSProject

    Public Class Application
        Private mvarProject As Project
        Private mvarCommandBars As New Office.CommandBars("Tools")
        Private mvarSelection As New Selection(New Task() {}, New PjField() {})

        ''' <summary>
        ''' Opens the named project file, or a new empty project when none is named.
        ''' </summary>
        Public Sub New(Optional ByVal FileName As String = "")
            If FileName = "" Then
                mvarProject = New Project(Me)
            Else
                FileOpen(FileName)
            End If
        End Sub

        ''' <summary>
        ''' Opens a project file written by Project.SaveAs; it becomes the active project.
        ''' </summary>
        Public Sub FileOpen(ByVal Name As String)
            mvarProject = Project.Open(Me, Name)
            mvarSelection = New Selection(New Task() {}, New PjField() {})
        End Sub

        Public ReadOnly Property CommandBars() As Office.CommandBars
            Get
                Return mvarCommandBars
            End Get
        End Property

        Public ReadOnly Property ActiveProject() As Project
            Get
                Return mvarProject
            End Get
        End Property

        ''' <summary>
        ''' The host window sets it from the rows and columns the user selected.
        ''' </summary>
        Public Property ActiveSelection() As Selection
            Get
                Return mvarSelection
            End Get
            Set(ByVal Value As Selection)
                mvarSelection = Value
            End Set
        End Property

        ''' <summary>
        ''' Without a new name the field gets its own name back (no custom name).
        ''' </summary>
        Public Sub CustomFieldRename(ByVal FieldID As PjField, Optional ByVal NewName As String = "")
            mvarProject.CustomField(FieldID).Name = NewName
            mvarProject.Changed()
        End Sub

        Public Function CustomFieldGetName(ByVal FieldID As PjField) As String
            Return mvarProject.CustomField(FieldID).Name
        End Function

        Public Function CustomFieldGetFormula(ByVal FieldID As PjField) As String
            Return mvarProject.CustomField(FieldID).Formula
        End Function

        Public Sub CustomFieldProperties(ByVal FieldID As PjField, ByVal Attribute As PjCustomFieldAttribute, ByVal SummaryCalc As PjSummaryCalc)
            mvarProject.CustomField(FieldID).Attribute = Attribute
            mvarProject.CustomField(FieldID).SummaryCalc = SummaryCalc
            mvarProject.Changed()
        End Sub

        ''' <summary>
        ''' Turns the field's value list on. The add-in always asks for no default value and no
        ''' restriction to the list, so the other settings are not kept.
        ''' </summary>
        Public Sub CustomFieldValueList(ByVal FieldID As PjField, ByVal ListDefault As Boolean, ByVal DefaultValue As String, ByVal RestrictToList As Boolean, ByVal AppendNew As Boolean, ByVal Prompt As Boolean, Optional ByVal SortOrder As PjListOrder = PjListOrder.pjListOrderDefault)
            mvarProject.CustomField(FieldID).Attribute = PjCustomFieldAttribute.pjFieldAttributeValueList
            mvarProject.Changed()
        End Sub

        Public Function CustomFieldValueListAdd(ByVal FieldID As PjField, ByVal Value As String) As Boolean
            mvarProject.CustomField(FieldID).Values.Add(Value)
            mvarProject.Changed()
            Return True
        End Function

        ''' <summary>
        ''' Deletes the item at Index (1-based; the first by default). An index past the end of the
        ''' list, or an empty list, raises error 1101.
        ''' </summary>
        Public Function CustomFieldValueListDelete(ByVal FieldID As PjField, Optional ByVal Index As Integer = 1) As Boolean
            Dim values As List(Of String) = mvarProject.CustomField(FieldID).Values
            If Index < 1 Or Index > values.Count Then Err.Raise(1101, , "The argument value is not valid.")
            values.RemoveAt(Index - 1)
            mvarProject.Changed()
            Return True
        End Function

        ''' <summary>
        ''' Items are numbered from 1; any other index raises error 1101.
        ''' </summary>
        Public Function CustomFieldValueListGetItem(ByVal FieldID As PjField, ByVal Item As PjValueListItem, ByVal Index As Integer) As String
            Dim values As List(Of String) = mvarProject.CustomField(FieldID).Values
            If Index < 1 Or Index > values.Count Then Err.Raise(1101, , "The argument value is not valid.")
            Return values(Index - 1)
        End Function
    End Class

    ''' <summary>
    ''' The selected tasks and the ids of the selected columns.
    ''' </summary>
    Public Class Selection
        Private mvarTasks As List(Of Task)
        Private mvarFieldIDList As List(Of PjField)

        Public Sub New(ByVal Tasks As IEnumerable(Of Task), ByVal FieldIDs As IEnumerable(Of PjField))
            mvarTasks = New List(Of Task)(Tasks)
            mvarFieldIDList = New List(Of PjField)(FieldIDs)
        End Sub

        Public ReadOnly Property Tasks() As Tasks
            Get
                If mvarTasks.Count = 0 Then Return New Tasks(Nothing, mvarTasks, Nothing)
                Return New Tasks(mvarTasks(0).Project, mvarTasks, Nothing)
            End Get
        End Property

        Public ReadOnly Property FieldIDList() As List(Of PjField)
            Get
                Return mvarFieldIDList
            End Get
        End Property
    End Class

End Namespace
