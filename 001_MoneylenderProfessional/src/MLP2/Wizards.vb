Imports System.IO

Namespace MLP2
Public Module Wizards

#Region "Wizard Management"
    ''' <summary>
    ''' Guides the user through the process of creating a new Loan or modifying the terms of an existing Loan.
    ''' </summary>
    ''' <param name="ln">A loan object to populate with default data and which will receive the final loan data after the wizard is completed. If you pass an existing loan to this parameter, the wizard will act as a "modify wizard", making edits to the passed loan's terms. Otherwise, an entirely new loan will be created.</param>
    ''' <param name="pfl">The portfolio within which the loan exists. If this parameter is Nothing, the portfolio-dependent steps are skipped.</param>
    ''' <param name="nvStep">Optional. Specifies the starting step of the wizard. If the user has already been partially through the wizard, this allows returning the user to the last step without having to repeat some or all of the preceeding steps.</param>
    ''' <returns>Returns a WizardResponses value indicating how the wizard completed.</returns>
    Function LoanWizard(ln As Loan, ByVal pfl As Portfolio, Optional ByVal nvStep As Integer = 0) As WizardResponses
        ' All steps edit a clone. ln receives the changes only when the wizard completes, so
        ' Cancel leaves it untouched.
        Dim ex As New Loan(0)
        Dim exNotes As ExtendedLoanNotes
        ln.Clone(ex)
        Dim r As DialogResult
        ' Once q is set, every later step's guard skips its dialog and control falls through to
        ' the completion block.
        Dim q As Boolean = False

        ' Only 12 resumes partway, landing on the custom-fields step, and that step needs a
        ' non-null pfl. Any other value starts at the account number.
        Select Case nvStep
            Case 12
                GoTo LoanWiz_Step_11
        End Select

LoanWiz_Step_0:    'Step 1 of x: Account Number
        If Not q Then
            r = New frmLoanWiz1Account() With {.Loan = ex, .AutoNumberEnabled = Config.SupportsAutonumber, .AutoNumberValue = Format(Config.NextAccountNumber, Config.AccountNumberFormatString)}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            End If
        End If

LoanWiz_Step_1:    'Step 2 of x: Principal and Rates
        If Not q Then
            r = New frmLoanWiz2Principal() With {.Loan = ex, .CurrencyCharacter = Config.CurrencyChar, .CurrencyPrecision = Config.CurrencyPrecision, .RatePrecision = Config.RatePrecision}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_0
            End If
        End If

LoanWiz_Step_2:    'Step 3 of x: Dates
        If Not q Then
            r = New frmLoanWiz3Dates() With {.Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_1
            End If
        End If

LoanWiz_Step_3:    'Step 4 of x: Structure
        If Not q Then
            r = New frmLoanWiz4Type() With {.Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_2
            End If
        End If

LoanWiz_Step_4:    'Step 5 of x: Term
        ' Loan type 3 has no term dialog. The Retry at step 5b mirrors this by jumping straight
        ' back to the structure step.
        If Not q And Not CByte(ex("LoanType")) = 3 Then
            r = New frmLoanWiz5Term() With {.Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_3
            End If
        End If

LoanWiz_Step_4_5:    'Step 5b of x: Variable Maturation
        If Not q Then
            r = New frmLoanWiz5bMaturation() With {.Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                If CByte(ex("LoanType")) = 3 Then  '<- Interest-only loans do not have terms
                    GoTo LoanWiz_Step_3
                Else
                    GoTo LoanWiz_Step_4
                End If
            End If
        End If

LoanWiz_Step_5:    'Step 6 of x: Yearly Interest Schedule
        If Not q Then
            r = New frmLoanWiz6InterestSchedule() With {.Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_4_5    'The loan maturity screen always follows structure and term, regardless of the loan type.
            End If
        End If

LoanWiz_Step_6:    'Step 7 of x: Regular Payment
        If Not q Then
            r = New frmLoanWiz7RegPayment() With {.Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                If CByte(ex("LoanType")) = 4 Then  'Skip back to the maturation step if loan is balloon type
                    GoTo LoanWiz_Step_4_5
                Else
                    GoTo LoanWiz_Step_5
                End If
            End If
        End If

        ' Without a portfolio, every portfolio-dependent step is skipped. The completion block
        ' then only copies the clone back and reports the result.
        If IsNothing(pfl) Then GoTo LoanWiz_Step_13

LoanWiz_Step_8:    'Step 8 of x: Borrower Assignment
        If Not q Then
            r = New frmLoanWiz8Borrowers() With {.Portfolio = pfl, .Loan = ex}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_6
            End If
        End If

LoanWiz_Step_9: 'Step 9 of x: Lender Definition
        If Not q Then
            r = New frmLoanWiz9Lender() With {.Portfolio = pfl, .Loan = ex}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_8
            ElseIf r = DialogResult.Yes Then
                ' Yes acts as Finish and skips the remaining steps. The completion block still
                ' computes the balance and saves.
                GoTo LoanWiz_Step_13
            End If
        End If

LoanWiz_Step_10:    '10:  Prepayment Penalty terms for user and/or system-defined prepayment penalties
        ' Variable loans skip the prepayment step. The Retry branch of the next step mirrors this
        ' condition.
        If ex("LoanType") <> LoanTypes.Variable And Not q Then
            r = New frmLoanWizA2PrepaymentPenalty() With {.Loan = ex}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_9
            ElseIf r = DialogResult.Yes Then
                GoTo LoanWiz_Step_13
            End If
        End If

        '10.5: Metro2 Loan Definitions
LoanWiz_Step_10_5:
        If Config.Metro2Enabled And Not q Then
            r = New frmLoanWizA0Metro2() With {.Loan = ex}.ShowDialog

            If r = DialogResult.Yes Then
                GoTo LoanWiz_Step_13
            ElseIf r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                If ex("LoanType") = LoanTypes.Variable Then
                    GoTo LoanWiz_Step_9    'Variable loans skip the prepayment penalty step
                Else
                    GoTo LoanWiz_Step_10
                End If
            End If
        End If
LoanWiz_Step_10_6:
        If Config.Metro2Enabled And Not q Then
            r = New frmLoanWizA01Metro2b() With {.Loan = ex}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_10_5
            ElseIf r = DialogResult.Yes Then
                GoTo LoanWiz_Step_13
            End If
        End If

        '11:  Custom fields for user-defined notes, rates, numbers, or other information
LoanWiz_Step_11:
        If Not q Then
            r = New frmLoanWizA1Custom() With {.Loan = ex, .Custom1 = pfl.CustomField(MLP2ObjectTypes.Loan, 1), .Custom2 = pfl.CustomField(MLP2ObjectTypes.Loan, 2), .ExtendedFields = pfl.phHeader.ExtendedFields}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                ' Going back must match which optional steps were shown on the way forward.
                If Config.Metro2Enabled Then
                    GoTo LoanWiz_Step_10_6
                ElseIf ex("LoanType") = LoanTypes.Variable Then
                    GoTo LoanWiz_Step_9
                Else
                    GoTo LoanWiz_Step_10
                End If
            End If
        End If
LoanWiz_Step_12:
        ' exNotes stays Nothing unless this step runs, and the completion block relies on that to
        ' skip saving notes.
        If Not q And pfl.phHeader.ExtendedFields Then
            Dim xNoteWiz As New frmLoanWizBExtendedFields With {.Loan = ex}
            ' Only the first returned notes record is edited. When none exists, a new record is
            ' created instead.
            Dim xNotes() As LoanObject = pfl.SortSubindexRecords(CType(22, MLP2ObjectTypes), 1, ex.ObjectID)

            If xNotes.Length > 0 Then exNotes = xNotes(0) Else exNotes = New ExtendedLoanNotes(0, 0)

            xNoteWiz.SetLabels(pfl.phHeader)
            xNoteWiz.SetFields(exNotes)

            r = xNoteWiz.ShowDialog
            ' The fields are copied out before the result is checked, so exNotes holds the
            ' dialog's values even on Cancel. Cancel sets q, so they are never saved.
            xNoteWiz.GetFields(exNotes)

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LoanWiz_Step_11
            Else
                GoTo LoanWiz_Step_13 'Either Ignore or Yes exits the wizard
            End If
        End If

LoanWiz_Step_13:
        '12: Completed
        ' The account counter advances once, when a completed loan uses the offered number.
        If Not q AndAlso CStr(ex("AccountNumber")) = Format(Config.NextAccountNumber, Config.AccountNumberFormatString) Then Config.NextAccountNumber += 1
        If Not IsNothing(pfl) Then
            If Not q Then
                ' The balance is computed on the clone before it is copied into ln, so the caller
                ' receives the computed values.
                LoanCalculator.ComputeBalance(ex, pfl, True)
                If Not IsNothing(exNotes) Then
                    ' LoanID is set after ComputeBalance and just before saving, so the notes
                    ' point at the clone's final ObjectID.
                    exNotes("LoanID") = ex.ObjectID
                    pfl.LoanObject(exNotes.ObjectID, MLP2ObjectTypes.ExtendedLoanNotes, True) = exNotes
                End If
                ex.Clone(ln)
                ex = Nothing
                LoanWizard = WizardResponses.Complete
            Else
                LoanWizard = WizardResponses.Cancelled
            End If
        Else
            If Not q Then
                ex.Clone(ln)
                ex = Nothing
                LoanWizard = WizardResponses.Complete
            Else
                LoanWizard = WizardResponses.Cancelled
            End If
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Guides the user through the process of creating a new Borrower object or reviewing an existing Borrower's information.
    ''' </summary>
    ''' <param name="bwr">A Borrower object to populate with default values and/or the object which will receive the final borrower information after the wizard is completed.</param>
    ''' <param name="pfl">The portfolio within which the borrower will be created.</param>
    ''' <returns>Returns a WizardResponses value describing how the wizard completed.</returns>
    Public Function BorrowerWizard(ByVal bwr As Borrower, ByVal pfl As Portfolio) As WizardResponses
        Dim e As New Borrower(0, 0)
        bwr.Clone(e)
        Dim q As Boolean = False
        ' Yes from any step acts as Finish. Setting IDed skips every later step, and the result is
        ' still saved because q stays false.
        Dim IDed As Boolean = False
        Dim r As DialogResult

BorrowerWiz_Step_1:
        If Not q Then
            r = New frmBwrWiz1Name With {.Borrower = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Yes Then
                IDed = True
            Else
                ' The account counter advances on any result other than Cancel or Yes, so
                ' returning here through Retry advances it again.
                Config.NextAccountNumber += 1
            End If
        End If
BorrowerWiz_Step_2:
        If Not q And Not IDed Then
            r = New frmBwrWiz2MailAddr With {.Borrower = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo BorrowerWiz_Step_1
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
BorrowerWiz_Step_3:
        If Not q And Not IDed Then
            r = New frmBwr3PhysAddr With {.Borrower = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo BorrowerWiz_Step_2
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
BorrowerWiz_Step_4:   'Step 4 - Contact Information
        If Not q And Not IDed Then
            r = New frmBwrWiz4ContactInfo With {.Borrower = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo BorrowerWiz_Step_3
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
BorrowerWiz_Step_5:   'Step 5 - Other/MSC
        If Not q And Not IDed Then
            r = New frmBwrWiz6OtherMSC With {.Borrower = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo BorrowerWiz_Step_4
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
BorrowerWiz_Step_6:
        If Not q And Not IDed Then
            r = New frmBwrWiz9Employer With {.Borrower = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo BorrowerWiz_Step_5
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
BorrowerWiz_Step_6a:
        If Config.Metro2Enabled And Not q And Not IDed Then
            r = New frmBwrWiz8Metro2Status() With {.Borrower = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo BorrowerWiz_Step_6
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
BorrowerWiz_Step_7:    'Custom Step
        If Not q And Not IDed Then
            r = New frmBwrWiz7Custom With {.Custom1 = pfl.CustomField(MLP2ObjectTypes.Borrower, 1), .Custom2 = pfl.CustomField(MLP2ObjectTypes.Borrower, 2), .custom3 = pfl.CustomField(MLP2ObjectTypes.Borrower, 3), .Custom4 = pfl.CustomField(MLP2ObjectTypes.Borrower, 4), .Borrower = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                If Config.Metro2Enabled Then
                    GoTo BorrowerWiz_Step_6a
                Else
                    GoTo BorrowerWiz_Step_6
                End If
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If

        If Not q Then
            ' The edited clone is stored in the portfolio under the original object's ID and type
            ' before its values are copied back into bwr.
            pfl.LoanObject(bwr.ObjectID, bwr.ObjectType, True) = e
            e.Clone(bwr)
            Return WizardResponses.Complete
        Else
            Return WizardResponses.Cancelled
        End If
    End Function

    ''' <summary>
    ''' Guides the user through creating a new Lender object in the portfolio.
    ''' The lender wizard does NOT assign the created lender to any loan in the portfolio.
    ''' You have to do this yourself after the wizard completes successfully.
    ''' </summary>
    ''' <param name="lndr">The Lender object to edit or populate with default values before the wizard begins.</param>
    ''' <param name="pfl">The portfolio of the new or edited object.</param>
    ''' <returns>Returns a WizardResponses value describing the condition in which the wizard completed.</returns>
    Function LenderWizard(lndr As Lender, pfl As Portfolio) As WizardResponses
        Dim e As New Lender(0, 0)
        lndr.Clone(e)
        Dim q As Boolean = False
        Dim IDed As Boolean = False
        Dim r As DialogResult

LenderWiz_Step_1:   'Step 1 - Lender Identification
        If Not q Then
            r = New frmLenderWiz1ComapnyInfo With {.Lender = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Yes Then
                IDed = True
            Else
                ' As in the borrower wizard, the counter advances on any result other than Cancel
                ' or Yes.
                Config.NextAccountNumber += 1
            End If
        End If
LenderWiz_Step_2:   'Step 2  - Mailing Address
        If Not q And Not IDed Then
            r = New frmLenderWiz2MailingAddr With {.Lender = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LenderWiz_Step_1
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
LenderWiz_Step_3:   'Step 3  - Physical Address
        If Not q And Not IDed Then
            r = New frmLenderWiz3PhysAddr With {.Lender = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LenderWiz_Step_2
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
LenderWiz_Step_4:   'Step 4 - Custom Fields
        If Not q And Not IDed Then
            r = New frmLenderWiz4Custom With {.Custom1 = pfl.CustomField(MLP2ObjectTypes.Lender, 1), .Custom2 = pfl.CustomField(MLP2ObjectTypes.Lender, 2), .Custom3 = pfl.CustomField(MLP2ObjectTypes.Lender, 3), .Custom4 = pfl.CustomField(MLP2ObjectTypes.Lender, 4), .Lender = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LenderWiz_Step_3
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
        'Step 5.  Metro2 ID
        If Config.Metro2Enabled And Not q And Not IDed Then
            r = New frmLenderWiz6Metro2IDs() With {.Lender = e}.ShowDialog
            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo LenderWiz_Step_4
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If

        If Not q Then
            ' The lender is stored in the portfolio here, but no loan is linked to it.
            pfl.LoanObject(lndr.ObjectID, lndr.ObjectType, True) = e
            e.Clone(lndr)
            Return WizardResponses.Complete
        Else
            Return WizardResponses.Cancelled
        End If
    End Function

    ''' <summary>
    ''' Guides the user through the process of creating a new ThirdParty or modifying an existing ThirdParty.
    ''' </summary>
    ''' <param name="tp">The ThirdParty to edit or populate before the wizard begins.</param>
    ''' <param name="pfl">The Portfolio of the object.</param>
    ''' <returns>Returns a WizardResponses value indicating how the wizard completed.</returns>
    Function ThirdPartyWizard(tp As ThirdParty, pfl As Portfolio) As WizardResponses
        Dim e As New ThirdParty(0, 0)
        tp.Clone(e)
        Dim q As Boolean = False
        Dim IDed As Boolean = False
        Dim r As DialogResult

ThirdParty_Wiz_Step_1:   'Step 1 - Third Party Identification
        If Not q Then
            ' Unlike the borrower and lender wizards, this first step does not advance
            ' Config.NextAccountNumber.
            r = New frmThirdPartyWiz1Name() With {.ThirdParty = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
ThirdParty_Wiz_Step_2:   'Step 2 - Mailing Address
        If Not q And Not IDed Then
            r = New frmThirdPartyWiz2MailAddr() With {.ThirdParty = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo ThirdParty_Wiz_Step_1
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
ThirdParty_Wiz_Step_3:   'Step 3 - Physical Address
        If Not q And Not IDed Then
            r = New frmThirdPartyWiz3PhysAddr() With {.ThirdParty = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo ThirdParty_Wiz_Step_2
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
ThirdParty_Wiz_Step_4:   'Step 4 - Contact Information
        If Not q And Not IDed Then
            r = New frmThirdPartyWiz4ContactInfo() With {.ThirdParty = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo ThirdParty_Wiz_Step_3
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If
ThirdParty_Wiz_Step_5:    'Step 5 - Custom Fields
        If Not q And Not IDed Then
            r = New frmThirdPartyWiz5Custom() With {.Custom1 = pfl.CustomField(MLP2ObjectTypes.ThirdParty, 1), .Custom2 = pfl.CustomField(MLP2ObjectTypes.ThirdParty, 2), .Custom3 = pfl.CustomField(MLP2ObjectTypes.ThirdParty, 3), .Custom4 = pfl.CustomField(MLP2ObjectTypes.ThirdParty, 4), .ThirdParty = e}.ShowDialog

            If r = DialogResult.Cancel Then
                q = True
            ElseIf r = DialogResult.Retry Then
                GoTo ThirdParty_Wiz_Step_4
            ElseIf r = DialogResult.Yes Then
                IDed = True
            End If
        End If

        If Not q Then
            ' The clone is saved under the original ObjectID and type, then copied back into tp.
            pfl.LoanObject(tp.ObjectID, tp.ObjectType, True) = e
            e.Clone(tp)
            Return WizardResponses.Complete
        Else
            Return WizardResponses.Cancelled
        End If
    End Function

    ''' <summary>
    ''' This holds one parsed spreadsheet row, plus any generated skipped-payment row, until it is
    ''' turned into a Payment.
    ''' </summary>
    Private Class TempPaymentInfo
        Implements IComparable

        Public LoanID As Long
        Public LoanIndex As Integer
        Public Applied As Date
        Public Received As Date
        Public Amount As Double
        Public Notes As String

        ''' <summary>
        ''' The sort key is LoanID, then Received. Applied plays no part in it. Payments with equal
        ''' keys compare equal, and Array.Sort does not keep their original order.
        ''' </summary>
        Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If obj.GetType() Is GetType(TempPaymentInfo) Then
                Dim q As TempPaymentInfo = CType(obj, TempPaymentInfo)

                If Me.LoanID > q.LoanID Then
                    CompareTo = 1
                ElseIf Me.LoanID < q.LoanID Then
                    CompareTo = -1
                ElseIf Me.Received > q.Received Then
                    CompareTo = 1
                ElseIf Me.Received < q.Received Then
                    CompareTo = -1
                Else
                    CompareTo = 0
                End If
            End If
        End Function
    End Class

    Public Function ImportPaymentsWizard(pfl As Portfolio) As WizardResponses
        Dim done As Boolean = False
        Dim cancelled As Boolean = False
        Dim tbl As Integer = -1

        Dim cnn As DataSet
        Dim dr As System.Windows.Forms.DialogResult
        Dim filename As String

        'Obtain a filename to work with.
        If Not done Then
            With New System.Windows.Forms.OpenFileDialog()
                .Filter = "Excel Files (*.xls, *.xlsx)|*.xls;*.xlsx"
                .FileName = filename
                .Title = "Import Payments"

                If .ShowDialog = DialogResult.OK Then
                    filename = .FileName
                Else
                    cancelled = True
                    GoTo ImportCancelled
                End If
            End With
        End If

' A Retry from the mapping dialog returns here. The same file is read again and the sheet is
' chosen again.
TryAgainImportDocument:
        'Get a DataSet object from an Excel spreadsheet.
        cnn = Nothing
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim xl As Excel.IExcelDataReader
                If filename.EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then
                    xl = Excel.ExcelReaderFactory.CreateBinaryReader(fs)
                ElseIf filename.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then
                    xl = Excel.ExcelReaderFactory.CreateOpenXmlReader(fs)
                End If
                cnn = xl.AsDataSet
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Unable to open the specified Excel file: " & ex.Message)
        End Try

        ' An open or read failure has already been shown to the user and ends the wizard as
        ' Cancelled.
        If cnn Is Nothing Then cancelled = True

        'Allow users to specify which table in the Excel workbook is to be evaluated.
        If Not cancelled Then
            Dim frmTbl As New frmImportPayment2(pfl)
            frmTbl.conn = cnn
            dr = frmTbl.ShowDialog

            tbl = frmTbl.Table

            If dr = DialogResult.Cancel Then cancelled = True
        End If

        If cancelled Then GoTo ImportCancelled

        'Allow users to specify which columns are to be mapped to the Payment values and how lenders can be found.
        Dim frmMapping As New frmImportPayment3 With {.Portfolio = pfl, .table = cnn.Tables(tbl)}
        dr = frmMapping.ShowDialog

        If dr = DialogResult.Cancel Then
            cancelled = True
            GoTo ImportCancelled
        ElseIf dr = DialogResult.Retry Then
            GoTo TryAgainImportDocument
        ElseIf dr = DialogResult.Yes Then
            GoTo Import
        Else
            ' Any result other than Yes, Retry or Cancel leaves both flags false, so the wizard
            ' returns Incomplete.
            GoTo ImportCancelled
        End If

Import:
        ' ImportPayments reads its column and mapping choices from the Config.IMPMT_* values, not
        ' from the dialog. Its log, rows that found no loan included, is shown at the end.
        Dim txtLog As New TextBox With {.Multiline = True}
        ImportPayments(pfl, cnn.Tables(tbl), True, txtLog)
        System.Windows.Forms.MessageBox.Show(txtLog.Text)

        done = True
ImportCancelled:
        If done Then Return WizardResponses.Complete
        If cancelled Then Return WizardResponses.Cancelled
        Return WizardResponses.Incomplete
    End Function

    ''' <summary>
    ''' This method parses the rows, matches them to loans and assigns applied dates. Only when
    ''' bProcess is True are payments written and each affected loan recalculated. Passing txt turns
    ''' on progress output; with Nothing, nothing is reported. The result is always True.
    ''' </summary>
    Function ImportPayments(pfl As Portfolio, cnn As DataTable, bProcess As Boolean, Optional ByRef txt As TextBox = Nothing) As Boolean
        Dim Statuses As Boolean   'indicates if progress for this entire method is shown to the user in txt.
        Dim vRowEnd As Integer      'Final record of the payment list to which due dates are assigned.
        Dim vLoanAlloc() As Integer 'index has number of loans while array value has next payment number.

        Dim pay() As TempPaymentInfo 'An array of individual payments to verify and add to the portfolio at once.
        Dim LoanID As Long      'Index of the loan chosen when all payments go to a single loan.
        Dim LoanArray() As LoanObject 'Temporary array of loan objects
        Dim tpi As TempPaymentInfo 'Temporary member of the array "pay()" above
        Dim DueDateByIndex() As Date 'Corresponds to "pay()" from above, this stores the ORIGINAL received date of the payment.
        ' ^- Assumes all loans are already sorted by their current due dates.
        Dim sCurrent As String

        'Introduce expanded Users/Borrowers processing
        Dim sUsers(,) As String 'first column contains last name, the second the first name

        Dim bLN As Boolean      'true if the borrower's last name is contained in the mapped name columns
        Dim bFN As Boolean      'true if the borrower's first name is contained in the mapped name columns

        Dim i As Integer, j As Integer, k As Integer
        Dim s As String

        s = "Importing data from " & cnn.TableName & vbNewLine

        'Designate whether this method outputs progress to the screen
        Statuses = Not (IsNothing(txt))

        Dim b1 As Boolean = False
        ' A negative IMPMT_Applied means the applied date is computed rather than read from a
        ' column index. -1 uses the received date, -2 uses a due date matched to receipt, and -3
        ' uses the next due date in sequence.
        b1 = Convert.ToInt32(Config.IMPMT_Applied) < 0

        If Statuses Then
            txt.Text &= "Preparing to import payment records..." & vbNewLine
            DoEvents()
        End If
        '8. Allocation of loans
redimLoans:

        'Preallocate space for all loans in the database
        LoanArray = pfl.SortRecords(CType(0, MLP2ObjectTypes))
        ReDim vLoanAlloc(UBound(LoanArray))

        For i = 0 To UBound(LoanArray)
            ' Each slot holds the next payment number for the loan at the same index in LoanArray.
            ' It starts at the loan's stored NextPaymentNumber and is advanced locally as due
            ' dates are used.
            vLoanAlloc(i) = LoanArray(i)("NextPaymentNumber")
        Next

        'Now allocate values for the user array...
        'WARNING:  The following method of attempting mapping is prone to memory use in the event that a large number of borrowers
        'has been defined as this process will need to create two strings for each and every borrower.
        ReDim sUsers(LoanArray.Length - 1, 1)

        'Initialize keys for the BorrowerName parameter
        LoanID = -1
        If Config.IMPMT_Mapping = "Borrower Name" Then
            Dim bwr As Borrower
            For i = 0 To LoanArray.Length - 1
                ' Only each loan's Borrower1 is used for name matching. Row i of sUsers lines up
                ' with LoanArray(i).
                bwr = pfl.LoanObject(LoanArray(i)("Borrower1"), MLP2ObjectTypes.Borrower, True)
                sUsers(i, 0) = LCase(bwr("LastName"))
                sUsers(i, 1) = LCase(bwr("FirstName"))
            Next
        ElseIf Config.IMPMT_Mapping = "Choose Loan..." Then
            ' In this mode IMPMT_Map1 holds an account number, not a column. LoanID becomes an
            ' index into LoanArray rather than an ObjectID, and it stays -1 when no account
            ' matches.
            For i = 0 To UBound(LoanArray)
                If LoanArray(i)("AccountNumber") = Config.IMPMT_Map1 Then
                    LoanID = i
                    Exit For
                End If
            Next
        End If

        'Parse each row of Excel for imported data and add to the list.
redimPayments:

        ReDim pay(-1)

        For i = IIf(Config.IMPMT_Headers, 1, 0) To cnn.Rows.Count - 1  'Row 0 holds the column headers when the sheet has them.
            tpi = New TempPaymentInfo

            Try
                ' A failed conversion of amount, received date, applied date or notes drops the
                ' whole row. The notes column is read only when its index is not negative.
                tpi.Amount = Convert.ToDouble(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Amount)))
                tpi.Received = Convert.ToDateTime(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Recieved)))

                If Not b1 Then tpi.Applied = Convert.ToDateTime(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Applied)))

                If Convert.ToInt32(Config.IMPMT_Notes) >= 0 Then tpi.Notes = Convert.ToString(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Notes)))
            Catch ex As Exception
                If Statuses Then
                    txt.Text &= "Row " & (i + 1).ToString & " Failed - Invalid Payment Data" & vbNewLine
                    DoEvents()
                End If
                Continue For
            End Try

            If Config.IMPMT_Mapping = "Account Number" Then
                ' In account-number mode IMPMT_Map1 is the column index holding the account
                ' number. The comparison ignores case.
                sCurrent = LCase(Convert.ToString(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Map1))))
                For k = 0 To LoanArray.Length - 1
                    'This if-break will require an exact match in the event a user wants to distinguish between a number without a prefix like "00000" from another number with a prefix like "003H0000".
                    If LCase(LoanArray(k)("AccountNumber")) = sCurrent Then
                        tpi.LoanID = LoanArray(k).ObjectID
                        tpi.LoanIndex = k
                        Exit For
                    ElseIf sCurrent.Length > 0 AndAlso CStr(LCase(LoanArray(k)("AccountNumber"))).IndexOf(sCurrent) >= 0 Then 'If the account number contains the current value (i.e. "a123456789012" contains "a")
                        tpi.LoanID = LoanArray(k).ObjectID
                        tpi.LoanIndex = k
                    End If
                Next
            ElseIf Config.IMPMT_Mapping = "Borrower Name" Then
                ' A negative IMPMT_Map2 means only one name column is mapped. When two are mapped,
                ' they are joined with "|" so the first name can be located after it.
                If Convert.ToInt32(Config.IMPMT_Map2) < 0 Then
                    sCurrent = Convert.ToString(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Map1)))
                Else
                    sCurrent = CStr(cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Map1)) & "|" & cnn.Rows(i)(Convert.ToInt32(Config.IMPMT_Map2)))
                End If

                sCurrent = LCase(sCurrent)
                For j = 0 To sUsers.GetUpperBound(0)
                    If Len(sUsers(j, 0)) > 0 Then
                        ' The last name may appear anywhere in the combined text. A borrower with
                        ' an empty last name never matches.
                        bLN = (sCurrent.IndexOf(sUsers(j, 0)) >= 0)
                    Else
                        bLN = False
                    End If
                    ' The first name must directly follow a "|", so with a single mapped column it
                    ' only matches if the cell itself holds "|". An empty first name matches any
                    ' text containing "|". Example: "Smith" and "John" become "smith|john", which
                    ' fully matches last name "smith" and first name "john".
                    bFN = (sCurrent.IndexOf("|" & sUsers(j, 1)) >= 0)

                    'Begin evaluation (this is the "AND" case in which a full match ends the search).
                    If bLN And bFN Then
                        tpi.LoanID = LoanArray(j).ObjectID
                        tpi.LoanIndex = j
                        Exit For
                    ElseIf bLN Then  'Permit searching by last name only, gulping all first names in a group
                        tpi.LoanID = LoanArray(j).ObjectID
                        tpi.LoanIndex = j
                    End If
                Next
            Else    'If Config.IMPMT_Mapping = "Choose Loan..." or something else is entered, the system will assign records to the designated loan.
                ' Here LoanID is the array index found under "Choose Loan...", so it is used both
                ' to fetch the loan and as LoanIndex.
                If LoanID >= 0 Then
                    tpi.LoanID = LoanArray(CInt(LoanID)).ObjectID
                    tpi.LoanIndex = CInt(LoanID)
                End If
            End If

            ' TempPaymentInfo.LoanID starts at 0 and is only set on a match. Unmatched rows are
            ' therefore dropped, and so are rows matched to a loan whose ObjectID is not positive.
            If tpi.LoanID <= 0 Then
                If Statuses Then
                    txt.Text &= "Row " & (i + 1).ToString & " Failed - No Loan Match" & vbNewLine
                    DoEvents()
                End If
                Continue For
            End If

            ReDim Preserve pay(UBound(pay) + 1)
            pay(UBound(pay)) = CType(tpi, TempPaymentInfo)

            If Statuses Then
                txt.Text = txt.Text & "Row " & (i + 1).ToString & " Success" & vbNewLine
                DoEvents()
            End If
        Next

        If Statuses Then
            txt.Text = txt.Text & "Total of " & pay.Length.ToString & " Payments discovered and ready for import." & vbNewLine
            DoEvents()
        End If
        '9.  Assignment of Due Dates
AllocateDueDates:
        'Attempt to match all payment records in the temporary array with the next loan in line. Unfortunately, this may dislocate records which are not chronological.
        ReDim DueDateByIndex(UBound(pay))

        For i = 0 To UBound(pay)
            DueDateByIndex(i) = pay(i).Received
        Next

        ' Sorting groups each loan's payments together in receipt order. The -2 branch depends on
        ' this when it compares pay(i + 1) with the same loan, and the -3 branch depends on it to
        ' hand out due dates chronologically.
        Array.Sort(pay)

        If Statuses Then
            txt.Text = txt.Text & "Payments sorted by date received and ready for assignment to loans..." & vbNewLine
            DoEvents()
        End If

        ' The bound is fixed before the loop. Zero-amount records appended inside it sit beyond
        ' vRowEnd, so they keep the Applied date set when they were created and are never
        ' reassigned.
        vRowEnd = pay.GetUpperBound(0)
        For i = 0 To vRowEnd
            'Only attempt assignment if the applied date is not read from a column.
            If Not b1 Then GoTo NextParamsExceptAppliedColAssignable

            ' For -3, each payment on a loan takes the next scheduled due date in turn, whatever
            ' its receipt date. Example: with NextPaymentNumber 5 and three payments on the loan,
            ' they take due dates 5, 6 and 7.
            If Config.IMPMT_Applied = -3 Then
                'If the user chooses to set the payment date to the next scheduled date of payment, let's do that now!
                pay(i).Applied = LoanCalculator.DueDate(vLoanAlloc(pay(i).LoanIndex), LoanArray(pay(i).LoanIndex))
                vLoanAlloc(pay(i).LoanIndex) += 1
            ElseIf Config.IMPMT_Applied = -2 Then
                'If the user chooses to assign payments in the Excel spreadsheet to the next respective due dates, we have more work to do
                Dim vCalcDueDate As Date = LoanCalculator.DueDate(vLoanAlloc(pay(i).LoanIndex), CType(LoanArray(pay(i).LoanIndex), Loan))
                ' For -2, a due date on or after the receipt date takes the payment. The payment
                ' number advances only when the next row is the same loan and was received after
                ' this due date. Otherwise the next payment reuses the same due date. Example:
                ' with Mar 1 due, payments received Feb 20 and Feb 25 both apply to Mar 1. If the
                ' second arrived Mar 3 instead, the counter would move on first.
                If vCalcDueDate.Date >= pay(i).Received.Date Then
                    pay(i).Applied = vCalcDueDate

                    If i < vRowEnd Then
                        If (pay(i + 1).Received.Date > vCalcDueDate.Date) And pay(i + 1).LoanID = pay(i).LoanID Then
                            vLoanAlloc(pay(i).LoanIndex) += 1
                        End If
                    End If

                    If Statuses Then
                        txt.Text &= "Payment received " & pay(i).Received.ToShortDateString & " applied to " & pay(i).Applied.ToShortDateString & " due date." & vbNewLine
                        DoEvents()
                    End If
                Else
                    'Ensure that the calculated due date is above the received date, if not, move desired record to the next due date the payment is to be received.
                    Dim vDueDates() As Date = New Date() {}
                    ' Here the due date fell before the receipt date. The loop collects every due
                    ' date up to and including the receipt date and advances the payment number
                    ' past each. The payment goes to the last one collected, the latest due date
                    ' not after receipt. Example: with the counter at Jan 1 and monthly dates, a
                    ' payment received Feb 15 collects Jan 1 and Feb 1, is applied to Feb 1 and
                    ' leaves the counter at Mar 1. The loop always runs at least once because this
                    ' branch only runs when the due date is strictly earlier, so vDueDates is
                    ' never empty below.
                    Do While vCalcDueDate.Date <= pay(i).Received.Date
                        ReDim Preserve vDueDates(UBound(vDueDates) + 1)
                        vDueDates(UBound(vDueDates)) = vCalcDueDate

                        vLoanAlloc(pay(i).LoanIndex) += 1
                        vCalcDueDate = LoanCalculator.DueDate(vLoanAlloc(pay(i).LoanIndex), CType(LoanArray(pay(i).LoanIndex), Loan))
                    Loop
                    pay(i).Applied = vDueDates(vDueDates.GetUpperBound(0))
                    If Statuses Then
                        txt.Text &= "Payment received " & pay(i).Received.ToShortDateString & " applied to " & pay(i).Applied.ToShortDateString & " due date." & vbNewLine
                        DoEvents()
                    End If

                    'Add zero-amount records for the due dates that were skipped before this payment.
                    For j = 0 To vDueDates.GetUpperBound(0) - 1
                        k = pay.GetUpperBound(0) + 1
                        ReDim Preserve pay(k)
                        pay(k) = New TempPaymentInfo
                        pay(k).Received = pay(i).Received
                        pay(k).Notes = "Skipped payment."
                        pay(k).LoanIndex = pay(i).LoanIndex
                        pay(k).LoanID = pay(i).LoanID
                        pay(k).Applied = vDueDates(j)
                        pay(k).Amount = 0
                        If Statuses Then
                            txt.Text += "Adding " + Config.CurrencyChar + "0 payment for skipped due date " + vDueDates(j).ToShortDateString + " on loan " + LoanArray(pay(i).LoanIndex)("AccountNumber") + vbNewLine
                            DoEvents()
                        End If
                    Next
                    GoTo NextParamsExceptAppliedColAssignable
                End If
            ElseIf Config.IMPMT_Applied = -1 Then
                'If the user chooses to set the payment date to the typical received date, let's do that now!
                pay(i).Applied = pay(i).Received
                If Statuses Then
                    txt.Text &= "Payment received " & pay(i).Received.ToShortDateString & " applied on " & pay(i).Applied.ToShortDateString & " due date." & vbNewLine
                    DoEvents()
                End If
            End If

NextParamsExceptAppliedColAssignable:
        Next

        If Statuses Then
            txt.Text = txt.Text & "All usable records have been assigned to appropriate due dates." & vbNewLine & "Ready to add records to portfolio." & vbNewLine
            DoEvents()
        End If

        '10 & 11.  Input into Portfolio and Recalculation of Loans
        If bProcess Then
            ' vSoundMuted holds the earlier PlaySounds setting. Sounds stay off while payments are
            ' added, the setting is restored afterwards, and the closing beep plays only if sounds
            ' were on before.
            Dim vSoundMuted As Boolean = Config.PlaySounds
            Config.PlaySounds = False
            ' Each loan ID is collected once, so every affected loan is recalculated a single time
            ' after all its payments are added.
            Dim vLoanIDs(-1) As Long        'Implicitly redimensions itself

            For i = 0 To pay.GetUpperBound(0)
                Dim mPayment As New Payment(0, 0)

                mPayment("LoanID") = pay(i).LoanID
                mPayment("Amount") = pay(i).Amount
                mPayment("DateApplied") = pay(i).Applied
                mPayment("DateReceived") = pay(i).Received
                mPayment("PrincipalOnly") = PaymentTypes.Regular_Payment
                mPayment("LateFeeWaived") = False
                mPayment("Description") = pay(i).Notes

                pfl.LoanObject(0, MLP2ObjectTypes.Payment, True) = mPayment

                If Statuses Then
                    txt.Text = txt.Text & "Payment " & (i + 1) & " of " & pay.Length & " added: " & mPayment.ToString & vbNewLine
                    DoEvents()
                End If

                If Array.IndexOf(vLoanIDs, pay(i).LoanID) < 0 Then
                    ReDim Preserve vLoanIDs(UBound(vLoanIDs) + 1)
                    vLoanIDs(UBound(vLoanIDs)) = pay(i).LoanID
                End If

            Next '<- i (pay.GetUpperBound)

            If Statuses Then
                txt.Text &= vLoanIDs.Length & " loans affected, recalculating balances..." & vbNewLine
                DoEvents()
            End If

            For i = 0 To vLoanIDs.Length - 1
                pfl.CalculateLoan(vLoanIDs(i))
                If Statuses Then
                    txt.Text &= "Loan " & (i + 1).ToString & " of " & vLoanIDs.Length & " recalculated" & vbNewLine
                    DoEvents()
                End If
            Next

            If Statuses Then
                txt.Text &= "Import Complete"
                DoEvents()
            End If

            Config.PlaySounds = vSoundMuted
            If Config.PlaySounds Then SoundClass.SaveBeep()
        End If
        Return True

    End Function

#End Region

End Module
End Namespace
