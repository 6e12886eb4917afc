<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpecialQuestion
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents txtQuestion As System.Windows.Forms.TextBox
    Friend WithEvents rbAskLoan As System.Windows.Forms.RadioButton
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbAskOnce As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtQuestion = New System.Windows.Forms.TextBox
        Me.rbAskLoan = New System.Windows.Forms.RadioButton
        Me.rbAskOnce = New System.Windows.Forms.RadioButton
        Me.btnInsert = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 47)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Moneylender can ask you a question before printing this template, giving you the " & _
            "opportunity to replace the question tag with your answer."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtQuestion
        '
        Me.txtQuestion.AcceptsReturn = True
        Me.txtQuestion.Location = New System.Drawing.Point(8, 66)
        Me.txtQuestion.Multiline = True
        Me.txtQuestion.Name = "txtQuestion"
        Me.txtQuestion.Size = New System.Drawing.Size(345, 75)
        Me.txtQuestion.TabIndex = 1
        Me.txtQuestion.Text = "Is this loan worthy of my portfolio?"
        '
        'rbAskLoan
        '
        Me.rbAskLoan.Location = New System.Drawing.Point(8, 151)
        Me.rbAskLoan.Name = "rbAskLoan"
        Me.rbAskLoan.Size = New System.Drawing.Size(311, 18)
        Me.rbAskLoan.TabIndex = 2
        Me.rbAskLoan.Text = "Ask this question once per loan being printed."
        '
        'rbAskOnce
        '
        Me.rbAskOnce.Checked = True
        Me.rbAskOnce.Location = New System.Drawing.Point(8, 169)
        Me.rbAskOnce.Name = "rbAskOnce"
        Me.rbAskOnce.Size = New System.Drawing.Size(346, 18)
        Me.rbAskOnce.TabIndex = 3
        Me.rbAskOnce.TabStop = True
        Me.rbAskOnce.Text = "Ask this question once."
        '
        'btnInsert
        '
        Me.btnInsert.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnInsert.Location = New System.Drawing.Point(81, 201)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(93, 23)
        Me.btnInsert.TabIndex = 4
        Me.btnInsert.Text = "Insert"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(187, 201)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'frmSpecialQuestion
        '
        Me.AcceptButton = Me.btnInsert
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(361, 238)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.rbAskOnce)
        Me.Controls.Add(Me.rbAskLoan)
        Me.Controls.Add(Me.txtQuestion)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpecialQuestion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ask Question..."
        Me.ResumeLayout(False)

    End Sub

End Class
