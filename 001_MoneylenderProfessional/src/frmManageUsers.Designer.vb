<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageUsers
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
    Friend WithEvents ilUser As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmManageUsers))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.lv = New System.Windows.Forms.ListView()
        Me.ilUser = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(312, 187)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(312, 92)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(84, 23)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "&Delete"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(35, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(332, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please manage the users who access this portfolio."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(312, 61)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(84, 23)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit..."
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(312, 30)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(84, 23)
        Me.btnNew.TabIndex = 2
        Me.btnNew.Text = "&New..."
        '
        'lv
        '
        Me.lv.Location = New System.Drawing.Point(8, 28)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(300, 181)
        Me.lv.SmallImageList = Me.ilUser
        Me.lv.TabIndex = 1
        Me.lv.View = System.Windows.Forms.View.List
        '
        'ilUser
        '
        Me.ilUser.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ilUser.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilUser.ImageStream = CType(resources.GetObject("ilUser.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilUser.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmManageUsers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(403, 216)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.lv)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = New System.Drawing.Icon(Me.GetType(), "MLP.ico")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageUsers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Users"
        Me.ResumeLayout(False)

    End Sub
End Class
