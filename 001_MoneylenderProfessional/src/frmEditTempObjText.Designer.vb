<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTempObjText
    Inherits Moneylender_Professional.frmEditTempObjBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents btnSpecialValue As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnChangeFont As System.Windows.Forms.Button
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkBold As System.Windows.Forms.CheckBox
    Friend WithEvents chkItalic As System.Windows.Forms.CheckBox
    Friend WithEvents pbBackColor As System.Windows.Forms.PictureBox
    Friend WithEvents pbBorderColor As System.Windows.Forms.PictureBox
    Friend WithEvents chkBackground As System.Windows.Forms.CheckBox
    Friend WithEvents chkBorder As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEditTempObjText))
        Me.txtText = New System.Windows.Forms.TextBox
        Me.btnSpecialValue = New System.Windows.Forms.Button
        Me.lblFont = New System.Windows.Forms.Label
        Me.btnChangeFont = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbAlignment = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.chkBold = New System.Windows.Forms.CheckBox
        Me.chkItalic = New System.Windows.Forms.CheckBox
        Me.pbBackColor = New System.Windows.Forms.PictureBox
        Me.pbBorderColor = New System.Windows.Forms.PictureBox
        Me.chkBackground = New System.Windows.Forms.CheckBox
        Me.chkBorder = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'txtText
        '
        Me.txtText.AcceptsReturn = True
        Me.txtText.AcceptsTab = True
        Me.txtText.Location = New System.Drawing.Point(8, 159)
        Me.txtText.MaxLength = 250
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(433, 128)
        Me.txtText.TabIndex = 14
        Me.txtText.Text = "TextBox1"
        '
        'btnSpecialValue
        '
        Me.btnSpecialValue.Location = New System.Drawing.Point(96, 134)
        Me.btnSpecialValue.Name = "btnSpecialValue"
        Me.btnSpecialValue.Size = New System.Drawing.Size(138, 23)
        Me.btnSpecialValue.TabIndex = 13
        Me.btnSpecialValue.Text = "<<Insert Value>>"
        '
        'lblFont
        '
        Me.lblFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFont.Location = New System.Drawing.Point(122, 76)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(268, 23)
        Me.lblFont.TabIndex = 21
        Me.lblFont.Text = "Verdana, 9pt"
        Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnChangeFont
        '
        Me.btnChangeFont.Location = New System.Drawing.Point(6, 76)
        Me.btnChangeFont.Name = "btnChangeFont"
        Me.btnChangeFont.Size = New System.Drawing.Size(108, 23)
        Me.btnChangeFont.TabIndex = 7
        Me.btnChangeFont.Text = "Change Font"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(124, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 22)
        Me.Label13.TabIndex = 101
        Me.Label13.Text = "Alignment:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAlignment
        '
        Me.cmbAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cmbAlignment.Location = New System.Drawing.Point(199, 106)
        Me.cmbAlignment.Name = "cmbAlignment"
        Me.cmbAlignment.Size = New System.Drawing.Size(86, 22)
        Me.cmbAlignment.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(7, 137)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 22)
        Me.Label12.TabIndex = 103
        Me.Label12.Text = "Text:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkBold
        '
        Me.chkBold.Enabled = False
        Me.chkBold.Location = New System.Drawing.Point(392, 73)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(55, 15)
        Me.chkBold.TabIndex = 8
        Me.chkBold.Text = "Bold"
        '
        'chkItalic
        '
        Me.chkItalic.Enabled = False
        Me.chkItalic.Location = New System.Drawing.Point(392, 88)
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.Size = New System.Drawing.Size(55, 15)
        Me.chkItalic.TabIndex = 9
        Me.chkItalic.Text = "Italic"
        '
        'pbBackColor
        '
        Me.pbBackColor.BackColor = System.Drawing.Color.White
        Me.pbBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbBackColor.Location = New System.Drawing.Point(422, 112)
        Me.pbBackColor.Name = "pbBackColor"
        Me.pbBackColor.Size = New System.Drawing.Size(20, 20)
        Me.pbBackColor.TabIndex = 107
        Me.pbBackColor.TabStop = False
        '
        'pbBorderColor
        '
        Me.pbBorderColor.BackColor = System.Drawing.Color.White
        Me.pbBorderColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbBorderColor.Location = New System.Drawing.Point(422, 133)
        Me.pbBorderColor.Name = "pbBorderColor"
        Me.pbBorderColor.Size = New System.Drawing.Size(20, 20)
        Me.pbBorderColor.TabIndex = 109
        Me.pbBorderColor.TabStop = False
        '
        'chkBackground
        '
        Me.chkBackground.Location = New System.Drawing.Point(298, 114)
        Me.chkBackground.Name = "chkBackground"
        Me.chkBackground.Size = New System.Drawing.Size(124, 20)
        Me.chkBackground.TabIndex = 11
        Me.chkBackground.Text = "Fill Background:"
        '
        'chkBorder
        '
        Me.chkBorder.Location = New System.Drawing.Point(298, 133)
        Me.chkBorder.Name = "chkBorder"
        Me.chkBorder.Size = New System.Drawing.Size(124, 20)
        Me.chkBorder.TabIndex = 12
        Me.chkBorder.Text = "Draw Border:"
        '
        'frmEditTempObjText
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(449, 324)
        Me.Controls.Add(Me.chkBorder)
        Me.Controls.Add(Me.chkBackground)
        Me.Controls.Add(Me.pbBorderColor)
        Me.Controls.Add(Me.pbBackColor)
        Me.Controls.Add(Me.chkItalic)
        Me.Controls.Add(Me.chkBold)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbAlignment)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnChangeFont)
        Me.Controls.Add(Me.lblFont)
        Me.Controls.Add(Me.btnSpecialValue)
        Me.Controls.Add(Me.txtText)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditTempObjText"
        Me.Text = "frmEditTempObjText"
        Me.Controls.SetChildIndex(Me.txtText, 0)
        Me.Controls.SetChildIndex(Me.btnSpecialValue, 0)
        Me.Controls.SetChildIndex(Me.lblFont, 0)
        Me.Controls.SetChildIndex(Me.btnChangeFont, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.cmbAlignment, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.chkBold, 0)
        Me.Controls.SetChildIndex(Me.chkItalic, 0)
        Me.Controls.SetChildIndex(Me.pbBackColor, 0)
        Me.Controls.SetChildIndex(Me.pbBorderColor, 0)
        Me.Controls.SetChildIndex(Me.chkBackground, 0)
        Me.Controls.SetChildIndex(Me.chkBorder, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
