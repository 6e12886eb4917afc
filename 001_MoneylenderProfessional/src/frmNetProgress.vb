''' <summary>
''' Shows a status message and a progress bar, and exposes them as Text, Maximum and Value so
''' callers can report progress step by step.
''' </summary>
Public Class frmNetProgress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Property Text() As String
        Get
            Return lblStat.Text
        End Get
        Set(ByVal Value As String)
            Me.lblStat.Text = Value
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return Me.pbGress.Maximum
        End Get
        Set(ByVal Value As Integer)
            ' Setting a new maximum always restarts the bar at zero.
            Me.pbGress.Value = 0
            Me.pbGress.Maximum = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return pbGress.Value
        End Get
        Set(ByVal Value As Integer)
            Me.pbGress.Value = Value
            ' Marks both controls for repaint so the new position appears promptly.
            Me.lblStat.Invalidate()
            Me.pbGress.Invalidate()
        End Set
    End Property

End Class
