' Lists the users from the proxy's GetValidCQUsers that have no matching resource per
' MSPResourceExists, and records which one is picked for the given MSProject resource. The
' constructor fills the captions and the list from the proxy and resource it receives. Both
' buttons hide the form rather than close it, so the caller can still read Cancelled and CQUser
' afterward. Cancelled starts True, so closing the window any other way reads as a cancel.
Imports Microsoft.VisualBasic
Imports System
Imports MSProject

Public Class frmSelectUser
    Inherits System.Windows.Forms.Form

    Private mvarProjectProxy As ProjectProxy
    Private mvarMSPResource As MSProject.Resource
    Private mvarCancelled As Boolean = True
    Private mvarCQUser As String

    Public Sub New(ByVal proxy As ProjectProxy, ByVal resource As MSProject.Resource)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        I18N.InternationalizeForm(Me)

        mvarProjectProxy = proxy
        mvarMSPResource = resource

        PopulateTextFields()
        PopulateUserList()

        btnHelp.Hide()

    End Sub

    Public ReadOnly Property CQUser() As String
        Get
            Return mvarCQUser
        End Get
    End Property

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return mvarCancelled
        End Get
    End Property

    Private Function PopulateTextFields()

        Text = I18N.ResString("strSelectUser")
        lblExplanation.Text = I18N.ResStringFormatted("strSelectUserExplanation", mvarMSPResource.Name)
        btnMapUser.Text = I18N.ResString("strSelectUserMapUser")
        btnCancel.Text = I18N.ResString("strCancel")
        btnHelp.Text = I18N.ResString("strHelp")

    End Function

    Private Function PopulateUserList()

        Dim thisUser As String

        For Each thisUser In mvarProjectProxy.GetValidCQUsers()
            ' Skips users that already exist as resources, so only unmapped names are offered.
            If Not mvarProjectProxy.MSPResourceExists(thisUser) Then
                lbxUsers.Items.Add(thisUser)
            End If
        Next thisUser

    End Function

    Private Sub btnMapUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapUser.Click

        ' Beeps and keeps the form open when nothing is selected, leaving Cancelled unchanged.
        If lbxUsers.SelectedItem Is Nothing Then
            Beep()
        Else
            mvarCancelled = False
            mvarCQUser = CStr(lbxUsers.SelectedItem)
            Hide()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mvarCancelled = True
        Hide()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")

    End Sub
End Class
