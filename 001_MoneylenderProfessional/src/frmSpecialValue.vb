''' <summary>
''' Lets the user pick a value from a list filled by TemplateText.Fill, or build a question tag
''' through frmSpecialQuestion instead. A double-click on a selected item, or a confirmed question
''' dialog, ends this dialog with OK. SelectedValue then prefers the built tag over the list
''' selection.
''' </summary>
Public Class frmSpecialValue

    ''' <summary>
    ''' Holds the question tag once the question dialog is confirmed; while it is non-empty,
    ''' SelectedValue returns it instead of the list selection.
    ''' </summary>
    Dim svTag As String = ""

    Public Sub New()
        InitializeComponent()
        Moneylender_Professional.MLP2.TemplateText.Fill(lvValues)
    End Sub

    Public ReadOnly Property SelectedValue() As String
        Get
            If Len(svTag) > 0 Then
                SelectedValue = svTag
            ElseIf lvValues.SelectedItems.Count > 0 Then
                SelectedValue = lvValues.SelectedItems.Item(0).Text
            Else
                SelectedValue = ""
            End If
        End Get
    End Property

    Private Sub lvValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvValues.SelectedIndexChanged
        ' OK is enabled only while at least one list item is selected.
        btnOK.Enabled = False
        If lvValues.SelectedItems.Count > 0 Then
            btnOK.Enabled = True
        End If
    End Sub

    Private Sub lvValues_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvValues.DoubleClick
        If lvValues.SelectedItems.Count > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnQuestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuestion.Click
        Dim f As New frmSpecialQuestion
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            svTag = f.TagText
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
