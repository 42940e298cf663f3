Imports CQMSPInt.I18N
Imports MSProject.PjField

''' <summary>
''' Admin > Link and Admin > Update record types, as a user runs them from the Tools menu.
''' </summary>
Public Class LinkTests
    <Fact>
    Public Sub LinkNamesTheColumnsListsTheRecordTypesAndStoresTheLink()
        ' The steps are to choose five columns and then answer OK to the message that follows.
        Using host As New Host(), ui As New UI(UI.OnForm(Of CQMSPInt.frmSelectTaskColumns)(AddressOf Host.ChooseFiveColumns), UI.Answer("OK"))
            host.Click("ClearQuestLink", ui)
            ' The only message asks to add columns for the database SAMPL.
            Assert.Equal({ResStringFormatted("strAddColumns", "SAMPL")}, ui.Messages)
            Assert.Equal({"Record ID", "Record Type", "Data", "Data2", "Data3"}, Names(host, pjTaskText1, pjTaskText2, pjTaskText3, pjTaskText4, pjTaskText5))
            ' The Record Type column gets a value list of the record types read from the data
            ' file.
            Assert.Equal({"Activity", "Deliverable"}, ValueList(host, pjTaskText2))
            Assert.Equal({pjTaskText1, pjTaskText2, pjTaskText3, pjTaskText4, pjTaskText5}, Ids(host))
            ' The link is kept as custom document properties: the format version, the database, a
            ' space-ended list of record types and the field mappings.
            Assert.Equal(2, Prop(host, "FileFormatVersion"))
            Assert.Equal("SAMPL", Prop(host, "DB"))
            Assert.Equal("Activity Deliverable ", Prop(host, "CQRecordTypes"))
            Assert.Contains("Deliverable.am_actual_duration=188743708,1,1", Mappings(host))
        End Using
    End Sub

    <Fact>
    Public Sub AReopenedLinkedProjectConnectsByItselfAndIsNotLinkedTwice()
        ' The file is created outside both Using blocks because it has to outlive the first host.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        Using host As New Host()
            host.Link()
            ' The plan is saved while the add-in is still connected, so the link properties are in
            ' the file before Dispose shuts the add-in down.
            host.Project.SaveAs(file)
        End Using
        ' Opening the saved plan connects by itself, and Link then only reports that the plan is
        ' already linked, giving the file name and the database.
        Using host As New Host(file), ui As New UI(UI.Answer("OK"))
            host.Click("ClearQuestLink", ui)
            Assert.Equal({ResStringFormatted("errAlreadyLinked", IO.Path.GetFileName(file), "SAMPL")}, ui.Messages)
            ' Connecting on open and the refused Link together leave exactly one session.
            Assert.Equal(1, CQMSPInt.ClearQuestInterface.cqint_app.Sessions.Count)
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub LinkLinksNothingWithoutValidRecordTypesOrWhenCancelled()
        Using host As New Host(), ui As New UI(UI.Answer("OK"), UI.OnForm(Of CQMSPInt.frmSelectTaskColumns)(Sub(f)
                                                                                                                  f.lstAvailable.SelectedIndex = 0
                                                                                                                  f.btnCancel.PerformClick()
                                                                                                              End Sub))
            ' Moving every record type to another package leaves no record type that Link accepts.
            Dim data As String = IO.File.ReadAllText(host.DataFile)
            IO.File.WriteAllText(host.DataFile, data.Replace("package=""AMWorkActivitySchedule""", "package=""Resolution"""))
            ' The button is executed directly because host.Click asserts that no steps are
            ' pending, and the form step here is kept for the second click.
            CType(host.App.CommandBars.FindControls(, , "ClearQuestLink").Item(1), Office.CommandBarButton).Execute()
            Assert.Equal({ResString("errNoValidRecordTypes")}, ui.Messages)

            ' With the data restored, Link gets as far as the column form, which is cancelled
            ' after one column is moved.
            IO.File.WriteAllText(host.DataFile, data)
            host.Click("ClearQuestLink", ui)
            ' Cancelling renames no column and writes no document property.
            Assert.Equal({"", "", ""}, Names(host, pjTaskText1, pjTaskText2, pjTaskText3))
            Assert.Empty(host.Project.CustomDocumentProperties.Cast(Of Object)())
        End Using
    End Sub

    <Fact>
    Public Sub LinkKeepsColumnsAlreadyNamedForTheirRoles()
        Dim preselected As String() = Nothing
        Using host As New Host(), ui As New UI(UI.OnForm(Of CQMSPInt.frmSelectTaskColumns)(Sub(f)
                                                                                                 ' The selected list is read before ChooseFiveColumns
                                                                                                 ' changes it.
                                                                                                 preselected = f.lstSelected.Items.Cast(Of String)().ToArray()
                                                                                                 Host.ChooseFiveColumns(f)
                                                                                             End Sub), UI.Answer("OK"))
            ' Names left from an earlier attempt: Text1 is Data and Text3 is Record ID.
            host.App.CustomFieldRename(pjTaskText1, "Data")
            host.App.CustomFieldRename(pjTaskText3, "Record ID")
            host.Click("ClearQuestLink", ui)
            ' Columns whose names already match a role start out selected.
            Assert.Equal({"Text1", "Text3"}, preselected)
            ' Text3 keeps the Record ID role and Text1 the Data role, while the remaining roles go
            ' to Text2, Text4 and Text5.
            Assert.Equal({pjTaskText3, pjTaskText2, pjTaskText1, pjTaskText4, pjTaskText5}, Ids(host))
            Assert.Equal({"Data", "Record Type", "Record ID", "Data2", "Data3"}, Names(host, pjTaskText1, pjTaskText2, pjTaskText3, pjTaskText4, pjTaskText5))
            Assert.Equal({"Activity", "Deliverable"}, ValueList(host, pjTaskText2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRebuildsTheRecordTypesAndMapsOnlyANewOne()
        Using host As New Host()
            host.Link()
            ' The user dropped a mapping of Activity; a record type Milestone is added in ClearQuest.
            Dim proxy As New CQMSPInt.ProjectProxy(host.Project)
            proxy.RemoveTaskFieldMapping("Activity", "am_actual_duration")
            proxy.WriteTaskFieldMappings()
            Dim data As String = IO.File.ReadAllText(host.DataFile)
            ' The new Milestone type uses the accepted package and has a single Headline field.
            IO.File.WriteAllText(host.DataFile, data.Replace("</database>", "<recordtype name=""Milestone"" package=""AMWorkActivitySchedule"" family=""AMScheduleFamily""><field name=""Headline"" type=""1"" /></recordtype></database>"))

            Dim ui As New UI(UI.Answer("OK"))
            host.Click("ClearQuestUpdate", ui)
            ui.Dispose()
            Assert.Equal({ResString("strUpdatedRecordTypes")}, ui.Messages)
            Assert.Equal({"Activity", "Deliverable", "Milestone"}, ValueList(host, pjTaskText2))
            Assert.Equal("Activity Deliverable Milestone ", Prop(host, "CQRecordTypes"))
            Assert.Contains("Milestone.Headline=188743694,1,1", Mappings(host))
            ' Update adds mappings only for the new type and does not bring back Activity's
            ' removed mapping.
            Assert.DoesNotContain(Mappings(host), Function(m) m.StartsWith("Activity.am_actual_duration="))

            ' No record type of the package left: said so, and the list is kept.
            IO.File.WriteAllText(host.DataFile, data.Replace("package=""AMWorkActivitySchedule""", "package=""Resolution"""))
            ' Update reports that there is no valid record type.
            Assert.Equal({ResString("errNoValidRecordTypes")}, host.Click("ClearQuestUpdate", UI.Answer("OK")))
            ' The Record Type value list is left as it was.
            Assert.Equal({"Activity", "Deliverable", "Milestone"}, ValueList(host, pjTaskText2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateOnANeverLinkedProjectStartsLink()
        Using host As New Host(), ui As New UI(UI.OnForm(Of CQMSPInt.frmSelectTaskColumns)(AddressOf Host.ChooseFiveColumns), UI.Answer("OK"))
            ' On a plan that was never linked, Update runs the whole Link dialog, so it consumes
            ' the same column and OK steps.
            host.Click("ClearQuestUpdate", ui)
            Assert.Equal({ResStringFormatted("strAddColumns", "SAMPL")}, ui.Messages)
            Assert.Equal({pjTaskText1, pjTaskText2, pjTaskText3, pjTaskText4, pjTaskText5}, Ids(host))
        End Using
    End Sub

    ''' <summary>The link data property of that name (after "ClearQuestIntegrationData:"), or Nothing.</summary>
    Friend Shared Function Prop(ByVal host As Host, ByVal name As String) As Object
        ' The properties are searched by name, so a missing property gives Nothing instead of an
        ' error.
        For Each p As Office.DocumentProperty In host.Project.CustomDocumentProperties
            If p.Name = "ClearQuestIntegrationData:" & name Then Return p.Value
        Next
        Return Nothing
    End Function

    ''' <summary>The field mappings, joined from the property and its continuations.</summary>
    Friend Shared Function Mappings(ByVal host As Host) As String()
        ' Long mapping lists are spread over TaskFieldMapping, TaskFieldMapping2,
        ' TaskFieldMapping3 and so on. They are joined with no separator added, so each part
        ' continues the text exactly as it was stored.
        Dim s As String = Prop(host, "TaskFieldMapping")
        Dim i As Integer = 2
        ' The loop stops at the first number that has no property.
        Do While Prop(host, "TaskFieldMapping" & i) IsNot Nothing
            s = s & Prop(host, "TaskFieldMapping" & i)
            i = i + 1
        Loop
        Return s.Split(" "c)
    End Function

    ''' <summary>The link's column ids: Record ID, Record Type, Data, Data2, Data3.</summary>
    Friend Shared Function Ids(ByVal host As Host) As MSProject.PjField()
        ' Each role's property holds the PjField value as a number, which CInt and CType turn back
        ' into the enum.
        Return {"TID", "Type", "Data", "Data2", "Data3"}.Select(Function(n) CType(CInt(Prop(host, n)), MSProject.PjField)).ToArray()
    End Function

    Friend Shared Function Names(ByVal host As Host, ByVal ParamArray fields() As MSProject.PjField) As String()
        Return fields.Select(Function(f) host.App.CustomFieldGetName(f)).ToArray()
    End Function

    Friend Shared Function ValueList(ByVal host As Host, ByVal field As MSProject.PjField) As List(Of String)
        Dim l As New List(Of String)
        ' The value list is read with no count: items 1, 2 and so on are fetched until a call
        ' raises an error, which jumps to done, so a missing list gives an empty result.
        On Error GoTo done
        Do
            l.Add(host.App.CustomFieldValueListGetItem(field, MSProject.PjValueListItem.pjValueListValue, l.Count + 1))
        Loop
done:
        Return l
    End Function
End Class
