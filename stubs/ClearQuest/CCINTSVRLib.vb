' Stand-in for ClearQuest's client library CCINTSVRLib: the application object that logs in to the
' database of the data file (see CQDatabase), its sessions, the record browser and the record form.
' The browser and the form are plain dialogs (see CQDialogs).
Imports ClearQuestStandIn

Namespace CCINTSVRLib

    Public Interface CQApplication
        Function GetSession(Optional ByVal CallerID As String = "", Optional ByVal LoginName As String = "", _
            Optional ByVal Password As String = "", Optional ByVal DatabaseName As String = "", _
            Optional ByVal DatabaseSet As String = "", Optional ByVal SessionType As Integer = 0, _
            Optional ByVal ShowLogin As Integer = 0, Optional ByVal Flags As Integer = 0) As CQSession
        ReadOnly Property Sessions() As ICollection
    End Interface

    Public Class CQApplicationClass
        Implements CQApplication

        Private mvarSessions As New ArrayList

        ' Logs in to the data file's database as the file's user, with no prompt. The arguments name
        ' what a login could choose; this one database and user are all there is.
        Public Function GetSession(Optional ByVal CallerID As String = "", Optional ByVal LoginName As String = "", _
            Optional ByVal Password As String = "", Optional ByVal DatabaseName As String = "", _
            Optional ByVal DatabaseSet As String = "", Optional ByVal SessionType As Integer = 0, _
            Optional ByVal ShowLogin As Integer = 0, Optional ByVal Flags As Integer = 0) As CQSession Implements CQApplication.GetSession
            Dim db As CQDatabase = CQDatabase.Load(CQDatabase.DataFilePath())
            Dim user As CQRecord = db.FindRecord("users", db.User)
            If user Is Nothing OrElse user.Values("is_active") = "0" Then
                Throw CQError("User " & db.User & " cannot log in to " & db.Name & ".")
            End If
            Dim s As New CQSession(Me, New OAdSession(db))
            mvarSessions.Add(s)
            Return s
        End Function

        ' The open sessions, as a copy, so a session can log off while they are walked.
        Public ReadOnly Property Sessions() As ICollection Implements CQApplication.Sessions
            Get
                Sessions = New ArrayList(mvarSessions)
            End Get
        End Property

        Friend Sub RemoveSession(ByVal s As CQSession)
            mvarSessions.Remove(s)
        End Sub
    End Class

    Public Enum CQEntitySelectionMode
        SingleSelection = 0
        MultipleSelection = 1
    End Enum

    Public Enum CQEntityBrowserResponse
        Accepted = 0
        Cancelled = 1
    End Enum

    Public Class CQSession
        Private mvarApp As CQApplicationClass
        Private mvarSession As OAdSession
        Private mvarOAdSession As Object

        Friend Sub New(ByVal App As CQApplicationClass, ByVal Session As OAdSession)
            mvarApp = App
            mvarSession = Session
            mvarOAdSession = ByNameProxy.Wrap(Session, GetType(ClearQuestOleServer.Session))
        End Sub

        ' The session object of the OLE server; Nothing after Logoff.
        Public ReadOnly Property OAdSession() As Object
            Get
                OAdSession = mvarOAdSession
            End Get
        End Property

        Public Function GetCQEntityBrowser() As CQEntityBrowser
            Return New CQEntityBrowser
        End Function

        Public Function CreateForm(ByVal EntityDefName As String) As CQForm
            Return New CQForm(mvarSession, EntityDefName)
        End Function

        Public Sub Logoff()
            mvarApp.RemoveSession(Me)
            mvarOAdSession = Nothing
        End Sub
    End Class

    Public Class CQEntityBrowser
        Private mvarSelectionMode As CQEntitySelectionMode
        Private mvarMustReturnSelection As Integer
        Private mvarHelpFilePath As String
        Private mvarHelpID As Integer
        Private mvarSelected As New AssociatedEntities

        Public Property SelectionMode() As CQEntitySelectionMode
            Get
                SelectionMode = mvarSelectionMode
            End Get
            Set(ByVal Value As CQEntitySelectionMode)
                mvarSelectionMode = Value
            End Set
        End Property

        ' Nonzero: OK does nothing until a record is ticked.
        Public Property bMustReturnSelection() As Integer
            Get
                bMustReturnSelection = mvarMustReturnSelection
            End Get
            Set(ByVal Value As Integer)
                mvarMustReturnSelection = Value
            End Set
        End Property

        ' Kept only: the dialog has no help.
        Public Property HelpFilePath() As String
            Get
                HelpFilePath = mvarHelpFilePath
            End Get
            Set(ByVal Value As String)
                mvarHelpFilePath = Value
            End Set
        End Property

        Public Property HelpID() As Integer
            Get
                HelpID = mvarHelpID
            End Get
            Set(ByVal Value As Integer)
                mvarHelpID = Value
            End Set
        End Property

        ' Lists the records of the record types of family FamilyName to tick; Cancelled (1) when the
        ' dialog is cancelled. QueryName is not used: every record of the family is listed.
        Public Function DisplayBrowser(ByVal Title As String, ByVal FamilyName As String, ByVal QueryName As String, _
            ByVal Session As Object) As CQEntityBrowserResponse
            Dim db As CQDatabase = CType(ByNameProxy.Unwrap(Session), OAdSession).Database
            Dim records As New ArrayList
            For Each r As CQRecord In db.Records
                If db.RecordType(r.RecordType).Family = FamilyName Then records.Add(r)
            Next
            Dim dlg As New frmCQBrowser(Title, records, mvarSelectionMode = CQEntitySelectionMode.SingleSelection, mvarMustReturnSelection <> 0)
            mvarSelected = New AssociatedEntities
            If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return CQEntityBrowserResponse.Cancelled
            For Each i As Integer In dlg.lstRecords.CheckedIndices
                mvarSelected.Add(New AssociatedEntity(records(i).RecordType, records(i).Id))
            Next
            Return CQEntityBrowserResponse.Accepted
        End Function

        Public Function GetSelectedEntities() As AssociatedEntities
            Return mvarSelected
        End Function
    End Class

    ' A record chosen in the browser: its record type and display name.
    Public Class AssociatedEntity
        Private mvarEntityDefName As String
        Private mvarDisplayName As String

        Public Sub New(ByVal EntityDefName As String, ByVal DisplayName As String)
            mvarEntityDefName = EntityDefName
            mvarDisplayName = DisplayName
        End Sub

        Public ReadOnly Property EntityDefName() As String
            Get
                EntityDefName = mvarEntityDefName
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String
            Get
                DisplayName = mvarDisplayName
            End Get
        End Property
    End Class

    ' The records chosen in the browser, Item counting from 0.
    Public Class AssociatedEntities
        Private mvarItems As New ArrayList

        Public ReadOnly Property Count() As Integer
            Get
                Count = mvarItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As AssociatedEntity
            Get
                Item = mvarItems(Index)
            End Get
        End Property

        Friend Sub Add(ByVal e As AssociatedEntity)
            mvarItems.Add(e)
        End Sub
    End Class

    ' The form for submitting a new record: values set before StartForm fill it in.
    Public Class CQForm
        Private mvarEntity As OAdEntity

        Friend Sub New(ByVal Session As OAdSession, ByVal EntityDefName As String)
            mvarEntity = ByNameProxy.Unwrap(Session.BuildEntity(EntityDefName))
        End Sub

        ' Returns "" when the value is taken, otherwise the reason it is refused.
        Public Function SetFieldValue(ByVal FieldName As String, ByVal Value As Object) As String
            Return mvarEntity.SetFieldValue(FieldName, Value)
        End Function

        ' Shows the form (always modally). Returns the new record's database id when it is
        ' submitted, 0 when cancelled.
        Public Function StartForm(ByVal Modal As Boolean) As Integer
            Dim dlg As New frmCQRecordForm(mvarEntity)
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then Return mvarEntity.DbId
            mvarEntity.Revert()
            Return 0
        End Function
    End Class

End Namespace
