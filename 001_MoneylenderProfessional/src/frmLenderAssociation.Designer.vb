<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLenderAssociation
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtBegins As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEnds As System.Windows.Forms.DateTimePicker
    Friend WithEvents nmPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnLender As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnRevert As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents lblLender As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nmPaid As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAuto As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLenderAssociation))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.lblLender = New System.Windows.Forms.Label()
        Me.btnLender = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtBegins = New System.Windows.Forms.DateTimePicker()
        Me.dtEnds = New System.Windows.Forms.DateTimePicker()
        Me.nmPercent = New System.Windows.Forms.NumericUpDown()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnRevert = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.nmPaid = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAuto = New System.Windows.Forms.CheckBox()
        CType(Me.nmPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Loan:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoan
        '
        Me.lblLoan.BackColor = System.Drawing.Color.LightGray
        Me.lblLoan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLoan.Location = New System.Drawing.Point(79, 9)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(295, 18)
        Me.lblLoan.TabIndex = 2
        Me.lblLoan.Text = "ACCOUNT_NUMBER - $55,878.63"
        '
        'lblLender
        '
        Me.lblLender.BackColor = System.Drawing.Color.LightGray
        Me.lblLender.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLender.Location = New System.Drawing.Point(79, 34)
        Me.lblLender.Name = "lblLender"
        Me.lblLender.Size = New System.Drawing.Size(295, 18)
        Me.lblLender.TabIndex = 3
        Me.lblLender.Text = "DranoVio Finance Inc."
        '
        'btnLender
        '
        Me.btnLender.Location = New System.Drawing.Point(9, 33)
        Me.btnLender.Name = "btnLender"
        Me.btnLender.Size = New System.Drawing.Size(68, 20)
        Me.btnLender.TabIndex = 4
        Me.btnLender.Text = "Lender:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(55, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(173, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Percent Interest in Loan:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(71, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 23)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Interest Begins:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(77, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 23)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Interest Ends:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtBegins
        '
        Me.dtBegins.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtBegins.Location = New System.Drawing.Point(198, 101)
        Me.dtBegins.Name = "dtBegins"
        Me.dtBegins.Size = New System.Drawing.Size(108, 22)
        Me.dtBegins.TabIndex = 8
        '
        'dtEnds
        '
        Me.dtEnds.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEnds.Location = New System.Drawing.Point(197, 133)
        Me.dtEnds.Name = "dtEnds"
        Me.dtEnds.Size = New System.Drawing.Size(108, 22)
        Me.dtEnds.TabIndex = 9
        '
        'nmPercent
        '
        Me.nmPercent.DecimalPlaces = 2
        Me.nmPercent.Location = New System.Drawing.Point(233, 71)
        Me.nmPercent.Name = "nmPercent"
        Me.nmPercent.Size = New System.Drawing.Size(72, 22)
        Me.nmPercent.TabIndex = 10
        Me.nmPercent.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(54, 197)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "Save"
        '
        'btnRevert
        '
        Me.btnRevert.Location = New System.Drawing.Point(153, 197)
        Me.btnRevert.Name = "btnRevert"
        Me.btnRevert.TabIndex = 12
        Me.btnRevert.Text = "Revert"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(252, 197)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'nmPaid
        '
        Me.nmPaid.DecimalPlaces = 2
        Me.nmPaid.Location = New System.Drawing.Point(146, 165)
        Me.nmPaid.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.nmPaid.Name = "nmPaid"
        Me.nmPaid.Size = New System.Drawing.Size(153, 22)
        Me.nmPaid.TabIndex = 15
        Me.nmPaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(67, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 23)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Price Paid:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAuto
        '
        Me.chkAuto.Location = New System.Drawing.Point(301, 165)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(58, 24)
        Me.chkAuto.TabIndex = 16
        Me.chkAuto.Text = "Auto"
        '
        'frmLenderAssociation2
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(381, 235)
        Me.Controls.Add(Me.chkAuto)
        Me.Controls.Add(Me.nmPaid)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRevert)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.nmPercent)
        Me.Controls.Add(Me.dtEnds)
        Me.Controls.Add(Me.dtBegins)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnLender)
        Me.Controls.Add(Me.lblLender)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLenderAssociation2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Associate Lender with Loan"
        CType(Me.nmPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmPaid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
