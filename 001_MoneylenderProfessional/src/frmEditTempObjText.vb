''' <summary>
''' Edits a text template object: SetForm copies its stored text, font, alignment and colors from
''' tob into the controls, the user changes them through dialogs, and WriteData copies the control
''' state back into tob. The SetTheData and WriteTheData events are routed to these two overrides.
''' The fn field carries the current font from SetForm, through the font dialog, to WriteData.
''' </summary>
Public Class frmEditTempObjText
    Inherits frmEditTempObjBase

    Private fn As Font
    Private svFamily As String
    Private nvPoints As Single


    ''' <summary>
    ''' Sets only the text length limit and the title; SetForm later replaces the title with the
    ''' object type and name.
    ''' </summary>
    Public WriteOnly Property IsLongBox() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                txtText.MaxLength = 10000
                Me.Text = "Edit Long Text Box"
            Else
                txtText.MaxLength = 250
                Me.Text = "Edit Short Text Box"
            End If
        End Set
    End Property

    Protected Overrides Sub SetForm()
        MyBase.SetForm()
        Dim fS As FontStyle = FontStyle.Regular
        ' Style flags combine with Or, so with both Bold and Italic stored the font gets Bold Or
        ' Italic.
        If tob("Bold") Then fS = FontStyle.Bold
        If tob("Italic") Then fS = fS Or FontStyle.Italic
        fn = New Font("Verdana", 10, fS)
        fn.Dispose()
        fn = New Font(CStr(tob("FontFamily")), CSng(tob("FontSize")), fS)
        lblFont.Text = fn.FontFamily.Name & ", " & CStr(fn.SizeInPoints) & "pt"
        chkBold.Checked = fn.Bold
        chkItalic.Checked = fn.Italic
        ' TextAlign is stored as the combo index, so the stored value must fall within the combo's
        ' item range.
        cmbAlignment.SelectedIndex = tob("TextAlign")
        txtText.Text = tob("Text")
        Me.Text = MLP2.Config.EnumToName(tob.ObjectType) & " - " & tob("Name")
        chkBackground.Checked = tob("DrawBackground")
        chkBorder.Checked = tob("DrawBorder")
        ' Only R, G and B are stored, so alpha is fixed at 255 and both colors load fully opaque.
        pbBackColor.BackColor = Color.FromArgb(255, tob("BackgroundColorR"), tob("BackgroundColorG"), tob("BackgroundColorB"))
        pbBorderColor.BackColor = Color.FromArgb(255, tob("BorderColorR"), tob("BorderColorG"), tob("BorderColorB"))
    End Sub

    Private Sub btnSpecialValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpecialValue.Click
        Dim frm As New frmSpecialValue
        Dim SelStart As Integer
        Dim SelLength As Integer
        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Mid$ counts from 1, so the caret is shifted by one. Example: for "abcdef" with "cd"
            ' selected, SelStart is 3, which keeps "ab", inserts the value and appends "ef"; the
            ' caret then lands after the inserted value.
            SelStart = txtText.SelectionStart + 1
            SelLength = txtText.SelectionLength
            txtText.Text = Mid$(txtText.Text, 1, SelStart - 1) & frm.SelectedValue & Mid$(txtText.Text, SelStart + SelLength)
            txtText.SelectionStart = SelStart - 1 + Len(frm.SelectedValue)
        End If
        frm.Dispose()
    End Sub

    Private Sub btnChangeFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        Dim FD As New FontDialog
        FD.Font = fn
        FD.ShowEffects = False
        If FD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            svFamily = ""
            nvPoints = 0
            ' The font replaces fn, and the bold and italic boxes are set to match its style.
            fn = FD.Font
            lblFont.Text = fn.FontFamily.Name & ", " & CStr(fn.SizeInPoints) & "pt"
            chkBold.Checked = fn.Bold
            chkItalic.Checked = fn.Italic
        End If
    End Sub

    Protected Overrides Sub WriteData()
        MyBase.WriteData()
        tob("Text") = txtText.Text
        ' svFamily and nvPoints supply the family and size only when both are set; otherwise they
        ' come from fn, and the style always comes from fn.
        If Len(svFamily) > 0 And nvPoints > 0 Then
            tob("FontFamily") = svFamily
            tob("FontSize") = nvPoints
            tob("Bold") = fn.Bold
            tob("Italic") = fn.Italic
        Else
            tob("FontFamily") = fn.FontFamily.Name
            tob("FontSize") = fn.SizeInPoints
            tob("Bold") = fn.Bold
            tob("Italic") = fn.Italic
        End If
        tob("TextAlign") = cmbAlignment.SelectedIndex
        tob("BorderColorR") = pbBorderColor.BackColor.R
        tob("BorderColorG") = pbBorderColor.BackColor.G
        tob("BorderColorB") = pbBorderColor.BackColor.B
        tob("DrawBorder") = chkBorder.Checked
        tob("BackgroundColorR") = pbBackColor.BackColor.R
        tob("BackgroundColorG") = pbBackColor.BackColor.G
        tob("BackgroundColorB") = pbBackColor.BackColor.B
        tob("DrawBackground") = chkBackground.Checked
    End Sub

    Private Sub frmEditTempObjText_SetTheData() Handles Me.SetTheData
        SetForm()
    End Sub

    Private Sub frmEditTempObjText_WriteTheData() Handles Me.WriteTheData
        WriteData()
    End Sub

    ''' <summary>
    ''' One handler serves both color boxes: sender is the clicked box, its BackColor seeds the
    ''' dialog and takes the chosen color, and WriteData later reads it back.
    ''' </summary>
    Private Sub pbBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbBorderColor.Click, pbBackColor.Click
        Dim CD As New ColorDialog
        CD.AllowFullOpen = True
        CD.AnyColor = True
        CD.Color = sender.BackColor
        CD.FullOpen = True
        CD.SolidColorOnly = True
        If CD.ShowDialog = Windows.Forms.DialogResult.OK Then
            sender.BackColor = CD.Color
        End If
    End Sub
End Class
