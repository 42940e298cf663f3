Partial Class frmFieldMapping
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

    Friend WithEvents lblCQRecordType As System.Windows.Forms.Label
    Friend WithEvents cbxCQRecordType As System.Windows.Forms.ComboBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Friend WithEvents btnClose2 As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents chkEnableParentChild As System.Windows.Forms.CheckBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents cbxParent As System.Windows.Forms.ComboBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lvMappings As System.Windows.Forms.ListView
    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lvMappings = New System.Windows.Forms.ListView
        Me.tabs = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblCQRecordType = New System.Windows.Forms.Label
        Me.cbxCQRecordType = New System.Windows.Forms.ComboBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblParent = New System.Windows.Forms.Label
        Me.btnClose2 = New System.Windows.Forms.Button
        Me.chkEnableParentChild = New System.Windows.Forms.CheckBox
        Me.cbxParent = New System.Windows.Forms.ComboBox
        Me.tabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(8, 440)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(72, 32)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "btnAdd"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(88, 440)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(72, 32)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "btnEdit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(168, 440)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelete.Size = New System.Drawing.Size(72, 32)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "btnDelete"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(400, 440)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 32)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "btnClose"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(320, 440)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 32)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "btnHelp"
        '
        'lvMappings
        '
        Me.lvMappings.FullRowSelect = True
        Me.lvMappings.GridLines = True
        Me.lvMappings.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvMappings.HideSelection = False
        Me.lvMappings.Location = New System.Drawing.Point(8, 56)
        Me.lvMappings.MultiSelect = False
        Me.lvMappings.Name = "lvMappings"
        Me.lvMappings.Size = New System.Drawing.Size(464, 376)
        Me.lvMappings.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvMappings.TabIndex = 5
        '
        'tabs
        '
        Me.tabs.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2})
        Me.tabs.Location = New System.Drawing.Point(4, 4)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(488, 504)
        Me.tabs.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCQRecordType, Me.cbxCQRecordType, Me.btnAdd, Me.btnDelete, Me.btnEdit, Me.lvMappings, Me.btnHelp, Me.btnClose})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(480, 478)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'lblCQRecordType
        '
        Me.lblCQRecordType.Location = New System.Drawing.Point(16, 24)
        Me.lblCQRecordType.Name = "lblCQRecordType"
        Me.lblCQRecordType.Size = New System.Drawing.Size(208, 16)
        Me.lblCQRecordType.TabIndex = 7
        Me.lblCQRecordType.Text = "lblCQRecordType"
        '
        'cbxCQRecordType
        '
        Me.cbxCQRecordType.Location = New System.Drawing.Point(224, 20)
        Me.cbxCQRecordType.Name = "cbxCQRecordType"
        Me.cbxCQRecordType.Size = New System.Drawing.Size(248, 21)
        Me.cbxCQRecordType.TabIndex = 6
        Me.cbxCQRecordType.Text = "cbxCQRecordType"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblParent, Me.btnClose2, Me.chkEnableParentChild, Me.cbxParent})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(480, 478)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'lblParent
        '
        Me.lblParent.Location = New System.Drawing.Point(48, 40)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(184, 16)
        Me.lblParent.TabIndex = 5
        Me.lblParent.Text = "lblParent"
        '
        'btnClose2
        '
        Me.btnClose2.Location = New System.Drawing.Point(400, 440)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Size = New System.Drawing.Size(72, 32)
        Me.btnClose2.TabIndex = 4
        Me.btnClose2.Text = "btnClose2"
        '
        'chkEnableParentChild
        '
        Me.chkEnableParentChild.Location = New System.Drawing.Point(48, 72)
        Me.chkEnableParentChild.Name = "chkEnableParentChild"
        Me.chkEnableParentChild.Size = New System.Drawing.Size(376, 24)
        Me.chkEnableParentChild.TabIndex = 2
        Me.chkEnableParentChild.Text = "chkEnableParentChild"
        '
        'cbxParent
        '
        Me.cbxParent.Location = New System.Drawing.Point(240, 40)
        Me.cbxParent.Name = "cbxParent"
        Me.cbxParent.Size = New System.Drawing.Size(184, 21)
        Me.cbxParent.TabIndex = 0
        '
        'frmFieldMapping
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(494, 510)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabs})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFieldMapping"
        Me.tabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
