Imports CQMSPInt.I18N
Imports MSProject.PjField

''' <summary>
''' File format conversion of a plan linked by format version 1 (Version1Project.xml), offered before
''' any ClearQuest action.
''' </summary>
Public Class ConvertTests
    ''' <summary>
    ''' The sample plan is copied next to the test assembly and opened from there.
    ''' </summary>
    Private Shared Version1 As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Version1Project.xml")

    <Fact>
    Public Sub ConvertingAVersion1PlanMovesItToVersion2AndTheActionGoesOn()
        ' The steps are used in order: Yes to the conversion question, then the conversion form
        ' gets one more column, then the field mapping form that the Mapping action opens
        ' afterwards is closed.
        Using host As New Host(Version1), ui As New UI(UI.Answer("Yes"), UI.OnForm(Of CQMSPInt.frmConvertFileFormat)(AddressOf ChooseOneMore), UI.OnForm(Of CQMSPInt.frmFieldMapping)(Sub(f) f.btnClose.PerformClick()))
            ' A column the user already named Data2 is offered preselected.
            host.App.CustomFieldRename(pjTaskText6, "Data2")
            host.Click("ClearQuestMapping", ui)
            Assert.Equal({ResString("strFileFormatIncorrect")}, ui.Messages)
            ' Text6 keeps the role of Data2, and the column picked from the list, Text4, becomes
            ' Data3, so Ids lists Text6 before Text4.
            Assert.Equal({"Data3", "Data2"}, LinkTests.Names(host, pjTaskText4, pjTaskText6))
            Assert.Equal({pjTaskText1, pjTaskText2, pjTaskText3, pjTaskText6, pjTaskText4}, LinkTests.Ids(host))
            ' After conversion the format version, record types and mappings hold the values that
            ' Link itself writes.
            Assert.Equal(2, LinkTests.Prop(host, "FileFormatVersion"))
            Assert.Equal("Activity Deliverable ", LinkTests.Prop(host, "CQRecordTypes"))
            Assert.Contains("Deliverable.Headline=188743694,1,1", LinkTests.Mappings(host))
            ' Each linked task's data is packed again: owner, parent and the eleven mapped fields.
            Dim t As MSProject.Task = host.Project.Tasks(2)
            ' The packed text is spread over the three Data columns and is joined here in Data,
            ' Data2, Data3 order before it is split on spaces.
            Dim packed As String = t.GetField(pjTaskText3) & t.GetField(pjTaskText6) & t.GetField(pjTaskText4)
            Assert.StartsWith("owner=0 parent=0 ", packed)
            Assert.Equal(13, packed.Split(" "c).Length)
            ' Task 3 comes out with an empty Data column, so not every task is given packed data.
            Assert.Equal("", host.Project.Tasks(3).GetField(pjTaskText3))
        End Using
    End Sub

    <Fact>
    Public Sub NoOrCancelStopsTheActionAndChangesNothing()
        Using host As New Host(Version1)
            Using ui As New UI(UI.Answer("No"))
                ' Answering No to the conversion question ends Export before it does anything.
                host.Click("ClearQuestExport", ui)
            End Using
            ' Selecting index 0 twice moves two columns into the selection, and Cancel then
            ' discards them, which also ends Synchronize.
            Using ui As New UI(UI.Answer("Yes"), UI.OnForm(Of CQMSPInt.frmConvertFileFormat)(Sub(f)
                                                                                                    f.lstAvailable.SelectedIndex = 0
                                                                                                    f.lstAvailable.SelectedIndex = 0
                                                                                                    f.btnCancel.PerformClick()
                                                                                                End Sub))
                host.Click("ClearQuestSynchronize", ui)
            End Using
            ' Saved is still True, so neither the refused conversion nor the cancelled one changed
            ' the project.
            Assert.True(host.Project.Saved)
            ' No ClearQuest session was opened, because cqint_app is still Nothing after both
            ' actions.
            Assert.Null(CQMSPInt.ClearQuestInterface.cqint_app)
        End Using
    End Sub

    ''' <summary>
    ''' This adds the first listed column to the ones that are already preselected and confirms.
    ''' </summary>
    Private Shared Sub ChooseOneMore(ByVal f As CQMSPInt.frmConvertFileFormat)
        f.lstAvailable.SelectedIndex = 0
        f.btnOK.PerformClick()
    End Sub
End Class
