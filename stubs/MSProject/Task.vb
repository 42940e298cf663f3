' Stand-in for Microsoft Project's Task, Tasks, Resource, Resources, Assignment and Assignments
' (namespace MSProject). A task is one row of the project's outline: its outline level, its field
' values by field id (as text, as GetField gives them) and its assignments. The outline follows
' from the rows' order and levels: a task's subtasks are the deeper rows right below it.
Imports System.Linq

Namespace MSProject

    Public Class Task
        Private mvarProject As Project
        Private mvarLevel As Integer
        Friend mvarFields As New Dictionary(Of Integer, String)
        Friend mvarAssignments As New List(Of Assignment)

        Friend Sub New(ByVal Project As Project, ByVal Level As Integer)
            mvarProject = Project
            mvarLevel = Level
        End Sub

        Friend ReadOnly Property Project() As Project
            Get
                Return mvarProject
            End Get
        End Property

        ''' <summary>
        ''' The row number, from 1; 0 for the project summary task.
        ''' </summary>
        Public ReadOnly Property ID() As Integer
            Get
                Return mvarProject.mvarTasks.IndexOf(Me) + 1
            End Get
        End Property

        Public Property Name() As String
            Get
                Return GetField(PjField.pjTaskName)
            End Get
            Set(ByVal Value As String)
                SetField(PjField.pjTaskName, Value)
            End Set
        End Property

        Public ReadOnly Property Milestone() As Boolean
            Get
                Return GetField(PjField.pjTaskMilestone) = "Yes"
            End Get
        End Property

        ''' <summary>
        ''' True when the task has subtasks.
        ''' </summary>
        Public ReadOnly Property Summary() As Boolean
            Get
                Return Subtasks().Count > 0
            End Get
        End Property

        Public ReadOnly Property OutlineLevel() As Integer
            Get
                Return mvarLevel
            End Get
        End Property

        ''' <summary>
        ''' ID, Summary and Resource Names are worked out from the project; any other field gives
        ''' the text last set, or "".
        ''' </summary>
        Public Function GetField(ByVal FieldID As PjField) As String
            Select Case FieldID
                Case PjField.pjTaskID
                    Return CStr(ID)
                Case PjField.pjTaskSummary
                    Return IIf(Summary, "Yes", "No")
                Case PjField.pjTaskResourceNames
                    Return String.Join(",", (From a In mvarAssignments Select a.Resource.Name).ToArray())
            End Select
            Dim v As String = Nothing
            If mvarFields.TryGetValue(FieldID, v) Then Return v
            Return ""
        End Function

        ''' <summary>
        ''' ID and Summary cannot be set, nor a summary task's start, finish and duration, which come
        ''' from its subtasks: those raise error 1101. Resource Names replaces the task's assignments
        ''' with the resources named (comma separated), adding a resource for a name not yet in the
        ''' project.
        ''' </summary>
        Public Sub SetField(ByVal FieldID As PjField, ByVal Value As String)
            Select Case FieldID
                Case PjField.pjTaskID, PjField.pjTaskSummary
                    Err.Raise(1101, , "This field cannot be set.")
                Case PjField.pjTaskResourceNames
                    mvarAssignments.Clear()
                    For Each n As String In Value.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim r As Resource = mvarProject.mvarResources.FirstOrDefault(Function(x) x.Name = n.Trim())
                        If r Is Nothing Then r = mvarProject.Resources.Add(n.Trim())
                        mvarAssignments.Add(New Assignment(Me, r))
                    Next
                    mvarProject.Changed()
                    Exit Sub
                Case PjField.pjTaskStart, PjField.pjTaskFinish, PjField.pjTaskDuration
                    If Summary Then Err.Raise(1101, , "A summary task's field cannot be set.")
            End Select
            If Value = "" Then
                mvarFields.Remove(FieldID)
            Else
                mvarFields(FieldID) = Value
            End If
            mvarProject.Changed()
        End Sub

        ''' <summary>
        ''' The task and its subtasks go one level deeper. The row above must be at least as deep;
        ''' otherwise error 1101.
        ''' </summary>
        Public Sub OutlineIndent()
            Dim i As Integer = ID - 1
            If i < 1 OrElse mvarProject.mvarTasks(i - 1).mvarLevel < mvarLevel Then Err.Raise(1101, , "The task cannot be indented.")
            For Each t As Task In Subtasks()
                t.mvarLevel = t.mvarLevel + 1
            Next
            mvarLevel = mvarLevel + 1
            mvarProject.Changed()
        End Sub

        ''' <summary>
        ''' The task and its subtasks go one level up; the tasks below it at its old level become its
        ''' subtasks. A top-level task raises error 1101.
        ''' </summary>
        Public Sub OutlineOutdent()
            If mvarLevel <= 1 Then Err.Raise(1101, , "The task cannot be outdented.")
            For Each t As Task In Subtasks()
                t.mvarLevel = t.mvarLevel - 1
            Next
            mvarLevel = mvarLevel - 1
            mvarProject.Changed()
        End Sub

        ''' <summary>
        ''' The nearest row above that is one level up; the project summary task for a top-level
        ''' task, and Nothing for the project summary task itself.
        ''' </summary>
        Public ReadOnly Property OutlineParent() As Task
            Get
                If mvarLevel = 0 Then Return Nothing
                For i As Integer = ID - 2 To 0 Step -1
                    If mvarProject.mvarTasks(i).mvarLevel < mvarLevel Then Return mvarProject.mvarTasks(i)
                Next
                Return mvarProject.mvarSummaryTask
            End Get
        End Property

        ''' <summary>
        ''' The direct subtasks. Adding to it puts a new subtask under this task.
        ''' </summary>
        Public ReadOnly Property OutlineChildren() As Tasks
            Get
                Return New Tasks(mvarProject, Subtasks().Where(Function(t) t.mvarLevel = mvarLevel + 1).ToList(), Me)
            End Get
        End Property

        Public ReadOnly Property Resources() As Resources
            Get
                Return New Resources(mvarProject, (From a In mvarAssignments Select a.Resource).ToList())
            End Get
        End Property

        Public ReadOnly Property Assignments() As Assignments
            Get
                Return New Assignments(Me)
            End Get
        End Property

        ''' <summary>
        ''' Deletes the task with all its subtasks.
        ''' </summary>
        Public Sub Delete()
            For Each t As Task In Subtasks()
                mvarProject.mvarTasks.Remove(t)
            Next
            mvarProject.mvarTasks.Remove(Me)
            mvarProject.Changed()
        End Sub

        ''' <summary>
        ''' All the rows under this task that are deeper than it.
        ''' </summary>
        Private Function Subtasks() As List(Of Task)
            Dim all As List(Of Task) = mvarProject.mvarTasks
            Dim result As New List(Of Task)
            Dim i As Integer = ID
            Do While i < all.Count AndAlso all(i).mvarLevel > mvarLevel
                result.Add(all(i))
                i = i + 1
            Loop
            Return result
        End Function

        ''' <summary>
        ''' Adds a task before the row Before (at the end when 0). Under a parent it goes one level
        ''' below the parent (after the parent's subtasks when Before is 0), otherwise at the level
        ''' of the row above it; never more than one level below the row above.
        ''' </summary>
        Friend Shared Function Insert(ByVal Project As Project, ByVal Parent As Task, ByVal Name As String, ByVal Before As Integer) As Task
            Dim all As List(Of Task) = Project.mvarTasks
            Dim i As Integer = all.Count
            If Before >= 1 And Before <= all.Count Then
                i = Before - 1
            ElseIf Parent IsNot Nothing Then
                i = Parent.ID + Parent.Subtasks().Count
            End If
            Dim above As Integer = 0
            If i > 0 Then above = all(i - 1).mvarLevel
            Dim level As Integer = Math.Max(above, 1)
            If Parent IsNot Nothing Then level = Math.Min(Parent.mvarLevel + 1, above + 1)
            Dim t As New Task(Project, level)
            all.Insert(i, t)
            t.Name = Name
            Project.Changed()
            Return t
        End Function
    End Class

    ''' <summary>
    ''' A list of tasks: the project's, a task's subtasks, or the selected ones. Item is 1-based.
    ''' </summary>
    Public Class Tasks
        Implements IEnumerable

        Private mvarProject As Project
        Private mvarList As List(Of Task)
        Private mvarParent As Task

        Friend Sub New(ByVal Project As Project, ByVal List As List(Of Task), ByVal Parent As Task)
            mvarProject = Project
            mvarList = List
            mvarParent = Parent
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Task
            Get
                Return mvarList(Index - 1)
            End Get
        End Property

        Public Function Add(Optional ByVal Name As String = "", Optional ByVal Before As Integer = 0) As Task
            Return Task.Insert(mvarProject, mvarParent, Name, Before)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mvarList.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Resource
        Private mvarProject As Project
        Private mvarName As String

        Friend Sub New(ByVal Project As Project, ByVal Name As String)
            mvarProject = Project
            mvarName = Name
        End Sub

        Public Property Name() As String
            Get
                Return mvarName
            End Get
            Set(ByVal Value As String)
                mvarName = Value
                mvarProject.Changed()
            End Set
        End Property

        ''' <summary>
        ''' The row number in the project's resources, from 1.
        ''' </summary>
        Public ReadOnly Property ID() As Integer
            Get
                Return mvarProject.mvarResources.IndexOf(Me) + 1
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The project's resources, or a task's. Item is 1-based; Add adds to the project.
    ''' </summary>
    Public Class Resources
        Implements IEnumerable

        Private mvarProject As Project
        Private mvarList As List(Of Resource)

        Friend Sub New(ByVal Project As Project, ByVal List As List(Of Resource))
            mvarProject = Project
            mvarList = List
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Resource
            Get
                Return mvarList(Index - 1)
            End Get
        End Property

        Public Function Add(ByVal Name As String) As Resource
            Dim r As New Resource(mvarProject, Name)
            mvarProject.mvarResources.Add(r)
            mvarProject.Changed()
            Return r
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mvarList.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A resource assigned to a task.
    ''' </summary>
    Public Class Assignment
        Private mvarTask As Task
        Private mvarResource As Resource

        Friend Sub New(ByVal Task As Task, ByVal Resource As Resource)
            mvarTask = Task
            mvarResource = Resource
        End Sub

        Friend ReadOnly Property Resource() As Resource
            Get
                Return mvarResource
            End Get
        End Property

        Public Sub Delete()
            mvarTask.mvarAssignments.Remove(Me)
            mvarTask.Project.Changed()
        End Sub
    End Class

    ''' <summary>
    ''' A task's assignments. Walking it works on a copy, so deleting while walking is safe.
    ''' </summary>
    Public Class Assignments
        Implements IEnumerable

        Private mvarTask As Task

        Friend Sub New(ByVal Task As Task)
            mvarTask = Task
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarTask.mvarAssignments.Count
            End Get
        End Property

        ''' <summary>
        ''' Assigns the resource with that ID to this task (TaskID is this task).
        ''' </summary>
        Public Function Add(Optional ByVal TaskID As Object = Nothing, Optional ByVal ResourceID As Object = Nothing) As Assignment
            Dim a As New Assignment(mvarTask, mvarTask.Project.mvarResources(CInt(ResourceID) - 1))
            mvarTask.mvarAssignments.Add(a)
            mvarTask.Project.Changed()
            Return a
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mvarTask.mvarAssignments.ToArray().GetEnumerator()
        End Function
    End Class

End Namespace
