<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLateFees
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

    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents txtLoan As System.Windows.Forms.TextBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents ilPayments As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLateFees))
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.txtLoan = New System.Windows.Forms.TextBox()
        Me.lvLateFees = New System.Windows.Forms.ListView()
        Me.ilPayments = New System.Windows.Forms.ImageList(Me.components)
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLoan
        '
        Me.lblLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoan.Location = New System.Drawing.Point(133, 5)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(41, 23)
        Me.lblLoan.TabIndex = 0
        Me.lblLoan.Text = "Loan:"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoan
        '
        Me.txtLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoan.Location = New System.Drawing.Point(176, 5)
        Me.txtLoan.Name = "txtLoan"
        Me.txtLoan.ReadOnly = True
        Me.txtLoan.Size = New System.Drawing.Size(200, 22)
        Me.txtLoan.TabIndex = 1
        Me.txtLoan.Text = "TextBox1"
        '
        'lvLateFees
        '
        Me.lvLateFees.Location = New System.Drawing.Point(8, 82)
        Me.lvLateFees.Name = "lvLateFees"
        Me.lvLateFees.Size = New System.Drawing.Size(398, 189)
        Me.lvLateFees.SmallImageList = Me.ilPayments
        Me.lvLateFees.TabIndex = 3
        Me.lvLateFees.View = System.Windows.Forms.View.List
        '
        'ilPayments
        '
        Me.ilPayments.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ilPayments.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilPayments.ImageStream = CType(resources.GetObject("ilPayments.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilPayments.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(417, 83)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(84, 23)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Text = "&New..."
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(417, 114)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(84, 23)
        Me.btnEdit.TabIndex = 5
        Me.btnEdit.Text = "&Edit..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(478, 31)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Below you can manage the Late Fee settings associated with this loan.  Click New " & _
    "to set a date when a new late fee will go into effect."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(417, 145)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(84, 23)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "&Delete"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(414, 248)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        '
        'frmLateFees
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(507, 283)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.lvLateFees)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.txtLoan)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLateFees"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Late Fee Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvLateFees As System.Windows.Forms.ListView

End Class
