Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Drives an export of project tasks as new ClearQuest records through the progress form's
''' callbacks.
''' </summary>
Public Class ClearQuestExporter
	Private mvarProjectProxy As ProjectProxy
	Private mvarProject As MSProject.Project
	Private mvarTasksToExport As Microsoft.VisualBasic.Collection
	Private mvarCancel As Boolean = False

	Public Sub New(ByVal proxy As ProjectProxy)
		mvarProjectProxy = proxy
	End Sub
	Public Property ProjectProxy() As ProjectProxy
		Get
			ProjectProxy = mvarProjectProxy
		End Get
		Set(ByVal Value As ProjectProxy)
			mvarProjectProxy = Value
		End Set
	End Property
	Public ReadOnly Property Project() As MSProject.Project
		Get
			Project = mvarProjectProxy.Project
		End Get
	End Property

	Public Function Act()
		mvarTasksToExport = mvarProjectProxy.FindTasksToExport

		' No task list and an empty task list give the same message. The progress form opens only
		' when there is work to do.
		If mvarTasksToExport Is Nothing Then
			MsgBox(I18N.ResStringFormatted("strExportNoTasksToExport"), MsgBoxStyle.Exclamation)
		ElseIf mvarTasksToExport.Count < 1 Then
			MsgBox(I18N.ResStringFormatted("strExportNoTasksToExport"), MsgBoxStyle.Exclamation)
		Else
			Dim frm As frmProgress
			frm = New frmProgress
			frm.Text = I18N.ResString("strExportMenu")
			frm.Actor = Me
			frm.cbxVerbose.Visible = True
			frm.rbtnBoth.Visible = False
			frm.rbtnCQOnly.Visible = False
			frm.rbtnMSPOnly.Visible = False
			frm.ShowDialog()
			frm.Dispose()
		End If
	End Function

	''' <summary>
	''' Run by the progress form. The Collection is 1-based, and the bar's Maximum equals the count,
	''' so it is full at the last task.
	''' </summary>
	Public Function OnStart(ByVal frm As frmProgress)
		Dim ent As ClearQuestOleServer.OAdEntity
		Dim idx As Integer
		Dim oldcursor As System.Windows.Forms.Cursor
		Dim session As ClearQuestOleServer.Session
		Dim atleastoneexported As Boolean

        Dim TP As New TaskProxy()

		session = mvarProjectProxy.Session
		atleastoneexported = False
		mvarCancel = False
		oldcursor = frm.Cursor
		frm.Cursor = System.Windows.Forms.Cursors.WaitCursor
		frm.progress.Minimum = 0
		frm.progress.Maximum = mvarTasksToExport.Count
		On Error GoTo LinkUpdateErrorHandler
		For idx = 1 To mvarTasksToExport.Count
			' DoEvents lets a Stop click set mvarCancel. Cancel is checked only between tasks, so
			' the current task always finishes.
			System.Windows.Forms.Application.DoEvents()
			If mvarCancel = True Then Exit For
			frm.progress.Value = idx

			' Get the task object from the mvar tasktoexport object
			' Build an entity object
			' for each task in the msproject, call the proxy object(which has a reference to the msproject object)
			' set the task value from the mvartasks variable
			TP = mvarTasksToExport.Item(idx)

			' Linked tasks are only checked, never exported again. If the record is gone, the ID
			' and type are cleared so a later export creates a new record.
			If TP.CQEntityID <> "" Then 'it has one that is a link
				On Error Resume Next      'make sure the entity is there, to verify link still valid
				ent = Nothing
				ent = session.GetEntity(TP.CQEntityDef, TP.CQEntityID)
				' From here on, any error jumps to the handler again, which logs it and ends the
				' whole run, saving the records already committed.
				On Error GoTo LinkUpdateErrorHandler
				If Not (ent Is Nothing) Then
					ent.Reload()
					frm.LogMessage(I18N.ResStringFormatted("strExportTaskAlreadyLinked", TP.Task.Name, TP.CQEntityID), False)
				Else 'must have been successfully pushed but since reopened & deleted in CQ
					frm.LogMessage(I18N.ResStringFormatted("strExportTaskAlreadyLinkedBroken", TP.Task.Name, TP.CQEntityID), False)
					TP.CQEntityID = ""
					TP.CQEntityDef = ""
				End If
			Else
				frm.LogMessage(I18N.ResStringFormatted("strExportCreatingRecord", TP.Task.ID, TP.Task.Name), False)

				If Not (TP.BuildEntity()) Then
					frm.LogMessage(I18N.ResStringFormatted("strExportUnableToCreateEntity", TP.CQEntityDef, TP.Task.ID, TP.Task.Name), False)
				Else	 'we have a newly minted entity
					TP.PushToCQ(frm)
					TP.PackCQData(False)
					' The record ID is stored only after a successful commit. On failure, the
					' packed data is dropped.
					If TP.CommitEntity(frm, True) = True Then
						TP.CQEntityID = TP.Entity.GetDisplayName
						atleastoneexported = True
					Else
						TP.CQData = ""
					End If
				End If	'built entity

			End If	 'creating a new entity
		Next

		' The project is saved only when at least one new record was committed, so cleared broken
		' links alone are not saved.
saveexported:
		If atleastoneexported Then
			mvarProjectProxy.Save("strSave", "strExportSave")
		End If
wrapup:
		' Reached on both the normal and the error path, so the cursor is always restored.
		frm.Cursor = oldcursor
		Exit Function
LinkUpdateErrorHandler:
		On Error Resume Next
		frm.LogMessage(I18N.ResStringFormatted("errExportError", Err.Number, Err.Description), False)
		Err.Clear()
		GoTo saveexported

	End Function

	Public Function OnStop(ByVal frm As frmProgress)
		mvarCancel = True
	End Function
End Class
