' Presents a dialog that lets the user pick five task text fields in the running Project
' application to hold the record ID, record type and three data values, then stores the chosen
' field ids in five public integers. The constructor loads thirty candidate fields through
' LoadTaskField, which puts each into the selected list, the available list, or neither. Clicking
' an item moves it between the lists, keeping both in ascending id order, and OK is enabled only
' while five are selected. OK then maps the selected entries onto the five ids, Cancel zeroes
' them, and HasFields reports the result.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic

Public Class frmSelectTaskColumns
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal app As MSProject.Application)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The application is stored before InitializeListBoxes because LoadTaskField queries it
        ' for every candidate field.
        mvarApp = app

        I18N.InternationalizeForm(Me)
        PopulateTextFields()

        btnOK.Enabled = False

        ' Both tables map a list item's display name to its field id, and they must exist before
        ' InitializeListBoxes adds to them.
        lstSelectedData = New Hashtable()
        lstAvailableData = New Hashtable()

        ' Ids are cleared before loading so LoadTaskField's role matching starts empty and fills
        ' these from custom field names.
        taskCQID = 0
        taskCQType = 0
        taskCQData = 0
        taskCQData2 = 0
        taskCQData3 = 0
        InitializeListBoxes()

        btnHelp.Hide()
    End Sub

#Region "Data Members"
    ''' <summary>
    ''' Matches the five role ids below; OK is enabled only when the selected list holds at least
    ''' this many entries.
    ''' </summary>
    Private Const NUM_REQUIRED_FIELDS As Integer = 5

    Dim mvarApp As MSProject.Application

    ' HashTable for named value pairs for list boxes
    Dim lstSelectedData As Hashtable
    Dim lstAvailableData As Hashtable

    ' The IDs of the required CQ custom fields
    Public taskCQID As Integer
    Public taskCQType As Integer
    Public taskCQData As Integer
    Public taskCQData2 As Integer
    Public taskCQData3 As Integer
#End Region

    Private Sub PopulateTextFields()
        Me.Text = I18N.ResString("strSelectTaskColumns")
        btnOK.Text = I18N.ResString("strOK")
        btnCancel.Text = I18N.ResString("strCancel")
        btnHelp.Text = I18N.ResString("strHelp")

        lblExplanation.Text = I18N.ResString("strSelectTaskColumnsExplanation")
        lblAvailable.Text = I18N.ResString("strSelectTaskColumnsAvailable")
        lblSelected.Text = I18N.ResString("strSelectTaskColumnsSelected")
    End Sub

    Private Sub InitializeListBoxes()
        lstAvailable.Items.Clear()
        lstSelected.Items.Clear()
        ' Ids are passed in ascending order, so both lists start sorted by id, which the
        ' insert-position helpers rely on.
        LoadTaskField(188743731, "Text1")
        LoadTaskField(188743734, "Text2")
        LoadTaskField(188743737, "Text3")
        LoadTaskField(188743740, "Text4")
        LoadTaskField(188743743, "Text5")
        LoadTaskField(188743746, "Text6")
        LoadTaskField(188743747, "Text7")
        LoadTaskField(188743748, "Text8")
        LoadTaskField(188743749, "Text9")
        LoadTaskField(188743750, "Text10")
        LoadTaskField(188743997, "Text11")
        LoadTaskField(188743998, "Text12")
        LoadTaskField(188743999, "Text13")
        LoadTaskField(188744000, "Text14")
        LoadTaskField(188744001, "Text15")
        LoadTaskField(188744002, "Text16")
        LoadTaskField(188744003, "Text17")
        LoadTaskField(188744004, "Text18")
        LoadTaskField(188744005, "Text19")
        LoadTaskField(188744006, "Text20")
        LoadTaskField(188744007, "Text21")
        LoadTaskField(188744008, "Text22")
        LoadTaskField(188744009, "Text23")
        LoadTaskField(188744010, "Text24")
        LoadTaskField(188744011, "Text25")
        LoadTaskField(188744012, "Text26")
        LoadTaskField(188744013, "Text27")
        LoadTaskField(188744014, "Text28")
        LoadTaskField(188744015, "Text29")
        LoadTaskField(188744016, "Text30")
        btnOK.Enabled = (lstSelected.Items.Count >= NUM_REQUIRED_FIELDS)
    End Sub
    ''' <summary>
    ''' A field whose custom name matches a role resource string goes to the selected list and sets
    ''' that role's id. An unnamed field goes to the available list only if it has no formula, no
    ''' first value-list item and no non-empty value on any task of the active project. Any other
    ''' named field is left out.
    ''' </summary>
    Private Sub LoadTaskField(ByVal id As Integer, ByVal name As String)
        ' If it is a CQ field ID, just populate it in the correct location ...
        If ((id = taskCQID) Or (id = taskCQData) Or (id = taskCQType) Or (id = taskCQData2) Or (id = taskCQData3)) Then
            lstSelected.Items.Add(name)
            lstSelectedData.Add(name, id)
            Exit Sub
        End If

        ' If the field is locally used elsewhere, skip it ...
        Dim customName As String
        Dim customFormula As String
        Dim proj As MSProject.Project
        Dim task As MSProject.Task

        ' An empty name means the field has not been renamed, so it is checked for other uses
        ' instead.
        customName = mvarApp.CustomFieldGetName(id)
        If (customName = "") Then
            ' If reading the formula throws, control jumps past the test and the next check runs.
            On Error GoTo ErrorGettingFormula
            customFormula = mvarApp.CustomFieldGetFormula(id)
            If (customFormula <> "") Then
                Exit Sub
            End If
ErrorGettingFormula:
            ' On Error GoTo -1 clears the active error so the next handler can be armed.
            On Error GoTo -1

            On Error GoTo ErrorGettingValue
            customFormula = mvarApp.CustomFieldValueListGetItem(id, MSProject.PjValueListItem.pjValueListValue, 1)
            If (customFormula <> "") Then
                Exit Sub
            End If
ErrorGettingValue:
            On Error GoTo -1

            ' A failure here, such as having no active project, jumps to SkipField, which still
            ' lists the field as available.
            On Error GoTo SkipField
            proj = mvarApp.ActiveProject
            For Each task In proj.Tasks
                ' A Nothing entry leaves customFormula at its previous empty value, so the test
                ' below does not skip the field.
                If (task IsNot Nothing) Then
                    customFormula = task.GetField(id)
                End If
                If (customFormula <> "") Then
                    Exit Sub
                End If
            Next
SkipField:
            lstAvailable.Items.Add(name)
            lstAvailableData.Add(name, id)
        Else
            ' Resource strings are compared, so matching depends on the role names of the current
            ' language.
            If (customName = I18N.ResString("strRecordID")) Then
                taskCQID = id
            ElseIf (customName = I18N.ResString("strRecordType")) Then
                taskCQType = id
            ElseIf (customName = I18N.ResString("strData")) Then
                taskCQData = id
            ElseIf (customName = I18N.ResString("strData2")) Then
                taskCQData2 = id
            ElseIf (customName = I18N.ResString("strData3")) Then
                taskCQData3 = id
            Else
                ' Named fields with no role stay out of both lists.
                Exit Sub
            End If
            lstSelected.Items.Add(name)
            lstSelectedData.Add(name, id)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hiding rather than closing keeps the public ids readable by the caller.
        Me.Hide()

        ' Each known role id is looked up in the selected list. If found, its entry is removed so
        ' no other role receives it; otherwise RemoveField resets the id to 0 because the user
        ' moved it back.
        If (taskCQID <> 0) Then
            RemoveField(taskCQID)
        End If
        If (taskCQType <> 0) Then
            RemoveField(taskCQType)
        End If
        If (taskCQData <> 0) Then
            RemoveField(taskCQData)
        End If
        If (taskCQData2 <> 0) Then
            RemoveField(taskCQData2)
        End If
        If (taskCQData3 <> 0) Then
            RemoveField(taskCQData3)
        End If

        ' Each role still at 0 takes the id of the first remaining selected entry. Example:
        ' selected ids 3,5,7,9,11 with ID already 5; 5 is removed, then Type, Data, Data2 and
        ' Data3 get 3, 7, 9 and 11. With five selected, enough entries always remain.
        If (taskCQID = 0) Then
            AssignField(taskCQID)
        End If
        If (taskCQType = 0) Then
            AssignField(taskCQType)
        End If
        If (taskCQData = 0) Then
            AssignField(taskCQData)
        End If
        If (taskCQData2 = 0) Then
            AssignField(taskCQData2)
        End If
        If (taskCQData3 = 0) Then
            AssignField(taskCQData3)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Zeroed ids make HasFields return False, signalling that the dialog was cancelled.
        taskCQID = 0
        taskCQType = 0
        taskCQData = 0
        taskCQData2 = 0
        taskCQData3 = 0

        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Need To Add Help Here")
    End Sub
    Private Sub lstAvailable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAvailable.SelectedIndexChanged
        ' Once five are selected, further picks are refused with a beep and nothing moves.
        If (lstSelected.Items.Count >= NUM_REQUIRED_FIELDS) Then
            Beep()
        Else
            Dim index As Integer
            index = lstAvailable.SelectedIndex
            ' A change that leaves no item selected gives -1 and is ignored.
            If (index >= 0) Then
                Dim name As String
                Dim id As Integer
                name = CStr(lstAvailable.Items.Item(index))
                id = CInt(lstAvailableData.Item(name))
                lstAvailable.Items.RemoveAt(index)
                lstAvailableData.Remove(name)
                ' The insert position keeps the selected list in ascending id order.
                lstSelected.Items.Insert(GetSelectedListIndex(id), name)
                lstSelectedData.Add(name, id)
                btnOK.Enabled = (lstSelected.Items.Count >= NUM_REQUIRED_FIELDS)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clicking a selected entry returns it to the available list at its id-sorted position and
    ''' re-evaluates the OK button.
    ''' </summary>
    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        Dim index As Integer
        index = lstSelected.SelectedIndex
        If (index < 0) Then
            Exit Sub
        End If

        Dim name As String
        Dim id As Integer
        name = CStr(lstSelected.Items.Item(index))
        id = CInt(lstSelectedData.Item(name))
        lstSelected.Items.RemoveAt(index)
        lstSelectedData.Remove(name)
        lstAvailable.Items.Insert(GetAvailableListIndex(id), name)
        lstAvailableData.Add(name, id)
        btnOK.Enabled = (lstSelected.Items.Count >= NUM_REQUIRED_FIELDS)
    End Sub

    ''' <summary>
    ''' Returns the first position whose id is at least the given id, or Count when there is none.
    ''' Example: ids 10,30 and new id 20 give 1; new id 40 gives 2, since the For counter ends at
    ''' Count.
    ''' </summary>
    Private Function GetSelectedListIndex(ByVal id As Integer) As Integer
        Dim index As Integer

        For index = 0 To (lstSelected.Items.Count - 1)
            If (CInt(lstSelectedData.Item(lstSelected.Items.Item(index))) >= id) Then
                GetSelectedListIndex = index
                Exit Function
            End If
        Next
        GetSelectedListIndex = index
    End Function
    ''' <summary>
    ''' Same search over the available list, so items moved back land in id order.
    ''' </summary>
    Private Function GetAvailableListIndex(ByVal id As Integer) As Integer
        Dim index As Integer

        For index = 0 To (lstAvailable.Items.Count - 1)
            If (CInt(lstAvailableData.Item(lstAvailable.Items.Item(index))) >= id) Then
                GetAvailableListIndex = index
                Exit Function
            End If
        Next
        GetAvailableListIndex = index
    End Function
    ''' <summary>
    ''' Removes the display entry whose id equals id but leaves lstSelectedData unchanged, since
    ''' later lookups go through the remaining items' names. If no entry matches, id is set to 0
    ''' through ByRef so OK treats the role as unassigned.
    ''' </summary>
    Private Sub RemoveField(ByRef id As Integer)
        Dim fieldCount As Integer
        Dim index As Integer

        fieldCount = lstSelected.Items.Count

        For index = 0 To (fieldCount - 1)
            ' Option Strict Off lets the Hashtable's Object value compare with the Integer
            ' directly.
            If (lstSelectedData.Item(lstSelected.Items.Item(index)) = id) Then
                lstSelected.Items.RemoveAt(index)
                Exit Sub
            End If
        Next
        id = 0
    End Sub
    ''' <summary>
    ''' Takes the id of the top selected entry and removes it; the list must not be empty, which the
    ''' five-entry rule on OK provides. The Integer fields passed here are converted to Long and
    ''' written back on return.
    ''' </summary>
    Private Sub AssignField(ByRef id As Long)
        id = CLng(lstSelectedData.Item(lstSelected.Items.Item(0)))
        lstSelected.Items.RemoveAt(0)
    End Sub

    Public Function HasFields() As Boolean
        ' Data2 and Data3 are not required for a True result.
        HasFields = ((taskCQData <> 0) And (taskCQID <> 0) And (taskCQType <> 0))
    End Function
End Class
