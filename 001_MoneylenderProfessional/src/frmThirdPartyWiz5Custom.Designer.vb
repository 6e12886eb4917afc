<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThirdPartyWiz5Custom
    Inherits Moneylender_Professional.frmThirdPartyWizTemplate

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

    Friend WithEvents lblCustom4 As System.Windows.Forms.Label
    Friend WithEvents txtCustom4 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom3 As System.Windows.Forms.Label
    Friend WithEvents txtCustom3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCustom4 = New System.Windows.Forms.Label
        Me.txtCustom4 = New System.Windows.Forms.TextBox
        Me.lblCustom3 = New System.Windows.Forms.Label
        Me.txtCustom3 = New System.Windows.Forms.TextBox
        Me.lblCustom1 = New System.Windows.Forms.Label
        Me.txtCustom1 = New System.Windows.Forms.TextBox
        Me.lblCustom2 = New System.Windows.Forms.Label
        Me.txtCustom2 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblCustom4
        '
        Me.lblCustom4.Location = New System.Drawing.Point(8, 205)
        Me.lblCustom4.Name = "lblCustom4"
        Me.lblCustom4.Size = New System.Drawing.Size(160, 22)
        Me.lblCustom4.TabIndex = 6
        Me.lblCustom4.Text = "Custom4:"
        Me.lblCustom4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom4
        '
        Me.txtCustom4.Location = New System.Drawing.Point(168, 205)
        Me.txtCustom4.MaxLength = 50
        Me.txtCustom4.Name = "txtCustom4"
        Me.txtCustom4.Size = New System.Drawing.Size(232, 22)
        Me.txtCustom4.TabIndex = 7
        Me.txtCustom4.Text = ""
        '
        'lblCustom3
        '
        Me.lblCustom3.Location = New System.Drawing.Point(8, 165)
        Me.lblCustom3.Name = "lblCustom3"
        Me.lblCustom3.Size = New System.Drawing.Size(160, 22)
        Me.lblCustom3.TabIndex = 4
        Me.lblCustom3.Text = "Custom3:"
        Me.lblCustom3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom3
        '
        Me.txtCustom3.Location = New System.Drawing.Point(168, 165)
        Me.txtCustom3.MaxLength = 50
        Me.txtCustom3.Name = "txtCustom3"
        Me.txtCustom3.Size = New System.Drawing.Size(232, 22)
        Me.txtCustom3.TabIndex = 5
        Me.txtCustom3.Text = ""
        '
        'lblCustom1
        '
        Me.lblCustom1.Location = New System.Drawing.Point(8, 85)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(160, 22)
        Me.lblCustom1.TabIndex = 0
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom1
        '
        Me.txtCustom1.Location = New System.Drawing.Point(168, 85)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(232, 22)
        Me.txtCustom1.TabIndex = 1
        Me.txtCustom1.Text = ""
        '
        'lblCustom2
        '
        Me.lblCustom2.Location = New System.Drawing.Point(8, 125)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(160, 22)
        Me.lblCustom2.TabIndex = 2
        Me.lblCustom2.Text = "Custom2:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom2
        '
        Me.txtCustom2.Location = New System.Drawing.Point(168, 125)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(232, 22)
        Me.txtCustom2.TabIndex = 3
        Me.txtCustom2.Text = ""
        '
        'frmThirdPartyWiz5Custom
        '
        Me.AcceptButton = WizardButtons.FinishButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblCustom4)
        Me.Controls.Add(Me.txtCustom4)
        Me.Controls.Add(Me.lblCustom3)
        Me.Controls.Add(Me.txtCustom3)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.txtCustom2)
        Me.EnableNext = ButtonEnableStates.Hidden
        Me.Name = "frmThirdPartyWiz5Custom"
        Me.Text = "Third Party"
        Me.Title = "Custom Information"
        Me.Controls.SetChildIndex(Me.txtCustom2, 0)
        Me.Controls.SetChildIndex(Me.lblCustom2, 0)
        Me.Controls.SetChildIndex(Me.txtCustom1, 0)
        Me.Controls.SetChildIndex(Me.lblCustom1, 0)
        Me.Controls.SetChildIndex(Me.txtCustom3, 0)
        Me.Controls.SetChildIndex(Me.lblCustom3, 0)
        Me.Controls.SetChildIndex(Me.txtCustom4, 0)
        Me.Controls.SetChildIndex(Me.lblCustom4, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
