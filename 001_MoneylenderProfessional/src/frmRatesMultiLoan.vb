Public Class frmRatesMultiLoan
    Inherits Moneylender_Professional.frmWizard

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Empty overrides: this step neither validates nor saves anything.
    ''' </summary>
    Protected Overloads Overrides Sub VerifyDialog()
    End Sub

    Protected Overloads Overrides Sub WriteData()
    End Sub

End Class
