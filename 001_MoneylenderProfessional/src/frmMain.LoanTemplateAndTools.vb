' Menu and helper code on the main form that works on the shared portfolio field pfl and then
' redraws the loan list with RefreshView or RefreshHelper. UpdateStatusUpdates runs status text
' through Invoke so that setStatusRoutine sets the panel text on the form's own thread. The loan
' template handler shows a type chooser, opens a wizard form for that type, and then either runs
' the loan wizard or stores and calculates the loan itself. The remaining handlers bulk-edit
' loans, export payments to CSV, save an undeleted copy of a portfolio file, and list loans that
' point at lenders that cannot be found.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matches setStatusRoutine so that Invoke can call it through a delegate.
    ''' </summary>
    Private Delegate Sub statusSetter(ByVal status As String)
    ''' <summary>
    ''' Has the signature of a standard event handler, so any Click handler on this form fits it.
    ''' </summary>
    Public Delegate Sub backupRunner(ByVal sender As System.Object, ByVal e As System.EventArgs)

#Region " Payees and C&D Embedded Functions "

    Private Sub UpdateStatusUpdates(ByVal message As String)
        ' Contains is case-sensitive, so only text containing "License" with that casing clears
        ' the stored hardware and license keys and writes the configuration before the message is
        ' shown.
        If (message.Contains("License")) Then
            MLP2.Config.HardwareKey = ""
            MLP2.Config.LicenseKey = ""
            MLP2.Config.Write(False)
        End If
        Dim d As New statusSetter(AddressOf setStatusRoutine)
        ' Invoke waits until setStatusRoutine has run on the UI thread; DoEvents then lets the
        ' panel repaint before this method returns.
        Me.Invoke(d, New Object() {message})
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub setStatusRoutine(ByVal status As String)
        pnlMain.Text = status
    End Sub

#End Region

    ''' <summary>
    ''' Sets GracePeriod to 255 on every loan and writes each loan back through the LoanObject
    ''' setter. Progress is CInt(100 / count * (i + 1)), so with 3 loans it reports 33, 67 and then
    ''' 100.
    ''' </summary>
    Private Sub mnuFixGracePeriod_Click(sender As System.Object, e As System.EventArgs) Handles mnuFixGracePeriod.Click
        Dim loans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
        ' If SortRecords returns an empty array, UBound is -1 and the loop body never runs.
        For i As Integer = 0 To UBound(loans)
            ProgressUpdate("Upgrading Portfolio - Defaulting Grace Periods", CInt(100 / (UBound(loans) + 1) * (i + 1)))
            loans(i)("GracePeriod") = 255
            pfl.LoanObject(loans(i).ObjectID, loans(i).ObjectType, True) = loans(i)
        Next
        loans = Nothing
    End Sub

    ''' <summary>
    ''' The While loop shows the chooser again only when a wizard form returns Retry, because GoTo
    ''' Again jumps to just before End While. Every other path reaches Exit While, and cancelling
    ''' the chooser ends the loop. M and F both open the mortgage form. O runs the wizard on a blank
    ''' loan. Any other type only refreshes the view.
    ''' </summary>
    Private Sub mnuLoanTemplate_Click(sender As System.Object, e As System.EventArgs) Handles mnuLoanTemplate.Click
        Dim lwiz As New frmLWiz2Type()
        While lwiz.ShowDialog() = System.Windows.Forms.DialogResult.OK

            Dim type As String = lwiz.SelectedType

            Select Case type
                Case "M"
                    Dim fMortage As New frmLWiz2Mortgage()
                    fMortage.Portfolio = pfl
                    fMortage.Loan = New MLP2.Loan(0)
                    ' OK passes the loan to LoanWizard. Yes stores it under ID 0 through the
                    ' LoanObject setter and then calculates it by its ObjectID.
                    Select Case fMortage.ShowDialog()
                        Case System.Windows.Forms.DialogResult.OK
                            MLP2.Wizards.LoanWizard(fMortage.Loan, pfl, 0)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Yes
                            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Loan, True) = fMortage.Loan
                            pfl.CalculateLoan(fMortage.Loan.ObjectID)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Retry
                            ' The jump skips the Dispose after End Select, so this is the only
                            ' place the form is released on the Retry path. The next pass creates
                            ' a fresh form.
                            fMortage.Dispose()
                            GoTo Again
                    End Select
                    fMortage.Dispose()
                Case "P"
                    Dim fPerson As New frmLWiz2Personal()
                    fPerson.Portfolio = pfl
                    fPerson.Loan = New MLP2.Loan(0)
                    Select Case fPerson.ShowDialog()
                        Case System.Windows.Forms.DialogResult.OK
                            MLP2.Wizards.LoanWizard(fPerson.Loan, pfl, 0)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Yes
                            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Loan, True) = fPerson.Loan
                            pfl.CalculateLoan(fPerson.Loan.ObjectID)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Retry
                            fPerson.Dispose()
                            GoTo Again
                    End Select
                    fPerson.Dispose()
                Case "C"
                    Dim fC As New frmLWiz2Construction()
                    fC.Portfolio = pfl
                    fC.Loan = New MLP2.Loan(0)
                    Select Case fC.ShowDialog()
                        Case System.Windows.Forms.DialogResult.OK
                            MLP2.Wizards.LoanWizard(fC.Loan, pfl, 0)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Yes
                            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Loan, True) = fC.Loan
                            pfl.CalculateLoan(fC.Loan.ObjectID)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Retry
                            fC.Dispose()
                            GoTo Again
                    End Select
                    fC.Dispose()
                Case "F"
                    Dim fMortage As New frmLWiz2Mortgage()
                    fMortage.Portfolio = pfl
                    fMortage.Loan = New MLP2.Loan(0)
                    Select Case fMortage.ShowDialog()
                        Case System.Windows.Forms.DialogResult.OK
                            MLP2.Wizards.LoanWizard(fMortage.Loan, pfl, 0)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Yes
                            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Loan, True) = fMortage.Loan
                            pfl.CalculateLoan(fMortage.Loan.ObjectID)
                            Me.RefreshView(False)
                        Case System.Windows.Forms.DialogResult.Retry
                            fMortage.Dispose()
                            GoTo Again
                    End Select
                    fMortage.Dispose()
                Case "O"
                    MLP2.Wizards.LoanWizard(New MLP2.Loan(0), pfl, 0)
            End Select

            Me.RefreshView(False)
            Exit While
Again:
        End While
        ' The same chooser instance is reused on every pass and is disposed once, after the loop
        ' ends.
        lwiz.Dispose()
    End Sub

#Region "File Menu"

    ''' <summary>
    ''' Opens the chosen portfolio with UndeletePayments already set, writes a copy next to it with
    ''' Backup, and closes it. The current pfl is not touched.
    ''' </summary>
    Private Sub mnuOpenUndelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenUndelete.Click
        Dim x As New OpenFileDialog

        ' Creates the default folder if it is missing, so the dialog opens in a folder that
        ' exists.
        If Not IO.Directory.Exists(MLP2.Config.DefaultOpenDirectory) Then IO.Directory.CreateDirectory(MLP2.Config.DefaultOpenDirectory)
        x.InitialDirectory = MLP2.Config.DefaultOpenDirectory
        x.Title = "Open Portfolio and Undelete Payments"
        x.Filter = "Moneylender Portfolio (*.mlp)|*.mlp"
        x.DefaultExt = "mlp"

        If x.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim f As New MLP2.FilePortfolio()
            f.UndeletePayments = True
            f.FileName = x.FileName
            f.Open()

            ' The file's extension is replaced, e.g. C:\data\a.mlp becomes
            ' C:\data\a_restored.mlp.
            f.Backup(IO.Path.ChangeExtension(f.FileName, Nothing) & "_restored.mlp")
            f.Close()

            MsgBox("Look for (filename)_resotred.mlp in the same folder as the source file.")
        End If
    End Sub

    ''' <summary>
    ''' Writes one row per payment, grouped by loan in SortRecords order. Each loan's payments come
    ''' from subindex 1 keyed by its ObjectID. Text columns are quoted and escaped with CsvText.
    ''' Amount columns are written unquoted using default string conversion. Dates use the current
    ''' culture's short date format.
    ''' </summary>
    Private Sub mnuExportPayments_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportPayments.Click
        Dim fDialog As New SaveFileDialog()
        fDialog.Title = "Export Payments to CSV File..."
        fDialog.Filter = "Comma Separated Values (*.csv)|*.csv|All Files (*.*)|*.*"
        If fDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If IO.File.Exists(fDialog.FileName) Then IO.File.Delete(fDialog.FileName)
            Using writer As System.IO.StreamWriter = System.IO.File.CreateText(fDialog.FileName)
                writer.WriteLine("""Account Number"",""Borrower"",""Payment Type"",""Payment Amount"",""Date Received"",""Date Applied"",""Principal"",""Interest"",""Late Fees Paid"",""Other Fees Paid"",""Description""")
                Dim loans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For i As Integer = 0 To loans.GetUpperBound(0)
                    Dim payments() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, loans(i).ObjectID)
                    ' The borrower is looked up once per loan from its Borrower1 field and used
                    ' for all of that loan's rows.
                    Dim borrower As MLP2.Borrower = pfl.LoanObject(loans(i)("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                    For j As Integer = 0 To payments.GetUpperBound(0)
                        Dim payment As MLP2.LoanObject = payments(j)
                        ' The Payment Type column converts the PrincipalOnly field to a
                        ' PaymentTypes value and writes that value's name from EnumToName.
                        writer.WriteLine("""" & CsvText(loans(i)("AccountNumber")) & """,""" & CsvText(borrower.ToString) & """,""" & MLP2.Config.EnumToName(CType(payment("PrincipalOnly"), MLP2.PaymentTypes)) & """," & payment("Amount") & ",""" & FormatDateTime(payment("DateReceived"), DateFormat.ShortDate) & """,""" & FormatDateTime(payment("DateApplied"), DateFormat.ShortDate) & """," & payment("Principal") & "," & payment("Interest") & "," & payment("FeesRepaid") & "," & payment("ThirdParty") & ",""" & CsvText(payment("Description")) & """")
                    Next
                Next
                writer.Close()
            End Using
            MsgBox("Export Complete")
        End If
    End Sub

    Private Function CsvText(ByVal value As Object) As String
        ' Doubles embedded quotes so the field stays inside its quotes, for example He said "hi"
        ' becomes He said ""hi"". A Nothing value converts to an empty string.
        Return Convert.ToString(value).Replace("""", """""")
    End Function
#End Region

#Region "Tools Menu"

    Private Sub mnuToolsAdvancedOptions_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolsAdvancedOptions.Click
        ' The check is flipped first, so ToggleEnabledItems runs with the new state already set.
        mnuToolsAdvancedOptions.Checked = Not mnuToolsAdvancedOptions.Checked
        ToggleEnabledItems()
    End Sub

#End Region

    ''' <summary>
    ''' Lists only loans that have at least one LenderAssociation2 record whose LenderID lookup
    ''' returns Nothing, then clears the list view and fills it with those loans.
    ''' </summary>
    Private Sub mnuToolShowBrokenMultilender_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolShowBrokenMultilender.Click
        ' A bound of -1 gives an empty array of length 0, so the first ReDim Preserve grows it to
        ' one slot.
        Dim brokenLoans(-1) As MLP2.LoanObject
        Dim loans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
        For i As Integer = 0 To loans.Length - 1
            Dim loanlenders() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, loans(i).ObjectID)
            For j As Integer = 0 To loanlenders.Length - 1
                If IsNothing(pfl.LoanObject(loanlenders(j)("LenderID"), MLP2.MLP2ObjectTypes.Lender, True)) Then
                    ReDim Preserve brokenLoans(brokenLoans.Length)
                    brokenLoans(brokenLoans.Length - 1) = loans(i)
                    ' Stops at the first missing lender, so a loan whose associations name two
                    ' missing lenders, such as 5 and 9, is added only once.
                    Exit For
                End If
            Next
        Next
        lvLoans.Items.Clear()
        RefreshHelper(brokenLoans)
    End Sub
End Class
