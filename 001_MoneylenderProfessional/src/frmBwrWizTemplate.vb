''' <summary>
''' Wizard form that stores a borrower; setting Borrower saves it, raises Borrower_Set, then calls
''' VerifyDialog, which does nothing in this class.
''' </summary>
Public Class frmBwrWizTemplate : Inherits frmWizard

    Protected bwr As MLP2.Borrower

    Protected Event Borrower_Set()

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Borrower As MLP2.Borrower
        Get
            Return bwr
        End Get
        Set(value As MLP2.Borrower)
            bwr = value
            ' Raised after bwr is assigned, so handlers that read bwr see the new borrower.
            RaiseEvent Borrower_Set()

            VerifyDialog()
        End Set
    End Property

    Protected Overrides Sub VerifyDialog()
    End Sub

    Protected Overrides Sub WriteData()

    End Sub
End Class
