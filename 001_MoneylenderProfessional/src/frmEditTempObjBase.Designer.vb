<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTempObjBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nmLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnRevert As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nmZOrder As System.Windows.Forms.NumericUpDown
    Friend WithEvents pbColor As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.nmLeft = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nmTop = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nmHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nmWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnRevert = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nmZOrder = New System.Windows.Forms.NumericUpDown()
        Me.pbColor = New System.Windows.Forms.PictureBox()
        CType(Me.nmLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmZOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(280, 295)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 99
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(362, 295)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "Cancel"
        '
        'nmLeft
        '
        Me.nmLeft.DecimalPlaces = 2
        Me.nmLeft.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmLeft.Location = New System.Drawing.Point(40, 20)
        Me.nmLeft.Name = "nmLeft"
        Me.nmLeft.Size = New System.Drawing.Size(70, 22)
        Me.nmLeft.TabIndex = 0
        Me.nmLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 22)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Left:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Position (Inches)"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 22)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Top:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmTop
        '
        Me.nmTop.DecimalPlaces = 2
        Me.nmTop.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmTop.Location = New System.Drawing.Point(40, 45)
        Me.nmTop.Name = "nmTop"
        Me.nmTop.Size = New System.Drawing.Size(70, 22)
        Me.nmTop.TabIndex = 1
        Me.nmTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(113, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 22)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Height:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmHeight
        '
        Me.nmHeight.DecimalPlaces = 2
        Me.nmHeight.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmHeight.Location = New System.Drawing.Point(168, 45)
        Me.nmHeight.Name = "nmHeight"
        Me.nmHeight.Size = New System.Drawing.Size(70, 22)
        Me.nmHeight.TabIndex = 3
        Me.nmHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(115, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 22)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Width:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmWidth
        '
        Me.nmWidth.DecimalPlaces = 2
        Me.nmWidth.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmWidth.Location = New System.Drawing.Point(168, 20)
        Me.nmWidth.Name = "nmWidth"
        Me.nmWidth.Size = New System.Drawing.Size(70, 22)
        Me.nmWidth.TabIndex = 2
        Me.nmWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(254, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Color:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRevert
        '
        Me.btnRevert.Location = New System.Drawing.Point(14, 295)
        Me.btnRevert.Name = "btnRevert"
        Me.btnRevert.TabIndex = 98
        Me.btnRevert.Text = "Revert"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(249, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 22)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Name:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(301, 20)
        Me.txtName.MaxLength = 25
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(140, 22)
        Me.txtName.TabIndex = 4
        Me.txtName.Text = "TextBox1"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(138, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 15)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Size (Inches)"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(287, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 15)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Name and Color"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(336, 45)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 22)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "ZOrder:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmZOrder
        '
        Me.nmZOrder.Location = New System.Drawing.Point(393, 45)
        Me.nmZOrder.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nmZOrder.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmZOrder.Name = "nmZOrder"
        Me.nmZOrder.Size = New System.Drawing.Size(49, 22)
        Me.nmZOrder.TabIndex = 6
        Me.nmZOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmZOrder.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'pbColor
        '
        Me.pbColor.BackColor = System.Drawing.Color.White
        Me.pbColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbColor.Location = New System.Drawing.Point(301, 47)
        Me.pbColor.Name = "pbColor"
        Me.pbColor.Size = New System.Drawing.Size(20, 20)
        Me.pbColor.TabIndex = 101
        Me.pbColor.TabStop = False
        '
        'frmEditTempObjBase
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(449, 324)
        Me.Controls.Add(Me.pbColor)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.nmZOrder)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnRevert)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nmHeight)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nmWidth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nmTop)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nmLeft)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditTempObjBase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Template Item"
        CType(Me.nmLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmZOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
