<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageFees
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents txtLoan As System.Windows.Forms.TextBox
    Friend WithEvents il As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmManageFees))
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.lv = New System.Windows.Forms.ListView
        Me.lblLoan = New System.Windows.Forms.Label
        Me.txtLoan = New System.Windows.Forms.TextBox
        Me.il = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(414, 220)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 23)
        Me.btnClose.TabIndex = 136
        Me.btnClose.Text = "&Close"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(414, 125)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(84, 23)
        Me.btnDelete.TabIndex = 135
        Me.btnDelete.Text = "&Delete"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(478, 17)
        Me.Label1.TabIndex = 134
        Me.Label1.Text = "Below you can manage all fees associated with this loan."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(414, 94)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(84, 23)
        Me.btnEdit.TabIndex = 133
        Me.btnEdit.Text = "&Edit..."
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(414, 63)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(84, 23)
        Me.btnNew.TabIndex = 132
        Me.btnNew.Text = "&New..."
        '
        'lv
        '
        Me.lv.Location = New System.Drawing.Point(8, 61)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(398, 181)
        Me.lv.TabIndex = 131
        Me.lv.View = System.Windows.Forms.View.List
        '
        'lblLoan
        '
        Me.lblLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoan.Location = New System.Drawing.Point(133, 6)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(41, 23)
        Me.lblLoan.TabIndex = 130
        Me.lblLoan.Text = "Loan:"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoan
        '
        Me.txtLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoan.Location = New System.Drawing.Point(176, 6)
        Me.txtLoan.Name = "txtLoan"
        Me.txtLoan.ReadOnly = True
        Me.txtLoan.Size = New System.Drawing.Size(200, 22)
        Me.txtLoan.TabIndex = 129
        Me.txtLoan.Text = "TextBox1"
        '
        'il
        '
        Me.il.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.il.ImageSize = New System.Drawing.Size(16, 16)
        Me.il.ImageStream = CType(resources.GetObject("il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmManageFees
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(507, 249)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.txtLoan)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = New System.Drawing.Icon(GetType(frmMain), "MLP.ico")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageFees"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Associated Fees"
        Me.ResumeLayout(False)

    End Sub

End Class
