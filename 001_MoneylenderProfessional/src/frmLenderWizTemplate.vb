''' <summary>
''' Base of the lender wizard's pages: holds the <see cref="MLP2.Lender">Lender</see> they edit.
''' </summary>
Public Class frmLenderWizTemplate : Inherits frmWizard

    Protected lndr As MLP2.Lender

    Protected Event Lender_Set()

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Lender() As MLP2.Lender
        Get
            Return lndr
        End Get
        Set(ByVal Value As MLP2.Lender)
            lndr = Value
            ' Handlers load the new lender before the page is checked.
            RaiseEvent Lender_Set()
            VerifyDialog()
        End Set
    End Property

    Protected Overrides Sub VerifyDialog()
    End Sub

    Protected Overrides Sub WriteData()
    End Sub
End Class
