''' <summary>
''' Wizard page with no behaviour beyond building its designer controls when it loads.
''' </summary>
Public Class frmInternetCheck

    Private Sub frmInternetCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeComponent()
    End Sub

End Class
