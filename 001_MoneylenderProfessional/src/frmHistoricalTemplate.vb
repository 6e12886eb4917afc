' Lets the user pick an individual-loan template and a target date, then previews or prints that
' template for the owning main form's current loan. Both buttons call InitializePage first. It
' resets TemplateText, collects the template's elements, adds one PrintRecord for the current loan
' as of the chosen date and prepares TemplateText.Doc. The preview or print dialog then shows that
' document.
Imports Moneylender_Professional.MLP2
Public Class frmHistoricalTemplate

    Public Sub New(ByVal pflMain As Portfolio)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        pfl = pflMain
    End Sub

    ''' <summary>
    ''' Portfolio passed to the constructor; it supplies the templates, their elements and the loan
    ''' data used for each record.
    ''' </summary>
    Private pfl As Portfolio

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If cmbTemplate.SelectedItem IsNot Nothing AndAlso InitializePage() Then
            Using icoForm As New Icon(GetType(frmMain), "MLP.ico"), ppdForm As New PrintPreviewDialog
                ppdForm.Document = TemplateText.Doc
                ppdForm.Icon = icoForm
                ppdForm.ShowDialog()
            End Using
        End If

    End Sub

    Private Sub frmHistoricalTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ltTemplates() As LoanObject
        Dim lnCount As Integer

        ltTemplates = pfl.SortRecords(MLP2ObjectTypes.Template)
        cmbTemplate.Items.Clear()
        For lnCount = 0 To UBound(ltTemplates)
            ' Only templates whose VoucherType is Individual_Loans are listed, since the form
            ' prints a single loan.
            If ltTemplates(lnCount).Item("VoucherType") = VoucherTypes.Individual_Loans Then cmbTemplate.Items.Add(ltTemplates(lnCount))
        Next
        ' Load casts Owner to frmMain, so the form must be shown with a frmMain owner.
        lblLoan.Text = CType(Me.Owner, frmMain).CurrentLoan.ToString
    End Sub


    Private Sub AddRecord(ByVal ln As Loan)
        Dim prtRecord As PrintRecord
        ' Each record is built as of dtTarget's date and has its balance computed before
        ' TemplateText receives it.
        prtRecord = New PrintRecord(pfl, ln, dtTarget.Value)
        MLP2.LoanCalculator.ComputeBalance(prtRecord.pkg, False)
        TemplateText.AddRecord(prtRecord)
    End Sub

    Private Function InitializePage() As Boolean
        Dim lnCount As Integer
        Dim tmpl As Template
        Dim ltSheets(4)() As LoanObject

        ' The override stays True while the page is built and is cleared once printing is
        ' initialized.
        Config.NetworkOptimizeOverride = True
        TemplateText.ResetRecords()

        tmpl = CType(cmbTemplate.SelectedItem, Template)
        ltSheets(0) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmpl.ObjectID)
        ltSheets(1) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, tmpl.ObjectID)
        ltSheets(2) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, tmpl.ObjectID)
        ltSheets(3) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, tmpl.ObjectID)

        ' The upper bound is the sum of UBounds plus 3, so the array holds exactly every element.
        ' For example, lengths 2, 3, 1 and 4 give bound 9, ten slots, with copies starting at 0,
        ' 2, 5 and 6.
        ReDim ltSheets(4)(UBound(ltSheets(0)) + UBound(ltSheets(1)) + UBound(ltSheets(2)) + UBound(ltSheets(3)) + 3)
        Array.Copy(ltSheets(0), 0, ltSheets(4), 0, ltSheets(0).Length)
        Array.Copy(ltSheets(1), 0, ltSheets(4), UBound(ltSheets(0)) + 1, ltSheets(1).Length)
        Array.Copy(ltSheets(2), 0, ltSheets(4), UBound(ltSheets(0)) + UBound(ltSheets(1)) + 2, ltSheets(2).Length)
        Array.Copy(ltSheets(3), 0, ltSheets(4), UBound(ltSheets(0)) + UBound(ltSheets(1)) + UBound(ltSheets(2)) + 3, ltSheets(3).Length)
        Array.Sort(ltSheets(4))

        pfl.SortRecords(MLP2ObjectTypes.Loan)
        AddRecord(CType(Me.Owner, frmMain).CurrentLoan)

        ' Returns InitializePrinting's result, so a False value stops both preview and print.
        InitializePage = TemplateText.InitializePrinting(tmpl, ltSheets(4))
        Config.NetworkOptimizeOverride = False
    End Function

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If cmbTemplate.SelectedItem IsNot Nothing AndAlso InitializePage() Then
            Dim pDg As New PrintDialog
            pDg.Document = TemplateText.Doc
            If pDg.ShowDialog() = DialogResult.OK Then TemplateText.Doc.Print()
        End If
    End Sub
End Class
