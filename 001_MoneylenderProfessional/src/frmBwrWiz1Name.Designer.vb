<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBwrWiz1Name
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

    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents LabelFirstName As System.Windows.Forms.Label
    Friend WithEvents LabelMiddleName As System.Windows.Forms.Label
    Friend WithEvents txtMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents LabelLastName As System.Windows.Forms.Label
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtSSN As System.Windows.Forms.TextBox
    Friend WithEvents LabelCompany As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents LabelNotes As System.Windows.Forms.Label
    Friend WithEvents rbSSN As System.Windows.Forms.RadioButton
    Friend WithEvents rbOtherID As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtDOB As System.Windows.Forms.DateTimePicker

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelFirstName = New System.Windows.Forms.Label
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.LabelMiddleName = New System.Windows.Forms.Label
        Me.txtMiddleName = New System.Windows.Forms.TextBox
        Me.LabelLastName = New System.Windows.Forms.Label
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.txtSSN = New System.Windows.Forms.TextBox
        Me.LabelCompany = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.LabelNotes = New System.Windows.Forms.Label
        Me.rbSSN = New System.Windows.Forms.RadioButton
        Me.rbOtherID = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtDOB = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Name = "btnCancel"
        '
        'LabelFirstName
        '
        Me.LabelFirstName.Location = New System.Drawing.Point(80, 64)
        Me.LabelFirstName.Name = "LabelFirstName"
        Me.LabelFirstName.Size = New System.Drawing.Size(93, 22)
        Me.LabelFirstName.TabIndex = 1
        Me.LabelFirstName.Text = "Fi&rst Name:"
        Me.LabelFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(178, 64)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(125, 22)
        Me.txtFirstName.TabIndex = 2
        Me.txtFirstName.Text = ""
        '
        'LabelMiddleName
        '
        Me.LabelMiddleName.Location = New System.Drawing.Point(80, 91)
        Me.LabelMiddleName.Name = "LabelMiddleName"
        Me.LabelMiddleName.Size = New System.Drawing.Size(93, 22)
        Me.LabelMiddleName.TabIndex = 3
        Me.LabelMiddleName.Text = "M&iddle Name:"
        Me.LabelMiddleName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMiddleName
        '
        Me.txtMiddleName.Location = New System.Drawing.Point(178, 90)
        Me.txtMiddleName.MaxLength = 50
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(125, 22)
        Me.txtMiddleName.TabIndex = 4
        Me.txtMiddleName.Text = ""
        '
        'LabelLastName
        '
        Me.LabelLastName.Location = New System.Drawing.Point(80, 118)
        Me.LabelLastName.Name = "LabelLastName"
        Me.LabelLastName.Size = New System.Drawing.Size(93, 22)
        Me.LabelLastName.TabIndex = 5
        Me.LabelLastName.Text = "L&ast Name:"
        Me.LabelLastName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(178, 116)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(162, 22)
        Me.txtLastName.TabIndex = 6
        Me.txtLastName.Text = ""
        '
        'txtSSN
        '
        Me.txtSSN.Location = New System.Drawing.Point(178, 142)
        Me.txtSSN.MaxLength = 15
        Me.txtSSN.Name = "txtSSN"
        Me.txtSSN.Size = New System.Drawing.Size(141, 22)
        Me.txtSSN.TabIndex = 9
        Me.txtSSN.Text = ""
        '
        'LabelCompany
        '
        Me.LabelCompany.Location = New System.Drawing.Point(80, 166)
        Me.LabelCompany.Name = "LabelCompany"
        Me.LabelCompany.Size = New System.Drawing.Size(93, 22)
        Me.LabelCompany.TabIndex = 10
        Me.LabelCompany.Text = "Co&mpany:"
        Me.LabelCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(178, 168)
        Me.txtCompany.MaxLength = 150
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(184, 22)
        Me.txtCompany.TabIndex = 11
        Me.txtCompany.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(411, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please take a moment to tell us about your borrower."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.Location = New System.Drawing.Point(34, 219)
        Me.txtNotes.MaxLength = 500
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(372, 55)
        Me.txtNotes.TabIndex = 15
        Me.txtNotes.Text = ""
        '
        'LabelNotes
        '
        Me.LabelNotes.Location = New System.Drawing.Point(33, 203)
        Me.LabelNotes.Name = "LabelNotes"
        Me.LabelNotes.Size = New System.Drawing.Size(48, 16)
        Me.LabelNotes.TabIndex = 14
        Me.LabelNotes.Text = "No&tes:"
        '
        'rbSSN
        '
        Me.rbSSN.Checked = True
        Me.rbSSN.Location = New System.Drawing.Point(36, 145)
        Me.rbSSN.Name = "rbSSN"
        Me.rbSSN.Size = New System.Drawing.Size(49, 16)
        Me.rbSSN.TabIndex = 7
        Me.rbSSN.TabStop = True
        Me.rbSSN.Text = "&SSN"
        '
        'rbOtherID
        '
        Me.rbOtherID.Location = New System.Drawing.Point(95, 145)
        Me.rbOtherID.Name = "rbOtherID"
        Me.rbOtherID.Size = New System.Drawing.Size(87, 16)
        Me.rbOtherID.TabIndex = 8
        Me.rbOtherID.Text = "&Other ID:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(99, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 22)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Birthday:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtDOB
        '
        Me.dtDOB.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDOB.Location = New System.Drawing.Point(178, 194)
        Me.dtDOB.Name = "dtDOB"
        Me.dtDOB.Size = New System.Drawing.Size(112, 22)
        Me.dtDOB.TabIndex = 13
        '
        'frmBwrWiz1Name
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.txtSSN)
        Me.Controls.Add(Me.dtDOB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbOtherID)
        Me.Controls.Add(Me.rbSSN)
        Me.Controls.Add(Me.LabelNotes)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelCompany)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.LabelLastName)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.LabelMiddleName)
        Me.Controls.Add(Me.txtMiddleName)
        Me.Controls.Add(Me.LabelFirstName)
        Me.Controls.Add(Me.txtFirstName)
        Me.EnableBack = False
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.EnableNext = ButtonEnableStates.Disabled
        Me.Name = "frmBwrWiz1Name"
        Me.Title = "Borrower Name"
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.txtFirstName, 0)
        Me.Controls.SetChildIndex(Me.LabelFirstName, 0)
        Me.Controls.SetChildIndex(Me.txtMiddleName, 0)
        Me.Controls.SetChildIndex(Me.LabelMiddleName, 0)
        Me.Controls.SetChildIndex(Me.txtLastName, 0)
        Me.Controls.SetChildIndex(Me.LabelLastName, 0)
        Me.Controls.SetChildIndex(Me.txtCompany, 0)
        Me.Controls.SetChildIndex(Me.LabelCompany, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtNotes, 0)
        Me.Controls.SetChildIndex(Me.LabelNotes, 0)
        Me.Controls.SetChildIndex(Me.rbSSN, 0)
        Me.Controls.SetChildIndex(Me.rbOtherID, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.dtDOB, 0)
        Me.Controls.SetChildIndex(Me.txtSSN, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
