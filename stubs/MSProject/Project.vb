' Stand-in for Microsoft Project's Project object (namespace MSProject): the plan's tasks in outline
' order, its resources, custom fields and custom document properties, its Saved flag, and the plain
' XML project file that SaveAs writes and Application.FileOpen reads back.
Imports System.Linq
Imports System.Xml.Linq

Namespace MSProject

    Public Class Project
        Private mvarApplication As Application
        Private mvarName As String = "Project1"
        Private mvarPath As String = ""
        Private mvarSaved As Boolean = True
        Private mvarRevisionNumber As Integer
        Private mvarProperties As Office.DocumentProperties
        Friend mvarTasks As New List(Of Task)
        Friend mvarResources As New List(Of Resource)
        Friend mvarCustomFields As New SortedDictionary(Of Integer, CustomField)
        ''' <summary>
        ''' The project summary task (ID 0, outline level 0): the outline parent of top-level tasks.
        ''' It is not one of the project's Tasks.
        ''' </summary>
        Friend mvarSummaryTask As Task

        Friend Sub New(ByVal App As Application)
            mvarApplication = App
            mvarProperties = New Office.DocumentProperties(Me)
            mvarSummaryTask = New Task(Me, 0)
        End Sub

        Public ReadOnly Property Application() As Application
            Get
                Return mvarApplication
            End Get
        End Property

        ''' <summary>
        ''' The file name with its extension, or "Project1" for a project never saved.
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                Return mvarName
            End Get
        End Property

        ''' <summary>
        ''' The folder of the project file, "" for a project never saved.
        ''' </summary>
        Public ReadOnly Property Path() As String
            Get
                Return mvarPath
            End Get
        End Property

        ''' <summary>
        ''' False after any change, True after SaveAs (and for a project just opened or new).
        ''' </summary>
        Public ReadOnly Property Saved() As Boolean
            Get
                Return mvarSaved
            End Get
        End Property

        ''' <summary>
        ''' How many times the file was saved; 0 for a project never saved.
        ''' </summary>
        Public ReadOnly Property RevisionNumber() As Integer
            Get
                Return mvarRevisionNumber
            End Get
        End Property

        Public ReadOnly Property Tasks() As Tasks
            Get
                Return New Tasks(Me, mvarTasks, Nothing)
            End Get
        End Property

        Public ReadOnly Property Resources() As Resources
            Get
                Return New Resources(Me, mvarResources)
            End Get
        End Property

        Public ReadOnly Property CustomDocumentProperties() As Office.DocumentProperties
            Get
                Return mvarProperties
            End Get
        End Property

        Friend Sub Changed()
            mvarSaved = False
        End Sub

        Friend Function CustomField(ByVal FieldID As Integer) As CustomField
            If Not mvarCustomFields.ContainsKey(FieldID) Then mvarCustomFields(FieldID) = New CustomField
            Return mvarCustomFields(FieldID)
        End Function

        ''' <summary>
        ''' Writes the project file (always the stand-in's one plain format, whatever Format says).
        ''' Without a name the user picks one in a Save As dialog; cancelling it raises
        ''' -2147467259 (&amp;H80004005). A "\" in the name is taken as the folder separator.
        ''' </summary>
        Public Sub SaveAs(Optional ByVal Name As String = "", Optional ByVal Format As PjFileFormat = PjFileFormat.pjMPP)
            If Name = "" Then
                Dim dlg As New System.Windows.Forms.SaveFileDialog()
                dlg.FileName = mvarName
                If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Err.Raise(-2147467259, , "Save As was cancelled.")
                Name = dlg.FileName
            End If
            Name = IO.Path.GetFullPath(Name.Replace("\"c, IO.Path.DirectorySeparatorChar))
            mvarRevisionNumber = mvarRevisionNumber + 1
            Dim x As XElement = _
                <Project RevisionNumber=<%= mvarRevisionNumber %>>
                    <%= From r In mvarResources Select <Resource Name=<%= r.Name %>/> %>
                    <%= From t In mvarTasks Select _
                        <Task Level=<%= t.OutlineLevel %>>
                            <%= From f In t.mvarFields Select <Field Id=<%= f.Key %>><%= f.Value %></Field> %>
                            <%= From a In t.mvarAssignments Select <Assignment Resource=<%= a.Resource.ID %>/> %>
                        </Task> %>
                    <%= From f In mvarCustomFields Where Not f.Value.IsEmpty Select _
                        <CustomField Id=<%= f.Key %> Name=<%= f.Value.Name %> Formula=<%= f.Value.Formula %>
                            Attribute=<%= CInt(f.Value.Attribute) %> SummaryCalc=<%= CInt(f.Value.SummaryCalc) %>>
                            <%= From v In f.Value.Values Select <Value><%= v %></Value> %>
                        </CustomField> %>
                    <%= From p As Office.DocumentProperty In mvarProperties Select _
                        <Property Name=<%= p.Name %> Type=<%= CInt(p.Type) %>><%= p.Value %></Property> %>
                </Project>
            x.Save(Name)
            mvarPath = IO.Path.GetDirectoryName(Name)
            mvarName = IO.Path.GetFileName(Name)
            mvarSaved = True
        End Sub

        Friend Shared Function Open(ByVal App As Application, ByVal Name As String) As Project
            Dim p As New Project(App)
            Name = IO.Path.GetFullPath(Name.Replace("\"c, IO.Path.DirectorySeparatorChar))
            Dim x As XElement = XElement.Load(Name)
            p.mvarRevisionNumber = CInt(x.@RevisionNumber)
            For Each r As XElement In x.<Resource>
                p.mvarResources.Add(New Resource(p, r.@Name))
            Next
            For Each e As XElement In x.<Task>
                Dim t As New Task(p, CInt(e.@Level))
                For Each f As XElement In e.<Field>
                    t.mvarFields(CInt(f.@Id)) = f.Value
                Next
                For Each a As XElement In e.<Assignment>
                    t.mvarAssignments.Add(New Assignment(t, p.mvarResources(CInt(a.@Resource) - 1)))
                Next
                p.mvarTasks.Add(t)
            Next
            For Each e As XElement In x.<CustomField>
                Dim f As CustomField = p.CustomField(CInt(e.@Id))
                f.Name = e.@Name
                f.Formula = e.@Formula
                f.Attribute = CInt(e.@Attribute)
                f.SummaryCalc = CInt(e.@SummaryCalc)
                For Each v As XElement In e.<Value>
                    f.Values.Add(v.Value)
                Next
            Next
            For Each e As XElement In x.<Property>
                p.mvarProperties.Add(e.@Name, False, CInt(e.@Type), e.Value)
            Next
            p.mvarPath = IO.Path.GetDirectoryName(Name)
            p.mvarName = IO.Path.GetFileName(Name)
            p.mvarSaved = True
            Return p
        End Function
    End Class

    ''' <summary>
    ''' One custom task field: its custom name ("" when it has none), formula, properties and value
    ''' list.
    ''' </summary>
    Friend Class CustomField
        Public Name As String = ""
        Public Formula As String = ""
        Public Attribute As PjCustomFieldAttribute
        Public SummaryCalc As PjSummaryCalc
        Public Values As New List(Of String)

        Public Function IsEmpty() As Boolean
            Return Name = "" And Formula = "" And Attribute = 0 And SummaryCalc = 0 And Values.Count = 0
        End Function
    End Class

End Namespace
