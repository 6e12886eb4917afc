<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBwrWiz2MailAddr
    Inherits frmBwrWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelPostalCode As System.Windows.Forms.Label
    Friend WithEvents txtMailingPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents LabelCountry As System.Windows.Forms.Label
    Friend WithEvents txtMailingCountry As System.Windows.Forms.TextBox
    Friend WithEvents LabelState As System.Windows.Forms.Label
    Friend WithEvents txtMailingState As System.Windows.Forms.TextBox
    Friend WithEvents txtMailingAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtMailingAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailingAddress As System.Windows.Forms.Label
    Friend WithEvents LabelCity As System.Windows.Forms.Label
    Friend WithEvents txtMailingCity As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelPostalCode = New System.Windows.Forms.Label
        Me.txtMailingPostalCode = New System.Windows.Forms.TextBox
        Me.LabelCountry = New System.Windows.Forms.Label
        Me.txtMailingCountry = New System.Windows.Forms.TextBox
        Me.LabelState = New System.Windows.Forms.Label
        Me.txtMailingState = New System.Windows.Forms.TextBox
        Me.txtMailingAddress = New System.Windows.Forms.TextBox
        Me.txtMailingAddress2 = New System.Windows.Forms.TextBox
        Me.LabelMailingAddress = New System.Windows.Forms.Label
        Me.LabelCity = New System.Windows.Forms.Label
        Me.txtMailingCity = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(68, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 42)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "Please enter the address where the borrower receives mail below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelPostalCode
        '
        Me.LabelPostalCode.Location = New System.Drawing.Point(69, 238)
        Me.LabelPostalCode.Name = "LabelPostalCode"
        Me.LabelPostalCode.Size = New System.Drawing.Size(116, 22)
        Me.LabelPostalCode.TabIndex = 9
        Me.LabelPostalCode.Text = "Postal C&ode:"
        Me.LabelPostalCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingPostalCode
        '
        Me.txtMailingPostalCode.Location = New System.Drawing.Point(190, 237)
        Me.txtMailingPostalCode.MaxLength = 50
        Me.txtMailingPostalCode.Name = "txtMailingPostalCode"
        Me.txtMailingPostalCode.Size = New System.Drawing.Size(119, 22)
        Me.txtMailingPostalCode.TabIndex = 10
        Me.txtMailingPostalCode.Text = ""
        '
        'LabelCountry
        '
        Me.LabelCountry.Location = New System.Drawing.Point(69, 209)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(116, 22)
        Me.LabelCountry.TabIndex = 7
        Me.LabelCountry.Text = "Co&untry:"
        Me.LabelCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingCountry
        '
        Me.txtMailingCountry.Location = New System.Drawing.Point(190, 208)
        Me.txtMailingCountry.MaxLength = 50
        Me.txtMailingCountry.Name = "txtMailingCountry"
        Me.txtMailingCountry.Size = New System.Drawing.Size(143, 22)
        Me.txtMailingCountry.TabIndex = 8
        Me.txtMailingCountry.Text = ""
        '
        'LabelState
        '
        Me.LabelState.Location = New System.Drawing.Point(69, 180)
        Me.LabelState.Name = "LabelState"
        Me.LabelState.Size = New System.Drawing.Size(116, 22)
        Me.LabelState.TabIndex = 5
        Me.LabelState.Text = "S&tate:"
        Me.LabelState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingState
        '
        Me.txtMailingState.Location = New System.Drawing.Point(190, 179)
        Me.txtMailingState.MaxLength = 50
        Me.txtMailingState.Name = "txtMailingState"
        Me.txtMailingState.Size = New System.Drawing.Size(143, 22)
        Me.txtMailingState.TabIndex = 6
        Me.txtMailingState.Text = ""
        '
        'txtMailingAddress
        '
        Me.txtMailingAddress.Location = New System.Drawing.Point(190, 99)
        Me.txtMailingAddress.MaxLength = 80
        Me.txtMailingAddress.Name = "txtMailingAddress"
        Me.txtMailingAddress.Size = New System.Drawing.Size(184, 22)
        Me.txtMailingAddress.TabIndex = 1
        Me.txtMailingAddress.Text = ""
        '
        'txtMailingAddress2
        '
        Me.txtMailingAddress2.Location = New System.Drawing.Point(190, 122)
        Me.txtMailingAddress2.MaxLength = 50
        Me.txtMailingAddress2.Name = "txtMailingAddress2"
        Me.txtMailingAddress2.Size = New System.Drawing.Size(184, 22)
        Me.txtMailingAddress2.TabIndex = 2
        Me.txtMailingAddress2.Text = ""
        '
        'LabelMailingAddress
        '
        Me.LabelMailingAddress.Location = New System.Drawing.Point(69, 109)
        Me.LabelMailingAddress.Name = "LabelMailingAddress"
        Me.LabelMailingAddress.Size = New System.Drawing.Size(116, 22)
        Me.LabelMailingAddress.TabIndex = 0
        Me.LabelMailingAddress.Text = "Mailing A&ddress:"
        Me.LabelMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCity
        '
        Me.LabelCity.Location = New System.Drawing.Point(69, 151)
        Me.LabelCity.Name = "LabelCity"
        Me.LabelCity.Size = New System.Drawing.Size(116, 22)
        Me.LabelCity.TabIndex = 3
        Me.LabelCity.Text = "C&ity:"
        Me.LabelCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingCity
        '
        Me.txtMailingCity.Location = New System.Drawing.Point(190, 151)
        Me.txtMailingCity.MaxLength = 80
        Me.txtMailingCity.Name = "txtMailingCity"
        Me.txtMailingCity.Size = New System.Drawing.Size(143, 22)
        Me.txtMailingCity.TabIndex = 4
        Me.txtMailingCity.Text = ""
        '
        'frmBwrWiz2MailAddr
        '
        Me.AcceptButton = Moneylender_Professional.WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.LabelPostalCode)
        Me.Controls.Add(Me.txtMailingPostalCode)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.txtMailingCountry)
        Me.Controls.Add(Me.LabelState)
        Me.Controls.Add(Me.txtMailingState)
        Me.Controls.Add(Me.txtMailingAddress)
        Me.Controls.Add(Me.txtMailingAddress2)
        Me.Controls.Add(Me.LabelMailingAddress)
        Me.Controls.Add(Me.LabelCity)
        Me.Controls.Add(Me.txtMailingCity)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmBwrWiz2MailAddr"
        Me.Title = "Mailing Address"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtMailingCity, 0)
        Me.Controls.SetChildIndex(Me.LabelCity, 0)
        Me.Controls.SetChildIndex(Me.LabelMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtMailingAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtMailingState, 0)
        Me.Controls.SetChildIndex(Me.LabelState, 0)
        Me.Controls.SetChildIndex(Me.txtMailingCountry, 0)
        Me.Controls.SetChildIndex(Me.LabelCountry, 0)
        Me.Controls.SetChildIndex(Me.txtMailingPostalCode, 0)
        Me.Controls.SetChildIndex(Me.LabelPostalCode, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
