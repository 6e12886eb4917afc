Partial Class frmBwrWiz9Employer
    Inherits frmBwrWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelPostalCode As System.Windows.Forms.Label
    Friend WithEvents LabelCountry As System.Windows.Forms.Label
    Friend WithEvents LabelState As System.Windows.Forms.Label
    Friend WithEvents LabelMailingAddress As System.Windows.Forms.Label
    Friend WithEvents LabelCity As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOccupation As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerName As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerState As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerCity As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerStateCode As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployerCountryCode As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelPostalCode = New System.Windows.Forms.Label()
        Me.txtEmployerPostalCode = New System.Windows.Forms.TextBox()
        Me.LabelCountry = New System.Windows.Forms.Label()
        Me.txtEmployerCountry = New System.Windows.Forms.TextBox()
        Me.LabelState = New System.Windows.Forms.Label()
        Me.txtEmployerState = New System.Windows.Forms.TextBox()
        Me.txtEmployerAddress = New System.Windows.Forms.TextBox()
        Me.txtEmployerAddress2 = New System.Windows.Forms.TextBox()
        Me.LabelMailingAddress = New System.Windows.Forms.Label()
        Me.LabelCity = New System.Windows.Forms.Label()
        Me.txtEmployerCity = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmployerName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOccupation = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtEmployerStateCode = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEmployerCountryCode = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(46, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(350, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Please enter the borrower's employer information."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelPostalCode
        '
        Me.LabelPostalCode.Location = New System.Drawing.Point(38, 247)
        Me.LabelPostalCode.Name = "LabelPostalCode"
        Me.LabelPostalCode.Size = New System.Drawing.Size(90, 22)
        Me.LabelPostalCode.TabIndex = 26
        Me.LabelPostalCode.Text = "&Postal Code:"
        Me.LabelPostalCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerPostalCode
        '
        Me.txtEmployerPostalCode.Location = New System.Drawing.Point(133, 247)
        Me.txtEmployerPostalCode.MaxLength = 30
        Me.txtEmployerPostalCode.Name = "txtEmployerPostalCode"
        Me.txtEmployerPostalCode.Size = New System.Drawing.Size(119, 22)
        Me.txtEmployerPostalCode.TabIndex = 27
        Me.txtEmployerPostalCode.Text = ""
        '
        'LabelCountry
        '
        Me.LabelCountry.Location = New System.Drawing.Point(65, 222)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(63, 22)
        Me.LabelCountry.TabIndex = 22
        Me.LabelCountry.Text = "Co&untry:"
        Me.LabelCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerCountry
        '
        Me.txtEmployerCountry.Location = New System.Drawing.Point(133, 222)
        Me.txtEmployerCountry.MaxLength = 50
        Me.txtEmployerCountry.Name = "txtEmployerCountry"
        Me.txtEmployerCountry.Size = New System.Drawing.Size(143, 22)
        Me.txtEmployerCountry.TabIndex = 23
        Me.txtEmployerCountry.Text = ""
        '
        'LabelState
        '
        Me.LabelState.Location = New System.Drawing.Point(78, 197)
        Me.LabelState.Name = "LabelState"
        Me.LabelState.Size = New System.Drawing.Size(50, 22)
        Me.LabelState.TabIndex = 18
        Me.LabelState.Text = "S&tate:"
        Me.LabelState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerState
        '
        Me.txtEmployerState.Location = New System.Drawing.Point(133, 197)
        Me.txtEmployerState.MaxLength = 50
        Me.txtEmployerState.Name = "txtEmployerState"
        Me.txtEmployerState.Size = New System.Drawing.Size(118, 22)
        Me.txtEmployerState.TabIndex = 19
        Me.txtEmployerState.Text = ""
        '
        'txtEmployerAddress
        '
        Me.txtEmployerAddress.Location = New System.Drawing.Point(133, 122)
        Me.txtEmployerAddress.MaxLength = 80
        Me.txtEmployerAddress.Name = "txtEmployerAddress"
        Me.txtEmployerAddress.Size = New System.Drawing.Size(184, 22)
        Me.txtEmployerAddress.TabIndex = 13
        Me.txtEmployerAddress.Text = ""
        '
        'txtEmployerAddress2
        '
        Me.txtEmployerAddress2.Location = New System.Drawing.Point(133, 147)
        Me.txtEmployerAddress2.MaxLength = 50
        Me.txtEmployerAddress2.Name = "txtEmployerAddress2"
        Me.txtEmployerAddress2.Size = New System.Drawing.Size(92, 22)
        Me.txtEmployerAddress2.TabIndex = 15
        Me.txtEmployerAddress2.Text = ""
        '
        'LabelMailingAddress
        '
        Me.LabelMailingAddress.Location = New System.Drawing.Point(62, 122)
        Me.LabelMailingAddress.Name = "LabelMailingAddress"
        Me.LabelMailingAddress.Size = New System.Drawing.Size(66, 22)
        Me.LabelMailingAddress.TabIndex = 12
        Me.LabelMailingAddress.Text = "A&ddress:"
        Me.LabelMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCity
        '
        Me.LabelCity.Location = New System.Drawing.Point(82, 172)
        Me.LabelCity.Name = "LabelCity"
        Me.LabelCity.Size = New System.Drawing.Size(46, 22)
        Me.LabelCity.TabIndex = 16
        Me.LabelCity.Text = "&City:"
        Me.LabelCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerCity
        '
        Me.txtEmployerCity.Location = New System.Drawing.Point(133, 172)
        Me.txtEmployerCity.MaxLength = 80
        Me.txtEmployerCity.Name = "txtEmployerCity"
        Me.txtEmployerCity.Size = New System.Drawing.Size(143, 22)
        Me.txtEmployerCity.TabIndex = 17
        Me.txtEmployerCity.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(47, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 22)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "&Employer:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerName
        '
        Me.txtEmployerName.Location = New System.Drawing.Point(133, 97)
        Me.txtEmployerName.MaxLength = 30
        Me.txtEmployerName.Name = "txtEmployerName"
        Me.txtEmployerName.Size = New System.Drawing.Size(230, 22)
        Me.txtEmployerName.TabIndex = 11
        Me.txtEmployerName.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(61, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 22)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Address&2:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(47, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 22)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "&Occupation:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOccupation
        '
        Me.txtOccupation.Location = New System.Drawing.Point(133, 72)
        Me.txtOccupation.MaxLength = 18
        Me.txtOccupation.Name = "txtOccupation"
        Me.txtOccupation.Size = New System.Drawing.Size(154, 22)
        Me.txtOccupation.TabIndex = 9
        Me.txtOccupation.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(255, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 22)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Code:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerStateCode
        '
        Me.txtEmployerStateCode.Location = New System.Drawing.Point(309, 197)
        Me.txtEmployerStateCode.MaxLength = 2
        Me.txtEmployerStateCode.Name = "txtEmployerStateCode"
        Me.txtEmployerStateCode.Size = New System.Drawing.Size(30, 22)
        Me.txtEmployerStateCode.TabIndex = 21
        Me.txtEmployerStateCode.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(280, 222)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 22)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Code:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmployerCountryCode
        '
        Me.txtEmployerCountryCode.Location = New System.Drawing.Point(334, 222)
        Me.txtEmployerCountryCode.MaxLength = 2
        Me.txtEmployerCountryCode.Name = "txtEmployerCountryCode"
        Me.txtEmployerCountryCode.Size = New System.Drawing.Size(30, 22)
        Me.txtEmployerCountryCode.TabIndex = 25
        Me.txtEmployerCountryCode.Text = ""
        '
        'frmBwrWiz9Employer
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEmployerCountryCode)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtEmployerStateCode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtOccupation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtEmployerName)
        Me.Controls.Add(Me.LabelPostalCode)
        Me.Controls.Add(Me.txtEmployerPostalCode)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.txtEmployerCountry)
        Me.Controls.Add(Me.LabelState)
        Me.Controls.Add(Me.txtEmployerState)
        Me.Controls.Add(Me.txtEmployerAddress)
        Me.Controls.Add(Me.txtEmployerAddress2)
        Me.Controls.Add(Me.LabelMailingAddress)
        Me.Controls.Add(Me.LabelCity)
        Me.Controls.Add(Me.txtEmployerCity)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmBwrWiz9Employer"
        Me.Title = "Employer"
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerCity, 0)
        Me.Controls.SetChildIndex(Me.LabelCity, 0)
        Me.Controls.SetChildIndex(Me.LabelMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerAddress, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerState, 0)
        Me.Controls.SetChildIndex(Me.LabelState, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerCountry, 0)
        Me.Controls.SetChildIndex(Me.LabelCountry, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerPostalCode, 0)
        Me.Controls.SetChildIndex(Me.LabelPostalCode, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerName, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtOccupation, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerStateCode, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtEmployerCountryCode, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
