' Handles template tags and template printing. Tag values are packed into a compact escaped string
' for storing in a QuickNote, unpacked again, and substituted into template text, with the user
' asked for any question tag that has no cached answer. Printing needs a fixed order: ResetRecords
' and AddRecord fill colRecords, then InitializePrinting sets up a PrintDocument and assigns it to
' pd or pdVoucher so their event handlers run. Each PrintPage loads a record's loan context into
' module fields, sets the tags, then either saves a snapshot or restores PreviousValues before
' drawing. The module-level colTags, enP, CurrentTemplate, TemplateObjects and loan fields are
' shared by all of these steps.
Imports Moneylender_Professional.MLP2

Namespace MLP2
Partial Public Module TemplateText

#Region "Tags"

    ''' <summary>
    ''' Serializes tags as name=value pairs joined by "&amp;", leaving out any tag whose name
    ''' contains Note, Borrower or Lender. The whole string is then passed through CompressString.
    ''' </summary>
    Public Function TagsToString() As String
        Dim en As IEnumerator = colTags.GetEnumerator
        Dim t As TagObj
        Dim s As String = ""
        en.Reset()
        Do While en.MoveNext
            t = en.Current
            ' InStr returns 0 when the text is absent, so all three tests must be 0 for the tag to
            ' be kept.
            If InStr(t.Name, "Note") <= 0 And InStr(t.Name, "Borrower") <= 0 And InStr(t.Name, "Lender") <= 0 Then
                ' Escaping "%" first matters: a value "50%=x" becomes "50%0%1x", so its separators
                ' can never be mistaken for "=" or "&".
                s &= t.Name & "=" & Replace(Replace(Replace(t.Value, "%", "%0"), "=", "%1"), "&", "%2") & "&"
            End If
        Loop
        ' Mid drops the trailing "&" added after the last pair.
        TagsToString = CompressString(Mid(s, 1, Len(s) - 1))
    End Function

    ''' <summary>
    ''' Reverses TagsToString and writes each decoded value back through TagValue.
    ''' </summary>
    Public Sub TagsFromString(svSource As String)
        Dim lv() As String = Split(DecompressString(svSource), "&")
        Dim a() As String
        For i As Integer = 0 To UBound(lv)
            a = Split(lv(i), "=")
            ' Entries that do not split into exactly two parts are skipped; escaping keeps "=" out
            ' of values.
            If a.Length = 2 Then
                ' Unescaping runs in the reverse order of escaping. A literal "%1" was stored as
                ' "%01"; replacing "%1" first leaves it alone, and "%0"→"%" then restores "%1".
                ' Doing "%0" first would wrongly turn it into "=".
                TagValue(a(0)) = Replace(Replace(Replace(a(1), "%2", "&"), "%1", "="), "%0", "%")
            End If
        Next

    End Sub
    ''' <summary>
    ''' Dictionary compression. Longer substrings are tried first, down to length 3, and any
    ''' substring found more than 6 times (non-overlapping) becomes a code "%A", "%B" and so on,
    ''' until CompressionCodes+1 slots are used.
    ''' </summary>
    Public Function CompressString(sv As String) As String
        Dim IndexMatrix(CompressionCodes) As String
        Dim I As Integer = 0
        Dim J As Integer
        Dim sc As String
        For Length = InitialSize To 3 Step -1
            J = 1
            ' Len(sv) is evaluated again on each pass because replacements shrink sv. Since
            ' J+Length must stay below Len(sv), a candidate never includes the final character.
            Do While J + Length < Len(sv) And I <= CompressionCodes
                sc = Mid(sv, J, Length)
                If MatchCount(sv, sc) > 6 Then
                    ' The dictionary entry escapes "%" as "%0". An entry may itself contain
                    ' earlier codes, such as "%A" stored as "%0A".
                    IndexMatrix(I) = Replace(sc, "%", "%0")
                    sv = Replace(sv, sc, "%" & Chr(65 + I))
                    I += 1
                End If
                J += 1
            Loop
        Next


        ' Output is the dictionary slots joined by "%3", then "%4", then the body. Unused slots
        ' are Nothing and join as empty strings, so a single entry "abc" gives "abc%3%3…%4body".
        CompressString = Join(IndexMatrix, "%3") & "%4" & sv
    End Function

    ''' <summary>
    ''' Splits the dictionary from the body at "%4" and expands the codes.
    ''' </summary>
    Public Function DecompressString(sv As String) As String
        Dim a() As String = Split(sv, "%4")
        Dim b() As String = Split(a(0), "%3")
        Dim s As String = a(1)
        ' Expanding from the highest code down matters because later entries can contain earlier
        ' codes. Once "%B" is expanded to text holding "%A", the later "%A" pass expands that too.
        For I As Integer = UBound(b) To 0 Step -1
            ' Empty slots come from unused dictionary positions and are skipped.
            If Len(b(I)) > 0 Then s = Replace(s, "%" & Chr(65 + I), Replace(b(I), "%0", "%"))
        Next
        DecompressString = s
    End Function
    ''' <summary>
    ''' Counts non-overlapping occurrences by moving past each whole match. For example, "aa" in
    ''' "aaaa" matches at positions 1 and 3, giving 2. Replace in CompressString counts the same
    ''' way.
    ''' </summary>
    Private Function MatchCount(svSource As String, svMatch As String) As Integer
        Dim c As Integer = 0
        Dim i As Integer = 0
        i = InStr(i + 1, svSource, svMatch)
        Do While i > 0
            c += 1
            i = InStr(i + Len(svMatch), svSource, svMatch)
        Loop
        MatchCount = c
    End Function
    ''' <summary>
    ''' Replaces every tag with its value, resolves question tags, then applies the &lt;del&gt;,
    ''' &lt;ldel&gt; and &lt;tab&gt; markers. Markers are handled last, so tag values can also
    ''' contain them.
    ''' </summary>
    Public Function ReplaceTags(svSource As String) As String
        If IsNothing(colTags) Then
            InitializeTags()
        End If
        Dim en As IEnumerator
        en = colTags.GetEnumerator
        Dim t As TagObj
        en.Reset()
        Do While en.MoveNext
            t = en.Current
            If InStr(svSource, t.Tag) > 0 Then
                svSource = Replace(svSource, t.Tag, t.Value)
            End If
        Loop
        ' Loan ID 0 makes <AskQuestion> answers shared across loans, while <AskLoanQuestion>
        ' answers are keyed to the current loan.
        svSource = ReplaceQTags(svSource, "<AskQuestion>", "</AskQuestion>", 0)
        svSource = ReplaceQTags(svSource, "<AskLoanQuestion>", "</AskLoanQuestion>", ln.ObjectID)

        Dim tgDel As String = "<del>"
        Dim i As Object = InStrRev(svSource, tgDel)
        Do While i > 0
            ' Removes the marker and the single character after it, so "x<del>yz" becomes "xz".
            svSource = Mid(svSource, 1, i - 1) & Mid(svSource, i + Len(tgDel) + 1)
            i = InStrRev(svSource, tgDel)
        Loop

        tgDel = "<ldel>"
        i = InStr(svSource, tgDel)
        Do While i > 0
            ' Removes the marker and the single character before it: "ab<ldel>c" has i=3, keeps
            ' Mid(…,1,1)="a", and gives "ac". Math.Max stops a negative length when the marker is
            ' at position 1.
            svSource = Mid(svSource, 1, Math.Max(0, i - 2)) & Mid(svSource, i + Len(tgDel))
            i = InStr(svSource, tgDel)
        Loop

        tgDel = "<tab>"
        i = InStr(svSource, tgDel)
        Do While i > 0
            svSource = Mid(svSource, 1, Math.Max(0, i - 1)) & vbTab & Mid(svSource, i + Len(tgDel))
            i = InStr(svSource, tgDel)
        Loop

        ReplaceTags = svSource
    End Function
    ''' <summary>
    ''' Resolves each OpenTag…CloseTag pair from the QandA cache, which has row 0 for the question,
    ''' row 1 for the answer and row 2 for the loan ID. The search starts again from the beginning
    ''' after each replacement.
    ''' </summary>
    Private Function ReplaceQTags(svSource As String, OpenTag As String, CloseTag As String, nvLoanID As Long) As String

        Dim S As Integer = InStr(svSource, OpenTag)
        Dim E As Integer
        If S > 0 Then
            E = InStr(S, svSource, CloseTag)
        End If
        ' The loop stops when no open tag remains or when no close tag follows it.
        Do While S > 0 And E > S
            Dim Question As String = ""
            Dim Answer As String = ""
            Dim bv As Boolean
            Question = Mid(svSource, S + Len(OpenTag), E - S - Len(OpenTag))
            bv = False
            Dim a As Integer = 0
            Dim b As Integer = UBound(QandA, 2)

            While a <= b
                ' The question match ignores case and the loan ID must match. No early exit is
                ' taken, so the last matching entry wins.
                If LCase(QandA(0, a)) = LCase(Question) And QandA(2, a) = nvLoanID Then
                    bv = True
                    Answer = QandA(1, a)
                End If
                a += 1
            End While

            ' An unanswered question opens frmAnswerQuestion. If the dialog is cancelled, the
            ' answer stays empty but is still cached, so the question is not asked again.
            If Not bv Then
                Dim frmAns As New frmAnswerQuestion
                frmAns.Loan = ln("AccountNumber")
                frmAns.Question = Question
                If (frmAns.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    Answer = frmAns.Answer
                End If
                frmAns.Dispose()
                b = UBound(QandA, 2) + 1
                ReDim Preserve QandA(2, b)
                QandA(0, b) = Question
                QandA(1, b) = Answer
                QandA(2, b) = nvLoanID
            End If
            ' Replaces every identical occurrence of this tagged question at once, so duplicates
            ' are answered only once.
            svSource = Replace(svSource, OpenTag & Question & CloseTag, Answer)
            S = InStr(svSource, OpenTag)
            If S > 0 Then E = InStr(S, svSource, CloseTag)
        Loop
        ReplaceQTags = svSource
    End Function

    ''' <summary>
    ''' Lists every tag and its description in the ListView and sorts it. BeginUpdate and EndUpdate
    ''' hold back redraws during the refill.
    ''' </summary>
    Public Sub Fill(lv As Windows.Forms.ListView)
        Dim lvI As Windows.Forms.ListViewItem
        lv.BeginUpdate()
        lv.Items.Clear()
        If IsNothing(colTags) Then
            InitializeTags()
        End If
        Dim en As IEnumerator = colTags.GetEnumerator
        Dim t As TagObj
        en.Reset()
        Do While en.MoveNext
            lvI = New Windows.Forms.ListViewItem
            t = en.Current
            lvI.Text = t.Tag
            lvI.SubItems.Add(t.Description)
            lv.Items.Add(lvI)
        Loop
        lv.Sort()
        lv.EndUpdate()
    End Sub
#End Region

#Region "Print Routines"

    ''' <summary>
    ''' Starts a new record list. InitializePrinting reports no records until this has run and
    ''' AddRecord has been called.
    ''' </summary>
    Public Sub ResetRecords()
        colRecords = New Collection
    End Sub
    Public Sub AddRecord(pr As PrintRecord)
        colRecords.Add(pr)
    End Sub
    ''' <summary>
    ''' Returns True only when colRecords exists and has at least one record, leaving enP on the
    ''' first record.
    ''' </summary>
    Public Function InitializePrinting(tmp As Template, tobs() As LoanObject) As Boolean
        Dim doc As Printing.PrintDocument

        doc = New System.Drawing.Printing.PrintDocument
        doc.OriginAtMargins = True
        ' Set as a whole: reading Margins needs an installed printer under Mono.
        doc.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)

        Dim ps As Printing.PaperSize
        ' PaperSize uses hundredths of an inch, so Letter is 850×1100. Custom takes the template's
        ' PageWidth and PageHeight instead.
        Select Case CType(tmp("PaperType"), PaperTypes)
            Case PaperTypes.Letter
                ps = New System.Drawing.Printing.PaperSize("Letter 8.5 x 11", 850, 1100)
            Case PaperTypes.Legal_14
                ps = New System.Drawing.Printing.PaperSize("Legal 8.5 x 14", 850, 1400)
            Case PaperTypes.Legal_13
                ps = New System.Drawing.Printing.PaperSize("Legal 8.5 x 13", 850, 1300)
            Case PaperTypes.Custom
                ps = New System.Drawing.Printing.PaperSize("Custom", CType(tmp("PageWidth"), Integer), CType(tmp("PageHeight"), Integer))
        End Select
        doc.DefaultPageSettings.PaperSize = ps
        CurrentTemplate = tmp
        TemplateObjects = tobs
        ' Sorting sets the order in which PrintTemplate draws the objects.
        Array.Sort(TemplateObjects)
        doc.DocumentName = tmp.ToString


        ' Assigning to pd or pdVoucher is what connects the Handles event procedures below to this
        ' document.
        Select Case CType(tmp("VoucherType"), VoucherTypes)
            Case VoucherTypes.Individual_Payments
                pdVoucher = doc
            Case VoucherTypes.Individual_Loans, VoucherTypes.QuickNote_Letterhead
                pd = doc
        End Select
        If IsNothing(colRecords) Then
            InitializePrinting = False
        Else
            enP = colRecords.GetEnumerator
            enP.Reset()
            InitializePrinting = enP.MoveNext
        End If
        PreviousValues = ""

    End Function
    ''' <summary>
    ''' Rewinds enP at each BeginPrint, so printing the same document again starts from the first
    ''' record.
    ''' </summary>
    Private Sub BeginPD(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles pd.BeginPrint

        enP = Nothing
        enP = colRecords.GetEnumerator
        enP.Reset()
        enP.MoveNext()
    End Sub
    Private Sub PrintPD(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs) Handles pd.PrintPage

        Dim t As Template
        Dim ri, ci As Integer    'Row Index, Column Index
        Dim RowCount, ColCount, TotalCount As Integer

        Dim p As PrintRecord
        t = CurrentTemplate

        ' Works out how many template cells fit on a page. A 1100-high page with VerticalOffset
        ' 50, PageHeight 300 and VerticalSpacing 20 gives floor(1050/320)=3 rows.
        RowCount = Math.Floor((ev.PageBounds.Height - CInt(t("VerticalOffset"))) / (CInt(t("PageHeight")) + CInt(t("VerticalSpacing"))))
        ColCount = Math.Floor((ev.PageBounds.Width - CInt(t("HorizontalOffset"))) / (CInt(t("PageWidth")) + CInt(t("HorizontalSpacing"))))
        TotalCount = RowCount * ColCount
        ' When PaperType is not 2 and more than one cell fits, cells are filled row by row with
        ' one record each.
        If CurrentTemplate("PaperType") <> 2 And TotalCount > 1 Then
            ev.HasMorePages = True
            For ri = 0 To RowCount - 1
                For ci = 0 To ColCount - 1
                    ' HasMorePages comes from the last MoveNext, so once records run out the
                    ' remaining cells on the page are left blank.
                    If ev.HasMorePages Then

                        p = enP.Current
                        ' The loan is reloaded by ID and a new ComputePackage is built, so the
                        ' tags reflect current data plus the record's saved override date.
                        ln = pfl.LoanObject(p.ln.ObjectID, MLP2ObjectTypes.Loan, False)
                        pkg = New ComputePackage(pfl, ln)
                        If p.pkg.bDateOverride Then pkg.OverrideDate = p.pkg.OverrideDate
                        bwr = p.bwr
                        fees = pkg.AdditionalFees
                        lndr = p.lndr
                        pmts = pkg.Payments
                        rates = pkg.Rates
                        regpmt = pkg.RegularPayments
                        SetTags()
                        If SaveRecord = TriState.True Then

                            Dim qn As New QuickNote
                            qn("LoanID") = ln.ObjectID
                            qn("TemplateID") = t.ObjectID
                            ' The note date is set 15 minutes before the current time.
                            qn("NoteDate") = DateAdd(DateInterval.Minute, -15, Now)
                            qn("ShortDesc") = t.ToString
                            Dim v As String

                            v = TagsToString()
                            ' The snapshot is split across two fields at 3000 characters here; the
                            ' single-cell branch splits at 5000.
                            qn("Field1") = Left(v, 3000)
                            qn("Field2") = Mid(v, 3001)
                            frm.pfl.LoanObject(0, MLP2ObjectTypes.QuickNote, True) = qn


                        Else
                            If Len(PreviousValues) > 0 Then
                                ' When not saving, a stored snapshot in PreviousValues overrides
                                ' the tag values SetTags just computed.
                                TagsFromString(PreviousValues)
                            End If
                        End If
                        ' Cell origin is the offset plus the index times the cell pitch. For
                        ' column 1 with HorizontalOffset 25, PageWidth 400 and HorizontalSpacing
                        ' 25, x is 450.
                        PrintTemplate(ev.Graphics, New PointF(CSng(t("HorizontalOffset") + (ci * (t("PageWidth") + t("HorizontalSpacing")))), CSng(t("VerticalOffset") + (ri * (t("PageHeight") + t("VerticalSpacing"))))))
                        ev.HasMorePages = enP.MoveNext()
                    End If

                Next
            Next

        Else
            ' Single-cell case: one record per page, drawn at the page origin.
            p = enP.Current
            ln = pfl.LoanObject(p.ln.ObjectID, MLP2ObjectTypes.Loan, False)

            pkg = New ComputePackage(pfl, ln)
            If p.pkg.bDateOverride Then pkg.OverrideDate = p.pkg.OverrideDate
            bwr = p.bwr
            fees = pkg.AdditionalFees
            lndr = p.lndr
            pmts = pkg.Payments
            rates = pkg.Rates
            regpmt = pkg.RegularPayments
            SetTags()

            If SaveRecord = TriState.True Then

                Dim qn As New QuickNote
                qn("LoanID") = ln.ObjectID
                qn("TemplateID") = t.ObjectID
                qn("NoteDate") = DateAdd(DateInterval.Minute, -15, Now)
                qn("ShortDesc") = t.ToString
                Dim v As String

                v = TagsToString()
                qn("Field1") = Left(v, 5000)
                qn("Field2") = Mid(v, 5001)
                frm.pfl.LoanObject(0, MLP2ObjectTypes.QuickNote, True) = qn


            Else
                If Len(PreviousValues) > 0 Then
                    TagsFromString(PreviousValues)
                End If
            End If
            PrintTemplate(ev.Graphics, New PointF(0, 0))
            ev.HasMorePages = enP.MoveNext()
        End If
    End Sub
    ''' <summary>
    ''' Moves SaveRecord on after each print run: UseDefault becomes True, and True or False becomes
    ''' False, so a run that saved is followed by runs that do not.
    ''' </summary>
    Private Sub pd_EndPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles pd.EndPrint
        If SaveRecord = TriState.UseDefault Then
            SaveRecord = TriState.True
        Else
            SaveRecord = TriState.False
        End If

    End Sub

    ''' <summary>
    ''' Draws each template object at the cell offset. Text objects are cloned before tag
    ''' replacement, so the template's original tag text stays available for the next record.
    ''' </summary>
    Private Sub PrintTemplate(g As Graphics, offset As PointF)
        Dim lo As TemplateObject
        Dim en As IEnumerator

        en = TemplateObjects.GetEnumerator()
        en.Reset()
        Do While en.MoveNext
            lo = en.Current
            Select Case lo.ObjectType
                Case MLP2ObjectTypes.TemplateImage
                    If lo("Name") = "<CompanyLogo>" Then
                        ' The company logo and the first borrower's picture are copied into the
                        ' template object itself, replacing its Image for each record.
                        lo.Field("Image").RawValue = lndr.Field("Logo").RawValue
                        lo.DrawSurface = g
                        lo.OriginOffset = offset
                        lo.Draw()
                    ElseIf lo("Name") = "<Borrower1Picture>" Then
                        lo.Field("Image").RawValue = bwr(0).Field("Picture").RawValue
                        lo.DrawSurface = g
                        lo.OriginOffset = offset
                        lo.Draw()
                    Else
                        lo.DrawSurface = g
                        lo.OriginOffset = offset
                        lo.Draw()
                    End If
                Case MLP2ObjectTypes.TemplateShape
                    lo.DrawSurface = g
                    lo.OriginOffset = offset
                    lo.Draw()

                Case MLP2ObjectTypes.TemplateLongText
                    Dim tc As New TemplateLongText(0)
                    lo.Clone(tc)
                    tc.DrawSurface = g
                    tc("Text") = ReplaceTags(tc("Text"))
                    tc.OriginOffset = offset
                    tc.Draw()
                Case MLP2ObjectTypes.TemplateTextBox
                    Dim tc As New TemplateTextBox(0)
                    lo.Clone(tc)
                    tc.DrawSurface = g
                    tc("Text") = ReplaceTags(tc("Text"))
                    tc.OriginOffset = offset
                    tc.Draw()
            End Select


        Loop

    End Sub
    ''' <summary>
    ''' Sets the voucher tags for one payment date. Fees count when charged after dtPrevious and on
    ''' or before dtCurrent.
    ''' </summary>
    Private Sub SetVoucherTags(dtCurrent As DateTime, dtPrevious As DateTime, nvPaymentNumber As Integer)
        Dim dt As DateTime = dtCurrent
        Dim rate As Double = ln("InitialRate")
        Dim lgr As Boolean
        Dim r, rp, f, p As Double
        lgr = False
        ' GetRate gives a fraction, which is scaled by 100 before being shown with "%".
        r = LoanCalculator.GetRate(dt, rate, rates, lgr) * 100
        TagValue("LoanCurrentRate") = FormatNumber(r, Config.RatePrecision) & "%"
        rp = LoanCalculator.GetRegularPayment(dtCurrent, ln("RegularPayment"), regpmt)
        TagValue("LoanRegularPayment") = Config.CurrencyChar & FormatNumber(rp, Config.CurrencyPrecision)
        f = 0
        For I As Integer = 0 To UBound(fees)
            If (fees(I)("DateCharged").Date <= dtCurrent) And (fees(I)("DateCharged").Date > dtPrevious) Then
                f += fees(I)("Amount")
            End If
        Next
        TagValue("LoanTodaysOtherFees") = Config.CurrencyChar & FormatNumber(f, Config.CurrencyPrecision)
        TagValue("LoanOtherFees") = Config.CurrencyChar & FormatNumber(f, Config.CurrencyPrecision)
        p = rp + f
        TagValue("LoanAmountDue") = Config.CurrencyChar & FormatNumber(p, Config.CurrencyPrecision)
        TagValue("LoanNextPaymentDate") = FormatDateTime(dtCurrent, DateFormat.ShortDate)
        ' The late amount adds the late fee computed for the loan's NextPayment to the amount due.
        TagValue("LoanAmountDueIfLate") = Config.CurrencyChar & FormatNumber(p + LoanCalculator.GetLateFeeAmount(ln("NextPayment"), pkg), Config.CurrencyPrecision)
        ' The late date is one day after the grace period, so grace 5 and a due date of Mar 1 give
        ' Mar 7.
        TagValue("LoanNextPaymentLateDate") = FormatDateTime(DateAdd(DateInterval.Day, ln.GracePeriod + 1, dtCurrent), DateFormat.ShortDate)
        TagValue("LoanNextPaymentNumber") = nvPaymentNumber

    End Sub
    ''' <summary>
    ''' Rewinds the record enumerator for voucher documents, in the same way as BeginPD.
    ''' </summary>
    Private Sub BeginPDVoucher(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles pdVoucher.BeginPrint

        enP = Nothing
        enP = colRecords.GetEnumerator
        enP.Reset()
        enP.MoveNext()
    End Sub
#End Region

End Module
End Namespace
