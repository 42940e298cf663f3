''' <summary>
''' Walks every ClearQuest-linked task of a project and synchronizes it with its ClearQuest record,
''' in the direction chosen on a progress form. Act must run first: it collects the linked tasks
''' into mvarLinkedTasks, hands this object to frmProgress as its Actor and shows the form modally.
''' OnStart does the work task by task, while OnStop only raises mvarCancel, which the loop checks
''' between tasks.
''' </summary>
Public Class ClearQuestSynchronizer

    Private mvarProjectProxy As ProjectProxy
    Private mvarProject As MSProject.Project
    ''' <summary>
    ''' Filled by Act with the linked tasks; OnStart reads only its Values, and its Count sets the
    ''' progress range.
    ''' </summary>
    Private mvarLinkedTasks As Hashtable
    Private mvarCancel As Boolean = False

    Public Sub New(ByVal proxy As ProjectProxy)
        mvarProjectProxy = proxy
    End Sub

    Public Property ProjectProxy() As ProjectProxy
        Get
            If Not (mvarProjectProxy Is Nothing) Then
                Return mvarProjectProxy
            End If
        End Get
        Set(ByVal Value As ProjectProxy)
            ' Setting the proxy also replaces Project with the proxy's project.
            mvarProjectProxy = Value
            Me.Project = Value.Project
        End Set
    End Property

    Public Property Project() As MSProject.Project
        Get
            If Not (mvarProject Is Nothing) Then
                Return mvarProject
            End If
        End Get
        Set(ByVal Value As MSProject.Project)
            mvarProject = Value
        End Set
    End Property

    Public Function Act()
        mvarLinkedTasks = mvarProjectProxy.FindLinkedTasks(True)
        Dim frm As New frmProgress
        frm.Text = ResString("strSynchronizeMenu")
        frm.Actor = Me
        frm.cbxVerbose.Visible = True
        frm.rbtnBoth.Visible = True
        frm.rbtnCQOnly.Visible = True
        frm.rbtnMSPOnly.Visible = True
        frm.ShowDialog()
        frm.Dispose()
    End Function

    Public Function OnStart(ByVal frm As frmProgress)
        Dim index As Integer
        Dim oldcursor As Cursor

        'Synchronize each linked task
        Dim t As MSProject.Task
        Dim tp As New TaskProxy
        Dim rs As Object
        Dim query As Object
        Dim filternode As Object
        Dim Mode As Integer = TaskProxy.SYNCH_BIDIRECTIONAL

        ' The direction is locked while the run is in progress.
        frm.rbtnBoth.Enabled = False
        frm.rbtnCQOnly.Enabled = False
        frm.rbtnMSPOnly.Enabled = False

        mvarCancel = False
        oldcursor = frm.Cursor
        frm.Cursor = Cursors.WaitCursor

        frm.progress.Minimum = 0
        frm.progress.Maximum = mvarLinkedTasks.Count

        ' Bidirectional is the default, and either single-direction button overrides it.
        If frm.rbtnCQOnly.Checked Then
            Mode = TaskProxy.SYNCH_TO_CLEARQUEST
        ElseIf frm.rbtnMSPOnly.Checked Then
            Mode = TaskProxy.SYNCH_TO_MSPROJECT
        End If

        For Each t In mvarLinkedTasks.Values
            ' DoEvents lets the form handle clicks, so a Stop sets mvarCancel and the loop ends
            ' before the next task rather than in the middle of one.
            System.Windows.Forms.Application.DoEvents()
            If mvarCancel Then Exit For
            ' The index is raised before it is used, so with 3 tasks the bar ends at 3, its
            ' Maximum.
            index += 1
            frm.progress.Value = index
            tp = New TaskProxy(t, mvarProjectProxy)
            ' A query that returns only the id field, filtered on this task's entity id, checks
            ' that the record exists before the entity is fetched. If the first MoveNext gives any
            ' status other than 1, the task is logged as not synchronized and skipped.
            query = mvarProjectProxy.Session.BuildQuery(tp.CQEntityDef)
            query.BuildField("id")
            filternode = query.BuildFilterOperator(2)
            filternode.BuildFilter("id", 1, tp.CQEntityID)
            rs = mvarProjectProxy.Session.BuildResultSet(query)
            rs.Execute()
            Dim status As Integer
            status = rs.MoveNext()
            If status <> 1 Then
                frm.LogMessage(ResStringFormatted("errNotsyncronize", tp.CQEntityID), False)
            Else
                ' Any error from here jumps to Failed, which releases the record, skips the rest of
                ' this task and continues with the next one.
                On Error GoTo Failed  'For this instance of the task

                tp.Entity = mvarProjectProxy.Session.GetEntity(tp.CQEntityDef, tp.CQEntityID)
                tp.Init(Nothing, "")
                tp.PrepareForDataExchange()
                ' Updating Project only never opens the record for edit. The other modes need edit
                ' rights.
                If (Mode <> TaskProxy.SYNCH_TO_MSPROJECT) AndAlso tp.EditEntity Then
                    ' The edit is committed only when synchronization succeeded and something on
                    ' the ClearQuest side changed; every other outcome reverts, so the record is
                    ' not left open for edit.
                    If tp.Synchronize(frm, Mode) Then
                        If tp.CQChanged Then
                            tp.CommitEntity(frm, False)
                        Else
                            tp.RevertEntity()
                        End If
                    Else
                        tp.RevertEntity()
                    End If
                    tp.PackCQData(False)
                ElseIf Mode = TaskProxy.SYNCH_TO_MSPROJECT Then
                    tp.Synchronize(frm, Mode)
                    tp.PackCQData(False)
                Else
                    frm.LogMessage(ResStringFormatted("errUnableToEditRecord", tp.Entity.GetDisplayName()), False)
                    tp.RevertEntity()
                End If
            End If
' Reached both after normal completion and after an error. Err.Number is non-zero only in the
' error case, so only then is the record reverted.
Failed:
            If Err.Number <> 0 Then tp.RevertEntity()
            ' Clears the active error so that Failed can trap a failure in the next task again.
            On Error GoTo -1
        Next
        ' Parent-child links are applied once, after the loop, and this also happens when the run
        ' was cancelled.
        mvarProjectProxy.ApplyParentChildRelationships()
        frm.Cursor = oldcursor
    End Function

    Public Function OnStop(ByVal frm As frmProgress)
        mvarCancel = True
    End Function

End Class
