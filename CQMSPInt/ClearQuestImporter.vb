Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Drives an import. Act collects the user's selection and opens the progress form, which calls
''' back into this object.
''' </summary>
Public Class ClearQuestImporter
	Private mvarProjectProxy As ProjectProxy
	Private mvarProject As MSProject.Project
	Private mvarLinkedTasks As Hashtable
	Private mvarSelectedEntities As CCINTSVRLib.AssociatedEntities
	Private mvarCancel As Boolean = False

	Public Sub New(ByVal prxy As ProjectProxy)
		Me.ProjectProxy = prxy
		Me.Project = prxy.Project
	End Sub

	Public Property ProjectProxy() As ProjectProxy
		Get
			ProjectProxy = mvarProjectProxy
		End Get
		Set(ByVal Value As ProjectProxy)
			mvarProjectProxy = Value
		End Set
	End Property

	Public Property Project() As MSProject.Project
		Get
			Project = mvarProject
		End Get
		Set(ByVal Value As MSProject.Project)
			mvarProject = Value
		End Set
	End Property

	Public Sub Act()
		' Pull in pointers to existing links
		mvarLinkedTasks = mvarProjectProxy.FindLinkedTasks(False)

		' Get the user to identify the entities they'd like to import

		mvarSelectedEntities = GetEntitiesForImport(mvarProjectProxy.CQSession)
		' Nothing means the browser was closed without choosing, so it exits silently. An empty
		' selection gets a warning instead.
		If mvarSelectedEntities Is Nothing Then
			Exit Sub
		ElseIf mvarSelectedEntities.Count = 0 Then
			MsgBox(I18N.ResStringFormatted("strNoRecordsSelected"), _
				MsgBoxStyle.Exclamation, _
				I18N.ResString("strAppName"))
			Exit Sub
		End If

		Dim frm As frmProgress
		frm = New frmProgress
		frm.Text = I18N.ResString("strImportMenu")
		frm.Actor = Me
		frm.cbxVerbose.Visible = True
		frm.rbtnBoth.Visible = False
		frm.rbtnCQOnly.Visible = False
		frm.rbtnMSPOnly.Visible = False
		frm.ShowDialog()
		frm.Dispose()
	End Sub

	''' <summary>
	''' Run by the progress form. Records already linked to a task are only logged; each other
	''' record becomes a new task. Cancel is checked between records.
	''' </summary>
	Public Function OnStart(ByVal frm As frmProgress)
		Dim idx As Integer
		Dim oldcursor As System.Windows.Forms.Cursor
		Dim sel As Object
		Dim TP As TaskProxy

		mvarCancel = False
		oldcursor = frm.Cursor
		frm.Cursor = System.Windows.Forms.Cursors.WaitCursor
		frm.progress.Minimum = 0
		frm.progress.Maximum = mvarSelectedEntities.Count
		For idx = 1 To mvarSelectedEntities.Count
			System.Windows.Forms.Application.DoEvents()
			If mvarCancel = True Then Exit For
			frm.progress.Value = idx

			sel = mvarSelectedEntities.Item(idx - 1)
			If mvarLinkedTasks.ContainsKey(sel.DisplayName) Then
				frm.LogMessage(I18N.ResStringFormatted("strExportTaskAlreadyLinked", mvarLinkedTasks(sel.DisplayName).Name, sel.DisplayName), False)
			Else
				' The proxy is set up for the record's type first, so its field proxies exist
				' before the task is created.
				TP = New TaskProxy()
				TP.Init(mvarProjectProxy, sel.EntityDefName)
				Import(frm, mvarProjectProxy.Session.GetEntity(sel.EntityDefName, sel.DisplayName), TP)
			End If
		Next

		mvarProjectProxy.ApplyParentChildRelationships()
		frm.Cursor = oldcursor
	End Function

	Public Function OnStop(ByVal frm As frmProgress)
		mvarCancel = True
	End Function

	''' <summary>
	''' Only runs when a new task was created for the entity. The task is moved to the top outline
	''' level before any data is pulled into it.
	''' </summary>
	Public Function Import(ByVal frm As frmProgress, ByVal entity As ClearQuestOleServer.OAdEntity, ByVal TP As TaskProxy)
		If TP.CreateTaskForEntity(entity) Then
			TP.PrepareForDataExchange()
			' outdent to topmost level ("Child" tasks of existing ones will fail seriously)
			Do While TP.Task.OutlineLevel > 1
				TP.Task.OutlineOutdent()
			Loop
			TP.PullFromCQ(frm)
			TP.PackCQData(True)
		End If
	End Function
End Class
