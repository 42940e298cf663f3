<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests run one at a time because of the assembly attribute above, since each one reads the
''' shared ClearQuestInterface.cqint_app and uses the add-in's Tools menu.
''' </summary>
Public Class ConnectTests
    <Fact>
    Public Sub ConnectBuildsTheClearQuestMenuOnceAndShutdownLogsOff()
        Using host As New Host()
            Dim tools As Office.CommandBar = host.App.CommandBars("Tools")
            Dim cq As Office.CommandBarPopup = tools.Controls("ClearQuest")
            ' The captions are compared as an ordered array, so the menu must be built in exactly
            ' this order.
            Assert.Equal({"Synchronize", "Export", "Import", "Admin"}, cq.Controls.Cast(Of Office.CommandBarControl)().Select(Function(c) c.Caption).ToArray())
            Dim admin As Office.CommandBarPopup = cq.Controls("Admin")
            Assert.Equal({"Field Mappings", "Update Record Types", "Link"}, admin.Controls.Cast(Of Office.CommandBarControl)().Select(Function(c) c.Caption).ToArray())

            ' Connecting again replaces the menu rather than adding a second one.
            host.Addin.OnConnection(host.App, AddInDesignerObjects.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("CQMSPInt.Connect"), New Object() {})
            ' Counting by the Tag "ClearQuest" across all Tools controls shows that the second
            ' OnConnection removed the earlier popup before adding a new one.
            Assert.Equal(1, tools.Controls.Cast(Of Office.CommandBarControl)().Count(Function(c) c.Tag = "ClearQuest"))

            host.Link()
            Dim app As CCINTSVRLib.CQApplication = CQMSPInt.ClearQuestInterface.cqint_app
            ' Link opens one ClearQuest session, and OnBeginShutdown must log it off and set
            ' cqint_app back to Nothing.
            Assert.Equal(1, app.Sessions.Count)
            host.Addin.OnBeginShutdown(New Object() {})
            Assert.Equal(0, app.Sessions.Count)
            Assert.Null(CQMSPInt.ClearQuestInterface.cqint_app)
        End Using
    End Sub
End Class
