<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageTemplates
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lvTemplates As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnEditInfo As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEditLayout As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Regular Statement", "8.50"" x 11.00""", "This is the general statement to send out before a given payment is due."}, -1)
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmManageTemplates))
        Me.lvTemplates = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEditInfo = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnEditLayout = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvTemplates
        '
        Me.lvTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2})
        Me.lvTemplates.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lvTemplates.FullRowSelect = True
        Me.lvTemplates.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTemplates.HideSelection = False
        Me.lvTemplates.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem3})
        Me.lvTemplates.Location = New System.Drawing.Point(6, 6)
        Me.lvTemplates.Name = "lvTemplates"
        Me.lvTemplates.Size = New System.Drawing.Size(355, 219)
        Me.lvTemplates.TabIndex = 0
        Me.lvTemplates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Title"
        Me.ColumnHeader1.Width = 128
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Size"
        Me.ColumnHeader3.Width = 95
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 458
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(367, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(171, 23)
        Me.btnNew.TabIndex = 1
        Me.btnNew.Text = "New Template..."
        '
        'btnEditInfo
        '
        Me.btnEditInfo.Location = New System.Drawing.Point(367, 31)
        Me.btnEditInfo.Name = "btnEditInfo"
        Me.btnEditInfo.Size = New System.Drawing.Size(171, 23)
        Me.btnEditInfo.TabIndex = 2
        Me.btnEditInfo.Text = "Edit Template Info..."
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(367, 106)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(171, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete Template"
        '
        'btnEditLayout
        '
        Me.btnEditLayout.Location = New System.Drawing.Point(367, 56)
        Me.btnEditLayout.Name = "btnEditLayout"
        Me.btnEditLayout.Size = New System.Drawing.Size(171, 23)
        Me.btnEditLayout.TabIndex = 4
        Me.btnEditLayout.Text = "Edit Template Layout..."
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(367, 142)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(171, 23)
        Me.btnImport.TabIndex = 5
        Me.btnImport.Text = "Import Templates..."
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(367, 167)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(171, 23)
        Me.btnExport.TabIndex = 6
        Me.btnExport.Text = "Export Selected..."
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(367, 203)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(171, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(367, 81)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(171, 23)
        Me.btnCopy.TabIndex = 8
        Me.btnCopy.Text = "Duplicate Template"
        '
        'frmManageTemplates
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(544, 231)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnEditLayout)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEditInfo)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.lvTemplates)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageTemplates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Templates"
        Me.ResumeLayout(False)

    End Sub

End Class
