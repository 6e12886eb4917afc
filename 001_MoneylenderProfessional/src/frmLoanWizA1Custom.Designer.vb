<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWizA1Custom
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblCustom1 = New System.Windows.Forms.Label
        Me.txtCustom1 = New System.Windows.Forms.TextBox
        Me.lblCustom2 = New System.Windows.Forms.Label
        Me.txtCustom2 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 66)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 45)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "These fields hold any other information you keep for this loan. They may be left blank."
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCustom1
        '
        Me.lblCustom1.Location = New System.Drawing.Point(16, 125)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(160, 22)
        Me.lblCustom1.TabIndex = 1
        Me.lblCustom1.Text = "Custom 1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom1
        '
        Me.txtCustom1.Location = New System.Drawing.Point(181, 125)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(230, 22)
        Me.txtCustom1.TabIndex = 2
        '
        'lblCustom2
        '
        Me.lblCustom2.Location = New System.Drawing.Point(16, 155)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(160, 22)
        Me.lblCustom2.TabIndex = 3
        Me.lblCustom2.Text = "Custom 2:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom2
        '
        Me.txtCustom2.Location = New System.Drawing.Point(181, 155)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(230, 22)
        Me.txtCustom2.TabIndex = 4
        '
        'frmLoanWizA1Custom
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.txtCustom2)
        Me.Name = "frmLoanWizA1Custom"
        Me.Title = "Custom Fields"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
