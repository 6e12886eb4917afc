<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWizBExtendedFields
    Inherits frmLoanWizTemplate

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

    Friend WithEvents txtNote0 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote4 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote7 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote6 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote9 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote8 As System.Windows.Forms.TextBox
    Friend WithEvents lbl0 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNote0 = New System.Windows.Forms.TextBox()
        Me.lbl0 = New System.Windows.Forms.Label()
        Me.txtNote1 = New System.Windows.Forms.TextBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.txtNote2 = New System.Windows.Forms.TextBox()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.txtNote3 = New System.Windows.Forms.TextBox()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.txtNote4 = New System.Windows.Forms.TextBox()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.txtNote7 = New System.Windows.Forms.TextBox()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.txtNote6 = New System.Windows.Forms.TextBox()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.txtNote5 = New System.Windows.Forms.TextBox()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.txtNote9 = New System.Windows.Forms.TextBox()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.txtNote8 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtNote0
        '
        Me.txtNote0.AcceptsReturn = True
        Me.txtNote0.Location = New System.Drawing.Point(6, 50)
        Me.txtNote0.MaxLength = 5000
        Me.txtNote0.Multiline = True
        Me.txtNote0.Name = "txtNote0"
        Me.txtNote0.Size = New System.Drawing.Size(431, 64)
        Me.txtNote0.TabIndex = 0
        Me.txtNote0.Text = "TextBox1"
        '
        'lbl0
        '
        Me.lbl0.Location = New System.Drawing.Point(6, 35)
        Me.lbl0.Name = "lbl0"
        Me.lbl0.Size = New System.Drawing.Size(208, 16)
        Me.lbl0.TabIndex = 101
        Me.lbl0.Text = "Note0: (5000 chrs)"
        '
        'txtNote1
        '
        Me.txtNote1.Location = New System.Drawing.Point(133, 120)
        Me.txtNote1.MaxLength = 500
        Me.txtNote1.Name = "txtNote1"
        Me.txtNote1.Size = New System.Drawing.Size(304, 22)
        Me.txtNote1.TabIndex = 1
        Me.txtNote1.Text = "TextBox2"
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(5, 120)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(128, 22)
        Me.lbl1.TabIndex = 103
        Me.lbl1.Text = "(500 chrs) Note1:"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(5, 142)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(128, 22)
        Me.lbl2.TabIndex = 105
        Me.lbl2.Text = "(500 chrs) Note1:"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote2
        '
        Me.txtNote2.Location = New System.Drawing.Point(133, 142)
        Me.txtNote2.MaxLength = 500
        Me.txtNote2.Name = "txtNote2"
        Me.txtNote2.Size = New System.Drawing.Size(304, 22)
        Me.txtNote2.TabIndex = 2
        Me.txtNote2.Text = "TextBox2"
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(5, 164)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(128, 22)
        Me.lbl3.TabIndex = 107
        Me.lbl3.Text = "(500 chrs) Note1:"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote3
        '
        Me.txtNote3.Location = New System.Drawing.Point(133, 164)
        Me.txtNote3.MaxLength = 500
        Me.txtNote3.Name = "txtNote3"
        Me.txtNote3.Size = New System.Drawing.Size(304, 22)
        Me.txtNote3.TabIndex = 3
        Me.txtNote3.Text = "TextBox2"
        '
        'lbl4
        '
        Me.lbl4.Location = New System.Drawing.Point(5, 186)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(128, 22)
        Me.lbl4.TabIndex = 109
        Me.lbl4.Text = "(500 chrs) Note1:"
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote4
        '
        Me.txtNote4.Location = New System.Drawing.Point(133, 186)
        Me.txtNote4.MaxLength = 500
        Me.txtNote4.Name = "txtNote4"
        Me.txtNote4.Size = New System.Drawing.Size(304, 22)
        Me.txtNote4.TabIndex = 4
        Me.txtNote4.Text = "TextBox2"
        '
        'lbl7
        '
        Me.lbl7.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lbl7.Location = New System.Drawing.Point(0, 253)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(104, 19)
        Me.lbl7.TabIndex = 115
        Me.lbl7.Text = "(50 chrs) Note5:"
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote7
        '
        Me.txtNote7.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote7.Location = New System.Drawing.Point(104, 253)
        Me.txtNote7.MaxLength = 50
        Me.txtNote7.Name = "txtNote7"
        Me.txtNote7.Size = New System.Drawing.Size(109, 19)
        Me.txtNote7.TabIndex = 7
        Me.txtNote7.Text = "TextBox5"
        '
        'lbl6
        '
        Me.lbl6.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lbl6.Location = New System.Drawing.Point(0, 234)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(104, 19)
        Me.lbl6.TabIndex = 113
        Me.lbl6.Text = "(50 chrs) Note5:"
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote6
        '
        Me.txtNote6.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote6.Location = New System.Drawing.Point(104, 234)
        Me.txtNote6.MaxLength = 50
        Me.txtNote6.Name = "txtNote6"
        Me.txtNote6.Size = New System.Drawing.Size(109, 19)
        Me.txtNote6.TabIndex = 6
        Me.txtNote6.Text = "TextBox2"
        '
        'lbl5
        '
        Me.lbl5.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lbl5.Location = New System.Drawing.Point(0, 215)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(104, 19)
        Me.lbl5.TabIndex = 111
        Me.lbl5.Text = "(50 chrs) Note5:"
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote5
        '
        Me.txtNote5.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote5.Location = New System.Drawing.Point(104, 215)
        Me.txtNote5.MaxLength = 50
        Me.txtNote5.Name = "txtNote5"
        Me.txtNote5.Size = New System.Drawing.Size(109, 19)
        Me.txtNote5.TabIndex = 5
        Me.txtNote5.Text = "TextBox2"
        '
        'lbl9
        '
        Me.lbl9.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lbl9.Location = New System.Drawing.Point(224, 234)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(104, 19)
        Me.lbl9.TabIndex = 121
        Me.lbl9.Text = "(50 chrs) Note5:"
        Me.lbl9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote9
        '
        Me.txtNote9.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote9.Location = New System.Drawing.Point(328, 234)
        Me.txtNote9.MaxLength = 50
        Me.txtNote9.Name = "txtNote9"
        Me.txtNote9.Size = New System.Drawing.Size(109, 19)
        Me.txtNote9.TabIndex = 9
        Me.txtNote9.Text = "TextBox2"
        '
        'lbl8
        '
        Me.lbl8.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lbl8.Location = New System.Drawing.Point(224, 215)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(104, 19)
        Me.lbl8.TabIndex = 119
        Me.lbl8.Text = "(50 chrs) Note5:"
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote8
        '
        Me.txtNote8.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote8.Location = New System.Drawing.Point(328, 215)
        Me.txtNote8.MaxLength = 50
        Me.txtNote8.Name = "txtNote8"
        Me.txtNote8.Size = New System.Drawing.Size(109, 19)
        Me.txtNote8.TabIndex = 8
        Me.txtNote8.Text = "TextBox2"
        '
        'frmLoanWizBExtendedFields
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.txtNote9)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.txtNote8)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.txtNote7)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.txtNote6)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.txtNote5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.txtNote4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.txtNote3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.txtNote2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.txtNote1)
        Me.Controls.Add(Me.lbl0)
        Me.Controls.Add(Me.txtNote0)
        Me.EnableNext = ButtonEnableStates.Hidden
        Me.Name = "frmLoanWizBExtendedFields"
        Me.Title = "Extended Fields"
        Me.Controls.SetChildIndex(Me.txtNote0, 0)
        Me.Controls.SetChildIndex(Me.lbl0, 0)
        Me.Controls.SetChildIndex(Me.txtNote1, 0)
        Me.Controls.SetChildIndex(Me.lbl1, 0)
        Me.Controls.SetChildIndex(Me.txtNote2, 0)
        Me.Controls.SetChildIndex(Me.lbl2, 0)
        Me.Controls.SetChildIndex(Me.txtNote3, 0)
        Me.Controls.SetChildIndex(Me.lbl3, 0)
        Me.Controls.SetChildIndex(Me.txtNote4, 0)
        Me.Controls.SetChildIndex(Me.lbl4, 0)
        Me.Controls.SetChildIndex(Me.txtNote5, 0)
        Me.Controls.SetChildIndex(Me.lbl5, 0)
        Me.Controls.SetChildIndex(Me.txtNote6, 0)
        Me.Controls.SetChildIndex(Me.lbl6, 0)
        Me.Controls.SetChildIndex(Me.txtNote7, 0)
        Me.Controls.SetChildIndex(Me.lbl7, 0)
        Me.Controls.SetChildIndex(Me.txtNote8, 0)
        Me.Controls.SetChildIndex(Me.lbl8, 0)
        Me.Controls.SetChildIndex(Me.txtNote9, 0)
        Me.Controls.SetChildIndex(Me.lbl9, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
