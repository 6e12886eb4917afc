<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.ppvReport = New System.Windows.Forms.PrintPreviewControl()
        Me.pdReport = New System.Drawing.Printing.PrintDocument()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtLast = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtFirst = New System.Windows.Forms.DateTimePicker()
        Me.dlgReport = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.tcReport = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlSort = New System.Windows.Forms.Panel()
        Me.rbSortBorrower = New System.Windows.Forms.RadioButton()
        Me.lblSort = New System.Windows.Forms.Label()
        Me.rbSortAccount = New System.Windows.Forms.RadioButton()
        Me.chkClosedLoans = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtYTDStart = New System.Windows.Forms.DateTimePicker()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnPrintAll = New System.Windows.Forms.Button()
        Me.btnPrint2 = New System.Windows.Forms.Button()
        Me.rbCustom = New System.Windows.Forms.RadioButton()
        Me.rbOpenMaturity = New System.Windows.Forms.RadioButton()
        Me.rbLastMonth = New System.Windows.Forms.RadioButton()
        Me.rbCurrentMonth = New System.Windows.Forms.RadioButton()
        Me.rbLastYear = New System.Windows.Forms.RadioButton()
        Me.rbCurrentYear = New System.Windows.Forms.RadioButton()
        Me.lblOption = New System.Windows.Forms.Label()
        Me.rbYTD = New System.Windows.Forms.RadioButton()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbZoom = New System.Windows.Forms.ComboBox()
        Me.btnPrevPage = New System.Windows.Forms.Button()
        Me.btnNextPage = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.tcReport.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlSort.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ppvReport
        '
        Me.ppvReport.AutoZoom = False
        Me.ppvReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppvReport.Document = Me.pdReport
        Me.ppvReport.Location = New System.Drawing.Point(0, 40)
        Me.ppvReport.Name = "ppvReport"
        Me.ppvReport.Size = New System.Drawing.Size(557, 307)
        Me.ppvReport.TabIndex = 8
        Me.ppvReport.Zoom = 0.24545454545454545R
        '
        'pdReport
        '
        Me.pdReport.DocumentName = "Moneylender Professional Report"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 22)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Report Title:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(91, 7)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(461, 22)
        Me.txtTitle.TabIndex = 6
        Me.txtTitle.Text = "MLP Loan Detail Report"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(309, 191)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 22)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "to:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtLast
        '
        Me.dtLast.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtLast.Location = New System.Drawing.Point(341, 191)
        Me.dtLast.Name = "dtLast"
        Me.dtLast.Size = New System.Drawing.Size(102, 22)
        Me.dtLast.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(78, 191)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Custom Dates:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtFirst
        '
        Me.dtFirst.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFirst.Location = New System.Drawing.Point(205, 191)
        Me.dtFirst.Name = "dtFirst"
        Me.dtFirst.Size = New System.Drawing.Size(102, 22)
        Me.dtFirst.TabIndex = 0
        '
        'dlgReport
        '
        Me.dlgReport.Document = Me.pdReport
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'tcReport
        '
        Me.tcReport.Controls.Add(Me.TabPage1)
        Me.tcReport.Controls.Add(Me.TabPage2)
        Me.tcReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcReport.Location = New System.Drawing.Point(0, 0)
        Me.tcReport.Name = "tcReport"
        Me.tcReport.SelectedIndex = 0
        Me.tcReport.Size = New System.Drawing.Size(807, 548)
        Me.tcReport.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlSort)
        Me.TabPage1.Controls.Add(Me.chkClosedLoans)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.dtYTDStart)
        Me.TabPage1.Controls.Add(Me.btnExport)
        Me.TabPage1.Controls.Add(Me.btnPrintAll)
        Me.TabPage1.Controls.Add(Me.btnPrint2)
        Me.TabPage1.Controls.Add(Me.rbCustom)
        Me.TabPage1.Controls.Add(Me.rbOpenMaturity)
        Me.TabPage1.Controls.Add(Me.rbLastMonth)
        Me.TabPage1.Controls.Add(Me.rbCurrentMonth)
        Me.TabPage1.Controls.Add(Me.rbLastYear)
        Me.TabPage1.Controls.Add(Me.rbCurrentYear)
        Me.TabPage1.Controls.Add(Me.lblOption)
        Me.TabPage1.Controls.Add(Me.rbYTD)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.dtFirst)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.dtLast)
        Me.TabPage1.Controls.Add(Me.lblMessage)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(799, 521)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Settings"
        '
        'pnlSort
        '
        Me.pnlSort.Controls.Add(Me.rbSortBorrower)
        Me.pnlSort.Controls.Add(Me.lblSort)
        Me.pnlSort.Controls.Add(Me.rbSortAccount)
        Me.pnlSort.Location = New System.Drawing.Point(231, 58)
        Me.pnlSort.Name = "pnlSort"
        Me.pnlSort.Size = New System.Drawing.Size(263, 84)
        Me.pnlSort.TabIndex = 24
        Me.pnlSort.Visible = False
        '
        'rbSortBorrower
        '
        Me.rbSortBorrower.Location = New System.Drawing.Point(41, 51)
        Me.rbSortBorrower.Name = "rbSortBorrower"
        Me.rbSortBorrower.Size = New System.Drawing.Size(157, 18)
        Me.rbSortBorrower.TabIndex = 23
        Me.rbSortBorrower.Text = "Borrower"
        '
        'lblSort
        '
        Me.lblSort.Location = New System.Drawing.Point(14, 13)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(141, 18)
        Me.lblSort.TabIndex = 22
        Me.lblSort.Text = "Sort By:"
        '
        'rbSortAccount
        '
        Me.rbSortAccount.Checked = True
        Me.rbSortAccount.Location = New System.Drawing.Point(41, 33)
        Me.rbSortAccount.Name = "rbSortAccount"
        Me.rbSortAccount.Size = New System.Drawing.Size(157, 18)
        Me.rbSortAccount.TabIndex = 21
        Me.rbSortAccount.TabStop = True
        Me.rbSortAccount.Text = "Account Number"
        '
        'chkClosedLoans
        '
        Me.chkClosedLoans.Location = New System.Drawing.Point(173, 291)
        Me.chkClosedLoans.Name = "chkClosedLoans"
        Me.chkClosedLoans.Size = New System.Drawing.Size(170, 24)
        Me.chkClosedLoans.TabIndex = 20
        Me.chkClosedLoans.Text = "Include Closed Loans"
        Me.chkClosedLoans.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(186, 22)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Starting Date for YTD:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Visible = False
        '
        'dtYTDStart
        '
        Me.dtYTDStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtYTDStart.Location = New System.Drawing.Point(205, 215)
        Me.dtYTDStart.Name = "dtYTDStart"
        Me.dtYTDStart.Size = New System.Drawing.Size(102, 22)
        Me.dtYTDStart.TabIndex = 18
        Me.dtYTDStart.Visible = False
        '
        'btnExport
        '
        Me.btnExport.Enabled = False
        Me.btnExport.Location = New System.Drawing.Point(387, 241)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(105, 24)
        Me.btnExport.TabIndex = 17
        Me.btnExport.Text = "Export..."
        Me.btnExport.Visible = False
        '
        'btnPrintAll
        '
        Me.btnPrintAll.Location = New System.Drawing.Point(163, 241)
        Me.btnPrintAll.Name = "btnPrintAll"
        Me.btnPrintAll.Size = New System.Drawing.Size(210, 24)
        Me.btnPrintAll.TabIndex = 16
        Me.btnPrintAll.Text = "Print for All Open Loans"
        '
        'btnPrint2
        '
        Me.btnPrint2.Location = New System.Drawing.Point(69, 241)
        Me.btnPrint2.Name = "btnPrint2"
        Me.btnPrint2.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint2.TabIndex = 15
        Me.btnPrint2.Text = "Print"
        '
        'rbCustom
        '
        Me.rbCustom.Location = New System.Drawing.Point(47, 172)
        Me.rbCustom.Name = "rbCustom"
        Me.rbCustom.Size = New System.Drawing.Size(157, 18)
        Me.rbCustom.TabIndex = 14
        Me.rbCustom.Text = "Other..."
        '
        'rbOpenMaturity
        '
        Me.rbOpenMaturity.Location = New System.Drawing.Point(47, 154)
        Me.rbOpenMaturity.Name = "rbOpenMaturity"
        Me.rbOpenMaturity.Size = New System.Drawing.Size(157, 18)
        Me.rbOpenMaturity.TabIndex = 13
        Me.rbOpenMaturity.Text = "Open to Maturity"
        '
        'rbLastMonth
        '
        Me.rbLastMonth.Location = New System.Drawing.Point(47, 136)
        Me.rbLastMonth.Name = "rbLastMonth"
        Me.rbLastMonth.Size = New System.Drawing.Size(157, 18)
        Me.rbLastMonth.TabIndex = 12
        Me.rbLastMonth.Text = "Last Month"
        '
        'rbCurrentMonth
        '
        Me.rbCurrentMonth.Location = New System.Drawing.Point(47, 118)
        Me.rbCurrentMonth.Name = "rbCurrentMonth"
        Me.rbCurrentMonth.Size = New System.Drawing.Size(157, 18)
        Me.rbCurrentMonth.TabIndex = 11
        Me.rbCurrentMonth.Text = "Current Month"
        '
        'rbLastYear
        '
        Me.rbLastYear.Location = New System.Drawing.Point(47, 100)
        Me.rbLastYear.Name = "rbLastYear"
        Me.rbLastYear.Size = New System.Drawing.Size(157, 18)
        Me.rbLastYear.TabIndex = 10
        Me.rbLastYear.Text = "Last Year"
        '
        'rbCurrentYear
        '
        Me.rbCurrentYear.Checked = True
        Me.rbCurrentYear.Location = New System.Drawing.Point(47, 82)
        Me.rbCurrentYear.Name = "rbCurrentYear"
        Me.rbCurrentYear.Size = New System.Drawing.Size(157, 18)
        Me.rbCurrentYear.TabIndex = 9
        Me.rbCurrentYear.TabStop = True
        Me.rbCurrentYear.Text = "Current Year"
        '
        'lblOption
        '
        Me.lblOption.Location = New System.Drawing.Point(44, 47)
        Me.lblOption.Name = "lblOption"
        Me.lblOption.Size = New System.Drawing.Size(141, 18)
        Me.lblOption.TabIndex = 8
        Me.lblOption.Text = "Date Range:"
        '
        'rbYTD
        '
        Me.rbYTD.Location = New System.Drawing.Point(47, 64)
        Me.rbYTD.Name = "rbYTD"
        Me.rbYTD.Size = New System.Drawing.Size(157, 18)
        Me.rbYTD.TabIndex = 7
        Me.rbYTD.Text = "Year To Date"
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(10, 279)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(542, 56)
        Me.lblMessage.TabIndex = 11
        Me.lblMessage.Text = resources.GetString("lblMessage.Text")
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblMessage.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ppvReport)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(557, 347)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Preview"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbZoom)
        Me.Panel1.Controls.Add(Me.btnPrevPage)
        Me.Panel1.Controls.Add(Me.btnNextPage)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(557, 40)
        Me.Panel1.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(96, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 23)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Page"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(384, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 20)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Preview Zoom:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbZoom
        '
        Me.cmbZoom.Items.AddRange(New Object() {"25%", "50%", "65%", "75%", "100%", "200%", "300%", "400%"})
        Me.cmbZoom.Location = New System.Drawing.Point(488, 8)
        Me.cmbZoom.Name = "cmbZoom"
        Me.cmbZoom.Size = New System.Drawing.Size(65, 22)
        Me.cmbZoom.TabIndex = 15
        Me.cmbZoom.Text = "65%"
        '
        'btnPrevPage
        '
        Me.btnPrevPage.Location = New System.Drawing.Point(8, 8)
        Me.btnPrevPage.Name = "btnPrevPage"
        Me.btnPrevPage.Size = New System.Drawing.Size(80, 24)
        Me.btnPrevPage.TabIndex = 13
        Me.btnPrevPage.Text = "<< Back"
        '
        'btnNextPage
        '
        Me.btnNextPage.Location = New System.Drawing.Point(152, 8)
        Me.btnNextPage.Name = "btnNextPage"
        Me.btnNextPage.Size = New System.Drawing.Size(80, 24)
        Me.btnNextPage.TabIndex = 14
        Me.btnNextPage.Text = "Next >>"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(248, 8)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 12
        Me.btnPrint.Text = "Print"
        '
        'frmReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(807, 548)
        Me.Controls.Add(Me.tcReport)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(576, 400)
        Me.Name = "frmReport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmReport"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tcReport.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.pnlSort.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pdReport As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ppvReport As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents dtFirst As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtLast As System.Windows.Forms.DateTimePicker
    Friend WithEvents dlgReport As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents tcReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbZoom As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrevPage As System.Windows.Forms.Button
    Friend WithEvents btnNextPage As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbLastMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rbCurrentMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rbLastYear As System.Windows.Forms.RadioButton
    Friend WithEvents rbCurrentYear As System.Windows.Forms.RadioButton
    Friend WithEvents rbYTD As System.Windows.Forms.RadioButton
    Friend WithEvents rbOpenMaturity As System.Windows.Forms.RadioButton
    Friend WithEvents btnPrint2 As System.Windows.Forms.Button
    Friend WithEvents rbCustom As System.Windows.Forms.RadioButton
    Friend WithEvents btnPrintAll As System.Windows.Forms.Button
    Friend WithEvents lblOption As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtYTDStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkClosedLoans As System.Windows.Forms.CheckBox
    Friend WithEvents rbSortBorrower As System.Windows.Forms.RadioButton
    Friend WithEvents lblSort As System.Windows.Forms.Label
    Friend WithEvents rbSortAccount As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSort As System.Windows.Forms.Panel
End Class
