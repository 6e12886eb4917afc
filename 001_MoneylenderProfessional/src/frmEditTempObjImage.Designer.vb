<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTempObjImage
    Inherits Moneylender_Professional.frmEditTempObjBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnImage As System.Windows.Forms.Button
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbImage = New System.Windows.Forms.PictureBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnImage = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbImage
        '
        Me.pbImage.BackColor = System.Drawing.Color.White
        Me.pbImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbImage.Location = New System.Drawing.Point(199, 82)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(200, 200)
        Me.pbImage.TabIndex = 102
        Me.pbImage.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(20, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 22)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Height:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Visible = False
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 2
        Me.NumericUpDown1.Location = New System.Drawing.Point(80, 296)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(70, 22)
        Me.NumericUpDown1.TabIndex = 104
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown1.Visible = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(22, 271)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 22)
        Me.Label12.TabIndex = 105
        Me.Label12.Text = "Width:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Visible = False
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 2
        Me.NumericUpDown2.Location = New System.Drawing.Point(80, 271)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(70, 22)
        Me.NumericUpDown2.TabIndex = 103
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown2.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(21, 252)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(138, 15)
        Me.Label13.TabIndex = 107
        Me.Label13.Text = "Printed Size (Inches)"
        Me.Label13.Visible = False
        '
        'btnImage
        '
        Me.btnImage.Location = New System.Drawing.Point(61, 136)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.TabIndex = 7
        Me.btnImage.Text = "Image..."
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(11, 166)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(175, 15)
        Me.Label14.TabIndex = 109
        Me.Label14.Text = "(Sample may be distorted)"
        '
        'frmEditTempObjImage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(449, 324)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.pbImage)
        Me.Icon = New System.Drawing.Icon(GetType(frmMain), "MLP.ico")
        Me.Name = "frmEditTempObjImage"
        Me.Text = "Edit Template Image"
        Me.Controls.SetChildIndex(Me.pbImage, 0)
        Me.Controls.SetChildIndex(Me.NumericUpDown2, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.NumericUpDown1, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
