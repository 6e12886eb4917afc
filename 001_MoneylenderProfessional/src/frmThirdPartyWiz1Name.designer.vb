<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThirdPartyWiz1Name
    Inherits frmThirdPartyWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelCompany As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents LabelLastName As System.Windows.Forms.Label
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents LabelMiddleName As System.Windows.Forms.Label
    Friend WithEvents txtMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents LabelFirstName As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPayableTo As System.Windows.Forms.TextBox

    'Component design
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelCompany = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.LabelLastName = New System.Windows.Forms.Label
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.LabelMiddleName = New System.Windows.Forms.Label
        Me.txtMiddleName = New System.Windows.Forms.TextBox
        Me.LabelFirstName = New System.Windows.Forms.Label
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPayableTo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelCompany
        '
        Me.LabelCompany.Location = New System.Drawing.Point(57, 124)
        Me.LabelCompany.Name = "LabelCompany"
        Me.LabelCompany.Size = New System.Drawing.Size(93, 22)
        Me.LabelCompany.TabIndex = 2
        Me.LabelCompany.Text = "Comp&any:"
        Me.LabelCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(150, 124)
        Me.txtCompany.MaxLength = 150
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(235, 22)
        Me.txtCompany.TabIndex = 3
        Me.txtCompany.Text = ""
        '
        'LabelLastName
        '
        Me.LabelLastName.Location = New System.Drawing.Point(57, 226)
        Me.LabelLastName.Name = "LabelLastName"
        Me.LabelLastName.Size = New System.Drawing.Size(93, 22)
        Me.LabelLastName.TabIndex = 8
        Me.LabelLastName.Text = "L&ast Name:"
        Me.LabelLastName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(150, 226)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(162, 22)
        Me.txtLastName.TabIndex = 9
        Me.txtLastName.Text = ""
        '
        'LabelMiddleName
        '
        Me.LabelMiddleName.Location = New System.Drawing.Point(57, 192)
        Me.LabelMiddleName.Name = "LabelMiddleName"
        Me.LabelMiddleName.Size = New System.Drawing.Size(93, 22)
        Me.LabelMiddleName.TabIndex = 6
        Me.LabelMiddleName.Text = "M&iddle Name:"
        Me.LabelMiddleName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMiddleName
        '
        Me.txtMiddleName.Location = New System.Drawing.Point(150, 192)
        Me.txtMiddleName.MaxLength = 50
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(125, 22)
        Me.txtMiddleName.TabIndex = 7
        Me.txtMiddleName.Text = ""
        '
        'LabelFirstName
        '
        Me.LabelFirstName.Location = New System.Drawing.Point(57, 158)
        Me.LabelFirstName.Name = "LabelFirstName"
        Me.LabelFirstName.Size = New System.Drawing.Size(93, 22)
        Me.LabelFirstName.TabIndex = 4
        Me.LabelFirstName.Text = "Fi&rst Name:"
        Me.LabelFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(150, 158)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(125, 22)
        Me.txtFirstName.TabIndex = 5
        Me.txtFirstName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(57, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Payable To:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPayableTo
        '
        Me.txtPayableTo.Location = New System.Drawing.Point(150, 90)
        Me.txtPayableTo.MaxLength = 150
        Me.txtPayableTo.Name = "txtPayableTo"
        Me.txtPayableTo.Size = New System.Drawing.Size(235, 22)
        Me.txtPayableTo.TabIndex = 1
        Me.txtPayableTo.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(439, 14)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "Please enter information about this recipient of additional fees below.  "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmThirdPartyWiz1Name
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPayableTo)
        Me.Controls.Add(Me.LabelCompany)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.LabelLastName)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.LabelMiddleName)
        Me.Controls.Add(Me.txtMiddleName)
        Me.Controls.Add(Me.LabelFirstName)
        Me.Controls.Add(Me.txtFirstName)
        Me.EnableBack = False
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.Name = "frmThirdPartyWiz1"
        Me.Text = "Third Party"
        Me.Title = "Third Party Information"
        Me.Controls.SetChildIndex(Me.txtFirstName, 0)
        Me.Controls.SetChildIndex(Me.LabelFirstName, 0)
        Me.Controls.SetChildIndex(Me.txtMiddleName, 0)
        Me.Controls.SetChildIndex(Me.LabelMiddleName, 0)
        Me.Controls.SetChildIndex(Me.txtLastName, 0)
        Me.Controls.SetChildIndex(Me.LabelLastName, 0)
        Me.Controls.SetChildIndex(Me.txtCompany, 0)
        Me.Controls.SetChildIndex(Me.LabelCompany, 0)
        Me.Controls.SetChildIndex(Me.txtPayableTo, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
