''' <summary>
''' Dialog that lets the user decide how a named user (passed in as name) relates to the resources
''' of the project held by the given ProjectProxy. The user can map that user to an existing
''' resource, create a new resource, or create all resources. The caller shows the form and, once it
''' is hidden, reads the CreateNewResource, CreateAllResources, MapResource and ResourceToMap
''' properties to learn the choice. Every choice hides the form instead of closing it, so those
''' values stay readable afterwards. Cancel leaves all three flags False.
''' </summary>
Public Class frmSelectResource

    Public Sub New(ByVal proxy As ProjectProxy, ByVal name As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        I18N.InternationalizeForm(Me)

        'Add any initialization after the InitializeComponent() call

        mvarProjectProxy = proxy
        mvarCQUser = name

        I18N.InternationalizeForm(Me)

        ' Must run after mvarCQUser is set, because the explanation text is formatted with CQUser.
        PopulateTextFields()

        PopulateResourceList()

        btnHelp.Hide()

    End Sub

    Private mvarCQUser As String
    Private mvarCreateNewResource As Boolean = False
    Private mvarCreateAllResources As Boolean = False
    Private mvarMapResource As Boolean = False
    Private mvarProjectProxy As ProjectProxy
    Private mvarResourceToMap As MSProject.Resource

    Public ReadOnly Property CQUser() As String
        Get
            CQUser = mvarCQUser
        End Get
    End Property

    Public ReadOnly Property CreateNewResource() As Boolean
        Get
            CreateNewResource = mvarCreateNewResource
        End Get
    End Property

    Public ReadOnly Property CreateAllResources() As Boolean
        Get
            CreateAllResources = mvarCreateAllResources
        End Get
    End Property


    Public ReadOnly Property MapResource() As Boolean
        Get
            MapResource = mvarMapResource
        End Get
    End Property

    Public ReadOnly Property ResourceToMap() As MSProject.Resource
        Get
            ResourceToMap = mvarResourceToMap
        End Get
    End Property

    Private Sub PopulateTextFields()
        Me.Text = I18N.ResString("strSelectResource")
        lblExplanation.Text = I18N.ResStringFormatted("strSelectResourceExplanation", CQUser)
        btnMapResource.Text = I18N.ResString("strSelectResourceMapResource")
        btnCreateResource.Text = I18N.ResString("strSelectResourceCreateResource")
        btnCreateAllResources.Text = I18N.ResString("strSelectResourceCreateAllResources")
        btnCancel.Text = I18N.ResString("strCancel")
        btnHelp.Text = I18N.ResString("strHelp")
    End Sub

    Private Sub PopulateResourceList()
        Dim resource As MSProject.Resource
        For Each resource In mvarProjectProxy.Project.Resources
            ' Nothing entries in the project's Resources collection are skipped, so the list only
            ' shows real resources.
            If Not (resource Is Nothing) Then
                lbxResources.Items.Add(resource.Name)
            End If
        Next
    End Sub

    Private Sub btnMapResource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapResource.Click
        ' With no selection the form beeps and stays open, so MapResource stays False.
        If (lbxResources.SelectedItem Is Nothing) Then
            Beep()
        Else
            ' The resource is found again from its displayed name, since the list box holds only
            ' name strings.
            mvarResourceToMap = mvarProjectProxy.GetMatchingMSPResource(CType(lbxResources.SelectedItem, String))
            mvarMapResource = True
            Me.Hide()
        End If
    End Sub

    Private Sub btnCreateResource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateResource.Click
        mvarCreateNewResource = True
        Me.Hide()
    End Sub

    Private Sub btnCreateAllResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateAllResources.Click
        Dim result As MsgBoxResult
        result = MsgBox(I18N.ResString("strCreateAllResources"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, I18N.ResString("strAppName"))
        ' If the confirmation is cancelled, no flag is set and the dialog stays open.
        If result = MsgBoxResult.Ok Then
            mvarCreateAllResources = True
            Me.Hide()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No flag is set here, so the caller sees False for all three choices.
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")
    End Sub

    Private Sub lbxResources_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxResources.SelectedIndexChanged

    End Sub

End Class
