''' <summary>
''' The base of every BelreRo wizard form: a header showing Topic, and Back, Next and Cancel.
''' Next closes with OK, Back with Retry and Cancel with Cancel; Activate.Run reads these.
''' </summary>
Public Class frmWelcome

    Private svTopic As String
    Private bBackVisible As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The header text. It may be Nothing, which shows an empty header.
    ''' </summary>
    Public Property Topic() As String
        Get
            Return svTopic
        End Get
        Set(ByVal Value As String)
            svTopic = Value
            lblTopic.Text = Value
        End Set
    End Property

    Public Property NextEnabled() As Boolean
        Get
            Return btnNext.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnNext.Enabled = Value
        End Set
    End Property

    Public Property BackEnabled() As Boolean
        Get
            Return btnBack.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnBack.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept in a field, because a control's Visible reads False until its form is shown.
    ''' </summary>
    Public Property BackVisible() As Boolean
        Get
            Return bBackVisible
        End Get
        Set(ByVal Value As Boolean)
            bBackVisible = Value
            btnBack.Visible = Value
        End Set
    End Property

    Public Property CancelEnabled() As Boolean
        Get
            Return btnCancel.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnCancel.Enabled = Value
        End Set
    End Property
End Class
