' Dialog for pairing one unmapped CQ field with a type-compatible, unmapped MSP task field and
' choosing which side takes precedence. The constructor fetches both mappable-field tables for the
' record type from the project proxy and lists the CQ fields. Selecting a CQ field filters the MSP
' list by type and updates the type label. OK converts the chosen MSP display name back to its
' numeric id, fills the public result fields and clears Cancelled before hiding. Callers should
' check Cancelled before reading CQField, MSPField, Master and DType.
Partial Public Class frmCreateMapping
    ''' <summary>
    ''' Starts True so that hiding the form any way other than through OK reports a cancellation.
    ''' </summary>
    Public Cancelled As Boolean = True
    Public CQField As String = ""
    Public MSPField As Integer = 0
    Public Master As Integer = enumPrecedence.AskUserPrecedence
    Public DType As Integer = DTYPE_STRING

    Private mvarProjectProxy As ProjectProxy
    ''' <summary>
    ''' Maps CQ field names to type codes; it serves both as the list source and as the type lookup.
    ''' </summary>
    Private mvarValidCQFields As Hashtable
    ''' <summary>
    ''' Maps integer MSP field ids to type codes.
    ''' </summary>
    Private mvarValidMSPFields As Hashtable
    Private mvarCQRecordType As String

    Public Sub New(ByVal proxy As ProjectProxy, ByVal CQRecordType As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        I18N.InternationalizeForm(Me)
        Me.btnHelp.Hide()
        PopulateTextFields()

        mvarProjectProxy = proxy
        mvarCQRecordType = CQRecordType
        mvarValidCQFields = mvarProjectProxy.FindMappableCQTaskFields(CQRecordType)
        mvarValidMSPFields = mvarProjectProxy.FindMappableMSPTaskFields(CQRecordType)
        ' The proxy and record type must be assigned before this call, because the list filtering
        ' queries both.
        PopulateCQFields()

        Me.rbtnCQ.Checked = True


    End Sub

    Private Sub PopulateTextFields()
        Me.rbtnAsk.Text = I18N.ResString("strPromptUser")
        Me.rbtnCQ.Text = I18N.ResString("strClearQuestTakesPrecedence")
        Me.rbtnMSP.Text = I18N.ResString("strMSPTakesPrecedence")
        Me.btnOK.Text = I18N.ResString("strOK")
        Me.btnCancel.Text = I18N.ResString("strCancel")
        Me.btnHelp.Text = I18N.ResString("strHelp")
        Me.lblCQField.Text = I18N.ResString("strCQFieldHeader")
        Me.lblMSPField.Text = I18N.ResString("strMSPFieldHeader")
        Me.lblDataType.Text = I18N.ResString("strCurrentDataType") & ": " & I18N.ResString("strDataTypeNA")
    End Sub

    Private Sub PopulateCQFields()
        Dim Name As String

        Me.lbxCQFields.Items.Clear()
        ' Fields that are already mapped are left out so that no CQ field can be mapped twice; the
        ' order follows the hashtable's keys.
        For Each Name In mvarValidCQFields.Keys
            If Not mvarProjectProxy.ClearQuestTaskFieldIsMapped(mvarCQRecordType, Name) Then
                Me.lbxCQFields.Items.Add(Name)
            End If
        Next Name
    End Sub

    ''' <summary>
    ''' Example: an integer CQ field lists the integer, percentage and special MSP fields, while a
    ''' date/time field lists only date/time MSP fields.
    ''' </summary>
    Private Sub PopulateMSPFields(ByVal dtype As Integer)
        Dim i As Integer
        Dim Name As String

        Me.lbxMSPFields.Items.Clear()
        For Each i In mvarValidMSPFields.Keys
            If Not mvarProjectProxy.ProjectTaskFieldIsMapped(mvarCQRecordType, i) Then
                ' A special MSP field accepts any tracker type except date/time, and a percentage
                ' field accepts an integer; other types must match exactly.
                If mvarValidMSPFields.Item(i) = dtype _
                 Or (mvarValidMSPFields.Item(i) = DTYPE_SPECIAL And dtype <> DTYPE_DATE_TIME) _
                 Or (mvarValidMSPFields.Item(i) = DTYPE_PERCENTAGE And dtype = DTYPE_INT) Then
                    ' The list holds display names, so btnOK_Click must convert the chosen name
                    ' back to an id.
                    Name = mvarProjectProxy.GetFieldName(i)
                    Me.lbxMSPFields.Items.Add(Name)
                End If
            End If
        Next i
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Cancelled = True
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cqf As String
        Dim mspf As Integer
        Dim mspfName As String
        Dim i As Integer

        If Me.lbxCQFields.SelectedItem Is Nothing _
         Or Me.lbxMSPFields.SelectedItem Is Nothing Then
            ' Both selections are required; otherwise the dialog beeps and stays open.
            Beep()
        Else
            cqf = CType(Me.lbxCQFields.SelectedItem, String)
            mspfName = CType(Me.lbxMSPFields.SelectedItem, String)

            ' Reverse lookup by display name. If two ids share a name, the first one in key order
            ' wins.
            For Each i In mvarValidMSPFields.Keys
                If mvarProjectProxy.GetFieldName(i) = mspfName Then
                    Exit For
                End If
            Next i

            mspf = i 'the only way to get there is to find a match!

            Me.CQField = cqf
            Me.MSPField = mspf
            ' Falls back to asking the user when neither precedence button is checked.
            Me.Master = enumPrecedence.AskUserPrecedence
            If Me.rbtnCQ.Checked Then Me.Master = enumPrecedence.CQPrecedence
            If Me.rbtnMSP.Checked Then Me.Master = enumPrecedence.MSPPrecedence

            ' A special tracker field is recorded as a string.
            If mvarValidCQFields.Item(Me.CQField) = DTYPE_SPECIAL Then
                Me.DType = DTYPE_STRING
            Else
                ' Example: an integer CQ field paired with a percentage MSP field gives DTYPE_INT
                ' here, which the next line turns into DTYPE_PERCENTAGE.
                Me.DType = mvarValidCQFields.Item(Me.CQField)
                ' A tracker integer field paired with an MSP percentage field is recorded as a
                ' percentage.
                If Me.DType = DTYPE_INT And mvarValidMSPFields.Item(Me.MSPField) = DTYPE_PERCENTAGE _
                 Then Me.DType = DTYPE_PERCENTAGE
            End If

            ' Set only after every result field is filled, so a caller that sees False gets a
            ' complete mapping.
            Me.Cancelled = False
            Me.Hide()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("Help!")
    End Sub

    Private Sub lbxCQFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxCQFields.SelectedIndexChanged
        Dim typeName As String
        Dim dtype As Integer

        ' The one type code both refreshes the MSP choices and sets the label. A percentage code
        ' is labelled as an integer.
        dtype = CType(mvarValidCQFields.Item(Me.lbxCQFields.SelectedItem), Integer)
        PopulateMSPFields(dtype)
        If dtype = DTYPE_INT Or dtype = DTYPE_PERCENTAGE Then
            typeName = I18N.ResString("strDataTypeInteger")
        ElseIf dtype = DTYPE_STRING Then
            typeName = I18N.ResString("strDataTypeString")
        ElseIf dtype = DTYPE_DATE_TIME Then
            typeName = I18N.ResString("strDataTypeDateTime")
        ElseIf dtype = DTYPE_SPECIAL Then
            typeName = I18N.ResString("strDataTypeSpecial")
        Else
            typeName = I18N.ResString("strDataTypeNA")
        End If
        Me.lblDataType.Text = I18N.ResString("strCurrentDataType") & ": " & typeName
    End Sub
End Class
