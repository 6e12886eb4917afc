<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLenderWiz1ComapnyInfo
    Inherits Moneylender_Professional.frmLenderWizTemplate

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelPayableTo As System.Windows.Forms.Label
    Friend WithEvents txtPayableTo As System.Windows.Forms.TextBox
    Friend WithEvents LabelCompany As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents LabelServicePhone As System.Windows.Forms.Label
    Friend WithEvents txtServicePhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelOtherPhone As System.Windows.Forms.Label
    Friend WithEvents txtOtherPhone As System.Windows.Forms.TextBox
    Friend WithEvents LabelFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents LabeleMailAddress As System.Windows.Forms.Label
    Friend WithEvents txteMailAddress As System.Windows.Forms.TextBox
    Friend WithEvents LabelNotes As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelPayableTo = New System.Windows.Forms.Label
        Me.txtPayableTo = New System.Windows.Forms.TextBox
        Me.LabelCompany = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.LabelServicePhone = New System.Windows.Forms.Label
        Me.txtServicePhone = New System.Windows.Forms.TextBox
        Me.LabelOtherPhone = New System.Windows.Forms.Label
        Me.txtOtherPhone = New System.Windows.Forms.TextBox
        Me.LabelFax = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.LabeleMailAddress = New System.Windows.Forms.Label
        Me.txteMailAddress = New System.Windows.Forms.TextBox
        Me.LabelNotes = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'LabelPayableTo
        '
        Me.LabelPayableTo.Location = New System.Drawing.Point(75, 46)
        Me.LabelPayableTo.Name = "LabelPayableTo"
        Me.LabelPayableTo.Size = New System.Drawing.Size(98, 22)
        Me.LabelPayableTo.TabIndex = 0
        Me.LabelPayableTo.Text = " &Payable To:"
        Me.LabelPayableTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPayableTo
        '
        Me.txtPayableTo.Location = New System.Drawing.Point(178, 46)
        Me.txtPayableTo.MaxLength = 150
        Me.txtPayableTo.Name = "txtPayableTo"
        Me.txtPayableTo.Size = New System.Drawing.Size(184, 22)
        Me.txtPayableTo.TabIndex = 1
        Me.txtPayableTo.Text = ""
        '
        'LabelCompany
        '
        Me.LabelCompany.Location = New System.Drawing.Point(75, 74)
        Me.LabelCompany.Name = "LabelCompany"
        Me.LabelCompany.Size = New System.Drawing.Size(98, 22)
        Me.LabelCompany.TabIndex = 2
        Me.LabelCompany.Text = "Comp&any:"
        Me.LabelCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(178, 74)
        Me.txtCompany.MaxLength = 150
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(184, 22)
        Me.txtCompany.TabIndex = 3
        Me.txtCompany.Text = ""
        '
        'LabelServicePhone
        '
        Me.LabelServicePhone.Location = New System.Drawing.Point(75, 102)
        Me.LabelServicePhone.Name = "LabelServicePhone"
        Me.LabelServicePhone.Size = New System.Drawing.Size(98, 22)
        Me.LabelServicePhone.TabIndex = 4
        Me.LabelServicePhone.Text = "&Service Phone:"
        Me.LabelServicePhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtServicePhone
        '
        Me.txtServicePhone.Location = New System.Drawing.Point(178, 102)
        Me.txtServicePhone.MaxLength = 50
        Me.txtServicePhone.Name = "txtServicePhone"
        Me.txtServicePhone.Size = New System.Drawing.Size(184, 22)
        Me.txtServicePhone.TabIndex = 5
        Me.txtServicePhone.Text = ""
        '
        'LabelOtherPhone
        '
        Me.LabelOtherPhone.Location = New System.Drawing.Point(75, 130)
        Me.LabelOtherPhone.Name = "LabelOtherPhone"
        Me.LabelOtherPhone.Size = New System.Drawing.Size(98, 22)
        Me.LabelOtherPhone.TabIndex = 6
        Me.LabelOtherPhone.Text = "&Other Phone:"
        Me.LabelOtherPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherPhone
        '
        Me.txtOtherPhone.Location = New System.Drawing.Point(178, 130)
        Me.txtOtherPhone.MaxLength = 50
        Me.txtOtherPhone.Name = "txtOtherPhone"
        Me.txtOtherPhone.Size = New System.Drawing.Size(184, 22)
        Me.txtOtherPhone.TabIndex = 7
        Me.txtOtherPhone.Text = ""
        '
        'LabelFax
        '
        Me.LabelFax.Location = New System.Drawing.Point(75, 158)
        Me.LabelFax.Name = "LabelFax"
        Me.LabelFax.Size = New System.Drawing.Size(98, 22)
        Me.LabelFax.TabIndex = 8
        Me.LabelFax.Text = "Fa&x:"
        Me.LabelFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(178, 158)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(184, 22)
        Me.txtFax.TabIndex = 9
        Me.txtFax.Text = ""
        '
        'LabeleMailAddress
        '
        Me.LabeleMailAddress.Location = New System.Drawing.Point(75, 186)
        Me.LabeleMailAddress.Name = "LabeleMailAddress"
        Me.LabeleMailAddress.Size = New System.Drawing.Size(98, 22)
        Me.LabeleMailAddress.TabIndex = 10
        Me.LabeleMailAddress.Text = "&Email Address:"
        Me.LabeleMailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txteMailAddress
        '
        Me.txteMailAddress.Location = New System.Drawing.Point(178, 186)
        Me.txteMailAddress.MaxLength = 50
        Me.txteMailAddress.Name = "txteMailAddress"
        Me.txteMailAddress.Size = New System.Drawing.Size(184, 22)
        Me.txteMailAddress.TabIndex = 11
        Me.txteMailAddress.Text = ""
        '
        'LabelNotes
        '
        Me.LabelNotes.Location = New System.Drawing.Point(40, 217)
        Me.LabelNotes.Name = "LabelNotes"
        Me.LabelNotes.Size = New System.Drawing.Size(48, 14)
        Me.LabelNotes.TabIndex = 12
        Me.LabelNotes.Text = "No&tes:"
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.Location = New System.Drawing.Point(41, 233)
        Me.txtNotes.MaxLength = 500
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(372, 44)
        Me.txtNotes.TabIndex = 13
        Me.txtNotes.Text = ""
        '
        'frmLenderWiz1ComapnyInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.LabelNotes)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.LabeleMailAddress)
        Me.Controls.Add(Me.txteMailAddress)
        Me.Controls.Add(Me.LabelFax)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.LabelOtherPhone)
        Me.Controls.Add(Me.txtOtherPhone)
        Me.Controls.Add(Me.LabelServicePhone)
        Me.Controls.Add(Me.txtServicePhone)
        Me.Controls.Add(Me.LabelCompany)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.LabelPayableTo)
        Me.Controls.Add(Me.txtPayableTo)
        Me.EnableBack = False
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.Name = "frmLenderWiz1ComapnyInfo"
        Me.Title = "Company Information"
        Me.Controls.SetChildIndex(Me.txtPayableTo, 0)
        Me.Controls.SetChildIndex(Me.LabelPayableTo, 0)
        Me.Controls.SetChildIndex(Me.txtCompany, 0)
        Me.Controls.SetChildIndex(Me.LabelCompany, 0)
        Me.Controls.SetChildIndex(Me.txtServicePhone, 0)
        Me.Controls.SetChildIndex(Me.LabelServicePhone, 0)
        Me.Controls.SetChildIndex(Me.txtOtherPhone, 0)
        Me.Controls.SetChildIndex(Me.LabelOtherPhone, 0)
        Me.Controls.SetChildIndex(Me.txtFax, 0)
        Me.Controls.SetChildIndex(Me.LabelFax, 0)
        Me.Controls.SetChildIndex(Me.txteMailAddress, 0)
        Me.Controls.SetChildIndex(Me.LabeleMailAddress, 0)
        Me.Controls.SetChildIndex(Me.txtNotes, 0)
        Me.Controls.SetChildIndex(Me.LabelNotes, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
