' Stand-in for Microsoft Project itself, as far as the add-in sees it: the program's start. It opens
' the project file named on the command line (a new empty project when none is named), loads the
' add-in through Connect.OnConnection as Project does, and shows one window: a Tools menu built from
' the command bars the add-in added to, and a grid of the tasks. Closing the window unloads the add-in.
Imports System.Linq

Module Program
    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Dim app As New MSProject.Application(If(args.Length > 0, args(0), ""))
        Dim addin As New CQMSPInt.Connect()
        Dim custom As Array = New Object() {}
        addin.OnConnection(app, AddInDesignerObjects.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("CQMSPInt.Connect"), custom)
        Application.Run(New HostWindow(app))
        addin.OnBeginShutdown(custom)
        addin.OnDisconnection(AddInDesignerObjects.ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub
End Module

''' <summary>
''' The host's window. The Tools menu mirrors the "Tools" command bar (a popup becomes a submenu, a
''' button an item whose click raises the button's Click). The grid shows each task's ID, name
''' (indented by outline level), resources, start, finish and every field that has a custom name; the
''' name, start, finish and the custom fields can be edited. The selected cells are the application's ActiveSelection.
''' </summary>
Public Class HostWindow
    Inherits Form

    Private mvarApp As MSProject.Application
    Private WithEvents mvarGrid As New DataGridView
    Private WithEvents mvarTools As New ToolStripMenuItem("&Tools")
    Private mvarFilling As Boolean

    Public Sub New(ByVal app As MSProject.Application)
        mvarApp = app
        Dim menu As New MenuStrip
        Dim file As New ToolStripMenuItem("&File")
        file.DropDownItems.Add("&Open...", Nothing, AddressOf FileOpen)
        file.DropDownItems.Add("&Save", Nothing, AddressOf FileSave)
        file.DropDownItems.Add("&New task", Nothing, AddressOf NewTask)
        menu.Items.Add(file)
        menu.Items.Add(mvarTools)
        mvarGrid.Dock = DockStyle.Fill
        mvarGrid.AllowUserToAddRows = False
        mvarGrid.AllowUserToDeleteRows = False
        mvarGrid.RowHeadersVisible = False
        Controls.Add(mvarGrid)
        Controls.Add(menu)
        MainMenuStrip = menu
        Size = New Drawing.Size(900, 600)
        FillTools()
        RefreshGrid()
        AddHandler Application.Idle, AddressOf EnableForms
    End Sub

    ''' <summary>
    ''' Under Mono, a modal dialog that ends by Hide (as the add-in's dialogs do) leaves the forms it
    ''' disabled disabled. When idle, the topmost modal form shown (or, with none, every form shown)
    ''' is enabled again.
    ''' </summary>
    Public Shared Sub EnableForms(ByVal sender As Object, ByVal e As EventArgs)
        Dim shown As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
        Dim modal As Form = shown.LastOrDefault(Function(f) f.Modal)
        For Each f As Form In shown
            If Not f.Enabled And (modal Is Nothing OrElse f Is modal) Then f.Enabled = True
        Next
    End Sub

    Private Sub FillTools() Handles mvarTools.DropDownOpening
        mvarTools.DropDownItems.Clear()
        AddControls(mvarTools, mvarApp.CommandBars("Tools").Controls)
    End Sub

    Private Sub AddControls(ByVal menu As ToolStripMenuItem, ByVal bar As Office.CommandBarControls)
        For Each c As Office.CommandBarControl In bar
            Dim item As New ToolStripMenuItem(c.Caption)
            item.Tag = c
            If TypeOf c Is Office.CommandBarPopup Then
                AddControls(item, CType(c, Office.CommandBarPopup).Controls)
            Else
                AddHandler item.Click, AddressOf ButtonClick
            End If
            menu.DropDownItems.Add(item)
        Next
    End Sub

    Private Sub ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CType(CType(sender, ToolStripMenuItem).Tag, Office.CommandBarButton).Execute()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        mvarFilling = True
        Dim p As MSProject.Project = mvarApp.ActiveProject
        Text = p.Name & IIf(p.Saved, "", " *") & " - Project"
        mvarGrid.Rows.Clear()
        mvarGrid.Columns.Clear()
        AddColumn(MSProject.PjField.pjTaskID, "ID", True)
        AddColumn(MSProject.PjField.pjTaskName, "Name", False)
        AddColumn(MSProject.PjField.pjTaskResourceNames, "Resources", True)
        AddColumn(MSProject.PjField.pjTaskStart, "Start", False)
        AddColumn(MSProject.PjField.pjTaskFinish, "Finish", False)
        For Each f As MSProject.PjField In [Enum].GetValues(GetType(MSProject.PjField))
            Dim name As String = mvarApp.CustomFieldGetName(f)
            If name <> "" And Not mvarGrid.Columns.Contains(CStr(CInt(f))) Then AddColumn(f, name, False)
        Next
        For Each t As MSProject.Task In p.Tasks
            Dim row As DataGridViewRow = mvarGrid.Rows(mvarGrid.Rows.Add())
            row.Tag = t
            For Each c As DataGridViewColumn In mvarGrid.Columns
                row.Cells(c.Index).Value = t.GetField(c.Tag)
            Next
            row.Cells(1).Style.Padding = New Padding(16 * (t.OutlineLevel - 1), 0, 0, 0)
            If t.Summary Then row.Cells(1).Style.Font = New Drawing.Font(mvarGrid.Font, Drawing.FontStyle.Bold)
        Next
        mvarGrid.ClearSelection()
        mvarFilling = False
        mvarGrid_SelectionChanged(Nothing, Nothing)
    End Sub

    Private Sub AddColumn(ByVal field As MSProject.PjField, ByVal header As String, ByVal locked As Boolean)
        Dim i As Integer = mvarGrid.Columns.Add(CStr(CInt(field)), header)
        mvarGrid.Columns(i).Tag = field
        mvarGrid.Columns(i).ReadOnly = locked
    End Sub

    Private Sub mvarGrid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mvarGrid.SelectionChanged
        If mvarFilling Then Exit Sub
        Dim cells As DataGridViewCell() = mvarGrid.SelectedCells.Cast(Of DataGridViewCell)().ToArray()
        Dim tasks = From c In cells Select t = CType(mvarGrid.Rows(c.RowIndex).Tag, MSProject.Task) Distinct Order By t.ID
        Dim fields = From c In cells Select CType(mvarGrid.Columns(c.ColumnIndex).Tag, MSProject.PjField) Distinct
        mvarApp.ActiveSelection = New MSProject.Selection(tasks, fields)
    End Sub

    Private Sub mvarGrid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mvarGrid.CellValueChanged
        If mvarFilling Or e.RowIndex < 0 Then Exit Sub
        Dim t As MSProject.Task = mvarGrid.Rows(e.RowIndex).Tag
        Try
            t.SetField(mvarGrid.Columns(e.ColumnIndex).Tag, CStr(mvarGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        BeginInvoke(New MethodInvoker(AddressOf RefreshGrid))
    End Sub

    Private Sub FileOpen(ByVal sender As Object, ByVal e As EventArgs)
        Dim dlg As New OpenFileDialog
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Try
            mvarApp.FileOpen(dlg.FileName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Saves to the project's file; a project never saved asks for a name.
    ''' </summary>
    Private Sub FileSave(ByVal sender As Object, ByVal e As EventArgs)
        Dim p As MSProject.Project = mvarApp.ActiveProject
        Try
            If p.Path = "" Then p.SaveAs() Else p.SaveAs(IO.Path.Combine(p.Path, p.Name))
        Catch ex As Exception
            ' -2147467259: the user cancelled Save As.
            If Err.Number <> -2147467259 Then MsgBox(ex.Message)
        End Try
        RefreshGrid()
    End Sub

    Private Sub NewTask(ByVal sender As Object, ByVal e As EventArgs)
        mvarApp.ActiveProject.Tasks.Add("")
        RefreshGrid()
    End Sub
End Class
