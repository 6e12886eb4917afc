<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBwr3PhysAddr
    Inherits frmBwrWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	Friend WithEvents LabelMailingAddress As System.Windows.Forms.Label
	Friend WithEvents LabelCity As System.Windows.Forms.Label
	Friend WithEvents txtPhysicalCity As System.Windows.Forms.TextBox
	Friend WithEvents txtPhysicalAddress2 As System.Windows.Forms.TextBox
	Friend WithEvents LabelState As System.Windows.Forms.Label
	Friend WithEvents txtPhysicalState As System.Windows.Forms.TextBox
	Friend WithEvents LabelCountry As System.Windows.Forms.Label
	Friend WithEvents txtPhysicalCountry As System.Windows.Forms.TextBox
	Friend WithEvents LabelPostalCode As System.Windows.Forms.Label
	Friend WithEvents txtPhysicalPostalCode As System.Windows.Forms.TextBox
	Friend WithEvents txtPhysicalAddress As System.Windows.Forms.TextBox
	Friend WithEvents btnCopyMailing As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelCity = New System.Windows.Forms.Label
        Me.txtPhysicalCity = New System.Windows.Forms.TextBox
        Me.txtPhysicalAddress = New System.Windows.Forms.TextBox
        Me.txtPhysicalAddress2 = New System.Windows.Forms.TextBox
        Me.LabelMailingAddress = New System.Windows.Forms.Label
        Me.LabelState = New System.Windows.Forms.Label
        Me.txtPhysicalState = New System.Windows.Forms.TextBox
        Me.LabelCountry = New System.Windows.Forms.Label
        Me.txtPhysicalCountry = New System.Windows.Forms.TextBox
        Me.LabelPostalCode = New System.Windows.Forms.Label
        Me.txtPhysicalPostalCode = New System.Windows.Forms.TextBox
        Me.btnCopyMailing = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelCity
        '
        Me.LabelCity.Location = New System.Drawing.Point(69, 151)
        Me.LabelCity.Name = "LabelCity"
        Me.LabelCity.Size = New System.Drawing.Size(116, 22)
        Me.LabelCity.TabIndex = 4
        Me.LabelCity.Text = "C&ity:"
        Me.LabelCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPhysicalCity
        '
        Me.txtPhysicalCity.Location = New System.Drawing.Point(190, 151)
        Me.txtPhysicalCity.MaxLength = 80
        Me.txtPhysicalCity.Name = "txtPhysicalCity"
        Me.txtPhysicalCity.Size = New System.Drawing.Size(143, 22)
        Me.txtPhysicalCity.TabIndex = 5
        Me.txtPhysicalCity.Text = ""
        '
        'txtPhysicalAddress
        '
        Me.txtPhysicalAddress.Location = New System.Drawing.Point(190, 99)
        Me.txtPhysicalAddress.MaxLength = 80
        Me.txtPhysicalAddress.Name = "txtPhysicalAddress"
        Me.txtPhysicalAddress.Size = New System.Drawing.Size(184, 22)
        Me.txtPhysicalAddress.TabIndex = 2
        Me.txtPhysicalAddress.Text = ""
        '
        'txtPhysicalAddress2
        '
        Me.txtPhysicalAddress2.Location = New System.Drawing.Point(190, 122)
        Me.txtPhysicalAddress2.MaxLength = 50
        Me.txtPhysicalAddress2.Name = "txtPhysicalAddress2"
        Me.txtPhysicalAddress2.Size = New System.Drawing.Size(184, 22)
        Me.txtPhysicalAddress2.TabIndex = 3
        Me.txtPhysicalAddress2.Text = ""
        '
        'LabelMailingAddress
        '
        Me.LabelMailingAddress.Location = New System.Drawing.Point(69, 109)
        Me.LabelMailingAddress.Name = "LabelMailingAddress"
        Me.LabelMailingAddress.Size = New System.Drawing.Size(116, 22)
        Me.LabelMailingAddress.TabIndex = 1
        Me.LabelMailingAddress.Text = "Physical A&ddress:"
        Me.LabelMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelState
        '
        Me.LabelState.Location = New System.Drawing.Point(69, 180)
        Me.LabelState.Name = "LabelState"
        Me.LabelState.Size = New System.Drawing.Size(116, 22)
        Me.LabelState.TabIndex = 6
        Me.LabelState.Text = "S&tate:"
        Me.LabelState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPhysicalState
        '
        Me.txtPhysicalState.Location = New System.Drawing.Point(190, 179)
        Me.txtPhysicalState.MaxLength = 50
        Me.txtPhysicalState.Name = "txtPhysicalState"
        Me.txtPhysicalState.Size = New System.Drawing.Size(143, 22)
        Me.txtPhysicalState.TabIndex = 7
        Me.txtPhysicalState.Text = ""
        '
        'LabelCountry
        '
        Me.LabelCountry.Location = New System.Drawing.Point(69, 209)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(116, 22)
        Me.LabelCountry.TabIndex = 8
        Me.LabelCountry.Text = "Co&untry:"
        Me.LabelCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPhysicalCountry
        '
        Me.txtPhysicalCountry.Location = New System.Drawing.Point(190, 208)
        Me.txtPhysicalCountry.MaxLength = 50
        Me.txtPhysicalCountry.Name = "txtPhysicalCountry"
        Me.txtPhysicalCountry.Size = New System.Drawing.Size(143, 22)
        Me.txtPhysicalCountry.TabIndex = 9
        Me.txtPhysicalCountry.Text = ""
        '
        'LabelPostalCode
        '
        Me.LabelPostalCode.Location = New System.Drawing.Point(69, 238)
        Me.LabelPostalCode.Name = "LabelPostalCode"
        Me.LabelPostalCode.Size = New System.Drawing.Size(116, 22)
        Me.LabelPostalCode.TabIndex = 10
        Me.LabelPostalCode.Text = "Postal C&ode:"
        Me.LabelPostalCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPhysicalPostalCode
        '
        Me.txtPhysicalPostalCode.Location = New System.Drawing.Point(190, 237)
        Me.txtPhysicalPostalCode.MaxLength = 50
        Me.txtPhysicalPostalCode.Name = "txtPhysicalPostalCode"
        Me.txtPhysicalPostalCode.Size = New System.Drawing.Size(119, 22)
        Me.txtPhysicalPostalCode.TabIndex = 11
        Me.txtPhysicalPostalCode.Text = ""
        '
        'btnCopyMailing
        '
        Me.btnCopyMailing.Location = New System.Drawing.Point(134, 69)
        Me.btnCopyMailing.Name = "btnCopyMailing"
        Me.btnCopyMailing.Size = New System.Drawing.Size(175, 23)
        Me.btnCopyMailing.TabIndex = 0
        Me.btnCopyMailing.Text = "Copy &Mailing Address"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(36, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(371, 33)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "Please enter the address where the borrower resides, you may also copy the mailin" & _
            "g address."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmBwr3PhysAddr
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCopyMailing)
        Me.Controls.Add(Me.LabelPostalCode)
        Me.Controls.Add(Me.txtPhysicalPostalCode)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.txtPhysicalCountry)
        Me.Controls.Add(Me.LabelState)
        Me.Controls.Add(Me.txtPhysicalState)
        Me.Controls.Add(Me.txtPhysicalAddress)
        Me.Controls.Add(Me.txtPhysicalAddress2)
        Me.Controls.Add(Me.LabelMailingAddress)
        Me.Controls.Add(Me.LabelCity)
        Me.Controls.Add(Me.txtPhysicalCity)
        Me.Name = "frmBwr3PhysAddr"
        Me.Title = "Physical Address"
        Me.Controls.SetChildIndex(Me.txtPhysicalCity, 0)
        Me.Controls.SetChildIndex(Me.LabelCity, 0)
        Me.Controls.SetChildIndex(Me.LabelMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtPhysicalAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtPhysicalAddress, 0)
        Me.Controls.SetChildIndex(Me.txtPhysicalState, 0)
        Me.Controls.SetChildIndex(Me.LabelState, 0)
        Me.Controls.SetChildIndex(Me.txtPhysicalCountry, 0)
        Me.Controls.SetChildIndex(Me.LabelCountry, 0)
        Me.Controls.SetChildIndex(Me.txtPhysicalPostalCode, 0)
        Me.Controls.SetChildIndex(Me.LabelPostalCode, 0)
        Me.Controls.SetChildIndex(Me.btnCopyMailing, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
