' Lists a portfolio's network users on a timer. Once the form loads, each tick shows whether the
' portfolio's socket is open and rebuilds the user list from pfl.colUsers. The caller must assign
' pfl before the form loads, because every tick reads it. The rebuild runs while holding a lock on
' pfl, so any other code that locks the same object cannot change the user collection
' mid-enumeration.
Imports System.Threading

Public Class frmNetUse

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public pfl As MLP2.FilePortfolio

    Private thdMonitor As Thread

    Private Sub frmNetUse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmrUpdate.Enabled = True
    End Sub

    Private Sub tmrUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick
        If pfl.SocketOpen Then lblSockStat.Text = "Socket Status: Open" Else lblSockStat.Text = "Socket Status: Closed"

        SyncLock pfl    ' thread flag...
            lvUsers.BeginUpdate()
            ' The list is cleared on every tick, so it stays empty whenever the socket is closed.
            lvUsers.Items.Clear()

            'Only print list of users if server is open.
            If pfl.SocketOpen Then

                Dim iter As System.Collections.IEnumerator
                iter = pfl.colUsers.GetEnumerator
                iter.Reset()
                Do While iter.MoveNext
                    Dim net As MLP2.NetworkUser
                    net = iter.Current

                    Dim lvi As New ListViewItem(CStr(net.Usr("LoginID")))
                    lvi.SubItems.Add(net.Address.ToString)
                    lvi.SubItems.Add([Enum].GetName(net.Permission.GetType, net.Permission))
                    lvi.SubItems.Add([Enum].GetName(net.LastHandledRequest.GetType, net.LastHandledRequest))

                    lvUsers.Items.Add(lvi)
                Loop
            End If

            lvUsers.EndUpdate()
        End SyncLock
    End Sub
End Class
