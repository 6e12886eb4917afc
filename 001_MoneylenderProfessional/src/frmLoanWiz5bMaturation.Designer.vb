<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz5bMaturation
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents dtMature As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMsg As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblPrincipal = New System.Windows.Forms.Label
        Me.dtMature = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 66)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 75)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = ""
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(115, 145)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(97, 22)
        Me.lblPrincipal.TabIndex = 1
        Me.lblPrincipal.Text = "Loan &Matures:"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtMature
        '
        Me.dtMature.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtMature.Location = New System.Drawing.Point(217, 145)
        Me.dtMature.Name = "dtMature"
        Me.dtMature.Size = New System.Drawing.Size(111, 22)
        Me.dtMature.TabIndex = 2
        '
        'frmLoanWiz5bMaturation
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.dtMature)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.Name = "frmLoanWiz5bMaturation"
        Me.Title = "Loan Maturation"
        Me.Controls.SetChildIndex(Me.dtMature, 0)
        Me.Controls.SetChildIndex(Me.lblPrincipal, 0)
        Me.Controls.SetChildIndex(Me.lblMsg, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
