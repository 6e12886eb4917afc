<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport1099Misc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Sample Lending Co", "00-0000000", "$171,968.43"}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport1099Misc))
        Me.lvLenders = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.lblCheck = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbYear = New System.Windows.Forms.ComboBox()
        Me.txtPTIN = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPAddress = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPCity = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPState = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPZip = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPPHone = New System.Windows.Forms.TextBox()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSelectNonzero = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbTINSource = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lvLenders
        '
        Me.lvLenders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLenders.CheckBoxes = True
        Me.lvLenders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvLenders.FullRowSelect = True
        Me.lvLenders.GridLines = True
        Me.lvLenders.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        ListViewItem1.StateImageIndex = 0
        Me.lvLenders.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lvLenders.Location = New System.Drawing.Point(12, 22)
        Me.lvLenders.Name = "lvLenders"
        Me.lvLenders.Size = New System.Drawing.Size(478, 158)
        Me.lvLenders.TabIndex = 0
        Me.lvLenders.UseCompatibleStateImageBehavior = False
        Me.lvLenders.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Lender"
        Me.ColumnHeader1.Width = 215
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "TIN (Custom4)"
        Me.ColumnHeader2.Width = 103
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Income (Box 3)"
        Me.ColumnHeader3.Width = 122
        '
        'lblCheck
        '
        Me.lblCheck.Location = New System.Drawing.Point(24, 6)
        Me.lblCheck.Name = "lblCheck"
        Me.lblCheck.Size = New System.Drawing.Size(426, 15)
        Me.lblCheck.TabIndex = 1
        Me.lblCheck.Text = "Check the box next to each lender who will receive a 1099-MISC"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.Location = New System.Drawing.Point(17, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tax Year:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbYear
        '
        Me.cmbYear.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYear.Items.AddRange(New Object() {"2007", "2008", "2009", "2010", "2011", "2012", "2013", "2014", "2015", "2016", "2017"})
        Me.cmbYear.Location = New System.Drawing.Point(87, 184)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(68, 22)
        Me.cmbYear.TabIndex = 1
        '
        'txtPTIN
        '
        Me.txtPTIN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPTIN.Location = New System.Drawing.Point(126, 220)
        Me.txtPTIN.Name = "txtPTIN"
        Me.txtPTIN.Size = New System.Drawing.Size(99, 22)
        Me.txtPTIN.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label3.Location = New System.Drawing.Point(38, 220)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 22)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Payer's TIN:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.Location = New System.Drawing.Point(53, 249)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 22)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Payer's Name:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPName
        '
        Me.txtPName.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPName.Location = New System.Drawing.Point(157, 249)
        Me.txtPName.Name = "txtPName"
        Me.txtPName.Size = New System.Drawing.Size(283, 22)
        Me.txtPName.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.Location = New System.Drawing.Point(53, 274)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 22)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Payer's Street:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPAddress
        '
        Me.txtPAddress.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPAddress.Location = New System.Drawing.Point(157, 274)
        Me.txtPAddress.Name = "txtPAddress"
        Me.txtPAddress.Size = New System.Drawing.Size(283, 22)
        Me.txtPAddress.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.Location = New System.Drawing.Point(53, 299)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 22)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Payer's City:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPCity
        '
        Me.txtPCity.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPCity.Location = New System.Drawing.Point(157, 299)
        Me.txtPCity.Name = "txtPCity"
        Me.txtPCity.Size = New System.Drawing.Size(210, 22)
        Me.txtPCity.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.Location = New System.Drawing.Point(53, 324)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 22)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Payer's Sate:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPState
        '
        Me.txtPState.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPState.Location = New System.Drawing.Point(157, 324)
        Me.txtPState.Name = "txtPState"
        Me.txtPState.Size = New System.Drawing.Size(38, 22)
        Me.txtPState.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.Location = New System.Drawing.Point(53, 349)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 22)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Payer's Zip:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPZip
        '
        Me.txtPZip.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPZip.Location = New System.Drawing.Point(157, 349)
        Me.txtPZip.Name = "txtPZip"
        Me.txtPZip.Size = New System.Drawing.Size(103, 22)
        Me.txtPZip.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label9.Location = New System.Drawing.Point(53, 374)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 22)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Payer's Phone:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPPHone
        '
        Me.txtPPHone.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPPHone.Location = New System.Drawing.Point(157, 374)
        Me.txtPPHone.Name = "txtPPHone"
        Me.txtPPHone.Size = New System.Drawing.Size(117, 22)
        Me.txtPPHone.TabIndex = 12
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSelectAll.Location = New System.Drawing.Point(293, 184)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectAll.TabIndex = 3
        Me.btnSelectAll.Text = "Select All"
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSelectNone.Location = New System.Drawing.Point(375, 184)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(106, 23)
        Me.btnSelectNone.TabIndex = 4
        Me.btnSelectNone.Text = "Select None"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPreview.Location = New System.Drawing.Point(125, 408)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(75, 23)
        Me.btnPreview.TabIndex = 13
        Me.btnPreview.Text = "Preview"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPrint.Location = New System.Drawing.Point(209, 408)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 23)
        Me.btnPrint.TabIndex = 14
        Me.btnPrint.Text = "Print"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.Location = New System.Drawing.Point(293, 408)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Close"
        '
        'btnSelectNonzero
        '
        Me.btnSelectNonzero.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSelectNonzero.Location = New System.Drawing.Point(162, 184)
        Me.btnSelectNonzero.Name = "btnSelectNonzero"
        Me.btnSelectNonzero.Size = New System.Drawing.Size(124, 23)
        Me.btnSelectNonzero.TabIndex = 2
        Me.btnSelectNonzero.Text = "Select Nonzero"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.Location = New System.Drawing.Point(246, 220)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 22)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Recipient's TIN:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTINSource
        '
        Me.cmbTINSource.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmbTINSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTINSource.Items.AddRange(New Object() {"Custom1", "Custom2", "Custom3", "Custom4"})
        Me.cmbTINSource.Location = New System.Drawing.Point(354, 220)
        Me.cmbTINSource.Name = "cmbTINSource"
        Me.cmbTINSource.Size = New System.Drawing.Size(121, 22)
        Me.cmbTINSource.TabIndex = 6
        '
        'frmReport1099Misc
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(502, 441)
        Me.Controls.Add(Me.cmbTINSource)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSelectNonzero)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPPHone)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPZip)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPState)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPCity)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPAddress)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPTIN)
        Me.Controls.Add(Me.cmbYear)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblCheck)
        Me.Controls.Add(Me.lvLenders)
        Me.Controls.Add(Me.btnSelectNone)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmReport1099Misc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print 1099-MISC Forms"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvLenders As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbYear As System.Windows.Forms.ComboBox
    Friend WithEvents txtPTIN As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents lblCheck As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSelectNonzero As System.Windows.Forms.Button
    Friend WithEvents txtPName As System.Windows.Forms.TextBox
    Friend WithEvents txtPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtPCity As System.Windows.Forms.TextBox
    Friend WithEvents txtPState As System.Windows.Forms.TextBox
    Friend WithEvents txtPZip As System.Windows.Forms.TextBox
    Friend WithEvents txtPPHone As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTINSource As System.Windows.Forms.ComboBox
End Class
