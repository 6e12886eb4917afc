<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBwrWiz4ContactInfo
    Inherits Moneylender_Professional.frmBwrWizTemplate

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LabelDayPhone = New System.Windows.Forms.Label
        Me.txtDayPhone = New System.Windows.Forms.TextBox
        Me.LabelEveningPhone = New System.Windows.Forms.Label
        Me.txtEveningPhone = New System.Windows.Forms.TextBox
        Me.LabelOtherPhone = New System.Windows.Forms.Label
        Me.txtOtherPhone = New System.Windows.Forms.TextBox
        Me.LabelFax = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.LabeleMailAddress = New System.Windows.Forms.Label
        Me.txtEmailAddress = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelDayPhone
        '
        Me.LabelDayPhone.Location = New System.Drawing.Point(68, 94)
        Me.LabelDayPhone.Name = "LabelDayPhone"
        Me.LabelDayPhone.Size = New System.Drawing.Size(104, 22)
        Me.LabelDayPhone.TabIndex = 0
        Me.LabelDayPhone.Text = "Day Phone:"
        Me.LabelDayPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDayPhone
        '
        Me.txtDayPhone.Location = New System.Drawing.Point(177, 94)
        Me.txtDayPhone.MaxLength = 50
        Me.txtDayPhone.Name = "txtDayPhone"
        Me.txtDayPhone.Size = New System.Drawing.Size(148, 22)
        Me.txtDayPhone.TabIndex = 1
        Me.txtDayPhone.Text = "+1 (800) 800-8888"
        '
        'LabelEveningPhone
        '
        Me.LabelEveningPhone.Location = New System.Drawing.Point(68, 126)
        Me.LabelEveningPhone.Name = "LabelEveningPhone"
        Me.LabelEveningPhone.Size = New System.Drawing.Size(104, 22)
        Me.LabelEveningPhone.TabIndex = 2
        Me.LabelEveningPhone.Text = "Evening Phone:"
        Me.LabelEveningPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEveningPhone
        '
        Me.txtEveningPhone.Location = New System.Drawing.Point(177, 126)
        Me.txtEveningPhone.MaxLength = 50
        Me.txtEveningPhone.Name = "txtEveningPhone"
        Me.txtEveningPhone.Size = New System.Drawing.Size(148, 22)
        Me.txtEveningPhone.TabIndex = 3
        Me.txtEveningPhone.Text = ""
        '
        'LabelOtherPhone
        '
        Me.LabelOtherPhone.Location = New System.Drawing.Point(68, 158)
        Me.LabelOtherPhone.Name = "LabelOtherPhone"
        Me.LabelOtherPhone.Size = New System.Drawing.Size(104, 22)
        Me.LabelOtherPhone.TabIndex = 4
        Me.LabelOtherPhone.Text = "Other Phone:"
        Me.LabelOtherPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherPhone
        '
        Me.txtOtherPhone.Location = New System.Drawing.Point(177, 158)
        Me.txtOtherPhone.MaxLength = 50
        Me.txtOtherPhone.Name = "txtOtherPhone"
        Me.txtOtherPhone.Size = New System.Drawing.Size(148, 22)
        Me.txtOtherPhone.TabIndex = 5
        Me.txtOtherPhone.Text = ""
        '
        'LabelFax
        '
        Me.LabelFax.Location = New System.Drawing.Point(68, 190)
        Me.LabelFax.Name = "LabelFax"
        Me.LabelFax.Size = New System.Drawing.Size(104, 22)
        Me.LabelFax.TabIndex = 6
        Me.LabelFax.Text = "Fax:"
        Me.LabelFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(177, 190)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(148, 22)
        Me.txtFax.TabIndex = 7
        Me.txtFax.Text = ""
        '
        'LabeleMailAddress
        '
        Me.LabeleMailAddress.Location = New System.Drawing.Point(68, 222)
        Me.LabeleMailAddress.Name = "LabeleMailAddress"
        Me.LabeleMailAddress.Size = New System.Drawing.Size(104, 22)
        Me.LabeleMailAddress.TabIndex = 8
        Me.LabeleMailAddress.Text = "Email Address:"
        Me.LabeleMailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Location = New System.Drawing.Point(177, 222)
        Me.txtEmailAddress.MaxLength = 50
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(184, 22)
        Me.txtEmailAddress.TabIndex = 9
        Me.txtEmailAddress.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(68, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 42)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Please enter phone and eMail contact information below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmBwrWiz4ContactInfo
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabeleMailAddress)
        Me.Controls.Add(Me.txtEmailAddress)
        Me.Controls.Add(Me.LabelFax)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.LabelOtherPhone)
        Me.Controls.Add(Me.txtOtherPhone)
        Me.Controls.Add(Me.LabelEveningPhone)
        Me.Controls.Add(Me.txtEveningPhone)
        Me.Controls.Add(Me.LabelDayPhone)
        Me.Controls.Add(Me.txtDayPhone)
        Me.Name = "frmBwrWiz4ContactInfo"
        Me.Title = "Contact Information"
        Me.Controls.SetChildIndex(Me.txtDayPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelDayPhone, 0)
        Me.Controls.SetChildIndex(Me.txtEveningPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelEveningPhone, 0)
        Me.Controls.SetChildIndex(Me.txtOtherPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelOtherPhone, 0)
        Me.Controls.SetChildIndex(Me.txtFax, 0)
        Me.Controls.SetChildIndex(Me.LabelFax, 0)
        Me.Controls.SetChildIndex(Me.txtEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.LabeleMailAddress, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelDayPhone As System.Windows.Forms.Label
    Friend WithEvents txtDayPhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelEveningPhone As System.Windows.Forms.Label
    Friend WithEvents txtEveningPhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelOtherPhone As System.Windows.Forms.Label
    Friend WithEvents txtOtherPhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents LabeleMailAddress As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress As System.Windows.Forms.TextBox
End Class
