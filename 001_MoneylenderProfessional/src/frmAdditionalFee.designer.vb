<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdditionalFee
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdditionalFee))
        Me.lblCustom1 = New System.Windows.Forms.Label()
        Me.txtCustom1 = New System.Windows.Forms.TextBox()
        Me.nmAmount = New System.Windows.Forms.NumericUpDown()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnExisting = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.txtThirdParty = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblCustom2 = New System.Windows.Forms.Label()
        Me.txtCustom2 = New System.Windows.Forms.TextBox()
        Me.lblCustom3 = New System.Windows.Forms.Label()
        Me.txtCustom3 = New System.Windows.Forms.TextBox()
        Me.lblCustom4 = New System.Windows.Forms.Label()
        Me.txtCustom4 = New System.Windows.Forms.TextBox()
        Me.txtLoan = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.calDate = New System.Windows.Forms.MonthCalendar()
        CType(Me.nmAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(21, 293)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom1.TabIndex = 117
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(142, 293)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(233, 20)
        Me.txtCustom1.TabIndex = 8
        Me.txtCustom1.Text = ""
        '
        'nmAmount
        '
        Me.nmAmount.DecimalPlaces = 2
        Me.nmAmount.Location = New System.Drawing.Point(263, 122)
        Me.nmAmount.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nmAmount.Name = "nmAmount"
        Me.nmAmount.Size = New System.Drawing.Size(110, 22)
        Me.nmAmount.TabIndex = 2
        Me.nmAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(252, 202)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(133, 22)
        Me.txtAccount.TabIndex = 4
        Me.txtAccount.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(239, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(158, 34)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Account number assigned by Third Party:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(315, 246)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(243, 246)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(64, 23)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(220, 32)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Apply Fee (payments are due on bolded dates):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExisting
        '
        Me.btnExisting.Location = New System.Drawing.Point(192, 55)
        Me.btnExisting.Name = "btnExisting"
        Me.btnExisting.Size = New System.Drawing.Size(89, 23)
        Me.btnExisting.TabIndex = 1
        Me.btnExisting.Text = "&Existing..."
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(104, 55)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "&New..."
        '
        'txtThirdParty
        '
        Me.txtThirdParty.Location = New System.Drawing.Point(128, 31)
        Me.txtThirdParty.Name = "txtThirdParty"
        Me.txtThirdParty.ReadOnly = True
        Me.txtThirdParty.Size = New System.Drawing.Size(221, 22)
        Me.txtThirdParty.TabIndex = 133
        Me.txtThirdParty.TabStop = False
        Me.txtThirdParty.Text = "Please choose..."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(48, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 22)
        Me.Label8.TabIndex = 131
        Me.Label8.Text = "Third Party:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCustom2
        '
        Me.lblCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom2.Location = New System.Drawing.Point(21, 314)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom2.TabIndex = 144
        Me.lblCustom2.Text = "Custom1:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom2
        '
        Me.txtCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom2.Location = New System.Drawing.Point(142, 314)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(233, 20)
        Me.txtCustom2.TabIndex = 9
        Me.txtCustom2.Text = ""
        '
        'lblCustom3
        '
        Me.lblCustom3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom3.Location = New System.Drawing.Point(21, 335)
        Me.lblCustom3.Name = "lblCustom3"
        Me.lblCustom3.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom3.TabIndex = 146
        Me.lblCustom3.Text = "Custom1:"
        Me.lblCustom3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom3
        '
        Me.txtCustom3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom3.Location = New System.Drawing.Point(142, 335)
        Me.txtCustom3.MaxLength = 50
        Me.txtCustom3.Name = "txtCustom3"
        Me.txtCustom3.Size = New System.Drawing.Size(233, 20)
        Me.txtCustom3.TabIndex = 10
        Me.txtCustom3.Text = ""
        '
        'lblCustom4
        '
        Me.lblCustom4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom4.Location = New System.Drawing.Point(21, 356)
        Me.lblCustom4.Name = "lblCustom4"
        Me.lblCustom4.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom4.TabIndex = 148
        Me.lblCustom4.Text = "Custom1:"
        Me.lblCustom4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom4
        '
        Me.txtCustom4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom4.Location = New System.Drawing.Point(142, 356)
        Me.txtCustom4.MaxLength = 50
        Me.txtCustom4.Name = "txtCustom4"
        Me.txtCustom4.Size = New System.Drawing.Size(233, 20)
        Me.txtCustom4.TabIndex = 11
        Me.txtCustom4.Text = ""
        '
        'txtLoan
        '
        Me.txtLoan.Location = New System.Drawing.Point(128, 3)
        Me.txtLoan.Name = "txtLoan"
        Me.txtLoan.ReadOnly = True
        Me.txtLoan.Size = New System.Drawing.Size(221, 22)
        Me.txtLoan.TabIndex = 150
        Me.txtLoan.TabStop = False
        Me.txtLoan.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(56, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 22)
        Me.Label2.TabIndex = 149
        Me.Label2.Text = "Loan:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(243, 98)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(151, 22)
        Me.lblAmount.TabIndex = 151
        Me.lblAmount.Text = "Amount Charged ($):"
        Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'calDate
        '
        Me.calDate.BackColor = System.Drawing.Color.White
        Me.calDate.ForeColor = System.Drawing.Color.Black
        Me.calDate.Location = New System.Drawing.Point(7, 119)
        Me.calDate.MaxSelectionCount = 1
        Me.calDate.Name = "calDate"
        Me.calDate.ShowToday = False
        Me.calDate.TabIndex = 153
        Me.calDate.TitleBackColor = System.Drawing.Color.LightSteelBlue
        Me.calDate.TitleForeColor = System.Drawing.Color.Black
        Me.calDate.TrailingForeColor = System.Drawing.Color.Gray
        '
        'frmAdditionalFee
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(405, 387)
        Me.Controls.Add(Me.calDate)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.txtLoan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblCustom4)
        Me.Controls.Add(Me.txtCustom4)
        Me.Controls.Add(Me.lblCustom3)
        Me.Controls.Add(Me.txtCustom3)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.txtCustom2)
        Me.Controls.Add(Me.nmAmount)
        Me.Controls.Add(Me.txtAccount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnExisting)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.txtThirdParty)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.txtCustom1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdditionalFee"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Additional Fee"
        CType(Me.nmAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents nmAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnExisting As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtThirdParty As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom3 As System.Windows.Forms.Label
    Friend WithEvents txtCustom3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom4 As System.Windows.Forms.Label
    Friend WithEvents txtCustom4 As System.Windows.Forms.TextBox
    Friend WithEvents txtLoan As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents calDate As System.Windows.Forms.MonthCalendar
End Class
