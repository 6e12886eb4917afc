' Base for third-party wizard forms; setting ThirdParty stores the object, raises ThirdParty_Set
' for derived forms, then calls VerifyDialog.
Option Strict On
Option Explicit On

Public Class frmThirdPartyWizTemplate
    Inherits Moneylender_Professional.frmWizard
    Protected tp As MLP2.ThirdParty

    Protected Event ThirdParty_Set()

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Generic Windows Form Code that MUST be included in all third party wizard forms"

    Public Property ThirdParty() As MLP2.ThirdParty
        Get
            Return tp
        End Get
        Set(ByVal value As MLP2.ThirdParty)
            tp = value
            ' The event fires before VerifyDialog, so handlers can load the new object before the
            ' dialog is checked.
            RaiseEvent ThirdParty_Set()
            Me.VerifyDialog()
        End Set
    End Property

#End Region

    Protected Overrides Sub VerifyDialog()

    End Sub

    Protected Overrides Sub WriteData()

    End Sub
End Class
