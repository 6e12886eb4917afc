<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBwrWiz5Picture
    Inherits Moneylender_Professional.frmBwrWizTemplate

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pbPicture = New System.Windows.Forms.PictureBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnNoPicture = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'pbPicture
        '
        Me.pbPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPicture.Location = New System.Drawing.Point(181, 118)
        Me.pbPicture.Name = "pbPicture"
        Me.pbPicture.Size = New System.Drawing.Size(80, 80)
        Me.pbPicture.TabIndex = 100
        Me.pbPicture.TabStop = False
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(114, 219)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(92, 23)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "Browse"
        '
        'btnNoPicture
        '
        Me.btnNoPicture.Location = New System.Drawing.Point(236, 219)
        Me.btnNoPicture.Name = "btnNoPicture"
        Me.btnNoPicture.Size = New System.Drawing.Size(92, 23)
        Me.btnNoPicture.TabIndex = 1
        Me.btnNoPicture.Text = "No Picture"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(42, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(359, 59)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "If you would like to include a picture of this borrower please click browse and l" & _
        "ocate the image. Please note the the image will be resized to 80x80 pixels"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmBwrWiz5Picture
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNoPicture)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.pbPicture)
        Me.Name = "frmBwrWiz5Picture"
        Me.Title = "Picture"
        Me.Controls.SetChildIndex(Me.pbPicture, 0)
        Me.Controls.SetChildIndex(Me.btnBrowse, 0)
        Me.Controls.SetChildIndex(Me.btnNoPicture, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents pbPicture As System.Windows.Forms.PictureBox
    Friend WithEvents btnNoPicture As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
