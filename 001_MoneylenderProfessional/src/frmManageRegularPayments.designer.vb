<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageRegularPayments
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

    Friend WithEvents lvRegPmts As System.Windows.Forms.ListView
    Friend WithEvents ilRegPmt As System.Windows.Forms.ImageList
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmManageRegularPayments))
        Me.lvRegPmts = New System.Windows.Forms.ListView()
        Me.ilRegPmt = New System.Windows.Forms.ImageList(Me.components)
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvRegPmts
        '
        Me.lvRegPmts.Location = New System.Drawing.Point(7, 58)
        Me.lvRegPmts.Name = "lvRegPmts"
        Me.lvRegPmts.Size = New System.Drawing.Size(398, 152)
        Me.lvRegPmts.SmallImageList = Me.ilRegPmt
        Me.lvRegPmts.TabIndex = 0
        Me.lvRegPmts.View = System.Windows.Forms.View.List
        '
        'ilRegPmt
        '
        Me.ilRegPmt.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilRegPmt.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilRegPmt.ImageStream = CType(resources.GetObject("ilRegPmt.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilRegPmt.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(13, 29)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.TabIndex = 1
        Me.btnNew.Text = "New"
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Location = New System.Drawing.Point(95, 29)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "Edit"
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(177, 29)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(324, 29)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        '
        'lblLoan
        '
        Me.lblLoan.Location = New System.Drawing.Point(42, 5)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(328, 19)
        Me.lblLoan.TabIndex = 5
        Me.lblLoan.Text = "Loan123456674569034869045\"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmManageRegularPayments
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(412, 218)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.lvRegPmts)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageRegularPayments"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Regular Payment"
        Me.ResumeLayout(False)

    End Sub

End Class
