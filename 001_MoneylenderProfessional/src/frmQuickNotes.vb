' Shows the QuickNotes attached to one loan and lets the user add, edit, delete, preview and print
' them. Setting Loan calls UpdateForm, which rebuilds the list: it looks up each note's template,
' marks the item by template kind and asks the user to pick a replacement when the template cannot
' be found. Each list item carries a QNData in its Tag, and the button handlers read that pair.
' Printing and previewing gather the template's shapes, text boxes, images and long texts into one
' sorted array before passing it to InitializePrinting. Portfolio must be set before Loan, because
' the Loan setter already reads it.
Imports Moneylender_Professional.MLP2


Public Class frmQuickNotes

    Private pfl As Portfolio
    Private ln As Loan

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As Portfolio)
            pfl = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter rebuilds the list at once, so pfl must already hold the portfolio or UpdateForm
    ''' fails on its first line.
    ''' </summary>
    Public Property Loan() As Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As Loan)
            ln = Value
            lblLoan.Text = ln.ToString
            UpdateForm()
        End Set
    End Property

    Private Sub UpdateForm()
        ' Fetches this loan's QuickNotes by matching the loan's ObjectID on subindex 1. The
        ' template list is loaded once, outside the loop, and handed to every replacement dialog.
        Dim l() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.QuickNote, 1, ln.ObjectID)
        lv.BeginUpdate()
        lv.Items.Clear()

        Dim lst() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Template)

        For i As Integer = 0 To UBound(l)
            Dim li As New ListViewItem(l(i).ToString)
            ' Nothing back means the note's TemplateID points at no existing template, which sends
            ' the note to the replacement path.
            Dim t As Template = pfl.LoanObject(l(i)("TemplateID"), MLP2ObjectTypes.Template, True)
            If Not IsNothing(t) Then
                If t("VoucherType") = VoucherTypes.QuickNote_Letterhead Then
                    li.ImageIndex = 0 'image #0 = letterhead
                Else
                    li.ImageIndex = 1 'image #1 = note
                End If
            Else
                ' The item keeps image 2 when the user cancels the replacement dialog.
                ' lv_SelectedIndexChanged then disables Edit and Print for it.
                li.ImageIndex = 2 'invalid! replace template
                ' Counts the "%" markers in Field1: text with three markers splits into four
                ' parts, upper bound 3. Only more than 80 markers (upper bound 81 or above) sets b
                ' to False.
                Dim ls() As String = Split(l(i)("Field1"), "%")

                Dim b As Boolean
                'check if there are too many replacement fields
                If ls.GetUpperBound(0) > 80 Then
                    b = False
                Else
                    b = True
                End If

                Dim frm As New frmReplaceTemplate(l(i), b, lst)

                If frm.ShowDialog() = DialogResult.OK Then
                    l(i)("TemplateID") = frm.SelectedID
                    ' The chosen template ID is written back to the portfolio at once, so the next
                    ' rebuild finds a valid template.
                    pfl.LoanObject(l(i).ObjectID, l(i).ObjectType, True) = l(i)
                    t = frm.SelectedTemplate
                    If t("VoucherType") = VoucherTypes.QuickNote_Letterhead Then
                        li.ImageIndex = 0 'image #0 = letterhead
                    Else
                        li.ImageIndex = 1 'image #1 = note
                    End If
                End If
                frm.Dispose()

            End If
            ' When the replacement is cancelled, t is still Nothing here, so the item's QNData
            ' holds no template.
            Dim q As New QNData(l(i), t)
            li.Tag = q
            lv.Items.Add(li)
        Next

        lv.EndUpdate()
        ' Refreshes the buttons for the new list, since clearing the items leaves nothing
        ' selected.
        lv_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Pairs a note with its resolved template so the Edit and Print handlers need no second
    ''' lookup.
    ''' </summary>
    Private Class QNData
        Public Temp As Template
        Public QN As QuickNote
        Public Sub New(ByVal q As QuickNote, ByVal t As Template)
            QN = q
            Temp = t
        End Sub
    End Class

    ''' <summary>
    ''' Image index decides the buttons: 0 (letterhead) opens the editor, 1 (plain note) previews, 2
    ''' (missing template) allows only Delete. Any selection count other than one disables all
    ''' three.
    ''' </summary>
    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        If lv.SelectedItems.Count = 1 Then
            If lv.SelectedItems(0).ImageIndex = 0 Then
                btnEdit.Text = "Edit..."
                btnEdit.Enabled = True
                btnPrint.Enabled = True
            ElseIf lv.SelectedItems(0).ImageIndex = 1 Then
                btnEdit.Text = "Preview"
                btnEdit.Enabled = True
                btnPrint.Enabled = True
            Else
                btnEdit.Text = "Invalid"
                btnEdit.Enabled = False
                btnPrint.Enabled = False
            End If
            btnDelete.Enabled = True
        Else
            btnEdit.Enabled = False
            btnPrint.Enabled = False
            btnDelete.Enabled = False
        End If
    End Sub


    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If MsgBox("Are you sure you want to delete this QuickNote record?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            ' Rebuilding the list after deletion drops the removed item and resets the buttons.
            pfl.DeleteObject(lv.SelectedItems(0).Tag.QN.ObjectID, MLP2ObjectTypes.QuickNote)
            UpdateForm()
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim qd As QNData = CType(lv.SelectedItems(0).Tag, QNData)
        Dim dlg As System.Windows.Forms.PrintDialog
        If lv.SelectedItems(0).ImageIndex = 0 Then
            Dim nt As QuickNote = qd.QN
            Dim tmp As Template = qd.Temp

            ' Letterhead printing loads the four kinds of template parts by the template's
            ' ObjectID. It then copies the note's fields into every text box or long text named
            ' "<Field1>" or "<Field2>".
            Dim lname1() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, tmp.ObjectID)
            Dim lname2() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
            Dim lname3() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, tmp.ObjectID)
            Dim lname4() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, tmp.ObjectID)

            For i As Integer = 0 To UBound(lname2)
                If lname2(i)("Name") = "<Field1>" Then
                    lname2(i)("Text") = nt("Field1")
                ElseIf lname2(i)("Name") = "<Field2>" Then
                    lname2(i)("Text") = nt("Field2")
                End If
            Next

            For i As Integer = 0 To UBound(lname4)
                If lname4(i)("Name") = "<Field1>" Then
                    lname4(i)("Text") = nt("Field1")
                ElseIf lname4(i)("Name") = "<Field2>" Then
                    lname4(i)("Text") = nt("Field2")
                End If
            Next

            Dim f(4)() As LoanObject
            f(0) = lname1
            f(1) = lname2
            f(2) = lname3
            f(3) = lname4
            ' Sized to the total length minus one, so lengths 2, 3, 0 and 1 give indices 0 to 5,
            ' six slots. Each copy below starts where the earlier ones end.
            f(4) = New LoanObject(lname1.Length + lname2.Length + lname3.Length + lname4.Length - 1) {}

            'Add the first array to f
            Array.Copy(f(0), 0, f(4), 0, f(0).Length)

            'Add the second array to f
            Array.Copy(f(1), 0, f(4), f(0).Length, f(1).Length)

            'Add the third array to f
            Array.Copy(f(2), 0, f(4), f(0).Length + f(1).Length, f(2).Length)

            'Add the fourth array to f
            Array.Copy(f(3), 0, f(4), f(0).Length + f(1).Length + f(2).Length, f(3).Length)

            'Now sort
            Array.Sort(f(4))

            'Set the previous values property for the pages
            TemplateText.ResetRecords()

            ' Records are reset and then a print record for this loan is added before
            ' InitializePrinting runs.
            TemplateText.AddRecord(New PrintRecord(pfl, ln))

            If InitializePrinting(tmp, f(4)) Then
                Doc.DocumentName = "MLP - QuickNote"
                dlg = New System.Windows.Forms.PrintDialog
                dlg.Document = Doc
                If dlg.ShowDialog = DialogResult.OK Then
                    ' Printing starts only when setup succeeds and the user confirms the print
                    ' dialog.
                    Doc.Print()
                End If
            End If
        Else
            'initialize template.  If this fails, don't show the print dialog.
            If InitializePage(qd) Then
                dlg = New System.Windows.Forms.PrintDialog
                dlg.Document = Doc
                If dlg.ShowDialog = DialogResult.OK Then
                    ' PreviousValues is set only after the user confirms, just before printing.
                    PreviousValues = qd.QN("Field1") & qd.QN("Field2")
                    Doc.Print()
                End If
            End If
        End If

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim q As New QuickNote
        q("LoanID") = ln.ObjectID
        ' A new note starts with TemplateID 0 and empty fields, and frmQuickNote fills them in.
        q("TemplateID") = 0
        q("NoteDate") = Today
        q("ShortDesc") = ""
        q("Field1") = ""
        q("Field2") = ""

        Dim qn As New frmQuickNote
        qn.Portfolio = pfl
        qn.Loan = ln
        qn.QuickNote = q
        If qn.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The note is written with ID 0 only when the dialog returns OK. A cancelled new note
            ' is never stored.
            pfl.LoanObject(0, MLP2ObjectTypes.QuickNote, True) = qn.QuickNote
            UpdateForm()
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim q As QNData = CType(lv.SelectedItems(0).Tag, QNData)

        ' Letterheads open the editor and save on OK. Plain notes are only previewed.
        If lv.SelectedItems(0).ImageIndex = 0 Then
            Dim qn As New frmQuickNote
            qn.Portfolio = pfl
            qn.Loan = ln
            qn.QuickNote = q.QN
            If qn.ShowDialog() = Windows.Forms.DialogResult.OK Then
                pfl.LoanObject(qn.QuickNote.ObjectID, MLP2ObjectTypes.QuickNote, True) = qn.QuickNote
                UpdateForm()
            End If
        Else
            'initialize template.  if this fails, don't show preview dialog
            If InitializePage(q) Then
                Dim prv As New Windows.Forms.PrintPreviewDialog
                PreviousValues = q.QN("Field1") & q.QN("Field2")
                prv.Document = Doc
                ' This handler creates the icon, so it keeps a reference and disposes it after the
                ' dialog.
                prv.Icon = New System.Drawing.Icon(GetType(frmMain), "MLP.ico")
                prv.ShowDialog()
                Dim ic As System.Drawing.Icon = prv.Icon
                prv.Dispose()
                ic.Dispose()
            End If
        End If
    End Sub

    Private Function InitializePage(ByVal qd As QNData) As Boolean
        Dim tmp As Template = qd.Temp
        Dim f(4)() As LoanObject
        ' The override stays True while the template parts are read and goes back to False once
        ' printing setup returns.
        Config.NetworkOptimizeOverride = True
        'read all objects
        TemplateText.ResetRecords()
        Dim lname1() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, tmp.ObjectID)
        Dim lname2() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
        Dim lname3() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, tmp.ObjectID)
        Dim lname4() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, tmp.ObjectID)
        f(0) = lname1
        f(1) = lname2
        f(2) = lname3
        f(3) = lname4
        ' Sums the upper bounds plus 3 (one per array after the first), which gives the same size
        ' as the letterhead path. With lengths 2, 3, 0 and 1, that is 1+2-1+0+3 = 5, so six slots.
        ' An empty array's upper bound of -1 keeps the offsets right.
        f(4) = New LoanObject(UBound(f(0)) + UBound(f(1)) + UBound(f(2)) + UBound(f(3)) + 3) {}

        'Add the first array to f
        Array.Copy(f(0), 0, f(4), 0, f(0).Length)

        'Add the second array to f
        Array.Copy(f(1), 0, f(4), UBound(f(0)) + 1, f(1).Length)

        'Add the third array to f
        Array.Copy(f(2), 0, f(4), UBound(f(0)) + UBound(f(1)) + 2, f(2).Length)

        'Add the fourth array to f
        Array.Copy(f(3), 0, f(4), UBound(f(0)) + UBound(f(1)) + UBound(f(2)) + 3, f(3).Length)

        'Now sort
        Array.Sort(f(4))

        'Set the previous values property for the pages
        TemplateText.AddRecord(New PrintRecord(pfl, pfl.LoanObject(qd.QN("LoanID"), MLP2ObjectTypes.Loan, True)))

        ' The result of InitializePrinting becomes the return value, so callers skip their dialogs
        ' when setup fails.
        InitializePage = InitializePrinting(tmp, f(4))

        Config.NetworkOptimizeOverride = False
    End Function

End Class
