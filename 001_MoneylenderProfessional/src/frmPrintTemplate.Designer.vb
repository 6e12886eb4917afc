<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTemplate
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbRecipients As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblPmtNote As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrintTemplate))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbRecipients = New System.Windows.Forms.ComboBox()
        Me.cmbTemplates = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtStart = New System.Windows.Forms.DateTimePicker()
        Me.dtEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblPmtNote = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(79, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Choose which loans to print."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbRecipients
        '
        Me.cmbRecipients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecipients.Items.AddRange(New Object() {"Current loan", "All open loans", "Open loans that are due", "Open loans that are due within date range", "Open loans that are due or late", "Open loans that are late", "Open loans that are 30 days late", "Open loans that are 60 days late", "Open loans that are 90 days late", "Open loans that are 120 days late", "Open loans that are 150 days late", "Open loans that are 180 days late", "Open loans that are severely late"})
        Me.cmbRecipients.Location = New System.Drawing.Point(36, 86)
        Me.cmbRecipients.Name = "cmbRecipients"
        Me.cmbRecipients.Size = New System.Drawing.Size(286, 22)
        Me.cmbRecipients.TabIndex = 1
        '
        'cmbTemplates
        '
        Me.cmbTemplates.DisplayMember = "ToString"
        Me.cmbTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplates.Location = New System.Drawing.Point(31, 28)
        Me.cmbTemplates.Name = "cmbTemplates"
        Me.cmbTemplates.Size = New System.Drawing.Size(296, 22)
        Me.cmbTemplates.TabIndex = 0
        Me.cmbTemplates.ValueMember = "ObjectID"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(52, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(255, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Choose the template to print."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnPreview
        '
        Me.btnPreview.Enabled = False
        Me.btnPreview.Location = New System.Drawing.Point(41, 171)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(83, 23)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Preview..."
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancel.Location = New System.Drawing.Point(235, 171)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Done"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 22)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "between:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtStart
        '
        Me.dtStart.Enabled = False
        Me.dtStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtStart.Location = New System.Drawing.Point(84, 127)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.Size = New System.Drawing.Size(113, 22)
        Me.dtStart.TabIndex = 2
        '
        'dtEnd
        '
        Me.dtEnd.Enabled = False
        Me.dtEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEnd.Location = New System.Drawing.Point(225, 127)
        Me.dtEnd.Name = "dtEnd"
        Me.dtEnd.Size = New System.Drawing.Size(113, 22)
        Me.dtEnd.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(197, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 22)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "and"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(17, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(332, 47)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Templates for individual payments (vouchers, for example) are only displayed if e" & _
    "xactly one loan is selected in the main window."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnPrint
        '
        Me.btnPrint.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnPrint.Location = New System.Drawing.Point(138, 171)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(83, 23)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "Print"
        '
        'lblPmtNote
        '
        Me.lblPmtNote.Location = New System.Drawing.Point(79, 110)
        Me.lblPmtNote.Name = "lblPmtNote"
        Me.lblPmtNote.Size = New System.Drawing.Size(201, 17)
        Me.lblPmtNote.TabIndex = 11
        Me.lblPmtNote.Text = "Print for payments due:"
        Me.lblPmtNote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPmtNote.Visible = False
        '
        'frmPrintTemplate
        '
        Me.AcceptButton = Me.btnPreview
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(359, 256)
        Me.Controls.Add(Me.lblPmtNote)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.cmbTemplates)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbRecipients)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtEnd)
        Me.Controls.Add(Me.dtStart)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Template"
        Me.ResumeLayout(False)

    End Sub

End Class
