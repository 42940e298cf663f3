Partial Class frmEditMapping
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblMSPField As System.Windows.Forms.Label
    Friend WithEvents lblCQField As System.Windows.Forms.Label
    Friend WithEvents rbtnAsk As System.Windows.Forms.RadioButton
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblMSP As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rbtnMSP As System.Windows.Forms.RadioButton
    Friend WithEvents lblCQ As System.Windows.Forms.Label
    Friend WithEvents rbtnCQ As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.rbtnAsk = New System.Windows.Forms.RadioButton
        Me.rbtnMSP = New System.Windows.Forms.RadioButton
        Me.rbtnCQ = New System.Windows.Forms.RadioButton
        Me.lblCQ = New System.Windows.Forms.Label
        Me.lblMSP = New System.Windows.Forms.Label
        Me.lblMSPField = New System.Windows.Forms.Label
        Me.lblCQField = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(112, 216)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 32)
        Me.btnHelp.TabIndex = 19
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(200, 216)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 32)
        Me.btnCancel.TabIndex = 18
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(16, 216)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 32)
        Me.btnOK.TabIndex = 17
        '
        'rbtnAsk
        '
        Me.rbtnAsk.Location = New System.Drawing.Point(16, 176)
        Me.rbtnAsk.Name = "rbtnAsk"
        Me.rbtnAsk.Size = New System.Drawing.Size(248, 24)
        Me.rbtnAsk.TabIndex = 16
        '
        'rbtnMSP
        '
        Me.rbtnMSP.Location = New System.Drawing.Point(16, 152)
        Me.rbtnMSP.Name = "rbtnMSP"
        Me.rbtnMSP.Size = New System.Drawing.Size(248, 24)
        Me.rbtnMSP.TabIndex = 15
        '
        'rbtnCQ
        '
        Me.rbtnCQ.Location = New System.Drawing.Point(16, 128)
        Me.rbtnCQ.Name = "rbtnCQ"
        Me.rbtnCQ.Size = New System.Drawing.Size(248, 24)
        Me.rbtnCQ.TabIndex = 14
        '
        'lblCQ
        '
        Me.lblCQ.Location = New System.Drawing.Point(8, 72)
        Me.lblCQ.Name = "lblCQ"
        Me.lblCQ.Size = New System.Drawing.Size(248, 16)
        Me.lblCQ.TabIndex = 13
        '
        'lblMSP
        '
        Me.lblMSP.Location = New System.Drawing.Point(8, 16)
        Me.lblMSP.Name = "lblMSP"
        Me.lblMSP.Size = New System.Drawing.Size(248, 16)
        Me.lblMSP.TabIndex = 12
        '
        'lblMSPField
        '
        Me.lblMSPField.Location = New System.Drawing.Point(24, 40)
        Me.lblMSPField.Name = "lblMSPField"
        Me.lblMSPField.Size = New System.Drawing.Size(232, 16)
        Me.lblMSPField.TabIndex = 20
        '
        'lblCQField
        '
        Me.lblCQField.Location = New System.Drawing.Point(24, 96)
        Me.lblCQField.Name = "lblCQField"
        Me.lblCQField.Size = New System.Drawing.Size(232, 16)
        Me.lblCQField.TabIndex = 21
        '
        'frmEditMapping
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(288, 255)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCQField, Me.lblMSPField, Me.btnHelp, Me.btnCancel, Me.btnOK, Me.rbtnAsk, Me.rbtnMSP, Me.rbtnCQ, Me.lblCQ, Me.lblMSP})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditMapping"
        Me.Text = "frmEditMapping"
        Me.ResumeLayout(False)

    End Sub

End Class
