''' <summary>
''' Edits one quick note: setting QuickNote fills the controls from the note and fills a template
''' list taken from Portfolio, and Save copies the controls back into the note. Portfolio must be
''' set before QuickNote, because UpdateForm reads pfl. Loan must be set before Save, which stores
''' its ObjectID. Revert reloads the controls from the note, so unsaved edits are lost. Save stays
''' disabled while no template is selected.
''' </summary>
Public Class frmQuickNote

    Private qn As MLP2.QuickNote
    Private ln As MLP2.Loan
    Private tm As MLP2.Template
    Private pfl As MLP2.Portfolio

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property

    Public Property Loan() As MLP2.Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            ' Because ToString is called on the new value here, assigning Nothing throws.
            lblLoan.Text = ln.ToString
        End Set
    End Property

    Public Property QuickNote() As MLP2.QuickNote
        Get
            Return qn
        End Get
        Set(ByVal Value As MLP2.QuickNote)
            qn = value
            UpdateForm()
        End Set
    End Property

    Public Sub UpdateForm()
        'Populate templates
        Dim cols As MLP2.LoanObject()
        Dim x As Integer

        cols = pfl.SortRecords(MLP2.MLP2ObjectTypes.Template)
        cmbTemplate.BeginUpdate()
        cmbTemplate.Items.Clear()

        For x = 0 To UBound(cols)
            If cols(x).Item("VoucherType") = MLP2.VoucherTypes.QuickNote_Letterhead Then
                cmbTemplate.Items.Add(cols(x))
                ' Only a letterhead template whose ObjectID equals the stored TemplateID is
                ' selected; if none matches, the cleared combo keeps index -1.
                If cols(x).ObjectID = qn.Item("TemplateID") Then
                    cmbTemplate.SelectedIndex = cmbTemplate.Items.Count - 1
                End If
            End If
        Next

        cmbTemplate.EndUpdate()
        txtShortDesc.Text = CStr(qn.Item("ShortDesc"))
        txtField1.Text = CStr(qn.Item("Field1"))
        txtField2.Text = CStr(qn.Item("Field2"))
        ' Both pickers load the same NoteDate: dtNote supplies the date part and tmNote the time
        ' part, and Save recombines them.
        dtNote.Value = CDate(qn.Item("NoteDate"))
        tmNote.Value = CDate(qn.Item("NoteDate"))
        ' Called directly so Save's enabled state follows the final selection.
        cmbTemplate_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        qn.Item("ShortDesc") = txtShortDesc.Text
        qn.Item("Field1") = txtField1.Text
        qn.Item("Field2") = txtField2.Text
        ' Seconds come from tmNote and fractional seconds are dropped.
        qn.Item("NoteDate") = New Date(dtNote.Value.Year, dtNote.Value.Month, dtNote.Value.Day, tmNote.Value.Hour, tmNote.Value.Minute, tmNote.Value.Second)
        qn.Item("LoanID") = ln.ObjectID
        ' SelectedItem is non-empty here only because Save is disabled otherwise.
        qn.Item("TemplateID") = cmbTemplate.SelectedItem.ObjectID

    End Sub

    Private Sub btnRevert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevert.Click
        UpdateForm()
    End Sub

    Private Sub cmbTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemplate.SelectedIndexChanged
        'Disabled buttons if combox is empty
        If cmbTemplate.SelectedIndex >= 0 Then
            btnSave.Enabled = True
        Else
            btnSave.Enabled = False
        End If
    End Sub
End Class
