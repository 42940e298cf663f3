Partial Public Class frmCreateMapping
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents rbtnCQ As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnMSP As System.Windows.Forms.RadioButton
    Friend WithEvents lbxMSPFields As System.Windows.Forms.ListBox
    Friend WithEvents lbxCQFields As System.Windows.Forms.ListBox
    Friend WithEvents rbtnAsk As System.Windows.Forms.RadioButton
    Friend WithEvents lblCQField As System.Windows.Forms.Label
    Friend WithEvents lblMSPField As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMSPField = New System.Windows.Forms.Label
        Me.lblCQField = New System.Windows.Forms.Label
        Me.rbtnCQ = New System.Windows.Forms.RadioButton
        Me.rbtnMSP = New System.Windows.Forms.RadioButton
        Me.rbtnAsk = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lbxCQFields = New System.Windows.Forms.ListBox
        Me.lbxMSPFields = New System.Windows.Forms.ListBox
        Me.lblDataType = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblMSPField
        '
        Me.lblMSPField.Location = New System.Drawing.Point(192, 8)
        Me.lblMSPField.Name = "lblMSPField"
        Me.lblMSPField.Size = New System.Drawing.Size(168, 16)
        Me.lblMSPField.TabIndex = 2
        Me.lblMSPField.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCQField
        '
        Me.lblCQField.Location = New System.Drawing.Point(8, 8)
        Me.lblCQField.Name = "lblCQField"
        Me.lblCQField.Size = New System.Drawing.Size(168, 16)
        Me.lblCQField.TabIndex = 3
        Me.lblCQField.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnCQ
        '
        Me.rbtnCQ.Location = New System.Drawing.Point(40, 248)
        Me.rbtnCQ.Name = "rbtnCQ"
        Me.rbtnCQ.Size = New System.Drawing.Size(288, 24)
        Me.rbtnCQ.TabIndex = 4
        '
        'rbtnMSP
        '
        Me.rbtnMSP.Location = New System.Drawing.Point(40, 272)
        Me.rbtnMSP.Name = "rbtnMSP"
        Me.rbtnMSP.Size = New System.Drawing.Size(288, 24)
        Me.rbtnMSP.TabIndex = 5
        '
        'rbtnAsk
        '
        Me.rbtnAsk.Location = New System.Drawing.Point(40, 296)
        Me.rbtnAsk.Name = "rbtnAsk"
        Me.rbtnAsk.Size = New System.Drawing.Size(288, 24)
        Me.rbtnAsk.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(32, 336)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 32)
        Me.btnOK.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(256, 336)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 32)
        Me.btnCancel.TabIndex = 8
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(144, 336)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(80, 32)
        Me.btnHelp.TabIndex = 9
        '
        'lbxCQFields
        '
        Me.lbxCQFields.Location = New System.Drawing.Point(8, 32)
        Me.lbxCQFields.Name = "lbxCQFields"
        Me.lbxCQFields.Size = New System.Drawing.Size(168, 173)
        Me.lbxCQFields.Sorted = True
        Me.lbxCQFields.TabIndex = 10
        '
        'lbxMSPFields
        '
        Me.lbxMSPFields.Location = New System.Drawing.Point(192, 32)
        Me.lbxMSPFields.Name = "lbxMSPFields"
        Me.lbxMSPFields.Size = New System.Drawing.Size(168, 173)
        Me.lbxMSPFields.Sorted = True
        Me.lbxMSPFields.TabIndex = 11
        '
        'lblDataType
        '
        Me.lblDataType.Location = New System.Drawing.Point(48, 216)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(272, 16)
        Me.lblDataType.TabIndex = 12
        Me.lblDataType.Text = "lblDataType"
        Me.lblDataType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCreateMapping
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(370, 375)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDataType, Me.lbxMSPFields, Me.lbxCQFields, Me.btnHelp, Me.btnCancel, Me.btnOK, Me.rbtnAsk, Me.rbtnMSP, Me.rbtnCQ, Me.lblCQField, Me.lblMSPField})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateMapping"
        Me.Text = "frmCreateMapping"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
