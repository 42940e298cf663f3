Imports CQMSPInt

''' <summary>
''' Admin > Field mappings: frmFieldMapping with frmCreateMapping (Add), frmEditMapping (Edit),
''' Delete and the Parent/child tab, on a linked project.
''' </summary>
Public Class MappingTests
    ''' <summary>
    ''' Passed to the application's custom-field calls and written as the first number of a mapping
    ''' entry. After the first test's Add the entry reads "Activity.Priority=188743746,1,1". Text7
    ''' is the next number up and is used for the Deliverable column in the Edit/Delete test.
    ''' </summary>
    Private Const Text6 As Integer = 188743746
    Private Const Text7 As Integer = 188743747

    ''' <summary>
    ''' Reads one project document property by putting the "ClearQuestIntegrationData:" prefix
    ''' before the name. For example, "ParentChildMapping" gives the value the Parent/child test
    ''' expects to be ",0" or "am_parent,1".
    ''' </summary>
    Private Shared Function Prop(ByVal host As Host, ByVal name As String) As String
        Return host.Project.CustomDocumentProperties("ClearQuestIntegrationData:" & name).Value
    End Function

    ''' <summary>The mapping property with its continuation pieces ("2", "3", ...) joined.</summary>
    Private Shared Function Mappings(ByVal host As Host) As String
        ' Sorting by name length before ordinal name keeps the pieces in write order:
        ' "TaskFieldMapping", "TaskFieldMapping2" up to "TaskFieldMapping9", then
        ' "TaskFieldMapping10". A plain ordinal sort would put "10" before "2". With no matching
        ' property the result is an empty string.
        Return String.Concat(host.Project.CustomDocumentProperties.Cast(Of Office.DocumentProperty)() _
            .Where(Function(d) d.Name.StartsWith("ClearQuestIntegrationData:TaskFieldMapping")) _
            .OrderBy(Function(d) d.Name.Length).ThenBy(Function(d) d.Name, StringComparer.Ordinal).Select(Function(d) CStr(d.Value)))
    End Function

    ''' <summary>
    ''' Splits the joined mappings on single spaces and sorts them ordinally, so two reads compare
    ''' equal whatever order the entries were written in. Duplicates are kept, and an empty joined
    ''' string gives one empty entry.
    ''' </summary>
    Private Shared Function Entries(ByVal host As Host) As String()
        Return Mappings(host).Split(" "c).OrderBy(Function(e) e, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>
    ''' Each list row becomes "key|Project field|precedence text", e.g. "Activity.Headline|" plus
    ''' the task-name resource string plus "|" plus the ClearQuest resource string. The asserts
    ''' compare against these joined strings.
    ''' </summary>
    Private Shared Function Rows(ByVal f As frmFieldMapping) As String()
        Return f.lvMappings.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "|" & i.SubItems(1).Text & "|" & i.SubItems(2).Text).ToArray()
    End Function

    ''' <summary>
    ''' Sets the record type combo from the part of the key before the first dot ("Activity" for
    ''' "Activity.Priority") before the row is searched for. First throws if no row's text equals
    ''' the key, which fails the test at that point.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal f As frmFieldMapping, ByVal key As String)
        f.cbxCQRecordType.SelectedItem = key.Split("."c)(0)
        f.lvMappings.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = key).Selected = True
    End Sub

    ''' <summary>The steps of Add on the mappings dialog: the record type's CQ field to a Project field.</summary>
    Private Shared Function AddSteps(ByVal rectype As String, ByVal cqField As String, ByVal mspField As String) As KeyValuePair(Of Type, Action(Of Form))()
        ' The mapping step must come first because its Add click opens frmCreateMapping, which the
        ' second step then answers. Its OK returns to the mapping dialog for whatever step
        ' follows.
        Return {UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                  f.cbxCQRecordType.SelectedItem = rectype
                                                  f.btnAdd.PerformClick()
                                              End Sub),
                UI.OnForm(Of frmCreateMapping)(Sub(f)
                                                   f.lbxCQFields.SelectedItem = cqField
                                                   f.lbxMSPFields.SelectedItem = mspField
                                                   f.btnOK.PerformClick()
                                               End Sub)}
    End Function

    <Fact>
    Public Sub AddMapsAChoiceFieldToATextColumnWithItsValueList()
        Using host As New Host()
            host.Link()
            ' Seeds the Text6 value list with "old" so the later value-list asserts show that Add
            ' replaced the list instead of appending to it.
            host.App.CustomFieldValueListAdd(Text6, "old")
            ' These locals are filled inside the dialog callbacks while host.Click runs, and they
            ' are asserted only after it returns.
            Dim types As String() = Nothing, before As String() = Nothing, listed As String() = Nothing
            Dim cqFields As String() = Nothing, mspFields As String() = Nothing
            ' Steps run in queue order: read the mapping dialog and click Add, map Priority to
            ' Text6 in the create dialog, read the list again and close, then dismiss the one
            ' message box with OK.
            Using ui As New UI(UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                  types = f.cbxCQRecordType.Items.Cast(Of String)().ToArray()
                                                                  before = Rows(f)
                                                                  f.btnAdd.PerformClick()
                                                              End Sub),
                               UI.OnForm(Of frmCreateMapping)(Sub(f)
                                                                  cqFields = f.lbxCQFields.Items.Cast(Of String)().ToArray()
                                                                  f.lbxCQFields.SelectedItem = "Priority"
                                                                  mspFields = f.lbxMSPFields.Items.Cast(Of String)().ToArray()
                                                                  f.lbxMSPFields.SelectedItem = ResString("strpjTaskText6")
                                                                  f.btnOK.PerformClick()
                                                              End Sub),
                               UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                  listed = Rows(f)
                                                                  f.btnClose.PerformClick()
                                                              End Sub),
                               UI.Answer("OK"))
                host.Click("ClearQuestMapping", ui)
                ' Messages holds only message-box text, so exactly one box, the added-mapping
                ' notice, appeared during the whole run.
                Assert.Equal({ResString("strAddedMapping")}, ui.Messages)
            End Using
            Assert.Equal({"Activity", "Deliverable"}, types)
            ' Eleven rows exist before any Add, and HeadlineCannotBeDeleted expects the same count
            ' after its refused Delete.
            Assert.Equal(11, before.Length)
            Assert.Contains("Activity.Headline|" & ResString("strpjTaskName") & "|" & ResString("strClearQuest"), before)
            ' Mapped fields and the link columns are not offered; a choice field pairs with Text only.
            Assert.Equal({"Description", "Priority", "am_percent_complete"}, cqFields.OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
            Assert.DoesNotContain(ResString("strpjTaskText1"), mspFields)
            Assert.True(mspFields.All(Function(s) s.StartsWith("Text")))
            Assert.Contains("Activity.Priority|" & ResString("strpjTaskText6") & "|" & ResString("strClearQuest"), listed)
            ' Add also names the Project column after the ClearQuest field: "CQ", a space, then
            ' the field name.
            Assert.Equal("CQ Priority", host.App.CustomFieldGetName(Text6))
            ' The old value list is emptied before the choice list is copied in.
            Assert.Equal("1-High", host.App.CustomFieldValueListGetItem(Text6, 0, 1))
            ' Index 1 now holds "1-High" where the seeded "old" was, and index 3 holds the last
            ' Priority choice.
            Assert.Equal("3-Low", host.App.CustomFieldValueListGetItem(Text6, 0, 3))
            ' The last two numbers of the entry start as 1,1 here. After the Edit test switches
            ' precedence to Project, the middle one reads 2.
            Assert.Contains("Activity.Priority=" & Text6 & ",1,1", Mappings(host))
        End Using
    End Sub

    <Fact>
    Public Sub EditSetsThePrecedenceAndDeleteClearsOnlyItsOwnField()
        Using host As New Host()
            host.Link()
            ' Both record types map Priority, each to its own Text column.
            Dim wasCQ As Boolean, edited As String() = Nothing, after As String() = Nothing
            ' Two Adds run first so that Priority is mapped under both record types. The later
            ' steps edit one mapping and delete the other within the same open dialog.
            Dim steps = AddSteps("Activity", "Priority", "Text6").Concat(AddSteps("Deliverable", "Priority", "Text7")).Concat({
                UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                  SelectRow(f, "Activity.Priority")
                                                  f.btnEdit.PerformClick()
                                              End Sub),
                UI.OnForm(Of frmEditMapping)(Sub(f)
                                                 ' Captured before the radio change: a freshly added
                                                 ' mapping opens in Edit with ClearQuest precedence
                                                 ' checked.
                                                 wasCQ = f.rbtnCQ.Checked
                                                 f.rbtnMSP.Checked = True
                                                 f.btnOK.PerformClick()
                                             End Sub),
                UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                  edited = Rows(f)
                                                  SelectRow(f, "Deliverable.Priority")
                                                  ' Delete raises a confirmation box that the next
                                                  ' step answers Yes. Messages(0) later holds its text
                                                  ' with the key and column name filled in.
                                                  f.btnDelete.PerformClick()
                                              End Sub),
                UI.Answer("Yes"),
                UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                  after = Rows(f)
                                                  f.btnClose.PerformClick()
                                              End Sub),
                UI.Answer("OK")})
            Using ui As New UI(steps.ToArray())
                host.Click("ClearQuestMapping", ui)
                Assert.Equal(ResStringFormatted("strConfirmMappingDeletion", "Deliverable.Priority", "Text7"), ui.Messages(0))
            End Using
            Assert.True(wasCQ)
            Assert.Contains("Activity.Priority|Text6|" & ResString("strMSProject"), edited)
            Assert.DoesNotContain(after, Function(r) r.StartsWith("Deliverable.Priority"))
            ' Deleting Deliverable.Priority empties the name of Text7 only, while Text6 keeps the
            ' name Add gave it.
            Assert.Equal("", host.App.CustomFieldGetName(Text7))
            Assert.Equal("CQ Priority", host.App.CustomFieldGetName(Text6))
            Assert.DoesNotContain("Deliverable.Priority=", Mappings(host))
            ' The middle number went from 1 to 2 with the Edit to Project precedence, matching the
            ' row's precedence text.
            Assert.Contains("Activity.Priority=" & Text6 & ",2,1", Mappings(host))
        End Using
    End Sub

    <Fact>
    Public Sub HeadlineCannotBeDeleted()
        Using host As New Host()
            host.Link()
            Dim onHeadline As Boolean, onOther As Boolean, listed As String() = Nothing
            Using ui As New UI(UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                  SelectRow(f, "Activity.Headline")
                                                                  ' Read with Headline selected and then with another
                                                                  ' row, to show that the button's state follows the
                                                                  ' selection.
                                                                  onHeadline = f.btnDelete.Enabled
                                                                  SelectRow(f, "Activity.am_planned_work")
                                                                  onOther = f.btnDelete.Enabled
                                                                  ' Behind the disabled button, Delete itself refuses too.
                                                                  SelectRow(f, "Activity.Headline")
                                                                  ' Forcing the button on reaches the Delete handler
                                                                  ' itself. Its refusal shows one error box, which the
                                                                  ' next step answers OK.
                                                                  f.btnDelete.Enabled = True
                                                                  f.btnDelete.PerformClick()
                                                              End Sub),
                               UI.Answer("OK"),
                               UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                 listed = Rows(f)
                                                                 f.btnClose.PerformClick()
                                                             End Sub))
                host.Click("ClearQuestMapping", ui)
                Assert.Equal({ResStringFormatted("errUnableToDeleteMapping", "Activity.Headline", ResString("strpjTaskName"))}, ui.Messages)
            End Using
            Assert.False(onHeadline)
            Assert.True(onOther)
            ' Still 11 rows, so the refused Delete removed nothing.
            Assert.Equal(11, listed.Length)
        End Using
    End Sub

    <Fact>
    Public Sub ParentChildNeedsAFieldAndMappingsAreReadBackOnReopen()
        ' A unique file in the temp folder. The "N" format gives 32 hex digits with no hyphens.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        Dim parents As String() = Nothing, withoutField As Boolean, withoutFieldProp As String = Nothing, written As String() = Nothing
        Using host As New Host()
            host.Link()
            Using ui As New UI(UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                  SelectRow(f, "Activity.Headline")
                                                                  f.btnEdit.PerformClick()
                                                              End Sub),
                               UI.OnForm(Of frmEditMapping)(Sub(f)
                                                                ' Ask-the-user precedence on Headline gives the
                                                                ' reopened dialog a row whose third column is the
                                                                ' prompt-user text.
                                                                f.rbtnAsk.Checked = True
                                                                f.btnOK.PerformClick()
                                                            End Sub),
                               UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                 ' Index 1 is the Parent/child tab, where the parent
                                                                 ' combo and checkbox are read.
                                                                 f.tabs.SelectedIndex = 1
                                                                 parents = f.cbxParent.Items.Cast(Of String)().ToArray()
                                                                 ' Ticked with no parent field chosen, the box does
                                                                 ' not stay ticked and the property is written as
                                                                 ' ",0": an empty field name and the flag 0.
                                                                 f.chkEnableParentChild.Checked = True
                                                                 withoutField = f.chkEnableParentChild.Checked
                                                                 withoutFieldProp = Prop(host, "ParentChildMapping")
                                                                 f.cbxParent.SelectedItem = "am_parent"
                                                                 ' Ticked again after choosing am_parent, and this
                                                                 ' time it sticks and writes "am_parent,1".
                                                                 f.chkEnableParentChild.Checked = True
                                                                 f.btnClose2.PerformClick()
                                                             End Sub))
                host.Click("ClearQuestMapping", ui)
            End Using
            ' The parent combo offers an empty choice first, then am_parent.
            Assert.Equal({"", "am_parent"}, parents)
            Assert.False(withoutField)
            Assert.Equal(",0", withoutFieldProp)
            Assert.Equal("am_parent,1", Prop(host, "ParentChildMapping"))
            ' Taken before saving so the reopened project can be compared entry by entry.
            written = Entries(host)
            host.Project.SaveAs(file)
        End Using
        ' A second host on the saved file, so the dialog below reads mappings and parent/child
        ' settings back from the file's properties.
        Using host As New Host(file)
            Dim parent As String = Nothing, enabled As Boolean, listed As String() = Nothing
            Using ui As New UI(UI.OnForm(Of frmFieldMapping)(Sub(f)
                                                                  listed = Rows(f)
                                                                  parent = f.cbxParent.SelectedItem
                                                                  enabled = f.chkEnableParentChild.Checked
                                                                  f.btnClose.PerformClick()
                                                              End Sub))
                host.Click("ClearQuestMapping", ui)
            End Using
            Assert.Contains("Activity.Headline|" & ResString("strpjTaskName") & "|" & ResString("strPromptUser"), listed)
            ' Written again on close, every mapping as it was read.
            Assert.Equal(written, Entries(host))
            Assert.Equal("am_parent", parent)
            Assert.True(enabled)
        End Using
        ' Deleted only after the second host, which opened this file, is disposed.
        IO.File.Delete(file)
    End Sub
End Class
