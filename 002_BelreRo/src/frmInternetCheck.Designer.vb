Partial Class frmInternetCheck
    Inherits frmWelcome

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackEnabled = False
        Me.BackVisible = True
        Me.CancelEnabled = False
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.ControlBox = False
        Me.Name = "frmInternetCheck"
        Me.NextEnabled = False
        Me.Text = "Connecting to the Internet..."
        Me.Topic = "Please wait while we search for a connection to the Internet..."
    End Sub

#End Region

End Class
