Partial Class frmNetProgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbGress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStat As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pbGress = New System.Windows.Forms.ProgressBar
        Me.lblStat = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'pbGress
        '
        Me.pbGress.Location = New System.Drawing.Point(0, 19)
        Me.pbGress.Name = "pbGress"
        Me.pbGress.Size = New System.Drawing.Size(283, 10)
        Me.pbGress.TabIndex = 0
        '
        'lblStat
        '
        Me.lblStat.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblStat.Location = New System.Drawing.Point(0, 0)
        Me.lblStat.Name = "lblStat"
        Me.lblStat.Size = New System.Drawing.Size(283, 19)
        Me.lblStat.TabIndex = 1
        Me.lblStat.Text = "Label1"
        '
        'frmNetProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(283, 29)
        Me.Controls.Add(Me.lblStat)
        Me.Controls.Add(Me.pbGress)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNetProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Network Transfer"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
