Partial Class frmLicenses
    Inherits frmWelcome

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.nmNew = New System.Windows.Forms.NumericUpDown()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.btnPurchase = New System.Windows.Forms.Button()
        Me.lnkPricing = New System.Windows.Forms.LinkLabel()
        Me.txtCurrent = New System.Windows.Forms.TextBox()
        CType(Me.nmNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCurrent
        '
        Me.lblCurrent.Location = New System.Drawing.Point(56, 131)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(176, 20)
        Me.lblCurrent.TabIndex = 104
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnActivate
        '
        Me.btnActivate.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnActivate.Enabled = False
        Me.btnActivate.Location = New System.Drawing.Point(312, 125)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(75, 32)
        Me.btnActivate.TabIndex = 1
        '
        'nmNew
        '
        Me.nmNew.Location = New System.Drawing.Point(232, 195)
        Me.nmNew.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nmNew.Name = "nmNew"
        Me.nmNew.Size = New System.Drawing.Size(72, 20)
        Me.nmNew.TabIndex = 2
        Me.nmNew.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblAdd
        '
        Me.lblAdd.Location = New System.Drawing.Point(56, 195)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(176, 20)
        Me.lblAdd.TabIndex = 108
        Me.lblAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPurchase
        '
        Me.btnPurchase.Location = New System.Drawing.Point(312, 189)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(75, 32)
        Me.btnPurchase.TabIndex = 3
        '
        'lnkPricing
        '
        Me.lnkPricing.Location = New System.Drawing.Point(208, 227)
        Me.lnkPricing.Name = "lnkPricing"
        Me.lnkPricing.Size = New System.Drawing.Size(72, 16)
        Me.lnkPricing.TabIndex = 111
        Me.lnkPricing.TabStop = True
        '
        'txtCurrent
        '
        Me.txtCurrent.Enabled = False
        Me.txtCurrent.Location = New System.Drawing.Point(232, 131)
        Me.txtCurrent.Name = "txtCurrent"
        Me.txtCurrent.ReadOnly = True
        Me.txtCurrent.Size = New System.Drawing.Size(72, 20)
        Me.txtCurrent.TabIndex = 112
        Me.txtCurrent.Text = "0"
        '
        'frmLicenses
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.txtCurrent)
        Me.Controls.Add(Me.lnkPricing)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.nmNew)
        Me.Controls.Add(Me.lblAdd)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.lblCurrent)
        Me.Name = "frmLicenses"
        Me.NextEnabled = False
        Me.Controls.SetChildIndex(Me.lblCurrent, 0)
        Me.Controls.SetChildIndex(Me.btnActivate, 0)
        Me.Controls.SetChildIndex(Me.lblAdd, 0)
        Me.Controls.SetChildIndex(Me.nmNew, 0)
        Me.Controls.SetChildIndex(Me.btnPurchase, 0)
        Me.Controls.SetChildIndex(Me.lnkPricing, 0)
        Me.Controls.SetChildIndex(Me.txtCurrent, 0)
        CType(Me.nmNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents lblAdd As System.Windows.Forms.Label
    Friend WithEvents btnPurchase As System.Windows.Forms.Button
    Friend WithEvents lnkPricing As System.Windows.Forms.LinkLabel
    Friend WithEvents nmNew As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtCurrent As System.Windows.Forms.TextBox
End Class
