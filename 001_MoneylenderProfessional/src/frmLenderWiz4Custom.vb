''' <summary>
''' Edits four custom text fields of a lender record on one wizard page. When Lender_Set fires, the
''' boxes are filled from lndr under the keys Custom1 to Custom4, and WriteData stores the box
''' contents back under the same keys. Callers set the label captions through the write-only Custom
''' properties.
''' </summary>
Public Class frmLenderWiz4Custom

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' VerifyDialog never disables these buttons, so the page needs no input.
        Me.EnableNext = ButtonEnableStates.Enabled
        Me.EnableFinish = ButtonEnableStates.Enabled
        Me.EnableBack = True
        '   Something tells me this is not quite right, but it feels better this way.
        Me.AcceptButton = WizardButtons.NextButton
    End Sub

    Public WriteOnly Property Custom1() As String
        Set(ByVal NewName As String)
            ' For example, "Region" shows as "Region:".
            lblCustom1.Text = NewName + ":"
        End Set
    End Property

    Public WriteOnly Property Custom2() As String
        Set(ByVal NewName As String)
            lblCustom2.Text = NewName + ":"
        End Set
    End Property

    Public WriteOnly Property Custom3() As String
        Set(ByVal NewName As String)
            lblCustom3.Text = NewName + ":"
        End Set
    End Property

    Public WriteOnly Property Custom4() As String
        Set(ByVal NewName As String)
            lblCustom4.Text = NewName + ":"
        End Set
    End Property

    Private Sub frmlndrWiz7Custom_Lender_Set() Handles Me.Lender_Set
        ' Text typed into the boxes before this event fires is overwritten.
        txtCustom1.Text = lndr("Custom1")
        txtCustom2.Text = lndr("Custom2")
        txtCustom3.Text = lndr("Custom3")
        txtCustom4.Text = lndr("Custom4")
        Return
    End Sub

    Protected Overrides Sub VerifyDialog()
        ' Empty boxes still leave Next and Finish enabled.
        Me.EnableNext = ButtonEnableStates.Enabled
        Me.EnableFinish = ButtonEnableStates.Enabled
        Return
    End Sub

    Protected Overrides Sub WriteData()
        lndr("Custom1") = txtCustom1.Text
        lndr("Custom2") = txtCustom2.Text
        lndr("Custom3") = txtCustom3.Text
        lndr("Custom4") = txtCustom4.Text
        Return
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtCustom4.Enter, txtCustom3.Enter, _
    txtCustom2.Enter, txtCustom1.Enter
        'Select entire field contents upon focus
        sender.SelectionStart = 0
        ' The late-bound sender only ever comes from these four text boxes, whose entry selects
        ' their whole text.
        sender.SelectionLength = Len(sender.Text)
        Return
    End Sub
End Class
