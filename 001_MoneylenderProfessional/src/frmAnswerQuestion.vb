''' <summary>
''' Asks a template's question while it is printed for one loan. The caller sets Loan (the
''' account number) and Question, and after OK reads Answer, which replaces the question tag.
''' </summary>
Public Class frmAnswerQuestion

    Public WriteOnly Property Loan() As String
        Set(ByVal Value As String)
            lblLoan.Text = "Loan: " & Value
        End Set
    End Property

    Public WriteOnly Property Question() As String
        Set(ByVal Value As String)
            lblQuestion.Text = Value
        End Set
    End Property

    Public ReadOnly Property Answer() As String
        Get
            Return txtAnswer.Text
        End Get
    End Property

End Class
