''' <summary>
''' Wizard page that shows a status message and, once a message is set, enables both Next and
''' Cancel.
''' </summary>
Public Class frmActivating

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Public WriteOnly Property Message() As String
        Set(ByVal Value As String)
            lblMessage.Text = Value
            Me.NextEnabled = True
            Me.CancelEnabled = True
        End Set
    End Property
End Class
