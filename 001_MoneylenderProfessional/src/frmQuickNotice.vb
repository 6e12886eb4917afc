''' <summary>
''' Displays a quick note read-only, with links that open summaries of its loan, borrower and
''' lender, or an editor for the note. SetNote must run before any link is clicked, since every
''' handler reads the objects it stores. The loan comes from the note's LoanID, and the borrower and
''' lender come from IDs held on that loan.
''' </summary>
Public Class frmQuickNotice
    Dim pfl As MLP2.Portfolio
    Dim qn As MLP2.QuickNote
    Dim ln As MLP2.Loan
    Dim bwr As MLP2.Borrower
    Dim lnd As MLP2.Lender

    Public Sub SetNote(ByVal q As MLP2.QuickNote, ByVal p As MLP2.Portfolio)
        pfl = p
        qn = q
        ' The loan is fetched first because the borrower and lender lookups below take their IDs
        ' from its Borrower1 and LenderID fields.
        ln = pfl.LoanObject(CLng(q("LoanID")), MLP2.MLP2ObjectTypes.Loan, True)
        bwr = pfl.LoanObject(CLng(ln("Borrower1")), MLP2.MLP2ObjectTypes.Borrower, True)
        lnd = pfl.LoanObject(CLng(ln("LenderID")), MLP2.MLP2ObjectTypes.Lender, True)
        lnkAccount.Text = "Loan: " & ln.ToString & " (click for summary)"
        lnkBorrower.Text = "Borrower: " & bwr.ToString & " (click for summary)"
        lnkLender.Text = "Lender: " & lnd.ToString & " (click for summary)"
        lnkDesc.Text = "QuickNote: " & qn("ShortDesc") & " (click to edit)"
        lblDate.Text = "Note Date: " & FormatDateTime(CDate(qn("NoteDate")), Microsoft.VisualBasic.DateFormat.GeneralDate)
        txt1.Text = CStr(qn("Field1"))
        txt2.Text = CStr(qn("Field2"))
    End Sub

    Private Sub lnkAccount_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAccount.LinkClicked
        Dim fr As New frmSummaryLoan
        fr.bwr1 = bwr.ToString
        ' SetNote resolves only the first borrower, so the other three borrower slots get
        ' placeholder dashes.
        fr.bwr2 = "- - -"
        fr.bwr3 = "- - -"
        fr.bwr4 = "- - -"
        fr.lender = lnd.ToString
        fr.LoanObject = ln
        fr.ShowDialog()
    End Sub

    Private Sub lnkBorrower_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBorrower.LinkClicked
        Dim fr As New frmSummaryLoan
        fr.LoanObject = bwr
        fr.ShowDialog()
    End Sub

    Private Sub lnkLender_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLender.LinkClicked
        Dim fr As New frmSummaryLoan
        fr.LoanObject = lnd
        fr.ShowDialog()
    End Sub

    Private Sub lnkDesc_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDesc.LinkClicked
        Dim f1 As New frmQuickNote
        f1.Portfolio = pfl
        f1.Loan = ln
        f1.QuickNote = qn
        If f1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' On OK, the edited note replaces the stored one under the same ObjectID, and the form
            ' closes instead of showing outdated text.
            pfl.LoanObject(qn.ObjectID, MLP2.MLP2ObjectTypes.QuickNote, True) = f1.QuickNote
            Me.Close()
        End If
    End Sub

End Class
