' License page that shows the current license count and lets the user choose how many to add.
' Activate is enabled only while the current count is positive. Purchase is enabled only while the
' new count is positive. Clicking Purchase with a positive count closes the dialog with Yes.
Imports System.Resources

Public Class frmLicenses

    Private nCurrent As Integer
    Private Sub lnkPricing_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPricing.LinkClicked
        Process.Start(ResLib.GetString(10))
    End Sub

    Public Property CurrentLicenses() As Integer
        Get
            Return nCurrent
        End Get
        Set(ByVal Value As Integer)
            nCurrent = Value
            txtCurrent.Text = Value
            If Value > 0 Then
                btnActivate.Enabled = True
            Else
                btnActivate.Enabled = False
            End If
        End Set
    End Property
    Public Property NewLicenses() As Integer
        Get
            ' NumericUpDown holds a Decimal, and Convert.ToInt32 rounds any fraction to an
            ' integer.
            Return Convert.ToInt32(nmNew.Value)
        End Get
        Set(ByVal Value As Integer)
            nmNew.Value = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        lblCurrent.Text = ResLib.GetString(5)
        lblAdd.Text = ResLib.GetString(6)
        lnkPricing.Text = ResLib.GetString(9)
        Me.Text = ResLib.GetString(3)
        Topic = ResLib.GetString(4)
        btnPurchase.Text = ResLib.GetString(8)
        btnActivate.Text = ResLib.GetString(7)
    End Sub

    Private Sub nmNew_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmNew.ValueChanged
        If nmNew.Value > 0 Then
            Me.btnPurchase.Enabled = True
        Else
            Me.btnPurchase.Enabled = False
        End If
    End Sub

    Private Sub nmNew_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nmNew.KeyUp
        Select Case e.KeyCode
            ' Typed digits may not reach Value until the text is committed, so Purchase is enabled
            ' on keys 1 to 9 right away; a typed 0 leaves the button as it was.
            Case Windows.Forms.Keys.D1 To Windows.Forms.Keys.D9, Windows.Forms.Keys.NumPad1 To Windows.Forms.Keys.NumPad9
                btnPurchase.Enabled = True
        End Select
    End Sub

    Private Sub btnPurchase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        ' Checks the committed value again, since KeyUp can enable Purchase before the typed text
        ' becomes Value.
        If nmNew.Value > 0 Then
            Me.DialogResult = DialogResult.Yes
        Else
            Me.btnPurchase.Enabled = False
        End If
    End Sub
End Class
