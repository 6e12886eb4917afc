Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz9Lender
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLender As System.Windows.Forms.TextBox
    Friend WithEvents btnExisting As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtLender = New System.Windows.Forms.TextBox
        Me.btnExisting = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtLender
        '
        Me.txtLender.Location = New System.Drawing.Point(85, 172)
        Me.txtLender.Name = "txtLender"
        Me.txtLender.ReadOnly = True
        Me.txtLender.Size = New System.Drawing.Size(272, 22)
        Me.txtLender.TabIndex = 3
        Me.txtLender.TabStop = False
        Me.txtLender.Text = "TextBox1"
        '
        'btnExisting
        '
        Me.btnExisting.Location = New System.Drawing.Point(227, 131)
        Me.btnExisting.Name = "btnExisting"
        Me.btnExisting.Size = New System.Drawing.Size(97, 23)
        Me.btnExisting.TabIndex = 2
        Me.btnExisting.Text = "Existing..."
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(118, 131)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(83, 23)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New..."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(413, 49)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Please set the lender that is responsible for this loan.  Payments on this loan s" & _
            "hould be made to the lender's Payable To field and mailed to the lender's Mailing" & _
            " Address."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmLoanWiz9Lender
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLender)
        Me.Controls.Add(Me.btnExisting)
        Me.Controls.Add(Me.btnNew)
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.Name = "frmLoanWiz9Lender"
        Me.Title = "Lender"
        Me.Controls.SetChildIndex(Me.btnNew, 0)
        Me.Controls.SetChildIndex(Me.btnExisting, 0)
        Me.Controls.SetChildIndex(Me.txtLender, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
