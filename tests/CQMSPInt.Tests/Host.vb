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

    ''' <summary>Clicks that button, answering its dialogs with these steps; gives the messages answered.</summary>
    Public Function Click(ByVal tag As String, ByVal ParamArray steps() As KeyValuePair(Of Type, Action(Of Form))) As List(Of String)
        Using ui As New UI(steps)
            Click(tag, ui)
            Return ui.Messages
        End Using
    End Function

    ''' <summary>
    ''' Admin > Link, choosing the first five Text columns: Text1 becomes Record ID, Text2 Record
    ''' Type, Text3 to Text5 the Data columns.
    ''' </summary>
    Public Sub Link()
        Using ui As New UI(UI.OnForm(Of CQMSPInt.frmSelectTaskColumns)(AddressOf ChooseFiveColumns), UI.Answer("OK"))
            Click("ClearQuestLink", ui)
        End Using
    End Sub

    ''' <summary>
    ''' Answers the progress dialog as a user does: ticks the named mode or option, clicks Start, waits
    ''' until the run has ended (Close is enabled again; the dialogs the run opens are answered by
    ''' the steps after this one), lets done look at the dialog, and closes it.
    ''' </summary>
    Public Shared Function Progress(Optional ByVal check As String = Nothing, Optional ByVal done As Action(Of CQMSPInt.frmProgress) = Nothing) As KeyValuePair(Of Type, Action(Of Form))
        Return UI.OnForm(Of CQMSPInt.frmProgress)(
            Sub(f)
                If check IsNot Nothing Then CObj(f.Controls.Find(check, True)(0)).Checked = True
                f.btnStartStop.PerformClick()
                Do While f.btnStartStop.Enabled Or Not f.btnClose.Enabled Or Not f.Enabled
                    Application.DoEvents()
                    ProjectHost.HostWindow.EnableForms(Nothing, Nothing)
                    Threading.Thread.Sleep(10)
                Loop
                If done IsNot Nothing Then done(f)
                f.btnClose.PerformClick()
            End Sub)
    End Function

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
