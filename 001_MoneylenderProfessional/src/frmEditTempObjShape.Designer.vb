<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTempObjShape
    Inherits Moneylender_Professional.frmEditTempObjBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbShapeTypes As System.Windows.Forms.ComboBox
    Friend WithEvents chkSolid As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label12 = New System.Windows.Forms.Label
        Me.nmThickness = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbShapeTypes = New System.Windows.Forms.ComboBox
        Me.chkSolid = New System.Windows.Forms.CheckBox
        CType(Me.nmThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(32, 163)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(177, 22)
        Me.Label12.TabIndex = 109
        Me.Label12.Text = "Line Thickness (Inches):"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmThickness
        '
        Me.nmThickness.DecimalPlaces = 2
        Me.nmThickness.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmThickness.Location = New System.Drawing.Point(214, 163)
        Me.nmThickness.Name = "nmThickness"
        Me.nmThickness.Size = New System.Drawing.Size(70, 22)
        Me.nmThickness.TabIndex = 108
        Me.nmThickness.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmThickness.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(94, 126)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 22)
        Me.Label11.TabIndex = 110
        Me.Label11.Text = "Shape Type:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Visible = False
        '
        'cmbShapeTypes
        '
        Me.cmbShapeTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShapeTypes.Items.AddRange(New Object() {"Rectangle", "Circle / Oval", "Rounded Rectangle"})
        Me.cmbShapeTypes.Location = New System.Drawing.Point(214, 126)
        Me.cmbShapeTypes.Name = "cmbShapeTypes"
        Me.cmbShapeTypes.TabIndex = 111
        '
        'chkSolid
        '
        Me.chkSolid.Location = New System.Drawing.Point(214, 200)
        Me.chkSolid.Name = "chkSolid"
        Me.chkSolid.Size = New System.Drawing.Size(126, 20)
        Me.chkSolid.TabIndex = 112
        Me.chkSolid.Text = "Solid Fill"
        '
        'frmEditTempObjShape
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(449, 324)
        Me.Controls.Add(Me.chkSolid)
        Me.Controls.Add(Me.cmbShapeTypes)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.nmThickness)
        Me.Icon = New System.Drawing.Icon(GetType(frmMain), "MLP.ico")
        Me.Name = "frmEditTempObjShape"
        Me.Text = "Edit Template Shape"
        Me.Controls.SetChildIndex(Me.nmThickness, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.cmbShapeTypes, 0)
        Me.Controls.SetChildIndex(Me.chkSolid, 0)
        CType(Me.nmThickness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nmThickness As System.Windows.Forms.NumericUpDown
End Class
