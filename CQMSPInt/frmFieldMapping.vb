' Lets the user view and change the task field mappings and parent-child settings held by a
' ProjectProxy, showing the mappings of one CQ record type at a time. The constructor fills the
' record-type combo before the list view because the list is filtered by mvarCurrentCQRecordType,
' and it loads the parent-child tab last. The add, edit and delete handlers change the proxy's
' mappings and then patch the matching list row instead of rebuilding the list. Add and delete
' persist through WriteTaskFieldMappings, while parent-child changes are written at once through
' WriteParentChildMappings. Closing only hides the form.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Windows.Forms

Public Class frmFieldMapping

    Public Sub New(ByVal proxy As ProjectProxy)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        I18N.InternationalizeForm(Me)

        mvarProjectProxy = proxy

        'Add any initialization after the InitializeComponent() call
        PopulateTextFields()
        ' Setting SelectedIndex here raises cbxCQRecordType_SelectedIndexChanged, which already
        ' fills the list. The next call fills it again, which is harmless because
        ' PopulateListViewData clears the columns and items first.
        PopulateCQRecordTypes()
        PopulateListViewData()
        ' Runs after the proxy is stored, because the combo and checkbox changes it makes fire
        ' handlers that write parent-child settings through the proxy.
        PopulateParentChildData()
        Me.btnHelp.Hide()
    End Sub

#Region "Member variable declarations"
    Private mvarProjectProxy As ProjectProxy
    Private mvarValidCQFields As Hashtable
    Private mvarCurrentCQRecordType As String
    ''' <summary>
    ''' Set only by a successful add and never reset, so after any add every later close shows the
    ''' added-mapping notice.
    ''' </summary>
    Private mvarAddedMapping As Boolean = False
#End Region

#Region "Form initialization"
    Private Sub PopulateTextFields()
        Me.Text = I18N.ResString("strMappingMenu")
        Me.btnAdd.Text = I18N.ResString("strAdd")
        Me.btnClose.Text = I18N.ResString("strClose")
        Me.btnDelete.Text = I18N.ResString("strDelete")
        Me.btnEdit.Text = I18N.ResString("strEdit")
        Me.btnHelp.Text = I18N.ResString("strHelp")
        Me.TabPage1.Text = I18N.ResString("strTaskFieldMapping")
        Me.TabPage2.Text = I18N.ResString("strParentChildMapping")
        Me.btnClose2.Text = I18N.ResString("strClose")
        Me.lblParent.Text = I18N.ResString("strParentChildMappingParentField")
        Me.chkEnableParentChild.Text = I18N.ResString("strParentChildMappingEnable")
        Me.lblCQRecordType.Text = I18N.ResString("strMappingCQRecordTypeToModify")
    End Sub

    ''' <summary>
    ''' Rebuilds the columns and rows from scratch for mvarCurrentCQRecordType. Each row's first
    ''' column holds the full mapping key, and the edit and delete handlers later use that text to
    ''' find the mapping. Column widths are fractions of the list width: a 400-pixel list gives 235,
    ''' 95 and 86 pixels.
    ''' </summary>
    Private Sub PopulateListViewData()
        Dim li As ListViewItem
        Dim msField As String
        Dim precedence As String

        Me.lvMappings.Columns.Clear()
        Me.lvMappings.Items.Clear()

        Me.lvMappings.View = View.Details
        Me.lvMappings.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ' Ascending sorting on the key column lets rows added or re-added by the add and edit
        ' handlers fall into order without a full reload.
        Me.lvMappings.Sorting = SortOrder.Ascending
        Me.lvMappings.AutoArrange = True
        Me.lvMappings.LabelEdit = False
        Me.lvMappings.AllowColumnReorder = False
        Me.lvMappings.CheckBoxes = False
        Me.lvMappings.FullRowSelect = True
        Me.lvMappings.MultiSelect = False
        Me.lvMappings.GridLines = True
        Me.lvMappings.Scrollable = True

        Me.lvMappings.Columns.Add(I18N.ResString("strCQFieldHeader"), CInt(Me.lvMappings.Width * 0.6 - 5), HorizontalAlignment.Left)
        Me.lvMappings.Columns.Add(I18N.ResString("strMSPFieldHeader"), CInt(Me.lvMappings.Width * 0.25 - 5), HorizontalAlignment.Left)
        Me.lvMappings.Columns.Add(I18N.ResString("strPrecedenceHeader"), CInt(Me.lvMappings.Width * 0.22 - 2), HorizontalAlignment.Left)

        For Each k As String In mvarProjectProxy.TaskFieldMappings.Keys
            If mvarProjectProxy.TaskFieldMappings(k).CQRecordType = mvarCurrentCQRecordType Then
                li = New ListViewItem(k)
                msField = mvarProjectProxy.GetFieldName(mvarProjectProxy.TaskFieldMappings(k).MSPField)
                ' Any precedence other than the ask-user and CQ values is labelled as the MS
                ' Project choice. The add and edit handlers repeat this same three-way choice.
                If mvarProjectProxy.TaskFieldMappings(k).Precedence = enumPrecedence.AskUserPrecedence Then
                    precedence = I18N.ResString("strPromptUser")
                ElseIf mvarProjectProxy.TaskFieldMappings(k).Precedence = enumPrecedence.CQPrecedence Then
                    precedence = I18N.ResString("strClearQuest")
                Else
                    precedence = I18N.ResString("strMSProject")
                End If
                li.SubItems.Add(msField)
                li.SubItems.Add(precedence)
                lvMappings.Items.Add(li)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The enabled flag is read first because setting cbxParent.SelectedItem fires
    ''' cbxParent_SelectedIndexChanged. That handler copies the still-unchecked checkbox into
    ''' ParentChildMappingEnabled and turns it off. The saved value is restored afterwards, and
    ''' setting Checked then runs the checkbox handler, which validates the setting and writes it.
    ''' </summary>
    Private Sub PopulateParentChildData()
        Dim str As String
        Dim ht As Hashtable
        Dim enable As Boolean

        ht = mvarProjectProxy.FindMappableCQReferenceFields(False)
        enable = mvarProjectProxy.ParentChildMappingEnabled
        ' The blank entry lets the user pick no parent field. Choosing it sets
        ' CQParentReferenceField to "", and the checkbox handler then forces parent-child mapping
        ' off.
        Me.cbxParent.Items.Add("")
        For Each str In ht.Keys
            Me.cbxParent.Items.Add(str)
        Next
        Me.cbxParent.SelectedItem = mvarProjectProxy.CQParentReferenceField
        mvarProjectProxy.ParentChildMappingEnabled = enable
        Me.chkEnableParentChild.Checked = enable
    End Sub

    Private Sub PopulateCQRecordTypes()
        Dim k As String
        Dim arr As ArrayList

        arr = mvarProjectProxy.CQRecordTypes
        arr.Sort()
        For Each k In arr
            Me.cbxCQRecordType.Items.Add(k)
        Next k

        ' Needs CQRecordTypes to hold at least one entry, because setting index 0 on an empty
        ' combo throws.
        Me.cbxCQRecordType.SelectedIndex = 0
        mvarCurrentCQRecordType = CStr(Me.cbxCQRecordType.SelectedItem)
    End Sub
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Keys are the record type, a dot and the CQ field, so adding field Owner under record type
    ''' Task creates key "Task.Owner". The MSP field is renamed "CQ Owner", and the list row uses
    ''' the same key text as PopulateListViewData.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim objfrm As frmCreateMapping
        Dim itm As ListViewItem
        Dim cqField As String
        Dim mspField As String
        Dim precedence As String

        ' Any error jumps to the label at the end, so the handler ends without a message and any
        ' proxy calls that already ran stay in effect.
        On Error GoTo AddMapping_Error

        objfrm = New frmCreateMapping(mvarProjectProxy, mvarCurrentCQRecordType)
        objfrm.Text = I18N.ResString("strAddMapping")
        objfrm.ShowDialog()
        If objfrm.Cancelled = False Then
            ' The dialog's Master value is passed as the precedence argument, the same position
            ' the edit handler fills with objm.Precedence.
            mvarProjectProxy.AddTaskFieldMapping(mvarCurrentCQRecordType, objfrm.CQField, objfrm.MSPField, objfrm.Master, objfrm.DType)
            mvarProjectProxy.SetFieldName(objfrm.MSPField, "CQ " & objfrm.CQField)
            mvarProjectProxy.SetValidFieldValues(mvarCurrentCQRecordType, objfrm.MSPField)
            mvarProjectProxy.WriteTaskFieldMappings()
            ' The precedence is read back from the stored mapping, so the new row shows what the
            ' proxy actually holds.
            If mvarProjectProxy.TaskFieldMappings(mvarCurrentCQRecordType & "." & objfrm.CQField).Precedence = enumPrecedence.AskUserPrecedence Then
                precedence = I18N.ResString("strPromptUser")
            ElseIf mvarProjectProxy.TaskFieldMappings(mvarCurrentCQRecordType & "." & objfrm.CQField).Precedence = enumPrecedence.CQPrecedence Then
                precedence = I18N.ResString("strClearQuest")
            Else
                precedence = I18N.ResString("strMSProject")
            End If
            mspField = CStr(mvarProjectProxy.GetFieldName(objfrm.MSPField))
            itm = New ListViewItem(mvarCurrentCQRecordType & "." & objfrm.CQField)
            itm.SubItems.Add(mspField)
            itm.SubItems.Add(precedence)
            Me.lvMappings.Items.Add(itm)
            mvarAddedMapping = True
        End If
        Exit Sub

AddMapping_Error:
    End Sub

    ''' <summary>
    ''' The selected row's first column is the full key, which serves both as the TaskFieldMappings
    ''' index and for GetTaskFieldMapping. The new precedence is applied by removing and re-adding
    ''' the mapping under mvarCurrentCQRecordType. This handler does not call
    ''' WriteTaskFieldMappings.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim objfrm As frmEditMapping
        Dim itm As ListViewItem
        Dim precedence As Integer
        Dim cqField As String
        Dim mspField As String
        Dim objm As FieldMapping

        If (Me.lvMappings.SelectedItems.Count < 1) Then
            Beep()
            Exit Sub
        End If

        itm = Me.lvMappings.SelectedItems(0)
        If Not itm Is Nothing Then
            cqField = itm.SubItems(0).Text
            mspField = itm.SubItems(1).Text
            precedence = mvarProjectProxy.TaskFieldMappings(cqField).Precedence

            objfrm = New frmEditMapping(cqField, mspField, precedence)
            objfrm.ShowDialog()
            If objfrm.Cancelled = False Then
                objm = mvarProjectProxy.GetTaskFieldMapping(cqField)
                If objfrm.rbtnAsk.Checked Then
                    objm.Precedence = enumPrecedence.AskUserPrecedence
                ElseIf objfrm.rbtnCQ.Checked Then
                    objm.Precedence = enumPrecedence.CQPrecedence
                ElseIf objfrm.rbtnMSP.Checked Then
                    objm.Precedence = enumPrecedence.MSPPrecedence
                End If

                mvarProjectProxy.RemoveTaskFieldMapping(mvarCurrentCQRecordType, objm.CQField, False)
                mvarProjectProxy.AddTaskFieldMapping(mvarCurrentCQRecordType, objm.CQField, objm.MSPField, objm.Precedence, objm.DataType)

                ' The row is taken out and re-added so that the sorted list places it again, with
                ' only its precedence column changed.
                Me.lvMappings.Items.Remove(itm)
                If objm.Precedence = enumPrecedence.AskUserPrecedence Then
                    itm.SubItems(2).Text = I18N.ResString("strPromptUser")
                ElseIf objm.Precedence = enumPrecedence.CQPrecedence Then
                    itm.SubItems(2).Text = I18N.ResString("strClearQuest")
                Else
                    itm.SubItems(2).Text = I18N.ResString("strMSProject")
                End If
                Me.lvMappings.Items.Add(itm)
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim cqField As String
        Dim itm As ListViewItem
        Dim mspField As String
        Dim response As VB.MsgBoxResult
        Dim objm As FieldMapping

        If (Me.lvMappings.SelectedItems.Count < 1) Then
            Beep()
            Exit Sub
        End If


        ' Reserved fields get a message instead of being removed. The selection handler also
        ' disables the delete button for them.
        itm = Me.lvMappings.SelectedItems(0)
        If Not itm Is Nothing Then
            cqField = itm.SubItems(0).Text
            mspField = itm.SubItems(1).Text
            'If we try to remove "Action" or "Activity" fields, tell user that it's 
            'not permitted.
            If mvarProjectProxy.IsReservedCQField(cqField) Then
                MsgBox(I18N.ResStringFormatted("errUnableToDeleteMapping", cqField, mspField), MsgBoxStyle.Exclamation, I18N.ResString("strAppName"))
            ElseIf Not cqField Is Nothing Then
                response = MsgBox(I18N.ResStringFormatted("strConfirmMappingDeletion", cqField, mspField), MsgBoxStyle.YesNo, I18N.ResString("strAppName"))
                If response = MsgBoxResult.Yes Then
                    ' The row shows only the composite key, so the loop searches for the mapping
                    ' whose record type and field join to that key, in order to get the bare CQ
                    ' field and its MSP field.
                    For Each objm In mvarProjectProxy.TaskFieldMappings.Values
                        If objm.CQRecordType & "." & objm.CQField = cqField Then Exit For
                    Next
                    mvarProjectProxy.RemoveTaskFieldMapping(mvarCurrentCQRecordType, objm.CQField, False)
                    ' Clearing the MSP field name undoes the "CQ " label that the add handler gave
                    ' it.
                    mvarProjectProxy.SetFieldName(objm.MSPField, "")
                    mvarProjectProxy.WriteTaskFieldMappings()
                    Me.lvMappings.Items.Remove(itm)
                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If mvarAddedMapping Then
            MsgBox(I18N.ResString("strAddedMapping"), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, I18N.ResString("strAppName"))
        End If
        ' The form is hidden, not disposed, so the caller can show the same instance again with
        ' its state intact.
        Me.Hide()
    End Sub

    Private Sub btnClose2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose2.Click
        ' The parent-child tab's close button behaves the same as the main one.
        btnClose_Click(sender, e)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")
    End Sub

    ''' <summary>
    ''' Enabling parent-child mapping without a parent reference field is refused with a beep.
    ''' Unchecking the box re-enters this handler, which writes the disabled setting again. Every
    ''' pass writes the parent-child mappings.
    ''' </summary>
    Private Sub chkEnableParentChild_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableParentChild.CheckedChanged
        mvarProjectProxy.ParentChildMappingEnabled = Me.chkEnableParentChild.Checked
        If mvarProjectProxy.ParentChildMappingEnabled And mvarProjectProxy.CQParentReferenceField = "" Then
            mvarProjectProxy.ParentChildMappingEnabled = False
            Me.chkEnableParentChild.Checked = False
            Beep()
        End If
        mvarProjectProxy.WriteParentChildMappings()
    End Sub


    Private Sub cbxParent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxParent.SelectedIndexChanged
        mvarProjectProxy.CQParentReferenceField = CStr(Me.cbxParent.SelectedItem)
        ' Re-running the checkbox logic after a parent change means choosing the blank entry
        ' switches parent-child mapping off and saves that.
        chkEnableParentChild_CheckedChanged(sender, e)
    End Sub

    Private Sub cbxCQRecordType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCQRecordType.SelectedIndexChanged
        ' The current record type also decides which mappings the add, edit and delete handlers
        ' act on, so it changes together with the list.
        mvarCurrentCQRecordType = CStr(Me.cbxCQRecordType.SelectedItem)
        PopulateListViewData()
    End Sub

    Private Sub lvMappings_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles lvMappings.SelectedIndexChanged
        ' SelectedIndexChanged also fires when the selection is cleared, and SelectedItems(0) then
        ' throws. Resume Next skips past that, so the delete button stays as it was.
        On Error Resume Next
        Dim itm As ListViewItem
        Dim cqField As String

        itm = Me.lvMappings.SelectedItems(0)
        If Not itm Is Nothing Then
            cqField = itm.SubItems(0).Text

            'If we try to remove "Action" or "Activity" fields, tell user that it's 
            'not permitted.
            If mvarProjectProxy.IsReservedCQField(cqField) Then
                btnDelete.Enabled = False
            Else
                btnDelete.Enabled = True
            End If
        End If
    End Sub
#End Region

End Class
