<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBwrWiz8Metro2Status
    Inherits frmBwrWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbTransactionType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbECOACode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCII As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbAddressIndicator As System.Windows.Forms.ComboBox
    Friend WithEvents cmbResidence As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents cmbState As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbTransactionType = New System.Windows.Forms.ComboBox
        Me.cmbECOACode = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbCII = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbCountry = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbState = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbAddressIndicator = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbResidence = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(425, 39)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Metro2 reports require some additional information regarding the borrower.  Pleas" & _
            "e set/adjust this information below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(70, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 22)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Transaction:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTransactionType
        '
        Me.cmbTransactionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransactionType.Location = New System.Drawing.Point(153, 88)
        Me.cmbTransactionType.Name = "cmbTransactionType"
        Me.cmbTransactionType.Size = New System.Drawing.Size(219, 22)
        Me.cmbTransactionType.TabIndex = 102
        '
        'cmbECOACode
        '
        Me.cmbECOACode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbECOACode.Location = New System.Drawing.Point(153, 115)
        Me.cmbECOACode.Name = "cmbECOACode"
        Me.cmbECOACode.Size = New System.Drawing.Size(270, 22)
        Me.cmbECOACode.TabIndex = 104
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(70, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 22)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "ECOA Code:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCII
        '
        Me.cmbCII.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCII.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.cmbCII.Location = New System.Drawing.Point(110, 144)
        Me.cmbCII.Name = "cmbCII"
        Me.cmbCII.Size = New System.Drawing.Size(329, 20)
        Me.cmbCII.TabIndex = 106
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Label4.Location = New System.Drawing.Point(4, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 20)
        Me.Label4.TabIndex = 105
        Me.Label4.Text = "Consumer Info. Ind.:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCountry
        '
        Me.cmbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCountry.Location = New System.Drawing.Point(155, 171)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Size = New System.Drawing.Size(219, 22)
        Me.cmbCountry.TabIndex = 108
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(72, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 22)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "Country:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbState
        '
        Me.cmbState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbState.Location = New System.Drawing.Point(155, 193)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(219, 22)
        Me.cmbState.TabIndex = 110
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(72, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 22)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "State:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAddressIndicator
        '
        Me.cmbAddressIndicator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddressIndicator.Location = New System.Drawing.Point(97, 229)
        Me.cmbAddressIndicator.Name = "cmbAddressIndicator"
        Me.cmbAddressIndicator.Size = New System.Drawing.Size(219, 22)
        Me.cmbAddressIndicator.TabIndex = 112
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(38, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 22)
        Me.Label7.TabIndex = 111
        Me.Label7.Text = "Address:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbResidence
        '
        Me.cmbResidence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResidence.Location = New System.Drawing.Point(316, 229)
        Me.cmbResidence.Name = "cmbResidence"
        Me.cmbResidence.Size = New System.Drawing.Size(66, 22)
        Me.cmbResidence.TabIndex = 114
        '
        'frmBwrWiz8Metro2Status
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.cmbResidence)
        Me.Controls.Add(Me.cmbAddressIndicator)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbState)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbCountry)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbCII)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbECOACode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbTransactionType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmBwrWiz8Metro2Status"
        Me.Title = "Borrower's Metro2 Status"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cmbTransactionType, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cmbECOACode, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.cmbCII, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.cmbCountry, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.cmbState, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.cmbAddressIndicator, 0)
        Me.Controls.SetChildIndex(Me.cmbResidence, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
