Partial Class frmExternalTemplates
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmExternalTemplates))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Regular Statement", "8.50"" x 11.00""", "This is the general statement to send out before a given payment is due."}, -1)
        Me.lvTemplates = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnChangePortfolio = New System.Windows.Forms.Button
        Me.btnDefaults = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvTemplates
        '
        Me.lvTemplates.CheckBoxes = True
        Me.lvTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2})
        Me.lvTemplates.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lvTemplates.FullRowSelect = True
        Me.lvTemplates.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTemplates.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        Me.lvTemplates.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lvTemplates.Location = New System.Drawing.Point(6, 26)
        Me.lvTemplates.Name = "lvTemplates"
        Me.lvTemplates.Size = New System.Drawing.Size(430, 230)
        Me.lvTemplates.TabIndex = 1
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
        'btnImport
        '
        Me.btnImport.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnImport.Enabled = False
        Me.btnImport.Location = New System.Drawing.Point(279, 263)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.TabIndex = 2
        Me.btnImport.Text = "Import"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(357, 263)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(39, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(365, 21)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Please check the templates you wish to import."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChangePortfolio
        '
        Me.btnChangePortfolio.Location = New System.Drawing.Point(11, 263)
        Me.btnChangePortfolio.Name = "btnChangePortfolio"
        Me.btnChangePortfolio.Size = New System.Drawing.Size(131, 23)
        Me.btnChangePortfolio.TabIndex = 5
        Me.btnChangePortfolio.Text = "Change Source..."
        '
        'btnDefaults
        '
        Me.btnDefaults.Location = New System.Drawing.Point(145, 263)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(131, 23)
        Me.btnDefaults.TabIndex = 6
        Me.btnDefaults.Text = "Default Templates"
        '
        'frmExternalTemplates
        '
        Me.AcceptButton = Me.btnImport
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(443, 295)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.btnChangePortfolio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.lvTemplates)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExternalTemplates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Templates"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvTemplates As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnChangePortfolio As System.Windows.Forms.Button
    Friend WithEvents btnDefaults As System.Windows.Forms.Button
End Class
