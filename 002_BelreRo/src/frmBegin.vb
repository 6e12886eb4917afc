' Opening wizard page that fills its title, topic and greeting from resource strings on load,
' appending the application name supplied beforehand.
Imports System.Resources

Public Class frmBegin

    Private svApp As String
    Public Sub New()
        MyBase.New()
    End Sub

    Public WriteOnly Property ApplicationName() As String
        Set(ByVal Value As String)
            svApp = Value
        End Set
    End Property

    Private Sub frmBegin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeComponent()
        BackVisible = False
        NextEnabled = True

        Me.Text = ResLib.GetString(0)
        Topic = ResLib.GetString(1)
        ' Set ApplicationName before the form loads; an unset name concatenates as empty, so only
        ' the resource text shows.
        lblDisplay.Text = ResLib.GetString(2) & svApp
    End Sub
End Class
