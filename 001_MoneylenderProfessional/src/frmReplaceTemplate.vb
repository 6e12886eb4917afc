''' <summary>
''' Lets the user pick a template for a QuickNote. The constructor stores the note, a flag and the
''' templates, then RefreshView fills a combo box with a placeholder followed by templates of one
''' voucher type. If nothing matches, the result is set to Cancel and the combo stays unbound, which
''' the Load handler checks again. After btnSelect sets OK, the caller reads SelectedID or
''' SelectedTemplate.
''' </summary>
Public Class frmReplaceTemplate
    Dim bVoucher As Boolean
    Dim qn As MLP2.QuickNote
    Dim tp As MLP2.LoanObject()

    Public Sub New(ByVal QuickNote As MLP2.QuickNote, ByVal IsQuckNote As Boolean, ByVal Templates As MLP2.LoanObject())
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        qn = QuickNote
        bVoucher = IsQuckNote
        tp = Templates
        RefreshView()
    End Sub

    Private Sub RefreshView()
        ' Index 0 always holds a placeholder with ObjectID 0, so a SelectedID of 0 means the note
        ' stays unattached.
        Dim atp(0) As MLP2.LoanObject
        Dim dt As New MLP2.Template(0, 0)

        dt.ObjectID = 0
        dt("Title") = "Leave Dissociated"

        atp(0) = dt

        ' The flag lists letterhead templates; otherwise only individual loan templates are
        ' listed.
        If bVoucher Then
            For i As Integer = 0 To UBound(tp)
                If tp(i)("VoucherType") = MLP2.VoucherTypes.QuickNote_Letterhead Then
                    ReDim Preserve atp(UBound(atp) + 1)
                    atp(UBound(atp)) = tp(i)
                End If
            Next
        Else
            For i As Integer = 0 To UBound(tp)
                If tp(i)("VoucherType") = MLP2.VoucherTypes.Individual_Loans Then
                    ReDim Preserve atp(UBound(atp) + 1)
                    atp(UBound(atp)) = tp(i)
                End If
            Next
        End If

        ' UBound of 0 means only the placeholder is present; for example, three templates with
        ' none matching leave atp with one element.
        If UBound(atp) <= 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            cmbTemplates.DataSource = atp
            cmbTemplates.DisplayMember = "ToString"
            cmbTemplates.ValueMember = "ObjectID"
            ' Index 1 preselects the first matching template rather than the placeholder.
            cmbTemplates.SelectedIndex = 1
        End If

        lblNote.Text = "QuickNote: " & qn.ToString
        lblDate.Text = "Note Date: " & qn("NoteDate").ToString
    End Sub

    ReadOnly Property SelectedID() As Long
        Get
            ' Returns the ObjectID of the chosen entry, converted to Long.
            Return cmbTemplates.SelectedValue
        End Get
    End Property

    ReadOnly Property SelectedTemplate() As MLP2.Template
        Get
            Return cmbTemplates.SelectedItem
        End Get
    End Property

    Private Sub frmReplaceTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Opening the dialog resets the result, so an empty list is cancelled again here.
        If cmbTemplates.Items.Count = 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
