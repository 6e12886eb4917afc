<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThirdPartyWiz4ContactInfo
    Inherits Moneylender_Professional.frmThirdPartyWizTemplate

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
    Friend WithEvents LabeleMailAddress As System.Windows.Forms.Label
    Friend WithEvents txteMailAddress As System.Windows.Forms.TextBox
    Friend WithEvents LabelFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents LabelOtherPhone As System.Windows.Forms.Label
    Friend WithEvents txtOtherPhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelEveningPhone As System.Windows.Forms.Label
    Friend WithEvents txtEveningPhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelDayPhone As System.Windows.Forms.Label
    Friend WithEvents txtDayPhone As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabeleMailAddress = New System.Windows.Forms.Label
        Me.txteMailAddress = New System.Windows.Forms.TextBox
        Me.LabelFax = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.LabelOtherPhone = New System.Windows.Forms.Label
        Me.txtOtherPhone = New System.Windows.Forms.TextBox
        Me.LabelEveningPhone = New System.Windows.Forms.Label
        Me.txtEveningPhone = New System.Windows.Forms.TextBox
        Me.LabelDayPhone = New System.Windows.Forms.Label
        Me.txtDayPhone = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(68, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter phone and eMail contact information below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabeleMailAddress
        '
        Me.LabeleMailAddress.Location = New System.Drawing.Point(72, 230)
        Me.LabeleMailAddress.Name = "LabeleMailAddress"
        Me.LabeleMailAddress.Size = New System.Drawing.Size(104, 22)
        Me.LabeleMailAddress.TabIndex = 8
        Me.LabeleMailAddress.Text = "Email Address:"
        Me.LabeleMailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txteMailAddress
        '
        Me.txteMailAddress.Location = New System.Drawing.Point(181, 230)
        Me.txteMailAddress.MaxLength = 50
        Me.txteMailAddress.Name = "txteMailAddress"
        Me.txteMailAddress.Size = New System.Drawing.Size(184, 22)
        Me.txteMailAddress.TabIndex = 9
        Me.txteMailAddress.Text = ""
        '
        'LabelFax
        '
        Me.LabelFax.Location = New System.Drawing.Point(72, 198)
        Me.LabelFax.Name = "LabelFax"
        Me.LabelFax.Size = New System.Drawing.Size(104, 22)
        Me.LabelFax.TabIndex = 6
        Me.LabelFax.Text = "Fax:"
        Me.LabelFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(181, 198)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(148, 22)
        Me.txtFax.TabIndex = 7
        Me.txtFax.Text = ""
        '
        'LabelOtherPhone
        '
        Me.LabelOtherPhone.Location = New System.Drawing.Point(72, 166)
        Me.LabelOtherPhone.Name = "LabelOtherPhone"
        Me.LabelOtherPhone.Size = New System.Drawing.Size(104, 22)
        Me.LabelOtherPhone.TabIndex = 4
        Me.LabelOtherPhone.Text = "Other Phone:"
        Me.LabelOtherPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherPhone
        '
        Me.txtOtherPhone.Location = New System.Drawing.Point(181, 166)
        Me.txtOtherPhone.MaxLength = 50
        Me.txtOtherPhone.Name = "txtOtherPhone"
        Me.txtOtherPhone.Size = New System.Drawing.Size(148, 22)
        Me.txtOtherPhone.TabIndex = 5
        Me.txtOtherPhone.Text = ""
        '
        'LabelEveningPhone
        '
        Me.LabelEveningPhone.Location = New System.Drawing.Point(72, 134)
        Me.LabelEveningPhone.Name = "LabelEveningPhone"
        Me.LabelEveningPhone.Size = New System.Drawing.Size(104, 22)
        Me.LabelEveningPhone.TabIndex = 2
        Me.LabelEveningPhone.Text = "Evening Phone:"
        Me.LabelEveningPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEveningPhone
        '
        Me.txtEveningPhone.Location = New System.Drawing.Point(181, 134)
        Me.txtEveningPhone.MaxLength = 50
        Me.txtEveningPhone.Name = "txtEveningPhone"
        Me.txtEveningPhone.Size = New System.Drawing.Size(148, 22)
        Me.txtEveningPhone.TabIndex = 3
        Me.txtEveningPhone.Text = ""
        '
        'LabelDayPhone
        '
        Me.LabelDayPhone.Location = New System.Drawing.Point(72, 102)
        Me.LabelDayPhone.Name = "LabelDayPhone"
        Me.LabelDayPhone.Size = New System.Drawing.Size(104, 22)
        Me.LabelDayPhone.TabIndex = 0
        Me.LabelDayPhone.Text = "Day Phone:"
        Me.LabelDayPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDayPhone
        '
        Me.txtDayPhone.Location = New System.Drawing.Point(181, 102)
        Me.txtDayPhone.MaxLength = 50
        Me.txtDayPhone.Name = "txtDayPhone"
        Me.txtDayPhone.Size = New System.Drawing.Size(148, 22)
        Me.txtDayPhone.TabIndex = 1
        Me.txtDayPhone.Text = ""
        '
        'frmThirdPartyWiz4ContactInfo
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabeleMailAddress)
        Me.Controls.Add(Me.txteMailAddress)
        Me.Controls.Add(Me.LabelFax)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.LabelOtherPhone)
        Me.Controls.Add(Me.txtOtherPhone)
        Me.Controls.Add(Me.LabelEveningPhone)
        Me.Controls.Add(Me.txtEveningPhone)
        Me.Controls.Add(Me.LabelDayPhone)
        Me.Controls.Add(Me.txtDayPhone)
        Me.Name = "frmThirdPartyWiz4ContactInfo"
        Me.Text = "Third Party"
        Me.Title = "Contact Information"
        Me.Controls.SetChildIndex(Me.txtDayPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelDayPhone, 0)
        Me.Controls.SetChildIndex(Me.txtEveningPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelEveningPhone, 0)
        Me.Controls.SetChildIndex(Me.txtOtherPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelOtherPhone, 0)
        Me.Controls.SetChildIndex(Me.txtFax, 0)
        Me.Controls.SetChildIndex(Me.LabelFax, 0)
        Me.Controls.SetChildIndex(Me.txteMailAddress, 0)
        Me.Controls.SetChildIndex(Me.LabeleMailAddress, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
