' Stand-in for Microsoft Office's command bars and document properties (namespace Office), as
' Microsoft Project hands them to an add-in: the host's "Tools" bar, popups and buttons added to it
' and found by tag, a button's Click, and a project's custom document properties.
Namespace Office

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlPopup = 10
    End Enum

    Public Enum MsoDocProperties
        msoPropertyTypeNumber = 1
        msoPropertyTypeString = 4
    End Enum

    ''' <summary>
    ''' The add-in object the host passes to OnConnection. The add-in reads its ProgId.
    ''' </summary>
    Public Class COMAddIn
        Private mvarProgId As String

        Public Sub New(ByVal ProgId As String)
            mvarProgId = ProgId
        End Sub

        Public ReadOnly Property ProgId() As String
            Get
                Return mvarProgId
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The host's command bars, found by name. A name that is not there raises, as in Office.
    ''' </summary>
    Public Class CommandBars
        Private mvarBars As New List(Of CommandBar)

        Public Sub New(ByVal ParamArray Names() As String)
            For Each n As String In Names
                mvarBars.Add(New CommandBar(n))
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal Name As String) As CommandBar
            Get
                For Each b As CommandBar In mvarBars
                    If b.Name = Name Then Return b
                Next
                Err.Raise(5, , "No command bar named " & Name)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Every control of that type and tag on any bar, inside popups too. Nothing when none is
        ''' found, as in Office.
        ''' </summary>
        Public Function FindControls(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Tag As Object = Nothing) As CommandBarControls
            Dim found As New CommandBarControls(Nothing)
            For Each b As CommandBar In mvarBars
                b.Controls.Find(Type, Tag, True, found)
            Next
            If found.Count = 0 Then Return Nothing
            Return found
        End Function
    End Class

    Public Class CommandBar
        Private mvarName As String
        Private mvarControls As CommandBarControls

        Public Sub New(ByVal Name As String)
            mvarName = Name
            mvarControls = New CommandBarControls(Me)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mvarName
            End Get
        End Property

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return mvarControls
            End Get
        End Property

        ''' <summary>
        ''' The first control of that type and tag on this bar itself (not inside its popups), or
        ''' Nothing.
        ''' </summary>
        Public Function FindControl(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Tag As Object = Nothing) As CommandBarControl
            Dim found As New CommandBarControls(Nothing)
            mvarControls.Find(Type, Tag, False, found)
            If found.Count = 0 Then Return Nothing
            Return found.Item(1)
        End Function
    End Class

    ''' <summary>
    ''' The controls of one bar, in order; Item takes a 1-based index or a caption.
    ''' </summary>
    Public Class CommandBarControls
        Implements IEnumerable

        Private mvarBar As CommandBar
        Private mvarList As New List(Of CommandBarControl)

        Friend Sub New(ByVal Bar As CommandBar)
            mvarBar = Bar
        End Sub

        ''' <summary>
        ''' Id, Parameter and Before are not used by the add-in; every control here is temporary,
        ''' since the stand-in keeps no command bars between runs.
        ''' </summary>
        Public Function Add(Optional ByVal Type As MsoControlType = MsoControlType.msoControlButton, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim c As CommandBarControl
            If Type = MsoControlType.msoControlPopup Then
                c = New CommandBarPopup()
            Else
                c = New CommandBarButton()
            End If
            c.mvarParent = Me
            mvarList.Add(c)
            Return c
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBarControl
            Get
                If TypeOf Index Is String Then
                    For Each c As CommandBarControl In mvarList
                        If c.Caption = Index Then Return c
                    Next
                    Err.Raise(5)
                End If
                Return mvarList(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mvarList.ToArray().GetEnumerator()
        End Function

        Friend Sub Remove(ByVal c As CommandBarControl)
            mvarList.Remove(c)
        End Sub

        Friend Sub Find(ByVal Type As Object, ByVal Tag As Object, ByVal Recursive As Boolean, ByVal found As CommandBarControls)
            For Each c As CommandBarControl In mvarList
                If (Type Is Nothing OrElse c.Type = CInt(Type)) And (Tag Is Nothing OrElse c.Tag = CStr(Tag)) Then
                    found.mvarList.Add(c)
                End If
                If Recursive And TypeOf c Is CommandBarPopup Then
                    CType(c, CommandBarPopup).Controls.Find(Type, Tag, True, found)
                End If
            Next
        End Sub
    End Class

    Public MustInherit Class CommandBarControl
        Friend mvarParent As CommandBarControls
        Private mvarCaption As String = ""
        Private mvarTag As String = ""

        Public MustOverride ReadOnly Property Type() As MsoControlType

        Public Property Caption() As String
            Get
                Return mvarCaption
            End Get
            Set(ByVal Value As String)
                mvarCaption = Value
            End Set
        End Property

        Public Property Tag() As String
            Get
                Return mvarTag
            End Get
            Set(ByVal Value As String)
                mvarTag = Value
            End Set
        End Property

        ''' <summary>
        ''' Removes the control from its bar; a popup goes with everything inside it.
        ''' </summary>
        Public Sub Delete()
            mvarParent.Remove(Me)
        End Sub
    End Class

    ''' <summary>
    ''' A popup menu: a control that holds a bar of its own.
    ''' </summary>
    Public Class CommandBarPopup
        Inherits CommandBarControl

        Private mvarCommandBar As New CommandBar("")

        Public Overrides ReadOnly Property Type() As MsoControlType
            Get
                Return MsoControlType.msoControlPopup
            End Get
        End Property

        Public ReadOnly Property CommandBar() As CommandBar
            Get
                Return mvarCommandBar
            End Get
        End Property

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return mvarCommandBar.Controls
            End Get
        End Property
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Private mvarOnAction As String = ""

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Public Overrides ReadOnly Property Type() As MsoControlType
            Get
                Return MsoControlType.msoControlButton
            End Get
        End Property

        Public Property OnAction() As String
            Get
                Return mvarOnAction
            End Get
            Set(ByVal Value As String)
                mvarOnAction = Value
            End Set
        End Property

        ''' <summary>
        ''' What the host does when the user clicks the button's menu item.
        ''' </summary>
        Public Sub Execute()
            Dim cancel As Boolean = False
            RaiseEvent Click(Me, cancel)
        End Sub
    End Class

    ''' <summary>
    ''' A project's custom document properties. Item takes a 1-based index or a name and raises
    ''' when there is no such property.
    ''' </summary>
    Public Class DocumentProperties
        Implements IEnumerable

        Private mvarProject As MSProject.Project
        Private mvarList As New List(Of DocumentProperty)

        Friend Sub New(ByVal Project As MSProject.Project)
            mvarProject = Project
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As DocumentProperty
            Get
                If TypeOf Index Is String Then
                    For Each p As DocumentProperty In mvarList
                        If p.Name = Index Then Return p
                    Next
                ElseIf Index >= 1 And Index <= mvarList.Count Then
                    Return mvarList(Index - 1)
                End If
                Err.Raise(5, , "No such document property: " & CStr(Index))
                Return Nothing
            End Get
        End Property

        Public Function Add(ByVal Name As String, ByVal LinkToContent As Boolean, ByVal Type As MsoDocProperties, ByVal Value As Object) As DocumentProperty
            Dim p As New DocumentProperty(Me, Name, Type, Value)
            mvarList.Add(p)
            mvarProject.Changed()
            Return p
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mvarList.ToArray().GetEnumerator()
        End Function

        Friend Sub Remove(ByVal p As DocumentProperty)
            mvarList.Remove(p)
            mvarProject.Changed()
        End Sub
    End Class

    ''' <summary>
    ''' A number property holds an Integer, a string property a String.
    ''' </summary>
    Public Class DocumentProperty
        Private mvarParent As DocumentProperties
        Private mvarName As String
        Private mvarType As MsoDocProperties
        Private mvarValue As Object

        Friend Sub New(ByVal Parent As DocumentProperties, ByVal Name As String, ByVal Type As MsoDocProperties, ByVal Value As Object)
            mvarParent = Parent
            mvarName = Name
            mvarType = Type
            If Type = MsoDocProperties.msoPropertyTypeNumber Then mvarValue = CInt(Value) Else mvarValue = CStr(Value)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mvarName
            End Get
        End Property

        Friend ReadOnly Property Type() As MsoDocProperties
            Get
                Return mvarType
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Return mvarValue
            End Get
        End Property

        Public Sub Delete()
            mvarParent.Remove(Me)
        End Sub
    End Class

End Namespace
