' Fills the About form's labels from Config when the form loads.
Imports Moneylender_Professional.MLP2

Public Class frmAbout
    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblSer.Text = Config.HardwareKey
        lblAct.Text = Config.LicenseKey
        lblVer.Text = "Version " & Config.AssemblyVersion.ToString
        ' Demo builds have "demo" appended to the version text.
        If Config.IsDemo Then
            lblVer.Text &= "demo"
        End If
        lblTitle.Text = Config.Title
    End Sub

End Class
