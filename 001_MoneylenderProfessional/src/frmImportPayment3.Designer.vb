<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportPayment3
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

    Friend WithEvents chkHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents lblMapping As System.Windows.Forms.Label
    Friend WithEvents cmbMapping As System.Windows.Forms.ComboBox
    Friend WithEvents lblMap1 As System.Windows.Forms.Label
    Friend WithEvents cmbMap1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblMap2 As System.Windows.Forms.Label
    Friend WithEvents cmbMap2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents cmbAmount As System.Windows.Forms.ComboBox
    Friend WithEvents lblReceived As System.Windows.Forms.Label
    Friend WithEvents cmbReceived As System.Windows.Forms.ComboBox
    Friend WithEvents lblApplied As System.Windows.Forms.Label
    Friend WithEvents cmbApplied As System.Windows.Forms.ComboBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents cmbNotes As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkHeaders = New System.Windows.Forms.CheckBox
        Me.lblMapping = New System.Windows.Forms.Label
        Me.cmbMapping = New System.Windows.Forms.ComboBox
        Me.lblMap1 = New System.Windows.Forms.Label
        Me.cmbMap1 = New System.Windows.Forms.ComboBox
        Me.lblMap2 = New System.Windows.Forms.Label
        Me.cmbMap2 = New System.Windows.Forms.ComboBox
        Me.lblAmount = New System.Windows.Forms.Label
        Me.cmbAmount = New System.Windows.Forms.ComboBox
        Me.lblReceived = New System.Windows.Forms.Label
        Me.cmbReceived = New System.Windows.Forms.ComboBox
        Me.lblApplied = New System.Windows.Forms.Label
        Me.cmbApplied = New System.Windows.Forms.ComboBox
        Me.lblNotes = New System.Windows.Forms.Label
        Me.cmbNotes = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'chkHeaders
        '
        Me.chkHeaders.Location = New System.Drawing.Point(12, 12)
        Me.chkHeaders.Name = "chkHeaders"
        Me.chkHeaders.Size = New System.Drawing.Size(418, 20)
        Me.chkHeaders.TabIndex = 0
        Me.chkHeaders.Text = "The first row holds the column headers"
        '
        'lblMapping
        '
        Me.lblMapping.Location = New System.Drawing.Point(12, 47)
        Me.lblMapping.Name = "lblMapping"
        Me.lblMapping.Size = New System.Drawing.Size(175, 18)
        Me.lblMapping.TabIndex = 1
        Me.lblMapping.Text = "Find loans by:"
        '
        'cmbMapping
        '
        Me.cmbMapping.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapping.Items.AddRange(New Object() {"Account Number", "Borrower Name", "Choose Loan..."})
        Me.cmbMapping.Location = New System.Drawing.Point(190, 44)
        Me.cmbMapping.Name = "cmbMapping"
        Me.cmbMapping.Size = New System.Drawing.Size(240, 22)
        Me.cmbMapping.TabIndex = 2
        '
        'lblMap1
        '
        Me.lblMap1.Location = New System.Drawing.Point(12, 79)
        Me.lblMap1.Name = "lblMap1"
        Me.lblMap1.Size = New System.Drawing.Size(175, 18)
        Me.lblMap1.TabIndex = 3
        Me.lblMap1.Text = "Account number column:"
        '
        'cmbMap1
        '
        Me.cmbMap1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMap1.Location = New System.Drawing.Point(190, 76)
        Me.cmbMap1.Name = "cmbMap1"
        Me.cmbMap1.Size = New System.Drawing.Size(240, 22)
        Me.cmbMap1.TabIndex = 4
        '
        'lblMap2
        '
        Me.lblMap2.Location = New System.Drawing.Point(12, 111)
        Me.lblMap2.Name = "lblMap2"
        Me.lblMap2.Size = New System.Drawing.Size(175, 18)
        Me.lblMap2.TabIndex = 5
        Me.lblMap2.Text = "First name column:"
        '
        'cmbMap2
        '
        Me.cmbMap2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMap2.Location = New System.Drawing.Point(190, 108)
        Me.cmbMap2.Name = "cmbMap2"
        Me.cmbMap2.Size = New System.Drawing.Size(240, 22)
        Me.cmbMap2.TabIndex = 6
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(12, 143)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(175, 18)
        Me.lblAmount.TabIndex = 7
        Me.lblAmount.Text = "Amount:"
        '
        'cmbAmount
        '
        Me.cmbAmount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmount.Location = New System.Drawing.Point(190, 140)
        Me.cmbAmount.Name = "cmbAmount"
        Me.cmbAmount.Size = New System.Drawing.Size(240, 22)
        Me.cmbAmount.TabIndex = 8
        '
        'lblReceived
        '
        Me.lblReceived.Location = New System.Drawing.Point(12, 175)
        Me.lblReceived.Name = "lblReceived"
        Me.lblReceived.Size = New System.Drawing.Size(175, 18)
        Me.lblReceived.TabIndex = 9
        Me.lblReceived.Text = "Date received:"
        '
        'cmbReceived
        '
        Me.cmbReceived.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReceived.Location = New System.Drawing.Point(190, 172)
        Me.cmbReceived.Name = "cmbReceived"
        Me.cmbReceived.Size = New System.Drawing.Size(240, 22)
        Me.cmbReceived.TabIndex = 10
        '
        'lblApplied
        '
        Me.lblApplied.Location = New System.Drawing.Point(12, 207)
        Me.lblApplied.Name = "lblApplied"
        Me.lblApplied.Size = New System.Drawing.Size(175, 18)
        Me.lblApplied.TabIndex = 11
        Me.lblApplied.Text = "Date applied:"
        '
        'cmbApplied
        '
        Me.cmbApplied.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbApplied.Location = New System.Drawing.Point(190, 204)
        Me.cmbApplied.Name = "cmbApplied"
        Me.cmbApplied.Size = New System.Drawing.Size(240, 22)
        Me.cmbApplied.TabIndex = 12
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(12, 239)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(175, 18)
        Me.lblNotes.TabIndex = 13
        Me.lblNotes.Text = "Notes:"
        '
        'cmbNotes
        '
        Me.cmbNotes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNotes.Location = New System.Drawing.Point(190, 236)
        Me.cmbNotes.Name = "cmbNotes"
        Me.cmbNotes.Size = New System.Drawing.Size(240, 22)
        Me.cmbNotes.TabIndex = 14
        '
        'frmImportPayment3
        '
        Me.AcceptButton = WizardButtons.FinishButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.cmbNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.cmbApplied)
        Me.Controls.Add(Me.lblApplied)
        Me.Controls.Add(Me.cmbReceived)
        Me.Controls.Add(Me.lblReceived)
        Me.Controls.Add(Me.cmbAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.cmbMap2)
        Me.Controls.Add(Me.lblMap2)
        Me.Controls.Add(Me.cmbMap1)
        Me.Controls.Add(Me.lblMap1)
        Me.Controls.Add(Me.cmbMapping)
        Me.Controls.Add(Me.lblMapping)
        Me.Controls.Add(Me.chkHeaders)
        Me.EnableBack = True
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Hidden
        Me.Name = "frmImportPayment3"
        Me.Text = "Import Payments"
        Me.Title = "Step 3 of 3 - Match Columns"
        Me.ResumeLayout(False)

    End Sub

End Class
