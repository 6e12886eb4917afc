Partial Class frmTemplateEditor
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nmHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nmWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents cmbPaperType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCopies As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbVoucherType As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nmTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmVert As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmHoriz As System.Windows.Forms.NumericUpDown

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTemplateEditor))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.nmHeight = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.nmWidth = New System.Windows.Forms.NumericUpDown
        Me.cmbPaperType = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCopies = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbVoucherType = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.nmTop = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.nmLeft = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.nmVert = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.nmHoriz = New System.Windows.Forms.NumericUpDown
        CType(Me.nmHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmHoriz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(381, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter / modify the details of this template below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 22)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Title:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(96, 30)
        Me.txtTitle.MaxLength = 50
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(186, 22)
        Me.txtTitle.TabIndex = 0
        Me.txtTitle.Text = "Title"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(96, 54)
        Me.txtDescription.MaxLength = 500
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(315, 22)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.Text = "Description"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(7, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 22)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(166, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(235, 15)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "(measurements in inches)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(289, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 22)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Height:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmHeight
        '
        Me.nmHeight.DecimalPlaces = 2
        Me.nmHeight.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmHeight.Location = New System.Drawing.Point(341, 103)
        Me.nmHeight.Name = "nmHeight"
        Me.nmHeight.Size = New System.Drawing.Size(70, 22)
        Me.nmHeight.TabIndex = 3
        Me.nmHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(160, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 22)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Width:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmWidth
        '
        Me.nmWidth.DecimalPlaces = 2
        Me.nmWidth.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmWidth.Location = New System.Drawing.Point(210, 103)
        Me.nmWidth.Name = "nmWidth"
        Me.nmWidth.Size = New System.Drawing.Size(70, 22)
        Me.nmWidth.TabIndex = 2
        Me.nmWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbPaperType
        '
        Me.cmbPaperType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperType.Items.AddRange(New Object() {"Letter - 8.5"" x 11""", "Legal - 8.5"" x 14""", "Use Template Size / Custom"})
        Me.cmbPaperType.Location = New System.Drawing.Point(133, 181)
        Me.cmbPaperType.Name = "cmbPaperType"
        Me.cmbPaperType.Size = New System.Drawing.Size(246, 22)
        Me.cmbPaperType.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(45, 181)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 22)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Printed On:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCopies
        '
        Me.lblCopies.Location = New System.Drawing.Point(106, 207)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(203, 15)
        Me.lblCopies.TabIndex = 24
        Me.lblCopies.Text = "Documents Per Sheet: 3"
        Me.lblCopies.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(132, 282)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(218, 282)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(64, 245)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 22)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Template focus:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbVoucherType
        '
        Me.cmbVoucherType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVoucherType.Location = New System.Drawing.Point(177, 245)
        Me.cmbVoucherType.Name = "cmbVoucherType"
        Me.cmbVoucherType.Size = New System.Drawing.Size(184, 22)
        Me.cmbVoucherType.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Template Size:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 129)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 15)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Offset on Page:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(289, 125)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 22)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Top:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmTop
        '
        Me.nmTop.DecimalPlaces = 2
        Me.nmTop.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmTop.Location = New System.Drawing.Point(341, 125)
        Me.nmTop.Name = "nmTop"
        Me.nmTop.Size = New System.Drawing.Size(70, 22)
        Me.nmTop.TabIndex = 5
        Me.nmTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(160, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 22)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Left:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmLeft
        '
        Me.nmLeft.DecimalPlaces = 2
        Me.nmLeft.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmLeft.Location = New System.Drawing.Point(210, 125)
        Me.nmLeft.Name = "nmLeft"
        Me.nmLeft.Size = New System.Drawing.Size(70, 22)
        Me.nmLeft.TabIndex = 4
        Me.nmLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 151)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(118, 15)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Spacing Between:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(283, 147)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 22)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Vertical:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmVert
        '
        Me.nmVert.DecimalPlaces = 2
        Me.nmVert.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmVert.Location = New System.Drawing.Point(341, 147)
        Me.nmVert.Name = "nmVert"
        Me.nmVert.Size = New System.Drawing.Size(70, 22)
        Me.nmVert.TabIndex = 7
        Me.nmVert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(135, 147)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 22)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Horizontal:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmHoriz
        '
        Me.nmHoriz.DecimalPlaces = 2
        Me.nmHoriz.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmHoriz.Location = New System.Drawing.Point(210, 147)
        Me.nmHoriz.Name = "nmHoriz"
        Me.nmHoriz.Size = New System.Drawing.Size(70, 22)
        Me.nmHoriz.TabIndex = 6
        Me.nmHoriz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmTemplateEditor
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(425, 315)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.nmVert)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.nmHoriz)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.nmTop)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.nmLeft)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbVoucherType)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblCopies)
        Me.Controls.Add(Me.cmbPaperType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nmHeight)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nmWidth)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTemplateEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Template Information"
        CType(Me.nmHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmHoriz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
