<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportPayment2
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstSheets As System.Windows.Forms.ListBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstSheets = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(374, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Choose the sheet of the workbook that contains your payment records."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstSheets
        '
        Me.lstSheets.IntegralHeight = False
        Me.lstSheets.Location = New System.Drawing.Point(30, 66)
        Me.lstSheets.Name = "lstSheets"
        Me.lstSheets.Size = New System.Drawing.Size(374, 200)
        Me.lstSheets.TabIndex = 1
        '
        'frmImportPayment2
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lstSheets)
        Me.Controls.Add(Me.Label1)
        Me.EnableBack = False
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Hidden
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.Name = "frmImportPayment2"
        Me.Text = "Import Payments"
        Me.Title = "Step 2 of 3 - Choose Sheet"
        Me.ResumeLayout(False)

    End Sub

End Class
