<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz5Term
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents nmPaymentCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblQuestion1 As System.Windows.Forms.Label
    Friend WithEvents lblQuestion2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblQuestion1 = New System.Windows.Forms.Label
        Me.lblPrincipal = New System.Windows.Forms.Label
        Me.nmPaymentCount = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblQuestion2 = New System.Windows.Forms.Label
        Me.cmbFrequency = New System.Windows.Forms.ComboBox
        CType(Me.nmPaymentCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblQuestion1
        '
        Me.lblQuestion1.Location = New System.Drawing.Point(8, 67)
        Me.lblQuestion1.Name = "lblQuestion1"
        Me.lblQuestion1.Size = New System.Drawing.Size(426, 16)
        Me.lblQuestion1.TabIndex = 0
        Me.lblQuestion1.Text = "How many payments total will be made on this loan?"
        Me.lblQuestion1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(105, 88)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(143, 22)
        Me.lblPrincipal.TabIndex = 1
        Me.lblPrincipal.Text = "Number of &Payments:"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPaymentCount
        '
        Me.nmPaymentCount.Location = New System.Drawing.Point(253, 88)
        Me.nmPaymentCount.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmPaymentCount.Name = "nmPaymentCount"
        Me.nmPaymentCount.Size = New System.Drawing.Size(84, 22)
        Me.nmPaymentCount.TabIndex = 2
        Me.nmPaymentCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPaymentCount.ThousandsSeparator = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(82, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 22)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Arrival Fre&quency:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblQuestion2
        '
        Me.lblQuestion2.Location = New System.Drawing.Point(9, 171)
        Me.lblQuestion2.Name = "lblQuestion2"
        Me.lblQuestion2.Size = New System.Drawing.Size(426, 16)
        Me.lblQuestion2.TabIndex = 3
        Me.lblQuestion2.Text = "How often will payments arrive?"
        Me.lblQuestion2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbFrequency
        '
        Me.cmbFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFrequency.Location = New System.Drawing.Point(206, 192)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Size = New System.Drawing.Size(154, 22)
        Me.cmbFrequency.TabIndex = 5
        '
        'frmLoanWiz5Term
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.cmbFrequency)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblQuestion2)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.nmPaymentCount)
        Me.Controls.Add(Me.lblQuestion1)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.EnableNext = ButtonEnableStates.Disabled
        Me.Name = "frmLoanWiz5Term"
        Me.Title = "Payment Schedule"
        Me.Controls.SetChildIndex(Me.lblQuestion1, 0)
        Me.Controls.SetChildIndex(Me.nmPaymentCount, 0)
        Me.Controls.SetChildIndex(Me.lblPrincipal, 0)
        Me.Controls.SetChildIndex(Me.lblQuestion2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cmbFrequency, 0)
        CType(Me.nmPaymentCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
