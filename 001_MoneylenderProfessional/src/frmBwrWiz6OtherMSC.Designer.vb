Partial Class frmBwrWiz6OtherMSC
    Inherits frmBwrWizTemplate

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelCCsecurity As System.Windows.Forms.Label
    Friend WithEvents LabelCCNumber As System.Windows.Forms.Label
    Friend WithEvents LabelCreditScore As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCCName As System.Windows.Forms.Label
    Friend WithEvents txtCCname As System.Windows.Forms.TextBox
    Friend WithEvents txtCCSecurity As System.Windows.Forms.TextBox
    Friend WithEvents txtCCNumber As System.Windows.Forms.TextBox
    Friend WithEvents LabelExpiration As System.Windows.Forms.Label
    Friend WithEvents txtExpiration As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nmCreditScore As System.Windows.Forms.NumericUpDown

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBwrWiz6OtherMSC))
        Me.LabelExpiration = New System.Windows.Forms.Label
        Me.txtExpiration = New System.Windows.Forms.TextBox
        Me.LabelCCsecurity = New System.Windows.Forms.Label
        Me.txtCCSecurity = New System.Windows.Forms.TextBox
        Me.LabelCCNumber = New System.Windows.Forms.Label
        Me.txtCCNumber = New System.Windows.Forms.TextBox
        Me.LabelCreditScore = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.LabelCCName = New System.Windows.Forms.Label
        Me.txtCCname = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.nmCreditScore = New System.Windows.Forms.NumericUpDown
        CType(Me.nmCreditScore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Name = "btnCancel"
        '
        'LabelExpiration
        '
        Me.LabelExpiration.Location = New System.Drawing.Point(95, 164)
        Me.LabelExpiration.Name = "LabelExpiration"
        Me.LabelExpiration.Size = New System.Drawing.Size(101, 22)
        Me.LabelExpiration.TabIndex = 4
        Me.LabelExpiration.Text = "Expiration:"
        Me.LabelExpiration.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtExpiration
        '
        Me.txtExpiration.Location = New System.Drawing.Point(200, 164)
        Me.txtExpiration.MaxLength = 6
        Me.txtExpiration.Name = "txtExpiration"
        Me.txtExpiration.Size = New System.Drawing.Size(64, 22)
        Me.txtExpiration.TabIndex = 5
        Me.txtExpiration.Text = "01/2005"
        '
        'LabelCCsecurity
        '
        Me.LabelCCsecurity.Location = New System.Drawing.Point(95, 198)
        Me.LabelCCsecurity.Name = "LabelCCsecurity"
        Me.LabelCCsecurity.Size = New System.Drawing.Size(101, 22)
        Me.LabelCCsecurity.TabIndex = 6
        Me.LabelCCsecurity.Text = "CVV Number:"
        Me.LabelCCsecurity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCCSecurity
        '
        Me.txtCCSecurity.Location = New System.Drawing.Point(200, 198)
        Me.txtCCSecurity.MaxLength = 4
        Me.txtCCSecurity.Name = "txtCCSecurity"
        Me.txtCCSecurity.Size = New System.Drawing.Size(41, 22)
        Me.txtCCSecurity.TabIndex = 7
        Me.txtCCSecurity.Text = "1234"
        '
        'LabelCCNumber
        '
        Me.LabelCCNumber.Location = New System.Drawing.Point(58, 130)
        Me.LabelCCNumber.Name = "LabelCCNumber"
        Me.LabelCCNumber.Size = New System.Drawing.Size(138, 22)
        Me.LabelCCNumber.TabIndex = 2
        Me.LabelCCNumber.Text = "Credit Card Number:"
        Me.LabelCCNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCCNumber
        '
        Me.txtCCNumber.Location = New System.Drawing.Point(200, 130)
        Me.txtCCNumber.MaxLength = 16
        Me.txtCCNumber.Name = "txtCCNumber"
        Me.txtCCNumber.Size = New System.Drawing.Size(163, 22)
        Me.txtCCNumber.TabIndex = 3
        Me.txtCCNumber.Text = "1234567890123456"
        '
        'LabelCreditScore
        '
        Me.LabelCreditScore.Location = New System.Drawing.Point(95, 96)
        Me.LabelCreditScore.Name = "LabelCreditScore"
        Me.LabelCreditScore.Size = New System.Drawing.Size(101, 22)
        Me.LabelCreditScore.TabIndex = 0
        Me.LabelCreditScore.Text = "Credit Score:"
        Me.LabelCreditScore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(250, 195)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(44, 29)
        Me.PictureBox3.TabIndex = 108
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(301, 195)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(44, 29)
        Me.PictureBox4.TabIndex = 109
        Me.PictureBox4.TabStop = False
        '
        'LabelCCName
        '
        Me.LabelCCName.Location = New System.Drawing.Point(83, 232)
        Me.LabelCCName.Name = "LabelCCName"
        Me.LabelCCName.Size = New System.Drawing.Size(112, 22)
        Me.LabelCCName.TabIndex = 8
        Me.LabelCCName.Text = "Name On Card:"
        Me.LabelCCName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCCname
        '
        Me.txtCCname.Location = New System.Drawing.Point(200, 232)
        Me.txtCCname.MaxLength = 50
        Me.txtCCname.Name = "txtCCname"
        Me.txtCCname.Size = New System.Drawing.Size(184, 22)
        Me.txtCCname.TabIndex = 9
        Me.txtCCname.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(68, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 42)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "If you would like to keep track of any payment or credit information please enter it here."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'nmCreditScore
        '
        Me.nmCreditScore.Location = New System.Drawing.Point(200, 96)
        Me.nmCreditScore.Maximum = New Decimal(New Integer() {850, 0, 0, 0})
        Me.nmCreditScore.Name = "nmCreditScore"
        Me.nmCreditScore.Size = New System.Drawing.Size(52, 22)
        Me.nmCreditScore.TabIndex = 1
        '
        'frmBwrWiz6OtherMSC
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.nmCreditScore)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelCCName)
        Me.Controls.Add(Me.txtCCname)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.LabelCreditScore)
        Me.Controls.Add(Me.LabelCCNumber)
        Me.Controls.Add(Me.txtCCNumber)
        Me.Controls.Add(Me.LabelCCsecurity)
        Me.Controls.Add(Me.txtCCSecurity)
        Me.Controls.Add(Me.LabelExpiration)
        Me.Controls.Add(Me.txtExpiration)
        Me.Name = "frmBwrWiz6OtherMSC"
        Me.Title = "Additional Information"
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.txtExpiration, 0)
        Me.Controls.SetChildIndex(Me.LabelExpiration, 0)
        Me.Controls.SetChildIndex(Me.txtCCSecurity, 0)
        Me.Controls.SetChildIndex(Me.LabelCCsecurity, 0)
        Me.Controls.SetChildIndex(Me.txtCCNumber, 0)
        Me.Controls.SetChildIndex(Me.LabelCCNumber, 0)
        Me.Controls.SetChildIndex(Me.LabelCreditScore, 0)
        Me.Controls.SetChildIndex(Me.PictureBox3, 0)
        Me.Controls.SetChildIndex(Me.PictureBox4, 0)
        Me.Controls.SetChildIndex(Me.txtCCname, 0)
        Me.Controls.SetChildIndex(Me.LabelCCName, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.nmCreditScore, 0)
        CType(Me.nmCreditScore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
