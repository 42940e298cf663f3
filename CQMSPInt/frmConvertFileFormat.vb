' Lets the user pick two task text columns of the active Microsoft Project plan to hold converted
' data, then asks the project proxy to convert the file format with them. At construction each of
' the thirty task text fields is classified: fields whose custom names match the second or third
' data column start in the selected list, fields with no name, formula, value list entry or task
' value go to the available list, and all others are left out. Clicking an entry moves it to the
' other list, and both lists stay in ascending field-id order. Each list has a hashtable mapping
' display name to field id, and OK is enabled only while at least two fields are selected.
Option Explicit On 

Imports System.ComponentModel
Imports System.Collections
Imports System.Windows.Forms

Public Class frmConvertFileFormat

    ''' <summary>
    ''' The order matters: controls must exist before they are translated and labelled, and both
    ''' hashtables and both ids must be set before InitializeListBoxes, because LoadTaskField reads
    ''' the ids and adds to the tables.
    ''' </summary>
    Public Sub New(ByVal proxy As ProjectProxy)
        MyBase.New()

        mvarProxy = proxy
        mvarApp = proxy.Project.Application

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        InternationalizeForm(Me)

        'Add any initialization after the InitializeComponent() call
        Me.PopulateTextFields()
        Me.btnOK.Enabled = False

        lstSelectedData = New Hashtable
        lstAvailableData = New Hashtable

        Me.taskCQData2 = 0
        Me.taskCQData3 = 0
        Me.InitializeListBoxes()

        'We want to make the button visible once we've found more info on the
        'fields that need to be mapped.
        Me.btnHelp.Hide()
    End Sub

#Region "Member variables"

    ''' <summary>
    ''' Number of fields that must be selected before OK is enabled; the available list refuses more
    ''' picks once this is reached.
    ''' </summary>
    Private Const NUM_REQUIRED_NEW_FIELDS As Integer = 2
    Private mvarProxy As ProjectProxy
    Private mvarApp As MSProject.Application
    Private mvarConvertedSuccessfully As Boolean = False
    ''' <summary>
    ''' Field ids of the columns found under the second and third data names; zero means none found
    ''' yet.
    ''' </summary>
    Private taskCQData2 As Integer
    Private taskCQData3 As Integer
    ''' <summary>
    ''' Keyed by the display name shown in the matching list box, with the field id as value, so
    ''' names must be unique per table.
    ''' </summary>
    Private lstSelectedData As Hashtable
    Private lstAvailableData As Hashtable

#End Region

#Region "Public property procedures"

    ''' <summary>
    ''' Read by the caller once the form is hidden; Cancel leaves it False.
    ''' </summary>
    Public ReadOnly Property ConvertedSuccessfully() As Boolean
        Get
            Return mvarConvertedSuccessfully
        End Get
    End Property

#End Region

#Region "Private methods"

    Private Sub PopulateTextFields()
        Me.Text = ResString("strConvertProjectPlan")

        btnOK.Text = ResString("strOK")
        btnCancel.Text = ResString("strCancel")
        btnHelp.Text = ResString("strHelp")

        lblExplanation.Text = ResString("strConvertProjectPlanExplanation")
        lblAvailable.Text = ResString("strSelectTaskColumnsAvailable")
        lblSelected.Text = ResString("strSelectTaskColumnsSelected")
    End Sub
    Private Sub InitializeListBoxes()
        Me.lstAvailable.Items.Clear()
        Me.lstSelected.Items.Clear()

        ' Each call pairs a field id with its display name; the ids rise from call to call, so
        ' both lists fill in ascending id order.
        Me.LoadTaskField(188743731, "Text1")
        Me.LoadTaskField(188743734, "Text2")
        Me.LoadTaskField(188743737, "Text3")
        Me.LoadTaskField(188743740, "Text4")
        Me.LoadTaskField(188743743, "Text5")
        Me.LoadTaskField(188743746, "Text6")
        Me.LoadTaskField(188743747, "Text7")
        Me.LoadTaskField(188743748, "Text8")
        Me.LoadTaskField(188743749, "Text9")
        Me.LoadTaskField(188743750, "Text10")
        Me.LoadTaskField(188743997, "Text11")
        Me.LoadTaskField(188743998, "Text12")
        Me.LoadTaskField(188743999, "Text13")
        Me.LoadTaskField(188744000, "Text14")
        Me.LoadTaskField(188744001, "Text15")
        Me.LoadTaskField(188744002, "Text16")
        Me.LoadTaskField(188744003, "Text17")
        Me.LoadTaskField(188744004, "Text18")
        Me.LoadTaskField(188744005, "Text19")
        Me.LoadTaskField(188744006, "Text20")
        Me.LoadTaskField(188744007, "Text21")
        Me.LoadTaskField(188744008, "Text22")
        Me.LoadTaskField(188744009, "Text23")
        Me.LoadTaskField(188744010, "Text24")
        Me.LoadTaskField(188744011, "Text25")
        Me.LoadTaskField(188744012, "Text26")
        Me.LoadTaskField(188744013, "Text27")
        Me.LoadTaskField(188744014, "Text28")
        Me.LoadTaskField(188744015, "Text29")
        Me.LoadTaskField(188744016, "Text30")

        Me.btnOK.Enabled = (Me.lstSelected.Items.Count >= frmConvertFileFormat.NUM_REQUIRED_NEW_FIELDS)
    End Sub
    Private Sub LoadTaskField(ByVal id As Integer, ByVal name As String)
        ' A field already recorded as a data column goes straight to the selected list; on the
        ' first load both ids are zero, so this only matches after a column was found.
        If (id = Me.taskCQData2 Or id = Me.taskCQData3) Then
            Me.lstSelected.Items.Add(name)
            Me.lstSelectedData.Add(name, id)
            Exit Sub
        End If

        ' A field with a custom name is either one of the data columns, which is selected and
        ' remembered, or in use for something else, which is left out of both lists.
        Dim fldName As String = mvarApp.CustomFieldGetName(id)
        If fldName <> "" Then
            If fldName = ResString("strRecordID") Then Exit Sub
            If fldName = ResString("strRecordType") Then Exit Sub
            If fldName = ResString("strData") Then Exit Sub

            If fldName = ResString("strData2") Then
                Me.taskCQData2 = id
            ElseIf fldName = ResString("strData3") Then
                Me.taskCQData3 = id
            Else
                Exit Sub
            End If

            Me.lstSelected.Items.Add(name)
            Me.lstSelectedData.Add(name, id)
            Exit Sub
        End If

        Dim formula As String

        ' An unnamed field is offered only if it has no formula, no first value-list value and no
        ' task value; any nonempty result exits, and an error from a probe just moves on to the
        ' next one.
        On Error GoTo ErrorGettingFormula
        formula = mvarApp.CustomFieldGetFormula(id)
        If (formula <> "") Then Exit Sub

ErrorGettingFormula:
        ' Clears the error being handled so the next On Error handler can take effect.
        On Error GoTo -1
        On Error GoTo ErrorGettingValue
        formula = mvarApp.CustomFieldValueListGetItem(id, MSProject.PjValueListItem.pjValueListValue, 1)
        If formula <> "" Then Exit Sub

ErrorGettingValue:
        On Error GoTo -1
        On Error GoTo SkipField
        ' An error while scanning tasks jumps to SkipField, so the column is listed as available.
        Dim proj As MSProject.Project = mvarApp.ActiveProject
        Dim tsk As MSProject.Task

        ' Nothing tasks are skipped; the first task holding a value in this field keeps the field
        ' out of the lists.
        For Each tsk In proj.Tasks
            If Not tsk Is Nothing Then formula = tsk.GetField(id)
            If (formula <> "") Then Exit Sub
        Next

' Reached when every probe found nothing or the task scan failed.
SkipField:
        Me.lstAvailable.Items.Add(name)
        Me.lstAvailableData.Add(name, id)
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mvarConvertedSuccessfully = False
        Me.Hide()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Hide()

        ' A recorded column that RemoveField finds in the selected list is taken out of it; one
        ' not found there is reset to zero.
        If (Me.taskCQData2 <> 0) Then
            Me.RemoveField(Me.taskCQData2)
        End If
        If (Me.taskCQData3 <> 0) Then
            Me.RemoveField(Me.taskCQData3)
        End If

        ' A column left at zero is filled from the first entry still in the selected list.
        If (Me.taskCQData2 = 0) Then
            Me.AssignField(Me.taskCQData2)
        End If
        If (Me.taskCQData3 = 0) Then
            Me.AssignField(Me.taskCQData3)
        End If

        ' The success flag reflects only the proxy's conversion result for the two chosen field
        ' ids.
        mvarConvertedSuccessfully = (mvarProxy.ConvertFileFormat(Me.taskCQData2, Me.taskCQData3) = True)

        mvarProxy.Project = mvarProxy.Project 'Roundabout way of saying
        'assign mvarProxy.Project back to mvarProxy.Project
    End Sub

    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        Dim index As Integer, id As Integer, name As String
        index = Me.lstSelected.SelectedIndex
        ' An index below zero means no item is selected, which happens when the list changes
        ' without a user pick.
        If (index < 0) Then Exit Sub

        name = Me.lstSelected.Items(index)
        id = Me.lstSelectedData(name)

        Me.lstSelected.Items.RemoveAt(index)
        Me.lstSelectedData.Remove(name)

        ' Inserting by id keeps the available list sorted, and the hashtable entry moves with the
        ' name.
        Me.lstAvailable.Items.Insert(Me.GetAvailableListIndex(id), name)
        Me.lstAvailableData.Add(name, id)

        Me.btnOK.Enabled = (Me.lstSelected.Items.Count >= frmConvertFileFormat.NUM_REQUIRED_NEW_FIELDS)
    End Sub
    Private Sub lstAvailable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailable.SelectedIndexChanged
        ' With two fields already selected the click is refused with a beep, so a field must be
        ' deselected first.
        If (Me.lstSelected.Items.Count >= frmConvertFileFormat.NUM_REQUIRED_NEW_FIELDS) Then
            Beep()
            Exit Sub
        End If

        Dim index As Integer, id As Integer, name As String
        index = Me.lstAvailable.SelectedIndex
        If (index < 0) Then Exit Sub

        name = Me.lstAvailable.Items(index)
        id = Me.lstAvailableData(name)

        Me.lstAvailable.Items.RemoveAt(index)
        Me.lstAvailableData.Remove(name)

        Me.lstSelected.Items.Insert(Me.GetSelectedListIndex(id), name)
        Me.lstSelectedData.Add(name, id)

        Me.btnOK.Enabled = (Me.lstSelected.Items.Count >= frmConvertFileFormat.NUM_REQUIRED_NEW_FIELDS)
    End Sub

    ''' <summary>
    ''' Searches the selected list for the entry whose id matches and removes that entry from the
    ''' list box; when no entry matches, the caller's id is cleared to zero.
    ''' </summary>
    Private Sub RemoveField(ByRef id As Integer)
        Dim index As Integer
        Dim len As Integer = Me.lstSelected.Items.Count()

        For index = 0 To len - 1
            If Me.lstSelectedData(Me.lstSelected.Items(index)) = id Then
                Me.lstSelected.Items.RemoveAt(index)
                Exit Sub
            End If
        Next

        id = 0
    End Sub
    ''' <summary>
    ''' Takes the id of the first selected entry into the caller's variable and removes that entry
    ''' from the list box.
    ''' </summary>
    Private Sub AssignField(ByRef id As Long)
        id = Me.lstSelectedData(Me.lstSelected.Items(0))
        Me.lstSelected.Items.RemoveAt(0)
    End Sub

    ''' <summary>
    ''' Returns the first position whose id is at least the given id, or the item count when none
    ''' is, so the list stays sorted; with ids 10 and 30 listed, id 20 returns 1 and id 40 returns
    ''' 2.
    ''' </summary>
    Private Function GetSelectedListIndex(ByVal id As Integer) As Integer
        Dim index As Integer
        For index = 0 To Me.lstSelected.Items.Count - 1
            If (Me.lstSelectedData(Me.lstSelected.Items(index)) >= id) Then
                GetSelectedListIndex = index
                Exit Function
            End If
        Next
        GetSelectedListIndex = index
    End Function
    ''' <summary>
    ''' Same search as GetSelectedListIndex, over the available list and its hashtable.
    ''' </summary>
    Private Function GetAvailableListIndex(ByVal id As Integer) As Integer
        Dim index As Integer
        For index = 0 To Me.lstAvailable.Items.Count - 1
            If (Me.lstAvailableData(Me.lstAvailable.Items(index)) >= id) Then
                GetAvailableListIndex = index
                Exit Function
            End If
        Next
        GetAvailableListIndex = index
    End Function

#End Region

End Class
