<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLenderWiz6Metro2IDs
    Inherits frmLenderWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblM2IDNumber As System.Windows.Forms.Label
    Friend WithEvents txtM2IDNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblM2OldIDNumber As System.Windows.Forms.Label
    Friend WithEvents txtM2OldIDNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblM2CycleCode As System.Windows.Forms.Label
    Friend WithEvents txtM2CycleCode As System.Windows.Forms.TextBox
    Friend WithEvents lblInnovisID As System.Windows.Forms.Label
    Friend WithEvents txtInnovisID As System.Windows.Forms.TextBox
    Friend WithEvents lblEquifaxID As System.Windows.Forms.Label
    Friend WithEvents txtEquifaxID As System.Windows.Forms.TextBox
    Friend WithEvents lblExperianID As System.Windows.Forms.Label
    Friend WithEvents txtExperianID As System.Windows.Forms.TextBox
    Friend WithEvents lblTransUnionID As System.Windows.Forms.Label
    Friend WithEvents txtTransUnionID As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblM2IDNumber = New System.Windows.Forms.Label
        Me.txtM2IDNumber = New System.Windows.Forms.TextBox
        Me.lblM2OldIDNumber = New System.Windows.Forms.Label
        Me.txtM2OldIDNumber = New System.Windows.Forms.TextBox
        Me.lblM2CycleCode = New System.Windows.Forms.Label
        Me.txtM2CycleCode = New System.Windows.Forms.TextBox
        Me.lblInnovisID = New System.Windows.Forms.Label
        Me.txtInnovisID = New System.Windows.Forms.TextBox
        Me.lblEquifaxID = New System.Windows.Forms.Label
        Me.txtEquifaxID = New System.Windows.Forms.TextBox
        Me.lblExperianID = New System.Windows.Forms.Label
        Me.txtExperianID = New System.Windows.Forms.TextBox
        Me.lblTransUnionID = New System.Windows.Forms.Label
        Me.txtTransUnionID = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 46)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 45)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "These numbers identify this lender in Metro2 reports. Your credit bureau representatives supply them."
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblM2IDNumber
        '
        Me.lblM2IDNumber.Location = New System.Drawing.Point(16, 95)
        Me.lblM2IDNumber.Name = "lblM2IDNumber"
        Me.lblM2IDNumber.Size = New System.Drawing.Size(190, 22)
        Me.lblM2IDNumber.TabIndex = 1
        Me.lblM2IDNumber.Text = "&Identification Number:"
        Me.lblM2IDNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtM2IDNumber
        '
        Me.txtM2IDNumber.Location = New System.Drawing.Point(211, 95)
        Me.txtM2IDNumber.MaxLength = 20
        Me.txtM2IDNumber.Name = "txtM2IDNumber"
        Me.txtM2IDNumber.Size = New System.Drawing.Size(170, 22)
        Me.txtM2IDNumber.TabIndex = 2
        '
        'lblM2OldIDNumber
        '
        Me.lblM2OldIDNumber.Location = New System.Drawing.Point(16, 120)
        Me.lblM2OldIDNumber.Name = "lblM2OldIDNumber"
        Me.lblM2OldIDNumber.Size = New System.Drawing.Size(190, 22)
        Me.lblM2OldIDNumber.TabIndex = 3
        Me.lblM2OldIDNumber.Text = "&Previous ID Number:"
        Me.lblM2OldIDNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtM2OldIDNumber
        '
        Me.txtM2OldIDNumber.Location = New System.Drawing.Point(211, 120)
        Me.txtM2OldIDNumber.MaxLength = 20
        Me.txtM2OldIDNumber.Name = "txtM2OldIDNumber"
        Me.txtM2OldIDNumber.Size = New System.Drawing.Size(170, 22)
        Me.txtM2OldIDNumber.TabIndex = 4
        '
        'lblM2CycleCode
        '
        Me.lblM2CycleCode.Location = New System.Drawing.Point(16, 145)
        Me.lblM2CycleCode.Name = "lblM2CycleCode"
        Me.lblM2CycleCode.Size = New System.Drawing.Size(190, 22)
        Me.lblM2CycleCode.TabIndex = 5
        Me.lblM2CycleCode.Text = "&Cycle Code:"
        Me.lblM2CycleCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtM2CycleCode
        '
        Me.txtM2CycleCode.Location = New System.Drawing.Point(211, 145)
        Me.txtM2CycleCode.MaxLength = 2
        Me.txtM2CycleCode.Name = "txtM2CycleCode"
        Me.txtM2CycleCode.Size = New System.Drawing.Size(30, 22)
        Me.txtM2CycleCode.TabIndex = 6
        '
        'lblInnovisID
        '
        Me.lblInnovisID.Location = New System.Drawing.Point(16, 170)
        Me.lblInnovisID.Name = "lblInnovisID"
        Me.lblInnovisID.Size = New System.Drawing.Size(190, 22)
        Me.lblInnovisID.TabIndex = 7
        Me.lblInnovisID.Text = "I&nnovis ID:"
        Me.lblInnovisID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInnovisID
        '
        Me.txtInnovisID.Location = New System.Drawing.Point(211, 170)
        Me.txtInnovisID.MaxLength = 10
        Me.txtInnovisID.Name = "txtInnovisID"
        Me.txtInnovisID.Size = New System.Drawing.Size(100, 22)
        Me.txtInnovisID.TabIndex = 8
        '
        'lblEquifaxID
        '
        Me.lblEquifaxID.Location = New System.Drawing.Point(16, 195)
        Me.lblEquifaxID.Name = "lblEquifaxID"
        Me.lblEquifaxID.Size = New System.Drawing.Size(190, 22)
        Me.lblEquifaxID.TabIndex = 9
        Me.lblEquifaxID.Text = "&Equifax ID:"
        Me.lblEquifaxID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEquifaxID
        '
        Me.txtEquifaxID.Location = New System.Drawing.Point(211, 195)
        Me.txtEquifaxID.MaxLength = 10
        Me.txtEquifaxID.Name = "txtEquifaxID"
        Me.txtEquifaxID.Size = New System.Drawing.Size(100, 22)
        Me.txtEquifaxID.TabIndex = 10
        '
        'lblExperianID
        '
        Me.lblExperianID.Location = New System.Drawing.Point(16, 220)
        Me.lblExperianID.Name = "lblExperianID"
        Me.lblExperianID.Size = New System.Drawing.Size(190, 22)
        Me.lblExperianID.TabIndex = 11
        Me.lblExperianID.Text = "E&xperian ID:"
        Me.lblExperianID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtExperianID
        '
        Me.txtExperianID.Location = New System.Drawing.Point(211, 220)
        Me.txtExperianID.MaxLength = 5
        Me.txtExperianID.Name = "txtExperianID"
        Me.txtExperianID.Size = New System.Drawing.Size(60, 22)
        Me.txtExperianID.TabIndex = 12
        '
        'lblTransUnionID
        '
        Me.lblTransUnionID.Location = New System.Drawing.Point(16, 245)
        Me.lblTransUnionID.Name = "lblTransUnionID"
        Me.lblTransUnionID.Size = New System.Drawing.Size(190, 22)
        Me.lblTransUnionID.TabIndex = 13
        Me.lblTransUnionID.Text = "&TransUnion ID:"
        Me.lblTransUnionID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTransUnionID
        '
        Me.txtTransUnionID.Location = New System.Drawing.Point(211, 245)
        Me.txtTransUnionID.MaxLength = 10
        Me.txtTransUnionID.Name = "txtTransUnionID"
        Me.txtTransUnionID.Size = New System.Drawing.Size(100, 22)
        Me.txtTransUnionID.TabIndex = 14
        '
        'frmLenderWiz6Metro2IDs
        '
        Me.AcceptButton = WizardButtons.FinishButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblM2IDNumber)
        Me.Controls.Add(Me.txtM2IDNumber)
        Me.Controls.Add(Me.lblM2OldIDNumber)
        Me.Controls.Add(Me.txtM2OldIDNumber)
        Me.Controls.Add(Me.lblM2CycleCode)
        Me.Controls.Add(Me.txtM2CycleCode)
        Me.Controls.Add(Me.lblInnovisID)
        Me.Controls.Add(Me.txtInnovisID)
        Me.Controls.Add(Me.lblEquifaxID)
        Me.Controls.Add(Me.txtEquifaxID)
        Me.Controls.Add(Me.lblExperianID)
        Me.Controls.Add(Me.txtExperianID)
        Me.Controls.Add(Me.lblTransUnionID)
        Me.Controls.Add(Me.txtTransUnionID)
        Me.EnableNext = ButtonEnableStates.Hidden
        Me.Name = "frmLenderWiz6Metro2IDs"
        Me.Title = "Metro2 Identification"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
