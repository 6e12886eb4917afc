<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThirdPartyWiz3PhysAddr
    Inherits Moneylender_Professional.frmThirdPartyWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCopyPhysical As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelPostalCode As System.Windows.Forms.Label
    Friend WithEvents txtPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents LabelCountry As System.Windows.Forms.Label
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents LabelState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailingAddress As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCopyPhysical = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelPostalCode = New System.Windows.Forms.Label
        Me.txtPostalCode = New System.Windows.Forms.TextBox
        Me.LabelCountry = New System.Windows.Forms.Label
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.LabelState = New System.Windows.Forms.Label
        Me.txtState = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.LabelMailingAddress = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btnCopyPhysical
        '
        Me.btnCopyPhysical.Location = New System.Drawing.Point(134, 61)
        Me.btnCopyPhysical.Name = "btnCopyPhysical"
        Me.btnCopyPhysical.Size = New System.Drawing.Size(175, 23)
        Me.btnCopyPhysical.TabIndex = 0
        Me.btnCopyPhysical.Text = "Copy &Mailing Address"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(2, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(439, 14)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Please enter information about this recipient of additional fees below.  "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPostalCode
        '
        Me.LabelPostalCode.Location = New System.Drawing.Point(52, 226)
        Me.LabelPostalCode.Name = "LabelPostalCode"
        Me.LabelPostalCode.Size = New System.Drawing.Size(108, 22)
        Me.LabelPostalCode.TabIndex = 10
        Me.LabelPostalCode.Text = "Postal C&ode:"
        Me.LabelPostalCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPostalCode
        '
        Me.txtPostalCode.Location = New System.Drawing.Point(160, 225)
        Me.txtPostalCode.MaxLength = 30
        Me.txtPostalCode.Name = "txtPostalCode"
        Me.txtPostalCode.Size = New System.Drawing.Size(99, 22)
        Me.txtPostalCode.TabIndex = 11
        Me.txtPostalCode.Text = ""
        '
        'LabelCountry
        '
        Me.LabelCountry.Location = New System.Drawing.Point(52, 197)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(108, 22)
        Me.LabelCountry.TabIndex = 8
        Me.LabelCountry.Text = "Co&untry:"
        Me.LabelCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(160, 196)
        Me.txtCountry.MaxLength = 50
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(165, 22)
        Me.txtCountry.TabIndex = 9
        Me.txtCountry.Text = ""
        '
        'LabelState
        '
        Me.LabelState.Location = New System.Drawing.Point(52, 168)
        Me.LabelState.Name = "LabelState"
        Me.LabelState.Size = New System.Drawing.Size(108, 22)
        Me.LabelState.TabIndex = 6
        Me.LabelState.Text = "St&ate:"
        Me.LabelState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(160, 167)
        Me.txtState.MaxLength = 50
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(165, 22)
        Me.txtState.TabIndex = 7
        Me.txtState.Text = ""
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(160, 87)
        Me.txtAddress.MaxLength = 80
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(230, 22)
        Me.txtAddress.TabIndex = 2
        Me.txtAddress.Text = ""
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(160, 110)
        Me.txtAddress2.MaxLength = 50
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(114, 22)
        Me.txtAddress2.TabIndex = 3
        Me.txtAddress2.Text = ""
        '
        'LabelMailingAddress
        '
        Me.LabelMailingAddress.Location = New System.Drawing.Point(52, 87)
        Me.LabelMailingAddress.Name = "LabelMailingAddress"
        Me.LabelMailingAddress.Size = New System.Drawing.Size(108, 22)
        Me.LabelMailingAddress.TabIndex = 1
        Me.LabelMailingAddress.Text = "Mailing A&ddress:"
        Me.LabelMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(52, 139)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(108, 22)
        Me.lblCity.TabIndex = 4
        Me.lblCity.Text = "C&ity:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(160, 139)
        Me.txtCity.MaxLength = 80
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(186, 22)
        Me.txtCity.TabIndex = 5
        Me.txtCity.Text = ""
        '
        'frmThirdPartyWiz3PhysAddr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.LabelPostalCode)
        Me.Controls.Add(Me.txtPostalCode)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.LabelState)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtAddress2)
        Me.Controls.Add(Me.LabelMailingAddress)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCopyPhysical)
        Me.Name = "frmThirdPartyWiz3PhysAddr"
        Me.Text = "Third Party"
        Me.Title = "Physical Address"
        Me.Controls.SetChildIndex(Me.btnCopyPhysical, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.lblCity, 0)
        Me.Controls.SetChildIndex(Me.LabelMailingAddress, 0)
        Me.Controls.SetChildIndex(Me.txtAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtState, 0)
        Me.Controls.SetChildIndex(Me.LabelState, 0)
        Me.Controls.SetChildIndex(Me.txtCountry, 0)
        Me.Controls.SetChildIndex(Me.LabelCountry, 0)
        Me.Controls.SetChildIndex(Me.txtPostalCode, 0)
        Me.Controls.SetChildIndex(Me.LabelPostalCode, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
