<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz8Borrowers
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

    Friend WithEvents btnBorrower1New As System.Windows.Forms.Button
    Friend WithEvents btnBorrower1Existing As System.Windows.Forms.Button
    Friend WithEvents txtBorrower1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBorrower2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBorrower3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBorrower4 As System.Windows.Forms.TextBox
    Friend WithEvents btnBorrower2Existing As System.Windows.Forms.Button
    Friend WithEvents btnBorrower2New As System.Windows.Forms.Button
    Friend WithEvents btnBorrower3Existing As System.Windows.Forms.Button
    Friend WithEvents btnBorrower3New As System.Windows.Forms.Button
    Friend WithEvents btnBorrower4Existing As System.Windows.Forms.Button
    Friend WithEvents btnBorrower4New As System.Windows.Forms.Button
    Friend WithEvents btnNone2 As System.Windows.Forms.Button
    Friend WithEvents btnNone3 As System.Windows.Forms.Button
    Friend WithEvents btnNone4 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnBorrower1New = New System.Windows.Forms.Button
        Me.btnBorrower1Existing = New System.Windows.Forms.Button
        Me.txtBorrower1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBorrower2 = New System.Windows.Forms.TextBox
        Me.btnBorrower2Existing = New System.Windows.Forms.Button
        Me.btnBorrower2New = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtBorrower3 = New System.Windows.Forms.TextBox
        Me.btnBorrower3Existing = New System.Windows.Forms.Button
        Me.btnBorrower3New = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtBorrower4 = New System.Windows.Forms.TextBox
        Me.btnBorrower4Existing = New System.Windows.Forms.Button
        Me.btnBorrower4New = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnNone2 = New System.Windows.Forms.Button
        Me.btnNone3 = New System.Windows.Forms.Button
        Me.btnNone4 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnBorrower1New
        '
        Me.btnBorrower1New.Location = New System.Drawing.Point(252, 120)
        Me.btnBorrower1New.Name = "btnBorrower1New"
        Me.btnBorrower1New.Size = New System.Drawing.Size(61, 22)
        Me.btnBorrower1New.TabIndex = 0
        Me.btnBorrower1New.Text = "New..."
        '
        'btnBorrower1Existing
        '
        Me.btnBorrower1Existing.Location = New System.Drawing.Point(316, 120)
        Me.btnBorrower1Existing.Name = "btnBorrower1Existing"
        Me.btnBorrower1Existing.Size = New System.Drawing.Size(75, 22)
        Me.btnBorrower1Existing.TabIndex = 1
        Me.btnBorrower1Existing.Text = "Existing..."
        '
        'txtBorrower1
        '
        Me.txtBorrower1.Location = New System.Drawing.Point(69, 120)
        Me.txtBorrower1.Name = "txtBorrower1"
        Me.txtBorrower1.ReadOnly = True
        Me.txtBorrower1.Size = New System.Drawing.Size(179, 22)
        Me.txtBorrower1.TabIndex = 2
        Me.txtBorrower1.TabStop = False
        Me.txtBorrower1.Text = "TextBox1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Primary:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Second:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower2
        '
        Me.txtBorrower2.Location = New System.Drawing.Point(69, 157)
        Me.txtBorrower2.Name = "txtBorrower2"
        Me.txtBorrower2.ReadOnly = True
        Me.txtBorrower2.Size = New System.Drawing.Size(179, 22)
        Me.txtBorrower2.TabIndex = 6
        Me.txtBorrower2.TabStop = False
        Me.txtBorrower2.Text = "TextBox1"
        '
        'btnBorrower2Existing
        '
        Me.btnBorrower2Existing.Enabled = False
        Me.btnBorrower2Existing.Location = New System.Drawing.Point(316, 158)
        Me.btnBorrower2Existing.Name = "btnBorrower2Existing"
        Me.btnBorrower2Existing.Size = New System.Drawing.Size(75, 22)
        Me.btnBorrower2Existing.TabIndex = 3
        Me.btnBorrower2Existing.Text = "Existing..."
        '
        'btnBorrower2New
        '
        Me.btnBorrower2New.Enabled = False
        Me.btnBorrower2New.Location = New System.Drawing.Point(252, 158)
        Me.btnBorrower2New.Name = "btnBorrower2New"
        Me.btnBorrower2New.Size = New System.Drawing.Size(61, 22)
        Me.btnBorrower2New.TabIndex = 2
        Me.btnBorrower2New.Text = "New..."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 194)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 23)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Third:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower3
        '
        Me.txtBorrower3.Location = New System.Drawing.Point(69, 194)
        Me.txtBorrower3.Name = "txtBorrower3"
        Me.txtBorrower3.ReadOnly = True
        Me.txtBorrower3.Size = New System.Drawing.Size(179, 22)
        Me.txtBorrower3.TabIndex = 11
        Me.txtBorrower3.TabStop = False
        Me.txtBorrower3.Text = "TextBox1"
        '
        'btnBorrower3Existing
        '
        Me.btnBorrower3Existing.Enabled = False
        Me.btnBorrower3Existing.Location = New System.Drawing.Point(316, 195)
        Me.btnBorrower3Existing.Name = "btnBorrower3Existing"
        Me.btnBorrower3Existing.Size = New System.Drawing.Size(75, 22)
        Me.btnBorrower3Existing.TabIndex = 6
        Me.btnBorrower3Existing.Text = "Existing..."
        '
        'btnBorrower3New
        '
        Me.btnBorrower3New.Enabled = False
        Me.btnBorrower3New.Location = New System.Drawing.Point(252, 195)
        Me.btnBorrower3New.Name = "btnBorrower3New"
        Me.btnBorrower3New.Size = New System.Drawing.Size(61, 22)
        Me.btnBorrower3New.TabIndex = 5
        Me.btnBorrower3New.Text = "New..."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 231)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 23)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Fourth:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower4
        '
        Me.txtBorrower4.Location = New System.Drawing.Point(69, 231)
        Me.txtBorrower4.Name = "txtBorrower4"
        Me.txtBorrower4.ReadOnly = True
        Me.txtBorrower4.Size = New System.Drawing.Size(179, 22)
        Me.txtBorrower4.TabIndex = 16
        Me.txtBorrower4.TabStop = False
        Me.txtBorrower4.Text = "TextBox1"
        '
        'btnBorrower4Existing
        '
        Me.btnBorrower4Existing.Enabled = False
        Me.btnBorrower4Existing.Location = New System.Drawing.Point(316, 232)
        Me.btnBorrower4Existing.Name = "btnBorrower4Existing"
        Me.btnBorrower4Existing.Size = New System.Drawing.Size(75, 22)
        Me.btnBorrower4Existing.TabIndex = 9
        Me.btnBorrower4Existing.Text = "Existing..."
        '
        'btnBorrower4New
        '
        Me.btnBorrower4New.Enabled = False
        Me.btnBorrower4New.Location = New System.Drawing.Point(252, 232)
        Me.btnBorrower4New.Name = "btnBorrower4New"
        Me.btnBorrower4New.Size = New System.Drawing.Size(61, 22)
        Me.btnBorrower4New.TabIndex = 8
        Me.btnBorrower4New.Text = "New..."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(17, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(409, 46)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Please manage the borrowers associated with this loan below.  All mail correspond" & _
            "ence, such as statements and vouchers, will default to the primary borrower's ma" & _
            "iling address."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnNone2
        '
        Me.btnNone2.Enabled = False
        Me.btnNone2.Location = New System.Drawing.Point(394, 158)
        Me.btnNone2.Name = "btnNone2"
        Me.btnNone2.Size = New System.Drawing.Size(44, 22)
        Me.btnNone2.TabIndex = 4
        Me.btnNone2.Text = "None"
        Me.btnNone2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNone3
        '
        Me.btnNone3.Enabled = False
        Me.btnNone3.Location = New System.Drawing.Point(394, 195)
        Me.btnNone3.Name = "btnNone3"
        Me.btnNone3.Size = New System.Drawing.Size(44, 22)
        Me.btnNone3.TabIndex = 7
        Me.btnNone3.Text = "None"
        Me.btnNone3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNone4
        '
        Me.btnNone4.Enabled = False
        Me.btnNone4.Location = New System.Drawing.Point(394, 232)
        Me.btnNone4.Name = "btnNone4"
        Me.btnNone4.Size = New System.Drawing.Size(44, 22)
        Me.btnNone4.TabIndex = 10
        Me.btnNone4.Text = "None"
        Me.btnNone4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmLoanWiz8Borrowers
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.btnNone4)
        Me.Controls.Add(Me.btnNone3)
        Me.Controls.Add(Me.btnNone2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBorrower4)
        Me.Controls.Add(Me.btnBorrower4Existing)
        Me.Controls.Add(Me.btnBorrower4New)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBorrower3)
        Me.Controls.Add(Me.btnBorrower3Existing)
        Me.Controls.Add(Me.btnBorrower3New)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBorrower2)
        Me.Controls.Add(Me.btnBorrower2Existing)
        Me.Controls.Add(Me.btnBorrower2New)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBorrower1)
        Me.Controls.Add(Me.btnBorrower1Existing)
        Me.Controls.Add(Me.btnBorrower1New)
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Hidden
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.Name = "frmLoanWiz8Borrowers"
        Me.Title = "Borrowers"
        Me.Controls.SetChildIndex(Me.btnBorrower1New, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower1Existing, 0)
        Me.Controls.SetChildIndex(Me.txtBorrower1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower2New, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower2Existing, 0)
        Me.Controls.SetChildIndex(Me.txtBorrower2, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower3New, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower3Existing, 0)
        Me.Controls.SetChildIndex(Me.txtBorrower3, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower4New, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower4Existing, 0)
        Me.Controls.SetChildIndex(Me.txtBorrower4, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.btnNone2, 0)
        Me.Controls.SetChildIndex(Me.btnNone3, 0)
        Me.Controls.SetChildIndex(Me.btnNone4, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
