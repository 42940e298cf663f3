''' <summary>
''' Shows one field pairing between ClearQuest and MSP and lets the user choose which side takes
''' precedence. The constructor stores the two field names and the precedence value, checks the
''' matching radio button, then fills captions from I18N resources. OK and Cancel only set Cancelled
''' and hide the form, leaving the result for the caller to read.
''' </summary>
Public Class frmEditMapping

    ''' <summary>
    ''' Starts True, so closing the form any way other than OK reports a cancel.
    ''' </summary>
    Public Cancelled As Boolean = True
    Private mvarCQField As String
    Private mvarMSPField As String
    Private mvarPrecedence As Integer

    Public Sub New(ByVal cqfield As String, ByVal mspfield As String, ByVal master As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        mvarCQField = cqfield
        mvarMSPField = mspfield
        mvarPrecedence = master

        ' Any other value leaves no option checked.
        If mvarPrecedence = enumPrecedence.AskUserPrecedence Then
            rbtnAsk.Checked = True
        ElseIf mvarPrecedence = enumPrecedence.CQPrecedence Then
            rbtnCQ.Checked = True
        ElseIf mvarPrecedence = enumPrecedence.MSPPrecedence Then
            rbtnMSP.Checked = True
        End If

        PopulateTextFields()

        btnHelp.Hide()

    End Sub

    Private Sub PopulateTextFields()
        rbtnAsk.Text = I18N.ResString("strPromptUser")
        rbtnCQ.Text = I18N.ResString("strClearQuestTakesPrecedence")
        rbtnMSP.Text = I18N.ResString("strMSPTakesPrecedence")
        btnOK.Text = I18N.ResString("strOK")
        btnCancel.Text = I18N.ResString("strCancel")
        lblCQ.Text = I18N.ResString("strCQField")
        lblMSP.Text = I18N.ResString("strMSPField")
        ' The field names are shown as given, not looked up as resources.
        lblCQField.Text = mvarCQField
        lblMSPField.Text = mvarMSPField
        Me.Text = I18N.ResString("strEditMapping")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cancelled = False
        ' Hiding rather than closing keeps the form object alive, so Cancelled can still be read
        ' afterwards.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")
    End Sub
End Class
