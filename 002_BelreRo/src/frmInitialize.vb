''' <summary>
''' Wizard page that, on load, reads its topic from the InitializeTopic entry of the BelreRo.ARes
''' resources in its own assembly.
''' </summary>
Public Class frmInitialize

    Private Sub frmInitialize_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rm As New Resources.ResourceManager("BelreRo.ARes", Me.GetType.Assembly)
        InitializeComponent()
        Topic = CType(rm.GetObject("InitializeTopic"), String)
    End Sub
End Class
