''' <summary>
''' Modal prompt for one field changed on both sides. The caller reads which radio button is checked
''' after ShowDialog returns.
''' </summary>
Public Class frmConflictResolution

    ''' <summary>
    ''' FP must already have its TaskProxy and ProjectProxy set, since PopulateTextFields reads
    ''' through both.
    ''' </summary>
    Public Sub New(ByVal FP As FieldProxy)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mvarFieldProxy = FP

        ' Localize the form for the current locale
        I18N.InternationalizeForm(Me)

        ' Populate text fields
        PopulateTextFields()

        ' Set radio button default value (Skip)
        rbtnSkip.Checked = True

        ' Pending policy research remove "Help" button
        btnHelp.Hide()

    End Sub

    Private Sub PopulateTextFields()

        Dim strCustomFieldName As String

        strCustomFieldName = mvarFieldProxy.ProjectProxy.Project.Application.CustomFieldGetName(mvarFieldProxy.MSPFieldID)
        ' When Project returns no custom name for the field, the proxy's own field name is shown
        ' instead.
        If strCustomFieldName = "" Then
            strCustomFieldName = mvarFieldProxy.ProjectProxy.GetFieldName(mvarFieldProxy.MSPFieldID)
        End If

        Me.Text = I18N.ResString("strConflictResolution")

        lblExplanation.Text = I18N.ResStringFormatted("strConflictResolutionExplanation", mvarFieldProxy.TaskProxy.CQEntityID)

        lblCQ.Text = I18N.ResStringFormatted("strConflictResolutionCQField", mvarFieldProxy.CQFieldID)

        lblMSP.Text = I18N.ResStringFormatted("strConflictResolutionMSPField", strCustomFieldName)

        ' If we are dealing with a date field, then format the string prior to display.
        If mvarFieldProxy.DataType = VariantType.Date Then
            tbxCQValue.Text = Format(mvarFieldProxy.CQValue, "General Date")
            tbxMSPValue.Text = Format(mvarFieldProxy.MSPValue, "General Date")
        Else
            tbxCQValue.Text = mvarFieldProxy.CQValue
            tbxMSPValue.Text = mvarFieldProxy.MSPValue
        End If

        rbtnCQ.Text = I18N.ResString("strConflictResolutionCQTakesPrecedence")
        rbtnMSP.Text = I18N.ResString("strConflictResolutionMSPTakesPrecedence")
        rbtnSkip.Text = I18N.ResString("strConflictResolutionSkip")

        btnOK.Text = I18N.ResString("strOK")
        btnHelp.Text = I18N.ResString("strHelp")

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hiding rather than closing ends ShowDialog but leaves the radio buttons readable by the
        ' caller. With the control box off, this button is the only way to leave the dialog.
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")
    End Sub

    Private mvarFieldProxy As FieldProxy

End Class 'frmConflictResolution
