' Holds the module-level state used to fill loan document templates. Setting the main window also
' captures its portfolio. Tags are registered in a keyed collection, each with an angle-bracketed
' marker, and their values are read and written by tag name. The print document handed out depends
' on the current template's voucher type.
Imports System.Drawing.Text
Imports System.Drawing.Printing

Namespace MLP2
Partial Public Module TemplateText
    Private frm As frmMain
    Private ln As Loan
    Private xf As ExtendedLoanNotes
#Region "Save Original Loan and Schedule info"
    Private pfl As Portfolio
    Private lndr As Lender
    Private bwr(3) As Borrower
    Private pmts As LoanObject()
    Private rates As LoanObject()
    Private fees As LoanObject()
    Private regpmt As LoanObject()
    Private QandA As String(,)
    Dim pkg As ComputePackage
    Dim AmortizedTotal As Double
    Dim AmortizedInterest As Double
#End Region
    Dim colTags As Collection
    Dim colRecords As Collection
    Dim CurrentTemplate As Template

    Dim TemplateObjects As LoanObject()
    Dim enP As IEnumerator

    Public SaveRecord As TriState
    Public PreviousValues As String
    Public WriteOnly Property MainWindow() As frmMain
        Set(pfrm As frmMain)
            ' The portfolio is taken from the form here, so this setter must run before any code
            ' that reads pfl.
            frm = pfrm
            pfl = frm.pfl
        End Set
    End Property
    Private Const CompressionCodes As Integer = 56
    Private Const InitialSize As Integer = 50
    Private Const MatchThreshhold As Integer = 6
    Public ReadOnly Property Doc As PrintDocument
        Get
            ' Individual payment vouchers print through pdVoucher, while individual loans and
            ' letterhead notes share pd; any other voucher type returns Nothing.
            Select Case CType(CurrentTemplate("VoucherType"), VoucherTypes)
                Case VoucherTypes.Individual_Payments
                    Return pdVoucher
                Case VoucherTypes.Individual_Loans, VoucherTypes.QuickNote_Letterhead
                    Return pd
            End Select
            Return Nothing
        End Get
    End Property

    Private WithEvents pd As PrintDocument
    Private WithEvents pdVoucher As PrintDocument

    Private Sub AddTag(svTag As String, svDescription As String)
        Dim tagobj As New TagObj

        tagobj.Name = svTag
        tagobj.Tag = "<" & svTag & ">"
        tagobj.Description = svDescription
        ' Keyed by the bare name, so the tag "Rate" gets the marker "<Rate>", and adding a second
        ' tag with the same name makes Collection.Add throw.
        colTags.Add(tagobj, tagobj.Name)
    End Sub


    Private Sub AddPrecomputedTag(svTag As String, svDescription As String, hndlr As PrecomputedTagObj.ComputeValueRoutine)
        Dim tagobj As New PrecomputedTagObj

        ' Works like AddTag, but the handler delegate is also stored on the tag object before it
        ' is added under its name.
        tagobj.DefineDelegate = hndlr
        tagobj.Name = svTag
        tagobj.Tag = "<" & svTag & ">"
        tagobj.Description = svDescription
        colTags.Add(tagobj, tagobj.Name)
    End Sub

    Private Property TagValue(svTag As String) As String
        Get
            Dim sValue As String

            ' Lookup uses the bare name, not the bracketed marker, and an unregistered name makes
            ' the Collection indexer throw.
            sValue = colTags.Item(svTag).Value

            Return sValue
        End Get
        Set(value As String)
            colTags.Item(svTag).Value = value
        End Set
    End Property

End Module
End Namespace
