<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickNotice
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

    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lnkAccount As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkBorrower As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLender As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDesc As System.Windows.Forms.LinkLabel
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents txt2 As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmQuickNotice))
        Me.lblDate = New System.Windows.Forms.Label
        Me.txt1 = New System.Windows.Forms.TextBox
        Me.txt2 = New System.Windows.Forms.TextBox
        Me.lnkAccount = New System.Windows.Forms.LinkLabel
        Me.lnkBorrower = New System.Windows.Forms.LinkLabel
        Me.lnkLender = New System.Windows.Forms.LinkLabel
        Me.lnkDesc = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(22, 58)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(395, 19)
        Me.lblDate.TabIndex = 3
        Me.lblDate.Text = "Label1"
        '
        'txt1
        '
        Me.txt1.Location = New System.Drawing.Point(0, 101)
        Me.txt1.Multiline = True
        Me.txt1.Name = "txt1"
        Me.txt1.ReadOnly = True
        Me.txt1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt1.Size = New System.Drawing.Size(421, 111)
        Me.txt1.TabIndex = 5
        Me.txt1.Text = "TextBox1"
        '
        'txt2
        '
        Me.txt2.Location = New System.Drawing.Point(0, 212)
        Me.txt2.Multiline = True
        Me.txt2.Name = "txt2"
        Me.txt2.ReadOnly = True
        Me.txt2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt2.Size = New System.Drawing.Size(421, 52)
        Me.txt2.TabIndex = 6
        Me.txt2.Text = "TextBox2"
        '
        'lnkAccount
        '
        Me.lnkAccount.Location = New System.Drawing.Point(22, 2)
        Me.lnkAccount.Name = "lnkAccount"
        Me.lnkAccount.Size = New System.Drawing.Size(395, 19)
        Me.lnkAccount.TabIndex = 7
        Me.lnkAccount.TabStop = True
        Me.lnkAccount.Text = "Loan: ~~~~~~~~~~~~~~~"
        '
        'lnkBorrower
        '
        Me.lnkBorrower.Location = New System.Drawing.Point(22, 21)
        Me.lnkBorrower.Name = "lnkBorrower"
        Me.lnkBorrower.Size = New System.Drawing.Size(395, 19)
        Me.lnkBorrower.TabIndex = 8
        Me.lnkBorrower.TabStop = True
        Me.lnkBorrower.Text = "Borrower: ~~~~~~~~~~~~~~~"
        '
        'lnkLender
        '
        Me.lnkLender.Location = New System.Drawing.Point(22, 38)
        Me.lnkLender.Name = "lnkLender"
        Me.lnkLender.Size = New System.Drawing.Size(395, 19)
        Me.lnkLender.TabIndex = 9
        Me.lnkLender.TabStop = True
        Me.lnkLender.Text = "Lender: ~~~~~~~~~~~~~~~~~~~"
        '
        'lnkDesc
        '
        Me.lnkDesc.Location = New System.Drawing.Point(22, 81)
        Me.lnkDesc.Name = "lnkDesc"
        Me.lnkDesc.Size = New System.Drawing.Size(395, 19)
        Me.lnkDesc.TabIndex = 10
        Me.lnkDesc.TabStop = True
        Me.lnkDesc.Text = "Description: ~~~~~~~~~~~~~~~"
        '
        'frmQuickNotice
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(422, 265)
        Me.Controls.Add(Me.lnkDesc)
        Me.Controls.Add(Me.lnkLender)
        Me.Controls.Add(Me.lnkBorrower)
        Me.Controls.Add(Me.lnkAccount)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.lblDate)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuickNotice"
        Me.Text = "Quick Notice"
        Me.ResumeLayout(False)

    End Sub

End Class
