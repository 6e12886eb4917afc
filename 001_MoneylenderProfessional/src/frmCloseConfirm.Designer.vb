<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCloseConfirm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSatisfied As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnUnsatisfied As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtClosed As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCloseConfirm))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSatisfied = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnUnsatisfied = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtClosed = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(70, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(419, 31)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Loans may be set as satisfied or unsatisfied, which affects whether Moneylender w" & _
            "ill adjust payments to create an exactly zero balance."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnSatisfied
        '
        Me.btnSatisfied.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnSatisfied.Location = New System.Drawing.Point(206, 114)
        Me.btnSatisfied.Name = "btnSatisfied"
        Me.btnSatisfied.Size = New System.Drawing.Size(147, 23)
        Me.btnSatisfied.TabIndex = 3
        Me.btnSatisfied.Text = "Close a Satisfied Loan"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(533, 76)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "When you mark a loan as Satisfied, Moneylender will adjust payment records as nece" & _
            "ssary to attempt to make the principal balance zero at the close of the loan.  T" & _
            "his is how a loan should be closed when it is paid off, settled, or otherwise rea" & _
            "ches maturity.  Moneylender may adjust the payments on the loan, starting with t" & _
            "he last payment recorded and moving to earlier dates as needed, moving money fro" & _
            "m the interest and fees columns into the principal column to accomplish this.  T" & _
            "his will ensure the amount of profit for this loan is 100% accurate."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 270)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(533, 89)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "When you mark a loan as Unsatisfied, Moneylender will not adjust the payments, ev" & _
            "en if there is a principal balance on the loan.  This is how a loan should be cl" & _
            "osed when unusual collection measures are taken, such as foreclosure or repossess" & _
            "ion.  Your records will show the interest and fees received over the life of the" & _
            " loan and no attempt will be made to reach a zero principal balance on the loan." & _
            "  Profit made over the life of this loan remains, and further activity with this b" & _
            "orrower must be accounted for outside Moneylender.  Typically, Unsatisfied loans " & _
            "will be closed while their balances are well above zero."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnUnsatisfied
        '
        Me.btnUnsatisfied.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnUnsatisfied.Location = New System.Drawing.Point(206, 242)
        Me.btnUnsatisfied.Name = "btnUnsatisfied"
        Me.btnUnsatisfied.Size = New System.Drawing.Size(147, 23)
        Me.btnUnsatisfied.TabIndex = 5
        Me.btnUnsatisfied.Text = "Close an Unsatisfied Loan"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(454, 372)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(142, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Date loan was closed:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtClosed
        '
        Me.dtClosed.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtClosed.Location = New System.Drawing.Point(265, 16)
        Me.dtClosed.Name = "dtClosed"
        Me.dtClosed.Size = New System.Drawing.Size(99, 20)
        Me.dtClosed.TabIndex = 1
        '
        'frmCloseConfirm
        '
        Me.AcceptButton = Me.btnSatisfied
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(560, 411)
        Me.Controls.Add(Me.dtClosed)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnUnsatisfied)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSatisfied)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCloseConfirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Close a Loan"
        Me.ResumeLayout(False)

    End Sub

End Class
