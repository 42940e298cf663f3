Partial Class frmConvertFileFormat
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents lblAvailable As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lstAvailable As System.Windows.Forms.ListBox
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.lblAvailable = New System.Windows.Forms.Label()
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.lstAvailable = New System.Windows.Forms.ListBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblExplanation
        '
        Me.lblExplanation.Location = New System.Drawing.Point(8, 8)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(280, 112)
        Me.lblExplanation.TabIndex = 16
        '
        'lblSelected
        '
        Me.lblSelected.Location = New System.Drawing.Point(152, 120)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(136, 16)
        Me.lblSelected.TabIndex = 15
        Me.lblSelected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvailable
        '
        Me.lblAvailable.Location = New System.Drawing.Point(8, 120)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(136, 16)
        Me.lblAvailable.TabIndex = 14
        Me.lblAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSelected
        '
        Me.lstSelected.Location = New System.Drawing.Point(152, 136)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.Size = New System.Drawing.Size(136, 147)
        Me.lstSelected.TabIndex = 13
        '
        'lstAvailable
        '
        Me.lstAvailable.Location = New System.Drawing.Point(8, 136)
        Me.lstAvailable.Name = "lstAvailable"
        Me.lstAvailable.Size = New System.Drawing.Size(136, 147)
        Me.lstAvailable.TabIndex = 12
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(296, 256)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(88, 24)
        Me.btnHelp.TabIndex = 11
        Me.btnHelp.Text = "Help"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(296, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(296, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'frmConvertFileFormat
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(390, 294)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblExplanation, Me.lblSelected, Me.lblAvailable, Me.lstSelected, Me.lstAvailable, Me.btnHelp, Me.btnCancel, Me.btnOK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConvertFileFormat"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
