' Lets the user edit a Template's title, description, page layout, paper type and voucher type.
' Assigning Template copies its values into the controls, and OK copies them back. Any layout
' change recomputes how many documents fit on one sheet. Page size, offset and spacing are stored
' as 100 times the displayed number.
Imports Moneylender_Professional.MLP2

Public Class frmTemplateEditor

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmbVoucherType.Items.Clear()
        ' The voucher list is filled with the VoucherTypes names, so OK can turn the chosen name
        ' back into an enum value.
        cmbVoucherType.Items.AddRange(Config.EnumNames(GetType(VoucherTypes)))

    End Sub

    Dim tpl As Template
    Public Property Template() As Template
        Get
            Return tpl
        End Get
        Set(ByVal Value As Template)
            tpl = Value

            Me.txtTitle.Text = tpl("Title")
            Me.txtDescription.Text = tpl("Description")
            ' Scaling by 100 means a stored PageWidth of 850 shows as 8.5.
            Me.nmWidth.Value = tpl("PageWidth") / 100
            Me.nmHeight.Value = tpl("PageHeight") / 100
            Me.nmLeft.Value = tpl("HorizontalOffset") / 100
            Me.nmTop.Value = tpl("VerticalOffset") / 100
            Me.nmHoriz.Value = tpl("HorizontalSpacing") / 100
            Me.nmVert.Value = tpl("VerticalSpacing") / 100
            Me.cmbPaperType.SelectedIndex = tpl("PaperType")
            Me.cmbVoucherType.SelectedIndex = tpl("VoucherType")
        End Set 
    End Property

    Private Sub nmHeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        nmHeight.Enter, _
    nmWidth.Enter, txtDescription.Enter, txtTitle.Enter
        ' Selects the whole text on entry so typing replaces it; sender is used late-bound, so
        ' each handled control must offer Select and Text.
        sender.Select(0, sender.Text.Length)
    End Sub

    ''' <summary>
    ''' Writes straight into tpl, so Template must be assigned before OK is clicked.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        tpl("Title") = Me.txtTitle.Text
        tpl("Description") = Me.txtDescription.Text
        tpl("PageWidth") = Me.nmWidth.Value * 100
        tpl("PageHeight") = Me.nmHeight.Value * 100
        tpl("HorizontalOffset") = Me.nmLeft.Value * 100
        tpl("VerticalOffset") = Me.nmTop.Value * 100
        tpl("HorizontalSpacing") = Me.nmHoriz.Value * 100
        tpl("VerticalSpacing") = Me.nmVert.Value * 100
        tpl("PaperType") = Me.cmbPaperType.SelectedIndex
        tpl("VoucherType") = Config.NameToEnum(Me.cmbVoucherType.Text, GetType(VoucherTypes))
    End Sub 
    Private Sub nmWidth_ValueChanged ( ByVal sender As System.Object,  ByVal e As System.EventArgs) Handles nmWidth.ValueChanged, nmHeight.ValueChanged, cmbPaperType.SelectedIndexChanged, nmLeft.Leave, nmWidth.Leave, nmHeight.Leave, nmVert.Leave, nmHoriz.Leave, nmTop.Leave, nmVert.ValueChanged, nmTop.ValueChanged, nmLeft.ValueChanged, nmHoriz.ValueChanged
        ' With zero height the label keeps its previous text.
        If nmHeight.Value > 0 Then
            If InStr(cmbPaperType.Text, "Letter") > 0 Then
                ' On 8.5 by 11 Letter, top 0.5, height 3.5 and no spacing give 3 rows, while left
                ' 0.25 and width 8 give 1 column, so 3 per sheet.
                lblCopies.Text = "Documents Per Sheet: " & _
                (Math.Floor((11 - nmTop.Value) / (nmHeight.Value + nmVert.Value)) * _
                Math.Floor((8.5 - nmLeft.Value) / (nmWidth.Value + nmHoriz.Value)))
            ElseIf InStr(cmbPaperType.Text, "Legal") > 0 Then
                lblCopies.Text = "Documents Per Sheet: " & _
                (Math.Floor((14 - nmTop.Value) / (nmHeight.Value + nmVert.Value)) * _
                Math.Floor((8.5 - nmLeft.Value) / (nmWidth.Value + nmHoriz.Value)))
            Else
                ' Paper types naming neither Letter nor Legal count as one per sheet.
                lblCopies.Text = "Documents Per Sheet: 1"
            End If
        End If
    End Sub

End Class
