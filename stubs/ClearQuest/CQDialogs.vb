' Stand-in for ClearQuest's record browser and record form, as two plain dialogs: frmCQBrowser lists
' records to tick; frmCQRecordForm shows a new record's fields to complete and commits it on Submit.
Imports System.Drawing
Imports System.Windows.Forms

Namespace ClearQuestStandIn

    Public Class frmCQBrowser
        Inherits Form

        Public WithEvents lstRecords As New CheckedListBox
        Public WithEvents btnOK As New Button
        Public btnCancel As New Button
        Private mvarSingle As Boolean
        Private mvarMustReturnSelection As Boolean

        ' One line a record: display name, record type, headline.
        Public Sub New(ByVal Title As String, ByVal Records As ArrayList, ByVal SingleSelection As Boolean, ByVal MustReturnSelection As Boolean)
            mvarSingle = SingleSelection
            mvarMustReturnSelection = MustReturnSelection
            Text = Title
            ClientSize = New Size(480, 320)
            StartPosition = FormStartPosition.CenterScreen
            lstRecords.Name = "lstRecords"
            lstRecords.CheckOnClick = True
            lstRecords.SetBounds(8, 8, 464, 264)
            For Each r As CQRecord In Records
                lstRecords.Items.Add(r.Id & "   " & r.RecordType & "   " & r.Values("Headline"))
            Next
            btnOK.Name = "btnOK"
            btnOK.Text = "OK"
            btnOK.SetBounds(312, 284, 75, 26)
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(397, 284, 75, 26)
            Controls.AddRange(New Control() {lstRecords, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            If mvarMustReturnSelection And lstRecords.CheckedIndices.Count = 0 Then Exit Sub
            DialogResult = DialogResult.OK
        End Sub

        ' In single selection, ticking a record unticks the others.
        Private Sub lstRecords_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstRecords.ItemCheck
            If Not mvarSingle Or e.NewValue <> CheckState.Checked Then Exit Sub
            For Each i As Integer In lstRecords.CheckedIndices
                If i <> e.Index Then lstRecords.SetItemChecked(i, False)
            Next
        End Sub
    End Class

    ' One row a field: its name (with * when required) and a box holding its value; fields with a
    ' choice list or a reference get a drop-down of the choices or the referenced records.
    Public Class frmCQRecordForm
        Inherits Form

        Public WithEvents btnSubmit As New Button
        Public btnCancel As New Button
        Private mvarEntity As OAdEntity
        Private mvarBoxes As New Hashtable          ' field name -> its box

        Public Sub New(ByVal Entity As OAdEntity)
            mvarEntity = Entity
            Text = "Submit " & Entity.GetEntityDefName()
            StartPosition = FormStartPosition.CenterScreen
            Dim db As CQDatabase = Entity.Database
            Dim y As Integer = 8
            For Each f As CQFieldDef In Entity.RecordType.Fields
                Dim lbl As New Label
                lbl.Text = f.Name & IIf(f.Required, " *", "")
                lbl.SetBounds(8, y + 3, 180, 20)
                Dim box As Control
                If f.Choices IsNot Nothing Or f.FieldType = 5 Then
                    Dim cb As New ComboBox
                    cb.Items.Add("")
                    If f.Choices IsNot Nothing Then
                        cb.Items.AddRange(f.Choices.ToArray())
                    Else
                        For Each r As CQRecord In db.RecordsOf(f.Reference)
                            cb.Items.Add(r.Id)
                        Next
                    End If
                    box = cb
                Else
                    box = New TextBox
                End If
                box.Name = f.Name
                box.Text = Entity.GetFieldValue(f.Name).GetValue()
                box.SetBounds(192, y, 280, 22)
                Controls.Add(lbl)
                Controls.Add(box)
                mvarBoxes(f.Name) = box
                y += 28
            Next
            btnSubmit.Name = "btnSubmit"
            btnSubmit.Text = "Submit"
            btnSubmit.SetBounds(312, y + 8, 75, 26)
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(397, y + 8, 75, 26)
            Controls.Add(btnSubmit)
            Controls.Add(btnCancel)
            CancelButton = btnCancel
            ClientSize = New Size(480, y + 42)
        End Sub

        ' Takes every box's value; a refused value, a required field left empty or a failed commit
        ' is shown and the form stays open.
        Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
            Dim msg As String
            For Each f As CQFieldDef In mvarEntity.RecordType.Fields
                msg = mvarEntity.SetFieldValue(f.Name, mvarBoxes(f.Name).Text)
                If msg <> "" Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                End If
            Next
            msg = mvarEntity.Validate()
            If msg <> "" Then msg = "Required fields with no value:" & vbCrLf & msg
            If msg = "" Then msg = mvarEntity.Commit()
            If msg <> "" Then
                MsgBox(msg, MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace
