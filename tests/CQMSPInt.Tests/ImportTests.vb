Imports MSProject
Imports ClearQuestStandIn

''' <summary>
''' Tools > ClearQuest > Import: records ticked in the record browser become new top-level tasks.
''' After host.Link(), Text1 is Record ID, Text2 Record Type and Text3 to Text5 the Data columns.
''' </summary>
Public Class ImportTests
    ''' <summary>Ticks the browser's records with these IDs and clicks OK.</summary>
    Friend Shared Function Tick(ByVal ParamArray ids() As String) As KeyValuePair(Of Type, Action(Of Form))
        Return UI.OnForm(Of frmCQBrowser)(Sub(f)
                                              For i As Integer = 0 To f.lstRecords.Items.Count - 1
                                                  If ids.Contains(Split(f.lstRecords.Items(i), " ")(0)) Then f.lstRecords.SetItemChecked(i, True)
                                              Next
                                              f.btnOK.PerformClick()
                                          End Sub)
    End Function

    Private Shared Function TaskOf(ByVal host As Host, ByVal id As String) As Task
        Return host.Project.Tasks.Cast(Of Task)().Single(Function(t) t.GetField(PjField.pjTaskText1) = id)
    End Function

    <Fact>
    Public Sub ImportMakesTasksOfTheTickedRecordsOnce()
        Using host As New Host()
            host.Link()
            host.Click("ClearQuestImport", Tick("SAMPL00000001", "SAMPL00000003"), Host.Progress())
            Assert.Equal(2, host.Project.Tasks.Count)
            Dim t As Task = TaskOf(host, "SAMPL00000001")
            Assert.Equal(1, t.OutlineLevel)
            Assert.Equal("Plan the release", t.Name)
            Assert.Equal("Activity", t.GetField(PjField.pjTaskText2))
            Assert.Equal("40 hrs", t.GetField(PjField.pjTaskWork))
            Assert.Equal("5 days", t.GetField(PjField.pjTaskDuration))
            Assert.Equal(CDate("2024-03-04 08:00:00"), CDate(t.GetField(PjField.pjTaskStart)))
            Assert.Equal("alice", t.GetField(PjField.pjTaskResourceNames))
            Assert.StartsWith("owner=" & CQMSPInt.CRC.GenCrc32("alice") & " parent=0 ", t.GetField(PjField.pjTaskText3))
            Dim d As Task = TaskOf(host, "SAMPL00000003")
            Assert.Equal("Deliverable", d.GetField(PjField.pjTaskText2))
            Assert.Equal("alice", d.GetField(PjField.pjTaskResourceNames))
            Assert.Equal(1, host.Project.Resources.Count)

            ' The same record again adds no second task.
            host.Click("ClearQuestImport", Tick("SAMPL00000001"), Host.Progress())
            Assert.Equal(2, host.Project.Tasks.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ImportBranches()
        Using host As New Host()
            host.Link()
            ' Cancelling the browser does nothing; an empty choice says so.
            host.Click("ClearQuestImport", UI.OnForm(Of frmCQBrowser)(Sub(f) f.btnCancel.PerformClick()))
            Assert.Equal({I18N.ResString("strNoRecordsSelected")}, host.Click("ClearQuestImport", Tick(), UI.Answer("OK")))
            Assert.Equal(0, host.Project.Tasks.Count)

            ' An owner with no resource of that name, the pool not empty: frmSelectResource.
            host.Project.Resources.Add("Robert")
            host.Click("ClearQuestImport", Tick("SAMPL00000002"), Host.Progress(),
                   UI.OnForm(Of CQMSPInt.frmSelectResource)(Sub(f)
                                                               f.lbxResources.SelectedItem = "Robert"
                                                               f.btnMapResource.PerformClick()
                                                           End Sub))
            Assert.Equal("bob", TaskOf(host, "SAMPL00000002").GetField(PjField.pjTaskResourceNames))
            Assert.Equal(1, host.Project.Resources.Count)

            ' With parent/child linking on, a record lands under its parent's task.
            host.Project.CustomDocumentProperties.Item("ClearQuestIntegrationData:ParentChildMapping").Delete()
            host.Project.CustomDocumentProperties.Add("ClearQuestIntegrationData:ParentChildMapping", False, Office.MsoDocProperties.msoPropertyTypeString, "am_parent,1")
            host.Click("ClearQuestImport", Tick("SAMPL00000001", "SAMPL00000003"), Host.Progress(),
                   UI.OnForm(Of CQMSPInt.frmSelectResource)(Sub(f) f.btnCreateResource.PerformClick()))
            Assert.Equal("SAMPL00000001", TaskOf(host, "SAMPL00000003").OutlineParent.GetField(PjField.pjTaskText1))
            Assert.Equal(3, host.Project.Tasks.Count)
        End Using
    End Sub
End Class
