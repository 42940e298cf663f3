Imports MSProject
Imports System.Xml.Linq
Imports ClearQuestStandIn

''' <summary>
''' Tools > ClearQuest > Export: tasks with a record type and no record ID become new records.
''' After host.Link(), Text1 is Record ID, Text2 Record Type and Text3 to Text5 the Data columns.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' Only Text2 (Record Type) is set and Text1 (Record ID) is left empty, which is what Export
    ''' looks for in a task.
    ''' </summary>
    Private Shared Function AddTask(ByVal host As Host, ByVal name As String, ByVal recordType As String) As Task
        Dim t As Task = host.Project.Tasks.Add(name)
        t.SetField(PjField.pjTaskText2, recordType)
        Return t
    End Function

    ''' <summary>The value of a field of the task's record in the data file.</summary>
    Private Shared Function Value(ByVal host As Host, ByVal t As Task, ByVal field As String) As String
        ' This finds the one record whose id equals the task's Text1. Single throws if the task
        ' got no record or if the id occurs twice.
        Dim r As XElement = XElement.Load(host.DataFile).<record>.Single(Function(x) x.@id = t.GetField(PjField.pjTaskText1))
        ' It gives Nothing when the record has no value for that field.
        Return r.<value>.Where(Function(v) v.@field = field).Select(Function(v) v.Value).SingleOrDefault()
    End Function

    ''' <summary>
    ''' The count of records before and after an export shows whether a new record was written.
    ''' </summary>
    Private Shared Function Records(ByVal host As Host) As Integer
        Return XElement.Load(host.DataFile).<record>.Count()
    End Function

    <Fact>
    Public Sub ExportMakesARecordOfATaskAndLinksIt()
        Using host As New Host()
            host.Link()
            Dim t As Task = AddTask(host, "Write the guide", "Activity")
            t.SetField(PjField.pjTaskStart, "2024-04-01 08:00")
            t.Assignments.Add(, host.Project.Resources.Add("bob").ID)
            ' The Progress step starts the run, and the only message is the save prompt at its
            ' end, which is answered with Cancel.
            Assert.Equal({I18N.ResString("strExportSave")}, host.Click("ClearQuestExport", Host.Progress(), UI.Answer("Cancel")))
            Assert.Equal("Write the guide", Value(host, t, "Headline"))
            Assert.Equal("bob", Value(host, t, "Owner"))
            ' The start date is written to the record with seconds added.
            Assert.Equal("2024-04-01 08:00:00", Value(host, t, "am_planned_start_date"))
            ' Text3 starts with the CRC32 of the owner's name and parent=0 for a top-level task.
            Assert.StartsWith("owner=" & CQMSPInt.CRC.GenCrc32("bob") & " parent=0 ", t.GetField(PjField.pjTaskText3))
        End Using
    End Sub

    <Fact>
    Public Sub ExportChecksLinkedTasksAndCutsLongNames()
        Using host As New Host()
            host.Link()
            ' With no task at all, Export only reports that there is nothing to export.
            Assert.Equal({I18N.ResStringFormatted("strExportNoTasksToExport")}, host.Click("ClearQuestExport", UI.Answer("OK")))

            Dim kept As Task = AddTask(host, "Plan", "Activity")
            ' SAMPL00000001 is a record in the sample data, and SAMPL00000099 is one the test
            ' expects Export not to find.
            kept.SetField(PjField.pjTaskText1, "SAMPL00000001")
            Dim gone As Task = AddTask(host, "Gone", "Activity")
            gone.SetField(PjField.pjTaskText1, "SAMPL00000099")
            ' The name is 130 characters long, 5 more than the 125 that the headline keeps.
            Dim longName As String = New String("x"c, 120) & "abcdefghij"
            Dim t As Task = AddTask(host, longName, "Activity")
            Dim log As String = ""
            ' Verbose mode is ticked so that the log shows messages for each task, and done copies
            ' the log before the dialog closes.
            host.Click("ClearQuestExport", Host.Progress("cbxVerbose", Sub(f) log = f.rtbLogVerbose.Text), UI.Answer("Cancel"))
            Assert.Equal("SAMPL00000001", kept.GetField(PjField.pjTaskText1))
            Assert.Contains(I18N.ResStringFormatted("strExportTaskAlreadyLinked", "Plan", "SAMPL00000001"), log)
            ' Export clears both Record ID and Record Type of the task whose record it did not
            ' find.
            Assert.Equal("", gone.GetField(PjField.pjTaskText1) & gone.GetField(PjField.pjTaskText2))
            Assert.Contains(I18N.ResString("errTaskNameTooLong"), log)
            ' Left(longName, 125) is the 120 x's followed by "abcde".
            Assert.Equal(Left(longName, 125), Value(host, t, "Headline"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportAsksOncePerRecordTypeForRequiredFields()
        Using host As New Host()
            host.Link()
            ' Deliverable requires a Priority, which no task column maps.
            Dim a As Task = AddTask(host, "Release notes", "Deliverable")
            Dim b As Task = AddTask(host, "Press kit", "Deliverable")
            Dim before As Integer = Records(host)
            ' Answering No once skips both Deliverable tasks, because the question is asked per
            ' record type and not per task.
            Assert.Equal({I18N.ResStringFormatted("strEntityHasRequiredFields", "Deliverable")}, host.Click("ClearQuestExport", Host.Progress(), UI.Answer("No")))
            Assert.Equal("", a.GetField(PjField.pjTaskText1) & b.GetField(PjField.pjTaskText1) & a.GetField(PjField.pjTaskText3))
            ' The unchanged count shows that no record was written for either task.
            Assert.Equal(before, Records(host))

            ' Yes opens the record form: the first is submitted (its owner taken away there), the
            ' second cancelled.
            a.Assignments.Add(, host.Project.Resources.Add("bob").ID)
            ' The steps are used in this order: the progress run, Yes to the required-fields
            ' question, the form for a, the form for b, and Cancel to the closing save prompt.
            host.Click("ClearQuestExport", Host.Progress(), UI.Answer("Yes"),
                   UI.OnForm(Of frmCQRecordForm)(Sub(f)
                                                     f.Controls("Priority").Text = "1-High"
                                                     f.Controls("Owner").Text = ""
                                                     f.btnSubmit.PerformClick()
                                                 End Sub),
                   UI.OnForm(Of frmCQRecordForm)(Sub(f) f.btnCancel.PerformClick()),
                   UI.Answer("Cancel"))
            Assert.Equal("1-High", Value(host, a, "Priority"))
            Assert.Equal("Release notes", Value(host, a, "Headline"))
            ' Clearing Owner in the form also removes a's resource, and the cancelled b gets no
            ' Record ID.
            Assert.Equal("", a.GetField(PjField.pjTaskResourceNames) & b.GetField(PjField.pjTaskText1))
            ' Exactly one record was added, the one for the submitted form.
            Assert.Equal(before + 1, Records(host))
        End Using
    End Sub

    <Fact>
    Public Sub ExportAsksForAClearQuestUserWhenTheOwnerIsNone()
        Using host As New Host()
            host.Link()
            Dim t As Task = AddTask(host, "Write the guide", "Activity")
            t.Assignments.Add(, host.Project.Resources.Add("carol").ID)
            ' The resource carol has no matching ClearQuest user, so frmSelectUser is shown, and
            ' mapping alice replaces the task's resource with alice.
            host.Click("ClearQuestExport", Host.Progress(),
                   UI.OnForm(Of CQMSPInt.frmSelectUser)(Sub(f)
                                                           f.lbxUsers.SelectedItem = "alice"
                                                           f.btnMapUser.PerformClick()
                                                       End Sub),
                   UI.Answer("Cancel"))
            Assert.Equal("alice", t.GetField(PjField.pjTaskResourceNames))
            Assert.Equal("alice", Value(host, t, "Owner"))
            Assert.StartsWith("owner=" & CQMSPInt.CRC.GenCrc32("alice") & " ", t.GetField(PjField.pjTaskText3))
        End Using
    End Sub
End Class
