Partial Class frmHistoricalTemplate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtTarget As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHistoricalTemplate))
        Me.lblLoan = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbTemplate = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtTarget = New System.Windows.Forms.DateTimePicker
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnDone = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblLoan
        '
        Me.lblLoan.Location = New System.Drawing.Point(9, 8)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(315, 18)
        Me.lblLoan.TabIndex = 0
        Me.lblLoan.Text = "AZ00001 - $15,000.00"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Template:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTemplate
        '
        Me.cmbTemplate.DisplayMember = "ToString"
        Me.cmbTemplate.Location = New System.Drawing.Point(78, 42)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(244, 22)
        Me.cmbTemplate.TabIndex = 2
        Me.cmbTemplate.ValueMember = "ObjectID"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(48, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 22)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Target Date:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtTarget
        '
        Me.dtTarget.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTarget.Location = New System.Drawing.Point(136, 80)
        Me.dtTarget.Name = "dtTarget"
        Me.dtTarget.Size = New System.Drawing.Size(109, 22)
        Me.dtTarget.TabIndex = 4
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(46, 118)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 5
        Me.btnPreview.Text = "Preview"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(129, 118)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "Print"
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(212, 118)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.TabIndex = 7
        Me.btnDone.Text = "Done"
        '
        'frmHistoricalTemplate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(332, 160)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.dtTarget)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLoan)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHistoricalTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Simulate Historical Statement"
        Me.ResumeLayout(False)

    End Sub

End Class
