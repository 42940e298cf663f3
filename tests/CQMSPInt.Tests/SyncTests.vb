Imports System.Xml

''' <summary>
''' Tools > ClearQuest > Synchronize: linked tasks and their records exchange what changed since
''' the last exchange, in the direction the progress dialog's mode allows.
''' </summary>
Public Class SyncTests

    <Fact>
    Public Sub SynchronizeBringsRecordChangesToTasksAndTaskChangesToRecords()
        Using host As New Host()
            host.Link()
            ' Import runs the add-in's own import first, so each record has a linked task before
            ' either side changes.
            Import(host, "SAMPL00000001", "SAMPL00000002")
            ' Taken by index, so the asserts rely on the import adding the tasks in the order the
            ' ids were ticked.
            Dim t1 As MSProject.Task = host.Project.Tasks(1), t2 As MSProject.Task = host.Project.Tasks(2)
            SetValue(host, "SAMPL00000001", "Headline", "Plan the big release")
            ' The Project side changes a start while the ClearQuest side changes a headline, so a
            ' single run must carry changes both ways.
            t2.SetField(MSProject.PjField.pjTaskStart, "3/18/2024 8:00:00 AM")

            Using ui As New UI(Host.Progress("rbtnBoth"))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("Plan the big release", t1.Name)
            ' The start set as "3/18/2024 8:00:00 AM" lands in the record as "2024-03-18
            ' 08:00:00".
            Assert.Equal("2024-03-18 08:00:00", Value(host, "SAMPL00000002", "am_planned_start_date"))
        End Using
    End Sub

    <Fact>
    Public Sub ConflictsAreSettledByPrecedenceAskingWhenItIsAsk()
        Using host As New Host()
            host.Link()
            Import(host, "SAMPL00000001", "SAMPL00000002", "SAMPL00000003")
            ' A proxy over the same project sets precedences directly, and WriteTaskFieldMappings
            ' stores them before Synchronize reads them.
            Dim p As New CQMSPInt.ProjectProxy(host.Project)
            p.TaskFieldMappings("Activity.Headline").Precedence = CQMSPInt.enumPrecedence.AskUserPrecedence
            p.TaskFieldMappings("Deliverable.Headline").Precedence = CQMSPInt.enumPrecedence.AskUserPrecedence
            p.TaskFieldMappings("Activity.am_planned_work").Precedence = CQMSPInt.enumPrecedence.MSPPrecedence
            p.WriteTaskFieldMappings()
            ' Both sides change every headline, so all three records conflict. With Ask precedence
            ' each conflict opens frmConflictResolution, hence the three choose steps below.
            For Each id In {"SAMPL00000001", "SAMPL00000002", "SAMPL00000003"}
                SetValue(host, id, "Headline", "CQ " & id)
                Task(host, id).Name = "MSP " & id
            Next
            ' Work: Project wins for record 1 (precedence set above), ClearQuest for record 3 (default).
            For Each id In {"SAMPL00000001", "SAMPL00000003"}
                SetValue(host, id, "am_planned_work", "44 hrs")
                Task(host, id).SetField(MSProject.PjField.pjTaskWork, "48 hrs")
            Next

            ' Asked: ClearQuest wins for record 1, record 2 is skipped, Project wins for record 3.
            Dim choose = UI.OnForm(Of CQMSPInt.frmConflictResolution)(
                Sub(f)
                    ' The CQ value shown is "CQ " plus the id, so its last digit tells which
                    ' record is being asked about. For record 2 neither radio is set before OK.
                    If f.tbxCQValue.Text.EndsWith("1") Then f.rbtnCQ.Checked = True
                    If f.tbxCQValue.Text.EndsWith("3") Then f.rbtnMSP.Checked = True
                    f.btnOK.PerformClick()
                End Sub)
            ' One progress step, then one choose step per expected dialog, all taken in queue
            ' order.
            Using ui As New UI(Host.Progress("rbtnBoth"), choose, choose, choose)
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("CQ SAMPL00000001", Task(host, "SAMPL00000001").Name)
            ' Record 1's work took the task's "48 hrs" by Project precedence without a dialog,
            ' while record 3 took "44 hrs" from ClearQuest.
            Assert.Equal("48 hrs", Value(host, "SAMPL00000001", "am_planned_work"))
            Assert.Equal("MSP SAMPL00000002", Task(host, "SAMPL00000002").Name)
            Assert.Equal("CQ SAMPL00000002", Value(host, "SAMPL00000002", "Headline"))
            Assert.Equal("MSP SAMPL00000003", Value(host, "SAMPL00000003", "Headline"))
            Assert.Equal("44 hrs", Task(host, "SAMPL00000003").GetField(MSProject.PjField.pjTaskWork))
        End Using
    End Sub

    <Fact>
    Public Sub OneWayModesTakeOneSideWithoutAskingAndProjectOnlyLeavesRecordsClosed()
        Using host As New Host()
            host.Link()
            Import(host, "SAMPL00000001")
            Dim t As MSProject.Task = host.Project.Tasks(1)
            SetValue(host, "SAMPL00000001", "Headline", "CQ headline")
            t.Name = "MSP name"
            ' In CQ-only mode the task's name is written to the record and the record's headline
            ' does not reach the task. The MSP-only run below does the reverse.
            Using ui As New UI(Host.Progress("rbtnCQOnly"))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("MSP name", Value(host, "SAMPL00000001", "Headline"))

            ' Reset because the previous run overwrote the headline with the task name.
            SetValue(host, "SAMPL00000001", "Headline", "CQ headline")
            t.Name = "MSP name 2"
            Using ui As New UI(Host.Progress("rbtnMSPOnly"))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("CQ headline", t.Name)
            ' The run's own session (the newest) never opened a record for edit.
            Dim s As CCINTSVRLib.CQSession = CQMSPInt.ClearQuestInterface.cqint_app.Sessions.Cast(Of Object)().Last()
            Assert.Null(s.OAdSession.NameValue("CQMSPIntRO"))
        End Using
    End Sub

    <Fact>
    Public Sub MissingAndUneditableRecordsAreLoggedAndSaveLogWritesTheVerboseLogAsRtf()
        Using host As New Host()
            host.Link()
            Import(host, "SAMPL00000001", "SAMPL00000002", "SAMPL00000003")
            Dim doc As New XmlDocument
            doc.Load(host.DataFile)
            ' Removing record 1 makes it missing. Removing the Deliverable Modify action makes
            ' record 3 uneditable, so its task's rename to "New notes" cannot be written.
            Dim gone As XmlNode = doc.SelectSingleNode("//record[@id='SAMPL00000001']")
            gone.ParentNode.RemoveChild(gone)
            gone = doc.SelectSingleNode("//recordtype[@name='Deliverable']/action[@name='Modify']")
            gone.ParentNode.RemoveChild(gone)
            doc.Save(host.DataFile)
            Task(host, "SAMPL00000003").Name = "New notes"

            Dim rtf As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rtf")
            Dim log As String = "", verboseShown As Boolean
            Dim saveAs = UI.OnForm(Of Form)(Sub(f)
                                                ' The save dialog's file-name box is taken as the
                                                ' first combo box with DropDown style. Its text is
                                                ' set to the temp path before Save is clicked.
                                                f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = rtf
                                                UI.Click(f, "Save")
                                            End Sub)
            ' The callback reads the plain log first, then switches to verbose before saving, so
            ' the saved file holds the verbose text.
            Using ui As New UI(Host.Progress("rbtnBoth", Sub(f)
                                                        log = f.rtbLog.Text
                                                        f.cbxVerbose.Checked = True
                                                        verboseShown = f.rtbLogVerbose.Visible And Not f.rtbLog.Visible
                                                        f.btnSaveLog.PerformClick()
                                                    End Sub), saveAs)
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Contains(CQMSPInt.I18N.ResStringFormatted("errNotsyncronize", "SAMPL00000001"), log)
            Assert.Contains(CQMSPInt.I18N.ResStringFormatted("errUnableToEditRecord", "SAMPL00000003"), log)
            ' "have not changed" lines appear only in the verbose log, which the saved RTF
            ' contains.
            Assert.DoesNotContain("have not changed", log)
            Assert.True(verboseShown)
            Dim saved As String = IO.File.ReadAllText(rtf)
            IO.File.Delete(rtf)
            Assert.StartsWith("{\rtf", saved)
            Assert.Contains("have not changed", saved)
            ' The refused edit leaves record 3's headline as it was.
            Assert.Equal("Release notes", Value(host, "SAMPL00000003", "Headline"))
        End Using
    End Sub

    <Fact>
    Public Sub ATaskThatFailsIsSkippedAndTheRunGoesOn()
        Using host As New Host()
            LinkWithParentChild(host)
            Dim data As String = IO.File.ReadAllText(host.DataFile)
            ' A fifth record, a child of record 1 through am_parent, is added before the import by
            ' replacing the closing database tag.
            IO.File.WriteAllText(host.DataFile, data.Replace("</database>", "<record type=""Activity"" dbid=""5"" id=""SAMPL00000005""><value field=""Headline"">Test the installer</value><value field=""am_parent"">SAMPL00000001</value></record></database>"))
            Import(host, "SAMPL00000001", "SAMPL00000002", "SAMPL00000003", "SAMPL00000005")
            ' The parent record is deleted and both children cleared of it: reading the parent fails
            ' for each child.
            Dim doc As New XmlDocument
            doc.Load(host.DataFile)
            ' The XPath union selects record 1 and every am_parent value, so no record refers to a
            ' parent any more.
            For Each x As XmlNode In doc.SelectNodes("//record[@id='SAMPL00000001'] | //value[@field='am_parent']")
                x.ParentNode.RemoveChild(x)
            Next
            doc.Save(host.DataFile)
            SetValue(host, "SAMPL00000003", "Headline", "Final notes")

            Dim cursor As Cursor = Nothing
            ' The cursor is read in the progress callback and must be back to the default despite
            ' the failing tasks.
            Using ui As New UI(Host.Progress("rbtnBoth", Sub(f) cursor = f.Cursor))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal(Cursors.Default, cursor)
            ' Record 3's change still reaches its task, so the earlier failures did not stop the
            ' run.
            Assert.Equal("Final notes", Task(host, "SAMPL00000003").Name)
        End Using
    End Sub

    <Fact>
    Public Sub OwnerFollowsTheSameRulesThroughSelectUserAndSelectResource()
        Using host As New Host()
            host.Link()
            Import(host, "SAMPL00000001")
            Dim t As MSProject.Task = host.Project.Tasks(1)
            ' A resource that is no ClearQuest user is mapped to one (frmSelectUser) and renamed.
            t.SetField(MSProject.PjField.pjTaskResourceNames, "Al")
            Dim mapUser = UI.OnForm(Of CQMSPInt.frmSelectUser)(Sub(f)
                                                                   f.lbxUsers.SelectedItem = "bob"
                                                                   f.btnMapUser.PerformClick()
                                                               End Sub)
            Using ui As New UI(Host.Progress("rbtnBoth"), mapUser)
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("bob", Value(host, "SAMPL00000001", "Owner"))
            Assert.Equal("bob", t.GetField(MSProject.PjField.pjTaskResourceNames))

            ' The task's owner changed since: it flows to the record.
            t.SetField(MSProject.PjField.pjTaskResourceNames, "alice")
            Using ui As New UI(Host.Progress("rbtnBoth"))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("alice", Value(host, "SAMPL00000001", "Owner"))

            ' The record's owner changed to a user with no resource: frmSelectResource creates one.
            SetValue(host, "SAMPL00000001", "Owner", "admin")
            Using ui As New UI(Host.Progress("rbtnBoth"), UI.OnForm(Of CQMSPInt.frmSelectResource)(Sub(f) f.btnCreateResource.PerformClick()))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("admin", t.GetField(MSProject.PjField.pjTaskResourceNames))
        End Using
    End Sub

    <Fact>
    Public Sub ParentReferenceFollowsAndTheOutlineIsRearranged()
        Using host As New Host()
            LinkWithParentChild(host)
            Import(host, "SAMPL00000001", "SAMPL00000002")
            ' With parent/child on, record 2 is imported under record 1 at outline level 2.
            Assert.Equal(2, Task(host, "SAMPL00000002").OutlineLevel)

            ' The parent cleared in ClearQuest: the task moves to the top level, keeping its owner.
            SetValue(host, "SAMPL00000002", "am_parent", "")
            Using ui As New UI(Host.Progress("rbtnBoth"))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal(1, Task(host, "SAMPL00000002").OutlineLevel)
            Assert.Equal("bob", Task(host, "SAMPL00000002").GetField(MSProject.PjField.pjTaskResourceNames))

            ' Indented again in Project: the record gets its parent back.
            Task(host, "SAMPL00000002").OutlineIndent()
            Using ui As New UI(Host.Progress("rbtnBoth"))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            Assert.Equal("SAMPL00000001", Value(host, "SAMPL00000002", "am_parent"))
        End Using
    End Sub

    ''' <summary>Links the project and turns parent/child linking on through am_parent.</summary>
    Private Shared Sub LinkWithParentChild(ByVal host As Host)
        ' Parent/child is written to the project before any import, so the import already nests
        ' children.
        host.Link()
        Dim p As New CQMSPInt.ProjectProxy(host.Project)
        p.CQParentReferenceField = "am_parent"
        p.ParentChildMappingEnabled = True
        p.WriteParentChildMappings()
    End Sub

    ''' <summary>Import through the add-in's own Import button, ticking the records named.</summary>
    Private Shared Sub Import(ByVal host As Host, ByVal ParamArray ids() As String)
        ' The import dialog step ticks the ids, and Host.Progress() answers the progress dialog
        ' that follows.
        host.Click("ClearQuestImport", ImportTests.Tick(ids), Host.Progress())
    End Sub

    Private Shared Function Task(ByVal host As Host, ByVal id As String) As MSProject.Task
        ' Finds the task by the record id held in its Text1 field. First throws if no task holds
        ' that id.
        Return host.Project.Tasks.Cast(Of MSProject.Task)().First(Function(t) t.GetField(MSProject.PjField.pjTaskText1) = id)
    End Function

    ''' <summary>
    ''' Loads a fresh document on every call and returns it ByRef, so SetValue saves the same
    ''' document it changed. The result is Nothing when the record or field is absent.
    ''' </summary>
    Private Shared Function Record(ByVal host As Host, ByVal id As String, ByVal field As String, ByRef doc As XmlDocument) As XmlElement
        doc = New XmlDocument
        doc.Load(host.DataFile)
        Return doc.SelectSingleNode("//record[@id='" & id & "']/value[@field='" & field & "']")
    End Function

    Private Shared Function Value(ByVal host As Host, ByVal id As String, ByVal field As String) As String
        Dim doc As XmlDocument = Nothing
        Dim e As XmlElement = Record(host, id, field, doc)
        ' An absent field reads as "", the same text SetValue uses to remove a field.
        Return If(e Is Nothing, "", e.InnerText)
    End Function

    ''' <summary>Changes a record's value in the stand-in's data file, as another ClearQuest user would.</summary>
    Private Shared Sub SetValue(ByVal host As Host, ByVal id As String, ByVal field As String, ByVal text As String)
        Dim doc As XmlDocument = Nothing
        Dim e As XmlElement = Record(host, id, field, doc)
        ' The value element must already exist, because Record returns Nothing otherwise and this
        ' line throws. An empty text removes the element instead of leaving it empty.
        If text = "" Then e.ParentNode.RemoveChild(e) Else e.InnerText = text
        ' Writes the whole data file back, and the next Synchronize reads it from there.
        doc.Save(host.DataFile)
    End Sub
End Class
