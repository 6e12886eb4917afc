<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport1098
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Doe, Jane", "TW00001", "DranoVio Finance", "123-45-6789", "12-3456789", "$8,924.86"}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport1098))
        Me.lvLenders = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbYear = New System.Windows.Forms.ComboBox()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbTINSource = New System.Windows.Forms.ComboBox()
        Me.lblCheck = New System.Windows.Forms.Label()
        Me.cmbPrintType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbPoints = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTotals = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nmOffsetAdjustment = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.nmOffsetAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvLenders
        '
        Me.lvLenders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLenders.CheckBoxes = True
        Me.lvLenders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader6, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvLenders.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lvLenders.FullRowSelect = True
        Me.lvLenders.GridLines = True
        Me.lvLenders.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        ListViewItem1.StateImageIndex = 0
        Me.lvLenders.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lvLenders.Location = New System.Drawing.Point(11, 99)
        Me.lvLenders.Margin = New System.Windows.Forms.Padding(2)
        Me.lvLenders.Name = "lvLenders"
        Me.lvLenders.Size = New System.Drawing.Size(762, 262)
        Me.lvLenders.TabIndex = 10
        Me.lvLenders.UseCompatibleStateImageBehavior = False
        Me.lvLenders.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Borrower"
        Me.ColumnHeader1.Width = 147
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Account"
        Me.ColumnHeader6.Width = 103
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Lender"
        Me.ColumnHeader2.Width = 131
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Bwr TaxID"
        Me.ColumnHeader3.Width = 85
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Lndr TaxID"
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Interest/Pts"
        Me.ColumnHeader5.Width = 90
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label22.Location = New System.Drawing.Point(177, 9)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(431, 22)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Please set these options before choosing recipients."
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.Location = New System.Drawing.Point(40, 39)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 22)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Tax Year:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbYear
        '
        Me.cmbYear.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYear.Items.AddRange(New Object() {"2018", "2017", "2016", "2015", "2014", "2013", "2012", "2011", "2010", "2009", "2008", "2007"})
        Me.cmbYear.Location = New System.Drawing.Point(139, 39)
        Me.cmbYear.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(79, 22)
        Me.cmbYear.TabIndex = 2
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(14, 73)
        Me.btnSelectAll.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(98, 22)
        Me.btnSelectAll.TabIndex = 8
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(116, 73)
        Me.btnSelectNone.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(98, 22)
        Me.btnSelectNone.TabIndex = 9
        Me.btnSelectNone.Text = "Select None"
        Me.btnSelectNone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(495, 428)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(90, 22)
        Me.btnPreview.TabIndex = 13
        Me.btnPreview.Text = "Preview"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(589, 428)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(90, 22)
        Me.btnPrint.TabIndex = 14
        Me.btnPrint.Text = "Print"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(683, 428)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 22)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Close"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.Location = New System.Drawing.Point(226, 38)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 22)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Lender TaxID Field:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTINSource
        '
        Me.cmbTINSource.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbTINSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTINSource.Items.AddRange(New Object() {"Custom1", "Custom2", "Custom3", "Custom4"})
        Me.cmbTINSource.Location = New System.Drawing.Point(375, 38)
        Me.cmbTINSource.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbTINSource.Name = "cmbTINSource"
        Me.cmbTINSource.Size = New System.Drawing.Size(153, 22)
        Me.cmbTINSource.TabIndex = 4
        '
        'lblCheck
        '
        Me.lblCheck.Location = New System.Drawing.Point(224, 73)
        Me.lblCheck.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCheck.Name = "lblCheck"
        Me.lblCheck.Size = New System.Drawing.Size(441, 22)
        Me.lblCheck.TabIndex = 7
        Me.lblCheck.Text = "Check the box next to each Borrower/Lender combination to print."
        Me.lblCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbPrintType
        '
        Me.cmbPrintType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPrintType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrintType.Items.AddRange(New Object() {"Two-Up Substitute 1098 (8.5"" x 11"")", "One-Up Substitute 1098 (8.5"" x 11"")", "Data Only Two-Up (for official IRS 1098s)", "Data Only One-Up (for official IRS 1098s)"})
        Me.cmbPrintType.Location = New System.Drawing.Point(144, 428)
        Me.cmbPrintType.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPrintType.Name = "cmbPrintType"
        Me.cmbPrintType.Size = New System.Drawing.Size(347, 22)
        Me.cmbPrintType.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(11, 427)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 22)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Layout Option:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPoints
        '
        Me.cmbPoints.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbPoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPoints.Items.AddRange(New Object() {"Keep Separate", "Add to Interest"})
        Me.cmbPoints.Location = New System.Drawing.Point(629, 40)
        Me.cmbPoints.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPoints.Name = "cmbPoints"
        Me.cmbPoints.Size = New System.Drawing.Size(116, 22)
        Me.cmbPoints.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.Location = New System.Drawing.Point(536, 39)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 22)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Points:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotals
        '
        Me.lblTotals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotals.Location = New System.Drawing.Point(269, 366)
        Me.lblTotals.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTotals.Name = "lblTotals"
        Me.lblTotals.Size = New System.Drawing.Size(499, 22)
        Me.lblTotals.TabIndex = 16
        Me.lblTotals.Text = "Click Preview or Print to see totals for Form 1096"
        Me.lblTotals.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 370)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 14)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Bottom Copy Adjustment:"
        '
        'nmOffsetAdjustment
        '
        Me.nmOffsetAdjustment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nmOffsetAdjustment.Location = New System.Drawing.Point(183, 366)
        Me.nmOffsetAdjustment.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nmOffsetAdjustment.Name = "nmOffsetAdjustment"
        Me.nmOffsetAdjustment.Size = New System.Drawing.Size(78, 22)
        Me.nmOffsetAdjustment.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(8, 391)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(760, 35)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'frmReport1098
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nmOffsetAdjustment)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblTotals)
        Me.Controls.Add(Me.cmbPoints)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbPrintType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCheck)
        Me.Controls.Add(Me.cmbTINSource)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.cmbYear)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.lvLenders)
        Me.Controls.Add(Me.btnSelectNone)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "frmReport1098"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Substitute 1098 Forms"
        CType(Me.nmOffsetAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvLenders As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbYear As System.Windows.Forms.ComboBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTINSource As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblCheck As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbPrintType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPoints As System.Windows.Forms.ComboBox
    Friend WithEvents lblTotals As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nmOffsetAdjustment As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
End Class
