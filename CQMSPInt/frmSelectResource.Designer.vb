Partial Class frmSelectResource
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
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lbxResources As System.Windows.Forms.ListBox
    Friend WithEvents btnMapResource As System.Windows.Forms.Button
    Friend WithEvents btnCreateAllResources As System.Windows.Forms.Button
    Friend WithEvents btnCreateResource As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbxResources = New System.Windows.Forms.ListBox
        Me.lblExplanation = New System.Windows.Forms.Label
        Me.btnMapResource = New System.Windows.Forms.Button
        Me.btnCreateResource = New System.Windows.Forms.Button
        Me.btnCreateAllResources = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbxResources
        '
        Me.lbxResources.Location = New System.Drawing.Point(8, 112)
        Me.lbxResources.Name = "lbxResources"
        Me.lbxResources.Size = New System.Drawing.Size(136, 147)
        Me.lbxResources.TabIndex = 0
        '
        'lblExplanation
        '
        Me.lblExplanation.Location = New System.Drawing.Point(8, 8)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(280, 96)
        Me.lblExplanation.TabIndex = 2
        '
        'btnMapResource
        '
        Me.btnMapResource.Location = New System.Drawing.Point(152, 112)
        Me.btnMapResource.Name = "btnMapResource"
        Me.btnMapResource.Size = New System.Drawing.Size(136, 24)
        Me.btnMapResource.TabIndex = 3
        '
        'btnCreateResource
        '
        Me.btnCreateResource.Location = New System.Drawing.Point(152, 144)
        Me.btnCreateResource.Name = "btnCreateResource"
        Me.btnCreateResource.Size = New System.Drawing.Size(136, 24)
        Me.btnCreateResource.TabIndex = 4
        '
        'btnCreateAllResources
        '
        Me.btnCreateAllResources.Location = New System.Drawing.Point(152, 176)
        Me.btnCreateAllResources.Name = "btnCreateAllResources"
        Me.btnCreateAllResources.Size = New System.Drawing.Size(136, 24)
        Me.btnCreateAllResources.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(152, 208)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(136, 24)
        Me.btnCancel.TabIndex = 6
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(152, 240)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(136, 24)
        Me.btnHelp.TabIndex = 7
        '
        'frmSelectResource
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 277)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnHelp, Me.btnCancel, Me.btnCreateAllResources, Me.btnCreateResource, Me.btnMapResource, Me.lblExplanation, Me.lbxResources})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectResource"
        Me.ResumeLayout(False)

    End Sub

End Class
