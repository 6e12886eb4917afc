''' <summary>
''' Progress page for building a local key. Loading it starts a worker thread that runs the lk
''' method of the Activate object passed to SetParent, and that worker reports back through Max,
''' Value and Finished. Each setter uses Invoke to move its update onto the UI thread. Next stays
''' disabled until Finished is set True, which closes the page with OK.
''' </summary>
Public Class frmCreateLocalKey

    Private Sub frmCreateLocalKey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeComponent()
        Me.btnNext.Enabled = False
        Call StartThread()
    End Sub

    Public WriteOnly Property Max() As Integer
        Set(ByVal value As Integer)
            Dim dl As New SetVal(AddressOf Me.SetPBMax)
            pbKey.Invoke(dl, New Object() {value})
        End Set
    End Property
    Public WriteOnly Property Value() As Integer
        Set(ByVal value As Integer)
            Dim dl As New SetVal(AddressOf Me.SetPBValue)
            pbKey.Invoke(dl, New Object() {value})
        End Set
    End Property

    Public WriteOnly Property Finished() As Boolean
        Set(ByVal value As Boolean)
            Dim fl As New FinishIt(AddressOf Me.Finisher)
            Me.Invoke(fl, New Object() {value})
        End Set
    End Property

    Private Delegate Sub SetVal(ByVal max As Integer)
    Private Sub SetPBMax(ByVal max As Integer)
        pbKey.Maximum = max
    End Sub
    Private Sub SetPBValue(ByVal value As Integer)
        ' Values above Maximum are dropped, because ProgressBar throws when Value exceeds Maximum,
        ' so Max must be set before Value.
        If value <= pbKey.Maximum Then
            pbKey.Value = value
            pbKey.Refresh()
        End If
    End Sub
    Private Delegate Sub FinishIt(ByVal val As Boolean)
    Private Sub Finisher(ByVal val As Boolean)
        Me.btnNext.Enabled = val
        If val Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Must be called before the form loads, because Load starts thd straight away.
    ''' </summary>
    Public Sub SetParent(ByRef act As Activate)
        thd = New System.Threading.Thread(AddressOf act.lk)
    End Sub
    Private thd As System.Threading.Thread
    Public Sub StartThread()
        thd.Start()
    End Sub
End Class
