Partial Class frmConflictResolution
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components Is Nothing Then
            Else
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.tbxCQValue = New System.Windows.Forms.TextBox()
        Me.tbxMSPValue = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.lblCQ = New System.Windows.Forms.Label()
        Me.lblMSP = New System.Windows.Forms.Label()
        Me.rbtnCQ = New System.Windows.Forms.RadioButton()
        Me.rbtnMSP = New System.Windows.Forms.RadioButton()
        Me.rbtnSkip = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'lblExplanation
        '
        Me.lblExplanation.Location = New System.Drawing.Point(16, 16)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(296, 64)
        Me.lblExplanation.TabIndex = 0
        '
        'tbxCQValue
        '
        Me.tbxCQValue.Location = New System.Drawing.Point(24, 120)
        Me.tbxCQValue.Name = "tbxCQValue"
        Me.tbxCQValue.ReadOnly = True
        Me.tbxCQValue.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.tbxCQValue.Size = New System.Drawing.Size(272, 20)
        Me.tbxCQValue.TabIndex = 3
        Me.tbxCQValue.Text = ""
        '
        'tbxMSPValue
        '
        Me.tbxMSPValue.Location = New System.Drawing.Point(24, 192)
        Me.tbxMSPValue.Name = "tbxMSPValue"
        Me.tbxMSPValue.ReadOnly = True
        Me.tbxMSPValue.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.tbxMSPValue.Size = New System.Drawing.Size(272, 20)
        Me.tbxMSPValue.TabIndex = 4
        Me.tbxMSPValue.Text = ""
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(208, 336)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 6
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(16, 336)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(96, 24)
        Me.btnHelp.TabIndex = 7
        '
        'lblCQ
        '
        Me.lblCQ.Location = New System.Drawing.Point(8, 96)
        Me.lblCQ.Name = "lblCQ"
        Me.lblCQ.Size = New System.Drawing.Size(192, 16)
        Me.lblCQ.TabIndex = 8
        '
        'lblMSP
        '
        Me.lblMSP.Location = New System.Drawing.Point(8, 168)
        Me.lblMSP.Name = "lblMSP"
        Me.lblMSP.Size = New System.Drawing.Size(192, 16)
        Me.lblMSP.TabIndex = 9
        '
        'rbtnCQ
        '
        Me.rbtnCQ.Location = New System.Drawing.Point(16, 240)
        Me.rbtnCQ.Name = "rbtnCQ"
        Me.rbtnCQ.Size = New System.Drawing.Size(296, 16)
        Me.rbtnCQ.TabIndex = 10
        '
        'rbtnMSP
        '
        Me.rbtnMSP.Location = New System.Drawing.Point(16, 272)
        Me.rbtnMSP.Name = "rbtnMSP"
        Me.rbtnMSP.Size = New System.Drawing.Size(296, 16)
        Me.rbtnMSP.TabIndex = 11
        '
        'rbtnSkip
        '
        Me.rbtnSkip.Location = New System.Drawing.Point(16, 304)
        Me.rbtnSkip.Name = "rbtnSkip"
        Me.rbtnSkip.Size = New System.Drawing.Size(296, 16)
        Me.rbtnSkip.TabIndex = 12
        '
        'frmConflictResolution
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 375)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbtnSkip, Me.rbtnMSP, Me.rbtnCQ, Me.lblMSP, Me.lblCQ, Me.btnHelp, Me.btnOK, Me.tbxMSPValue, Me.tbxCQValue, Me.lblExplanation})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConflictResolution"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rbtnMSP As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSkip As System.Windows.Forms.RadioButton
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents rbtnCQ As System.Windows.Forms.RadioButton
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents tbxCQValue As System.Windows.Forms.TextBox
    Friend WithEvents tbxMSPValue As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblMSP As System.Windows.Forms.Label
    Friend WithEvents lblCQ As System.Windows.Forms.Label

End Class
