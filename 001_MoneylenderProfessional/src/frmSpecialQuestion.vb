''' <summary>
''' Wraps the trimmed question text in an AskQuestion tag when ask-once is checked, otherwise in an
''' AskLoanQuestion tag.
''' </summary>
Public Class frmSpecialQuestion

    Public ReadOnly Property TagText() As String
        Get
            If Me.rbAskOnce.Checked = True Then
                TagText = "<AskQuestion>" & Trim(txtQuestion.Text) & "</AskQuestion>"
            Else
                TagText = "<AskLoanQuestion>" & Trim(txtQuestion.Text) & "</AskLoanQuestion>"
            End If
        End Get
    End Property
End Class
