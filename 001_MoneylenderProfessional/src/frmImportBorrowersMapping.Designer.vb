<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportBorrowersMapping
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportBorrowersMapping))
        Me.lstSource = New System.Windows.Forms.ListBox()
        Me.lstDest = New System.Windows.Forms.ListBox()
        Me.lstMap = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblValues = New System.Windows.Forms.Label()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbSheet = New System.Windows.Forms.ComboBox()
        Me.chkHeaders = New System.Windows.Forms.CheckBox()
        Me.chkBothAddresses = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lstSource
        '
        Me.lstSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSource.FormattingEnabled = True
        Me.lstSource.ItemHeight = 20
        Me.lstSource.Location = New System.Drawing.Point(12, 184)
        Me.lstSource.Name = "lstSource"
        Me.lstSource.Size = New System.Drawing.Size(273, 324)
        Me.lstSource.TabIndex = 5
        '
        'lstDest
        '
        Me.lstDest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstDest.FormattingEnabled = True
        Me.lstDest.ItemHeight = 20
        Me.lstDest.Location = New System.Drawing.Point(291, 184)
        Me.lstDest.Name = "lstDest"
        Me.lstDest.Size = New System.Drawing.Size(223, 324)
        Me.lstDest.TabIndex = 7
        '
        'lstMap
        '
        Me.lstMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMap.FormattingEnabled = True
        Me.lstMap.ItemHeight = 20
        Me.lstMap.Location = New System.Drawing.Point(520, 32)
        Me.lstMap.Name = "lstMap"
        Me.lstMap.Size = New System.Drawing.Size(315, 584)
        Me.lstMap.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 158)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Source Fields"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(287, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Destination Fields"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(520, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Field Mappings"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(520, 618)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(315, 51)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "To clear a field mapping, select it and press the Delete key."
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(12, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(502, 50)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "To create a field mapping, select a field from the source list and a field from t" & _
            "he destination list."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblValues
        '
        Me.lblValues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValues.Location = New System.Drawing.Point(12, 511)
        Me.lblValues.Name = "lblValues"
        Me.lblValues.Size = New System.Drawing.Size(502, 193)
        Me.lblValues.TabIndex = 10
        Me.lblValues.Text = "Values found in the FirstName field:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Paul" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Steve" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "John" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pat" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "James" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Denise" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Petunia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "..."
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(524, 672)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(193, 29)
        Me.btnImport.TabIndex = 12
        Me.btnImport.Text = "Import Borrowers"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(723, 672)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 29)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(149, 20)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Choose Worksheet:"
        '
        'cmbSheet
        '
        Me.cmbSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSheet.FormattingEnabled = True
        Me.cmbSheet.Location = New System.Drawing.Point(167, 12)
        Me.cmbSheet.Name = "cmbSheet"
        Me.cmbSheet.Size = New System.Drawing.Size(347, 28)
        Me.cmbSheet.TabIndex = 2
        '
        'chkHeaders
        '
        Me.chkHeaders.AutoSize = True
        Me.chkHeaders.Checked = True
        Me.chkHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHeaders.Location = New System.Drawing.Point(12, 96)
        Me.chkHeaders.Name = "chkHeaders"
        Me.chkHeaders.Size = New System.Drawing.Size(306, 24)
        Me.chkHeaders.TabIndex = 13
        Me.chkHeaders.Text = "The first row contains column headers."
        Me.chkHeaders.UseVisualStyleBackColor = True
        '
        'chkBothAddresses
        '
        Me.chkBothAddresses.AutoSize = True
        Me.chkBothAddresses.Checked = True
        Me.chkBothAddresses.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBothAddresses.Location = New System.Drawing.Point(12, 126)
        Me.chkBothAddresses.Name = "chkBothAddresses"
        Me.chkBothAddresses.Size = New System.Drawing.Size(439, 24)
        Me.chkBothAddresses.TabIndex = 14
        Me.chkBothAddresses.Text = "Copy address info to both Physical and Mailing addresses"
        Me.chkBothAddresses.UseVisualStyleBackColor = True
        '
        'frmImportBorrowersMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(847, 713)
        Me.Controls.Add(Me.chkBothAddresses)
        Me.Controls.Add(Me.chkHeaders)
        Me.Controls.Add(Me.cmbSheet)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.lblValues)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstMap)
        Me.Controls.Add(Me.lstDest)
        Me.Controls.Add(Me.lstSource)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportBorrowersMapping"
        Me.Text = "Import Borrowers"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstSource As System.Windows.Forms.ListBox
    Friend WithEvents lstDest As System.Windows.Forms.ListBox
    Friend WithEvents lstMap As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblValues As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbSheet As System.Windows.Forms.ComboBox
    Friend WithEvents chkHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents chkBothAddresses As System.Windows.Forms.CheckBox
End Class
