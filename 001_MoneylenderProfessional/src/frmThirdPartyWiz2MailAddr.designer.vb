Partial Class frmThirdPartyWiz2MailAddr
    Inherits frmThirdPartyWizTemplate

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelPostalCode As System.Windows.Forms.Label
    Friend WithEvents txtMailingPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents LabelCountry As System.Windows.Forms.Label
    Friend WithEvents txtMailingCountry As System.Windows.Forms.TextBox
    Friend WithEvents LabelState As System.Windows.Forms.Label
    Friend WithEvents txtMailingState As System.Windows.Forms.TextBox
    Friend WithEvents txtMailingAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtMailingAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailingAddress As System.Windows.Forms.Label
    Friend WithEvents txtMailingCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelPostalCode = New System.Windows.Forms.Label
        Me.txtMailingPostalCode = New System.Windows.Forms.TextBox
        Me.LabelCountry = New System.Windows.Forms.Label
        Me.txtMailingCountry = New System.Windows.Forms.TextBox
        Me.LabelState = New System.Windows.Forms.Label
        Me.txtMailingState = New System.Windows.Forms.TextBox
        Me.txtMailingAddress = New System.Windows.Forms.TextBox
        Me.txtMailingAddress2 = New System.Windows.Forms.TextBox
        Me.LabelMailingAddress = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.txtMailingCity = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelPostalCode
        '
        Me.LabelPostalCode.Location = New System.Drawing.Point(52, 217)
        Me.LabelPostalCode.Name = "LabelPostalCode"
        Me.LabelPostalCode.Size = New System.Drawing.Size(108, 22)
        Me.LabelPostalCode.TabIndex = 9
        Me.LabelPostalCode.Text = "Postal C&ode:"
        Me.LabelPostalCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingPostalCode
        '
        Me.txtMailingPostalCode.Location = New System.Drawing.Point(160, 216)
        Me.txtMailingPostalCode.MaxLength = 30
        Me.txtMailingPostalCode.Name = "txtMailingPostalCode"
        Me.txtMailingPostalCode.Size = New System.Drawing.Size(99, 22)
        Me.txtMailingPostalCode.TabIndex = 10
        Me.txtMailingPostalCode.Text = ""
        '
        'LabelCountry
        '
        Me.LabelCountry.Location = New System.Drawing.Point(52, 188)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(108, 22)
        Me.LabelCountry.TabIndex = 7
        Me.LabelCountry.Text = "Co&untry:"
        Me.LabelCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingCountry
        '
        Me.txtMailingCountry.Location = New System.Drawing.Point(160, 187)
        Me.txtMailingCountry.MaxLength = 50
        Me.txtMailingCountry.Name = "txtMailingCountry"
        Me.txtMailingCountry.Size = New System.Drawing.Size(165, 22)
        Me.txtMailingCountry.TabIndex = 8
        Me.txtMailingCountry.Text = ""
        '
        'LabelState
        '
        Me.LabelState.Location = New System.Drawing.Point(52, 159)
        Me.LabelState.Name = "LabelState"
        Me.LabelState.Size = New System.Drawing.Size(108, 22)
        Me.LabelState.TabIndex = 5
        Me.LabelState.Text = "St&ate:"
        Me.LabelState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingState
        '
        Me.txtMailingState.Location = New System.Drawing.Point(160, 158)
        Me.txtMailingState.MaxLength = 50
        Me.txtMailingState.Name = "txtMailingState"
        Me.txtMailingState.Size = New System.Drawing.Size(165, 22)
        Me.txtMailingState.TabIndex = 6
        Me.txtMailingState.Text = ""
        '
        'txtMailingAddress
        '
        Me.txtMailingAddress.Location = New System.Drawing.Point(160, 78)
        Me.txtMailingAddress.MaxLength = 80
        Me.txtMailingAddress.Name = "txtMailingAddress"
        Me.txtMailingAddress.Size = New System.Drawing.Size(230, 22)
        Me.txtMailingAddress.TabIndex = 1
        Me.txtMailingAddress.Text = ""
        '
        'txtMailingAddress2
        '
        Me.txtMailingAddress2.Location = New System.Drawing.Point(160, 101)
        Me.txtMailingAddress2.MaxLength = 50
        Me.txtMailingAddress2.Name = "txtMailingAddress2"
        Me.txtMailingAddress2.Size = New System.Drawing.Size(114, 22)
        Me.txtMailingAddress2.TabIndex = 2
        Me.txtMailingAddress2.Text = ""
        '
        'LabelMailingAddress
        '
        Me.LabelMailingAddress.Location = New System.Drawing.Point(52, 78)
        Me.LabelMailingAddress.Name = "LabelMailingAddress"
        Me.LabelMailingAddress.Size = New System.Drawing.Size(108, 22)
        Me.LabelMailingAddress.TabIndex = 0
        Me.LabelMailingAddress.Text = "Mailing A&ddress:"
        Me.LabelMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(52, 130)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(108, 22)
        Me.lblCity.TabIndex = 3
        Me.lblCity.Text = "C&ity:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMailingCity
        '
        Me.txtMailingCity.Location = New System.Drawing.Point(160, 130)
        Me.txtMailingCity.MaxLength = 80
        Me.txtMailingCity.Name = "txtMailingCity"
        Me.txtMailingCity.Size = New System.Drawing.Size(186, 22)
        Me.txtMailingCity.TabIndex = 4
        Me.txtMailingCity.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(2, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(439, 14)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = "Please enter information about this recipient of additional fees below.  "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmThirdPartyWiz2MailAddr
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelPostalCode)
        Me.Controls.Add(Me.txtMailingPostalCode)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.txtMailingCountry)
        Me.Controls.Add(Me.LabelState)
        Me.Controls.Add(Me.txtMailingState)
        Me.Controls.Add(Me.txtMailingAddress)
        Me.Controls.Add(Me.txtMailingAddress2)
        Me.Controls.Add(Me.LabelMailingAddress)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.txtMailingCity)
        Me.Name = "frmThirdPartyWiz2MailAddr"
        Me.Text = "Third Party"
        Me.Title = "Mailing Address"
        Me.Controls.SetChildIndex(Me.txtMailingCity, 0)
        Me.Controls.SetChildIndex(Me.lblCity, 0)
        Me.Controls.SetChildIndex(Me.LabelMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtMailingAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtMailingState, 0)
        Me.Controls.SetChildIndex(Me.LabelState, 0)
        Me.Controls.SetChildIndex(Me.txtMailingCountry, 0)
        Me.Controls.SetChildIndex(Me.LabelCountry, 0)
        Me.Controls.SetChildIndex(Me.txtMailingPostalCode, 0)
        Me.Controls.SetChildIndex(Me.LabelPostalCode, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
