''' <summary>
''' The host's part for a test, as ProjectHost does it: a project (new, or opened from a file) with
''' the add-in connected, on a fresh copy of the ClearQuest sample data.
''' </summary>
Public Class Host
    Implements IDisposable

    Public App As MSProject.Application
    Public Addin As New CQMSPInt.Connect
    Public DataFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
    Private mvarCustom As Array = New Object() {}

    Public Sub New(Optional ByVal projectFile As String = "")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ClearQuestData.xml"), DataFile)
        Environment.SetEnvironmentVariable("CQ_DATA_FILE", DataFile)
        App = New MSProject.Application(projectFile)
        Addin.OnConnection(App, AddInDesignerObjects.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("CQMSPInt.Connect"), mvarCustom)
        AddHandler Application.Idle, AddressOf ProjectHost.HostWindow.EnableForms
    End Sub

    Public ReadOnly Property Project() As MSProject.Project
        Get
            Return App.ActiveProject
        End Get
    End Property

    ''' <summary>Clicks the add-in's menu button with that tag, as the host's Tools menu does.</summary>
    Public Sub Click(ByVal tag As String, ByVal ui As UI)
        CType(App.CommandBars.FindControls(, , tag).Item(1), Office.CommandBarButton).Execute()
        Assert.Equal(0, ui.Pending)
    End Sub

    ''' <summary>
    ''' Admin > Link, choosing the first five Text columns: Text1 becomes Record ID, Text2 Record
    ''' Type, Text3 to Text5 the Data columns.
    ''' </summary>
    Public Sub Link()
        Using ui As New UI(UI.OnForm(Of CQMSPInt.frmSelectTaskColumns)(AddressOf ChooseFiveColumns), UI.Answer("OK"))
            Click("ClearQuestLink", ui)
        End Using
    End Sub

    Public Shared Sub ChooseFiveColumns(ByVal f As CQMSPInt.frmSelectTaskColumns)
        For i As Integer = 1 To 5
            f.lstAvailable.SelectedIndex = 0
        Next
        f.btnOK.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.Idle, AddressOf ProjectHost.HostWindow.EnableForms
        Addin.OnBeginShutdown(mvarCustom)
        Addin.OnDisconnection(AddInDesignerObjects.ext_DisconnectMode.ext_dm_HostShutdown, mvarCustom)
        IO.File.Delete(DataFile)
    End Sub
End Class
