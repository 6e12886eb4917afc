Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' File > Import in the main window, run through frmMain's own handlers on the files in
''' tests/data: payments and borrowers from Excel workbooks, and a v1 portfolio.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ImportTests

    Private Shared Function DataFile(ByVal svName As String) As String
        Return Path.Combine(TestContext.CurrentContext.TestDirectory, "data", svName)
    End Function

    ''' <summary>The main window, shown, with pf as its open portfolio.</summary>
    Private Shared Function MainWith(ByVal pf As FilePortfolio) As frmMain
        Dim f As New frmMain
        f.Show()
        f.pfl = pf
        Return f
    End Function

    ''' <summary>Loans A1 and B2 and their lender.</summary>
    Private Shared Function PortfolioWithTwoLoans() As FilePortfolio
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = ModelTests.NewPortfolioWithLender(lnd)
        For Each svAccount As String In {"A1", "B2"}
            Dim ln As Loan = ModelTests.SmallLoan(svAccount)
            ln("LenderID") = lnd.ObjectID
            pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Next
        Return pf
    End Function

    ''' <summary>The loans in the main window's list, by the account number each row shows.</summary>
    Private Shared Function ListedLoans(ByVal f As frmMain) As Dictionary(Of String, Loan)
        Return f.lvLoans.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) DirectCast(i.Tag, Loan))
    End Function

    Private Shared Function Payments(ByVal pf As Portfolio, ByVal ln As Loan) As LoanObject()
        Return pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)
    End Function

    ''' <summary>
    ''' Clicks the main window's menu item svHandler and answers, as a user would, the innermost
    ''' dialog each time one opens: the file dialog gets svFile, the sheet page takes sheet nvSheet,
    ''' the column page finishes with its choices, the borrower mapping form gets mapping, and each
    ''' message box is read and closed; a password prompt is cancelled. Returns the messages shown.
    ''' </summary>
    Private Shared Function Run(ByVal f As frmMain, ByVal svHandler As String, ByVal svFile As String, Optional ByVal nvSheet As Integer = 0, Optional ByVal mapping As Action(Of frmImportBorrowersMapping) = Nothing) As String
        Dim svMessages As String = ""
        Dim answered As New List(Of Form)
        TestSupport.AnswerDialogs(Of Form)(
            Sub(f0)
                Dim dlg As Form = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Visible AndAlso x.Modal)
                If answered.Contains(dlg) Then Exit Sub
                answered.Add(dlg)
                If dlg.GetType.Name = "DialogForm" Then
                    dlg.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = svFile
                    DirectCast(dlg.AcceptButton, Button).PerformClick()
                ElseIf dlg.GetType.Name = "MessageBoxForm" Then
                    svMessages &= CStr(dlg.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg)) & vbNewLine
                    dlg.DialogResult = DialogResult.OK
                ElseIf TypeOf dlg Is frmImportPayment2 Then
                    DirectCast(dlg, frmImportPayment2).lstSheets.SelectedIndex = nvSheet
                    DirectCast(dlg, frmImportPayment2).btnNext.PerformClick()
                ElseIf TypeOf dlg Is frmImportPayment3 Then
                    DirectCast(dlg, frmImportPayment3).btnFinish.PerformClick()
                ElseIf TypeOf dlg Is frmPassword Then
                    dlg.DialogResult = DialogResult.Cancel
                ElseIf TypeOf dlg Is frmImportBorrowersMapping Then
                    mapping(DirectCast(dlg, frmImportBorrowersMapping))
                End If
            End Sub,
            Sub() GetType(frmMain).GetMethod(svHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty}))
        Return svMessages
    End Function

    ''' <summary>
    ''' Three payments for A1 and B2 (sheet "Payments": account, amount, date received, with
    ''' headers) are saved to their loans, applied on the dates received, and the list shows the
    ''' recalculated balances.
    ''' </summary>
    <Test>
    Public Sub PaymentsFromExcelAreSavedToTheLoansTheyName()
        Dim pf As FilePortfolio = PortfolioWithTwoLoans()
        Dim f As frmMain = MainWith(pf)
        Dim svReport As String = Run(f, "mnuImportPayments_Click", DataFile("payments.xlsx"))
        Assert.That(svReport, Does.Contain("Total of 3 Payments discovered"))
        Dim loans As Dictionary(Of String, Loan) = ListedLoans(f)
        Assert.That(loans.Keys, Iz.EquivalentTo({"A1", "B2"}))
        Assert.That(Payments(pf, loans("A1")).Select(Function(p) CDate(p("DateApplied"))), Iz.EqualTo({#2/1/2025#, #3/1/2025#}))
        Assert.That(Payments(pf, loans("B2")).Select(Function(p) CDate(p("DateApplied"))), Iz.EqualTo({#2/3/2025#}))
        ' Two regular payments of 106.62 on the 1,200 loan at 1 % a month.
        Assert.That(loans("A1")("Balance"), Iz.EqualTo(1009.81).Within(0.005))
        Assert.That(loans("A1")("NextPayment"), Iz.EqualTo(#4/1/2025#))
        f.Close()
    End Sub

    ''' <summary>The sheet "Unknown" holds one payment for account ZZ, which no loan has.</summary>
    <Test>
    Public Sub PaymentForAnUnknownAccountIsReportedAndNotSaved()
        Dim pf As FilePortfolio = PortfolioWithTwoLoans()
        Dim f As frmMain = MainWith(pf)
        Dim svReport As String = Run(f, "mnuImportPayments_Click", DataFile("payments.xlsx"), 1)
        Assert.That(svReport, Does.Contain("Row 2 Failed - No Loan Match"))
        Assert.That(svReport, Does.Contain("Total of 0 Payments discovered"))
        For Each ln As Loan In ListedLoans(f).Values
            Assert.That(Payments(pf, ln), Iz.Empty)
        Next
        f.Close()
    End Sub

    ''' <summary>
    ''' Two borrowers (first name, last name, city, with headers) mapped to FirstName, LastName and
    ''' MailingCity; the address is copied to the physical one as the form offers by default.
    ''' </summary>
    <Test>
    Public Sub BorrowersFromExcelAreSavedWithTheMappedFields()
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        Dim f As frmMain = MainWith(pf)
        Dim svReport As String = Run(f, "mnuImportBorrowersFromExcel_Click", DataFile("borrowers.xlsx"), mapping:=
            Sub(frm)
                For Each svDest As String In {"FirstName", "LastName", "MailingCity"}
                    frm.lstSource.SelectedIndex = 0
                    frm.lstDest.SelectedIndex = frm.lstDest.Items.IndexOf(svDest)
                Next
                ' Clicked once this answer returns, so the message box it shows can be answered too.
                frm.BeginInvoke(New Action(AddressOf frm.btnImport.PerformClick))
            End Sub)
        Assert.That(svReport, Does.Contain("2 borrowers were successfully added"))
        Dim bwrs() As LoanObject = pf.SortRecords(MLP2ObjectTypes.Borrower)
        Assert.That(bwrs.Select(Function(b) b("LastName") & "," & b("FirstName")), Iz.EquivalentTo({"Lee,Ann", "Ray,Bob"}))
        Dim ann As LoanObject = bwrs.First(Function(b) b("LastName") = "Lee")
        Assert.That(ann("MailingCity"), Iz.EqualTo("Rye"))
        Assert.That(ann("PhysicalCity"), Iz.EqualTo("Rye"))
        f.Close()
    End Sub

    ''' <summary>
    ''' v1.mlp: lender Len; borrower Ann Lee with loans C3 (payments 1 Feb and 1 Mar 2025, the
    ''' second received 2 Mar) and D4 (payment 1 Feb 2025); each 1,200 at 12 % from 1 Jan 2025,
    ''' monthly for a year, payment 106.62.
    ''' </summary>
    <Test>
    Public Sub V1PortfolioIsConvertedWithItsLoansAndPayments()
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        Dim f As frmMain = MainWith(pf)
        Run(f, "mnuImportMLP1_Click", DataFile("v1.mlp"))
        Dim loans As Dictionary(Of String, Loan) = ListedLoans(f)
        Assert.That(loans.Keys, Iz.EquivalentTo({"C3", "D4"}))
        Dim ln As Loan = loans("C3")
        Assert.That(pf.LoanObject(ln("Borrower1"), MLP2ObjectTypes.Borrower, True)("LastName"), Iz.EqualTo("Lee"))
        Assert.That(pf.LoanObject(ln("LenderID"), MLP2ObjectTypes.Lender, True)("Company"), Iz.EqualTo("Len"))
        Assert.That(CInt(ln("LoanType")), Iz.EqualTo(CInt(LoanTypes.Fixed_Term)))
        Assert.That(ln("InitialRate"), Iz.EqualTo(12))
        Assert.That(ln("OpenDate"), Iz.EqualTo(#1/1/2025#))
        Assert.That(ln("MaturationDate"), Iz.EqualTo(#1/1/2026#))
        Dim aPayments() As LoanObject = Payments(pf, ln)
        Assert.That(aPayments.Select(Function(p) CDate(p("DateApplied"))), Iz.EqualTo({#2/1/2025#, #3/1/2025#}))
        Assert.That(aPayments(1)("DateReceived"), Iz.EqualTo(#3/2/2025#))
        Assert.That(ln("Balance"), Iz.EqualTo(1009.81).Within(0.005))
        Assert.That(Payments(pf, loans("D4")).Length, Iz.EqualTo(1))
        f.Close()
    End Sub

    ''' <summary>
    ''' A file the v1 reader cannot open asks for its password; cancelling imports nothing and
    ''' gives the window its cursor back. Run first: the reader keeps the version of the last file
    ''' it read, and only a run before any v1 file was read takes this path.
    ''' </summary>
    <Test, Order(1)>
    Public Sub V1ImportCancelledAtThePasswordLeavesTheWindowAsItWas()
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        Dim f As frmMain = MainWith(pf)
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "Old.mlp")
        File.WriteAllBytes(svFile, New Byte() {})
        Run(f, "mnuImportMLP1_Click", svFile)
        Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(0))
        Assert.That(f.Cursor, Iz.EqualTo(Cursors.Default))
        f.Close()
    End Sub

    ''' <summary>
    ''' A v1 portfolio, written as the v1 reader reads it, whose borrower Lee carries card data:
    ''' the expiration and the security code each land in their own field.
    ''' </summary>
    <Test>
    Public Sub V1BorrowerKeepsItsCardExpirationAndSecurityCode()
        Dim v1 As New MLP1.Lender With {.Company = "Len"}
        v1.Borrowers.Add(New MLP1.Borrower With {.LastName = "Lee", .CCExpiration = "127", .CCSecurity = "321"})
        Dim lenders As New MLP1.SyncCollection(Nothing, MLP1.TW_MLPClassTypes.Lender)
        lenders.Add(v1)
        Dim btKey(15) As Byte
        For i As Integer = 0 To 15
            btKey(i) = Asc(Mid("FILE_KEY_PLACEHOLDER", i Mod Len("FILE_KEY_PLACEHOLDER") + 1, 1))
        Next
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "Card.mlp")
        Using bw As New BinaryWriter(New Security.Cryptography.CryptoStream(File.Create(svFile), New Security.Cryptography.RijndaelManaged().CreateEncryptor(btKey, btKey), Security.Cryptography.CryptoStreamMode.Write))
            bw.Write("Moneylender Professional from DranoVio")
            bw.Write(1.001D)
            lenders.Write(bw)
        End Using
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        Dim f As frmMain = MainWith(pf)
        Run(f, "mnuImportMLP1_Click", svFile)
        Dim bwr As LoanObject = pf.SortRecords(MLP2ObjectTypes.Borrower).Single()
        Assert.That(bwr("CCExpiration") & "/" & bwr("CCSecurity"), Iz.EqualTo("127/321"))
        f.Close()
    End Sub

    ''' <summary>
    ''' A payment row whose account cell is empty is reported and skipped; the payment for A1 on
    ''' the next row is still saved.
    ''' </summary>
    <Test>
    Public Sub PaymentRowWithAnEmptyAccountIsSkippedAndTheRestImported()
        Dim pf As FilePortfolio = PortfolioWithTwoLoans()
        Config.IMPMT_Headers = True : Config.IMPMT_Mapping = "Account Number" : Config.IMPMT_Map1 = "0"
        Config.IMPMT_Amount = 1 : Config.IMPMT_Recieved = 2 : Config.IMPMT_Applied = -1 : Config.IMPMT_Notes = -1
        Dim tbl As New DataTable("Payments")
        For i As Integer = 1 To 3
            tbl.Columns.Add("Column" & i, GetType(Object))
        Next
        tbl.Rows.Add("Account", "Amount", "Received")
        tbl.Rows.Add(DBNull.Value, 50.0, #2/1/2025#)
        tbl.Rows.Add("A1", 106.62, #2/1/2025#)
        Dim txt As New TextBox
        Wizards.ImportPayments(pf, tbl, True, txt)
        Assert.That(txt.Text, Does.Contain("Row 2 Failed - No Loan Match"))
        Dim ln As Loan = DirectCast(pf.SortRecords(MLP2ObjectTypes.Loan).Single(Function(l) CStr(l("AccountNumber")) = "A1"), Loan)
        Assert.That(Payments(pf, ln).Select(Function(p) CDbl(p("Amount"))), Iz.EqualTo({106.62}))
    End Sub
End Class
