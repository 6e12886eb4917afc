' Lets the user pick a print template and a set of loans, then previews or prints the result.
' Setting MainWindow fills the template list and takes a snapshot of the loans selected in the
' main window. Choosing a template swaps the recipient list between payment-voucher and
' loan-statement choices. Preview and Print both rebuild the pages through InitializePage, which
' gathers the template's elements, filters loans with MeetsCriteria and passes records to
' TemplateText. bSaved tracks whether the current choices were already printed. MainWindow must be
' set before use, since pfl and selectedIds are assigned only there.
Imports Moneylender_Professional.MLP2

Public Class frmPrintTemplate
    Private frm As frmMain
    Property MainWindow() As frmMain
        Get
            MainWindow = frm
        End Get
        Set(ByVal val As frmMain)
            frm = val
            ' The portfolio is taken from the main window, and every later lookup in this form
            ' goes through it.
            pfl = frm.pfl

            TemplateText.MainWindow = frm

            tob = pfl.SortRecords(MLP2ObjectTypes.Template)

            Dim e As System.Collections.IEnumerator = tob.GetEnumerator()

            cmbTemplates.BeginUpdate()               'Faster to add records this way.

            cmbTemplates.Items.Clear()
            ' Reset puts the enumerator before the first element, so each MoveNext in the loop
            ' yields one sorted template.
            e.Reset()
            While e.MoveNext
                'Add a template only if a loan is active OR it's anything but Individual Payment.
                If (Not IsNothing(frm.CurrentLoan) Or _
                        e.Current("VoucherType") <> VoucherTypes.Individual_Payments) And _
                        e.Current("VoucherType") <> VoucherTypes.QuickNote_Letterhead Then
                    ' A template is listed when a current loan exists or its type is not
                    ' Individual_Payments, and it is not QuickNote_Letterhead. With no current
                    ' loan, an Individual_Payments template is skipped, and a letterhead template
                    ' is never listed.
                    cmbTemplates.Items.Add(e.Current)
                End If
            End While

            cmbTemplates.EndUpdate()
            If cmbTemplates.Items.Count < 1 Then
                MsgBox("There are no templates in your portfolio.  Please go to Portfolio > Manage Templates and import or create at least one template before trying to print.", _
                            , "No Templates Available!")
                ' With no templates, the dialog result is set to Cancel at once, though the
                ' selected loans below are still recorded.
                Me.DialogResult = DialogResult.Cancel
            End If

            ' The selection is copied here, so later changes in the main window's list do not
            ' affect recipient option 0.
            selectedIds = New List(Of Long)
            For Each it As ListViewItem In frm.lvLoans.SelectedItems
                Call selectedIds.Add(CType(it.Tag, Loan).ObjectID)
            Next
        End Set
    End Property

    Private pfl As Portfolio
    Private tob() As LoanObject
    Private nvLastWasLoans As Boolean = False
    Private selectedIds As List(Of Long)
    Private bSaved As Boolean = False

    ''' <summary>
    ''' Returns False when no template is selected, because Exit Function leaves the default value.
    ''' Otherwise it returns whatever TemplateText.InitializePrinting reports.
    ''' </summary>
    Private Function InitializePage() As Boolean
        If IsNothing(cmbTemplates.SelectedItem) Then Exit Function

        Config.NetworkOptimizeOverride = True
        ' Clearing earlier records first keeps a repeated preview or print from piling records on
        ' top of the previous run.
        TemplateText.ResetRecords()

        Dim tmp As Template = cmbTemplates.SelectedItem

        ' Slots 0 to 3 hold each element type for the chosen template, and slot 4 is filled below
        ' with all of them.
        Dim ob(4)() As LoanObject  'Text boxes, long texts, shapes, images
        ob(0) = pfl.SortSubindexRecords(CByte(MLP2ObjectTypes.TemplateTextBox), 1, tmp.ObjectID)
        ob(1) = pfl.SortSubindexRecords(CByte(MLP2ObjectTypes.TemplateLongText), 1, tmp.ObjectID)
        ob(2) = pfl.SortSubindexRecords(CByte(MLP2ObjectTypes.TemplateShape), 1, tmp.ObjectID)
        ob(3) = pfl.SortSubindexRecords(CByte(MLP2ObjectTypes.TemplateImage), 1, tmp.ObjectID)

        'Package the results into one single array.
        ReDim ob(4)(UBound(ob(0)) + UBound(ob(1)) + UBound(ob(2)) + UBound(ob(3)) + 3)
        ' The upper bound is the sum of the four UBounds plus 3. For lengths 2, 1, 3 and 1 the
        ' UBounds sum to 3, so the upper bound is 6, giving 7 elements, and the copies below start
        ' at offsets 0, 2, 3 and 6.
        Array.Copy(ob(0), 0, ob(4), 0, ob(0).Length)
        Array.Copy(ob(1), 0, ob(4), UBound(ob(0)) + 1, ob(1).Length)
        Array.Copy(ob(2), 0, ob(4), UBound(ob(0)) + UBound(ob(1)) + 2, ob(2).Length)
        Array.Copy(ob(3), 0, ob(4), UBound(ob(0)) + UBound(ob(1)) + UBound(ob(2)) + 3, ob(3).Length)

        'Sort the records by name, period.
        Array.Sort(ob(4))

        Dim ln As LoanObject
        For Each ln In pfl.SortRecords(MLP2ObjectTypes.Loan)
            If MeetsCriteria(ln) Then
                ' When auto-recalculation is on, ln is replaced by the freshly calculated loan, so
                ' the figures are current before printing.
                If Config.AutoRecalcStatements Then ln = pfl.CalculateLoan(ln.ObjectID)
                ' Template types other than these two add no records, so such a template gets only
                ' its layout elements.
                Select Case CType(tmp("VoucherType"), VoucherTypes)
                    Case VoucherTypes.Individual_Loans
                        AddRecord(ln)
                    Case VoucherTypes.Individual_Payments
                        ' The portfolio is locked while due dates are computed for this loan.
                        SyncLock pfl
                            Dim dtLast As Date = ln("OpenDate")

                            ' Payments are numbered from 1, and dtLast starts at the open date.
                            ' The first voucher therefore covers the span from opening to the
                            ' first due date.
                            For k As Integer = 1 To ln("PaymentCount")
                                Dim d As Date = LoanCalculator.DueDate(k, ln)
                                If d >= dtStart.Value And d <= dtEnd.Value Then
                                    AddVoucher(ln, d, dtLast, k)
                                End If
                                ' dtLast advances even for payments outside the range. A voucher
                                ' for payment k always starts at due date k-1, not at the last
                                ' printed one.
                                dtLast = d 'Iterate here.
                            Next
                        End SyncLock
                End Select
            End If
        Next

        InitializePage = TemplateText.InitializePrinting(tmp, ob(4))
        Config.NetworkOptimizeOverride = False
    End Function

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If InitializePage() Then
            ' A preview sets SaveRecord to UseDefault only when nothing has been printed yet and
            ' auto-save is on. A print sets an explicit True or False instead.
            If Not bSaved And Config.AutoSaveStatements Then TemplateText.SaveRecord = TriState.UseDefault

            ' Using disposes of both the icon and the preview dialog once the preview closes.
            Using ico As New Icon(GetType(frmMain), "MLP.ico"), pd As New PrintPreviewDialog
                pd.Document = TemplateText.Doc
                pd.Icon = ico
                pd.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' nvLastWasLoans records which recipient list is loaded. The list is rebuilt only when the
    ''' template kind changes, so the chosen recipient survives a switch between two templates of
    ''' the same kind. When a payment template is picked while nvLastWasLoans is still False,
    ''' neither branch runs.
    ''' </summary>
    Private Sub cmbTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplates.SelectedIndexChanged
        Dim bReset As Boolean = False
        If cmbTemplates.SelectedIndex >= 0 Then
            Dim tmp As Template = cmbTemplates.SelectedItem

            If nvLastWasLoans And CType(tmp("VoucherType"), VoucherTypes) = VoucherTypes.Individual_Payments Then
                cmbRecipients.Items.Clear()
                cmbRecipients.Items.AddRange(New Object() {"Current loan", _
                            "All open loans"})
                ' Item 0 is added as "Current loan" and then relabelled from the selection count.
                setCurrentLoanLabel()
                lblPmtNote.Visible = True
                dtStart.Enabled = True
                dtEnd.Enabled = True

                bReset = True
                nvLastWasLoans = False
            ElseIf Not nvLastWasLoans And CType(tmp("VoucherType"), VoucherTypes) <> VoucherTypes.Individual_Payments Then
                cmbRecipients.Items.Clear()
                cmbRecipients.Items.AddRange(New Object() {"Current loan", _
                            "All open loans", _
                            "Open loans that are due", _
                            "Open loans that are due within date range", _
                            "Open loans that are due or late", _
                            "Open loans that are late", _
                            "Open loans that are 30 days late", _
                            "Open loans that are 60 days late", _
                            "Open loans that are 90 days late", _
                            "Open loans that are 120 days late", _
                            "Open loans that are 150 days late", _
                            "Open loans that are 180 days late", _
                            "Open loans that are severely late"})
                lblPmtNote.Visible = False
                setCurrentLoanLabel()

                bReset = True
                nvLastWasLoans = True
            End If
        End If
        ' A rebuilt list has nothing selected, so both buttons stay off until
        ' cmbRecipients_SelectedIndexChanged sees a new choice.
        If bReset Then
            btnPreview.Enabled = False
            btnPrint.Enabled = False
        End If
        ' Any template change means the next print counts as unsaved.
        bSaved = False
    End Sub

    ''' <summary>
    ''' Relabels item 0 from the snapshot count. One loan shows the current loan's account number,
    ''' and several show a count such as "3 Selected Loans".
    ''' </summary>
    Private Sub setCurrentLoanLabel()
        Dim n As Integer = selectedIds.Count
        If n = 1 Then
            cmbRecipients.Items(0) = "Current Loan (" & frm.CurrentLoan("AccountNumber") & ")"
        ElseIf n > 1 Then
            cmbRecipients.Items(0) = n.ToString & " Selected Loans"
        Else
            'Shouldn't have n=0, as that's caught elsewhere, but:
            cmbRecipients.Items(0) = "Current Loan (None Selected)"
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If InitializePage() Then
            Dim pDg As New PrintDialog
            pDg.Document = TemplateText.Doc
            If pDg.ShowDialog() = DialogResult.OK Then
                ' Converting the Boolean gives TriState.True (-1) for the first print when
                ' auto-save is on, and TriState.False (0) otherwise.
                TemplateText.SaveRecord = CType(Not bSaved And Config.AutoSaveStatements, TriState)
                TemplateText.Doc.Print()
                ' After a successful print, further prints of the same choices pass False, so
                ' records are not saved twice.
                bSaved = True
            End If
        End If
    End Sub

    Private Sub AddRecord(ByVal ln As Loan)
        TemplateText.AddRecord(New PrintRecord(pfl, ln))
    End Sub

    Private Sub AddVoucher(ByVal ln As Loan, ByVal dtCurrent As Date, ByVal dtPrevious As Date, ByVal n As Integer)
        Dim ob As New VoucherRecord(pfl, ln)
        ob.dtStart = dtPrevious
        ob.dtEnd = dtCurrent
        ob.nvPmt = n
        TemplateText.AddRecord(ob)
    End Sub

    ''' <summary>
    ''' The case numbers follow the item order in cmbRecipients. With a payment template, only 0 and
    ''' 1 exist. Every case except 0 also requires the loan to be open.
    ''' </summary>
    Private Function MeetsCriteria(ByVal ln As Loan) As Boolean
        MeetsCriteria = False
        Select Case cmbRecipients.SelectedIndex
            Case 0
                ' Option 0 uses the snapshot of selected loans rather than only frm.CurrentLoan.
                MeetsCriteria = selectedIds.Contains(ln.ObjectID)
            Case 1 'All open loans
                If ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 2 'All due loans
                If ln.Status = LoanStatuses.Due And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 3 'Loans due between selected dates
                If ln("NextPayment") >= dtStart.Value And ln("NextPayment") <= dtEnd.Value And _
                        ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 4 'All due or late loans
                ' Any status other than Current counts, so a Due loan matches here but not in case
                ' 5.
                If ln.Status <> LoanStatuses.Current And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 5 'All late loans
                ' Only Due and Current are excluded, so every other status counts as late.
                If ln.Status <> LoanStatuses.Due And ln.Status <> LoanStatuses.Current And _
                            ln("Closed") = LoanClosedStatuses.Open Then
                    MeetsCriteria = True
                End If
            Case 6 'All 30-day late loans
                If ln.Status = LoanStatuses.Late_30_Days And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 7 'All 60-day late loans
                If ln.Status = LoanStatuses.Late_60_Days And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 8 'All 90-day late loans
                If ln.Status = LoanStatuses.Late_90_Days And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 9 'All 120-day late loans
                If ln.Status = LoanStatuses.Late_120_Days And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 10 'All 150-day late loans
                If ln.Status = LoanStatuses.Late_150_Days And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 11 'All 180-day late loans
                If ln.Status = LoanStatuses.Late_180_Days And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case 12 'All severely late loans
                If ln.Status = LoanStatuses.Severely_Late And ln("Closed") = LoanClosedStatuses.Open Then MeetsCriteria = True
            Case Else
        End Select
    End Function

    Private Sub cmbRecipients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRecipients.SelectedIndexChanged
        ' The date pickers are enabled for index 3, and they stay enabled for payment templates,
        ' whose range filters the due dates in InitializePage.
        If cmbRecipients.SelectedIndex = 3 Then
            dtStart.Enabled = True  'Allow changing values only if "Loans due within..." is selected.
            dtEnd.Enabled = True
        Else
            If IsNothing(cmbTemplates.SelectedItem) Then
                dtStart.Enabled = False
                dtEnd.Enabled = False
            ElseIf Not cmbTemplates.SelectedItem("VoucherType") = VoucherTypes.Individual_Payments Then
                dtStart.Enabled = False
                dtEnd.Enabled = False
            End If
        End If
        ' The buttons are enabled as soon as any recipient is chosen, and Print follows Preview.
        btnPreview.Enabled = (cmbRecipients.SelectedIndex >= 0)
        btnPrint.Enabled = btnPreview.Enabled
        bSaved = False

        TemplateText.InitializeTags()
    End Sub

    ''' <summary>
    ''' Both date pickers share this handler, so a change to either one marks the choices unsaved.
    ''' </summary>
    Private Sub dtStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtStart.ValueChanged, dtEnd.ValueChanged
        bSaved = False
    End Sub
End Class
