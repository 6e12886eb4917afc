' Collects connection details (IP address, port, login ID and password) for a network session. The
' dialog closes with OK only when the typed address parses. Callers read the values back through
' the properties after the dialog returns. The IPAddress getter validates on every read, so
' reading it while the text is invalid clears the box and shows a message each time.
Imports System.Net

Public Class frmNetworkConnection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Property IPAddress() As IPAddress
        Get
            Try
                Return System.Net.IPAddress.Parse(Me.txtIPAddress.Text)
            Catch ex As Exception
                Me.txtIPAddress.Text = ""
                MsgBox("Invalid IP.  Please enter a valid IP Address.")
                ' btnConnect_Click checks for this Nothing to keep the dialog open.
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As System.Net.IPAddress)
            ' Value must not be Nothing, since ToString is called on it.
            Me.txtIPAddress.Text = Value.ToString
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return CInt(Me.nmPort.Value)
        End Get
        Set(ByVal Value As Integer)
            Me.nmPort.Value = Value
        End Set
    End Property

    Public Property LoginID() As String
        Get
            Return Me.txtUsername.Text
        End Get
        Set(ByVal Value As String)
            Me.txtUsername.Text = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return Me.txtPassword.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPassword.Text = Value
        End Set
    End Property

    Private Sub chkAnonymous_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnonymous.CheckedChanged
        If Me.chkAnonymous.Checked Then
            ' Anonymous mode fills in a fixed login ID with an empty password and locks both
            ' boxes. Unchecking clears both boxes and unlocks them.
            Me.txtUsername.Text = "ANONYMOUS"
            Me.txtPassword.Text = ""

            Me.txtUsername.Enabled = False
            Me.txtPassword.Enabled = False
        Else
            Me.txtUsername.Text = ""
            Me.txtPassword.Text = ""

            Me.txtUsername.Enabled = True
            Me.txtPassword.Enabled = True
        End If
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        If Not IsNothing(IPAddress) Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
