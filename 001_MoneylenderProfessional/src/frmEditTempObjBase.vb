' Edits a TemplateObject's name, colour, z-order and geometry, where stored geometry is in
' hundredths of the displayed units. Assigning TemplateObject or pressing Revert raises
' SetTheData, and OK raises WriteTheData. SetForm and WriteData are the overridable load and store
' steps for those events. Geometry edits are clamped against PageSize, so it should be set before
' editing.
Imports Moneylender_Professional.MLP2

Public Class frmEditTempObjBase
    Protected Event SetTheData()
    Protected Event WriteTheData()
    ''' <summary>
    ''' Object being edited. SetForm and WriteData share it, and the TemplateObject setter replaces
    ''' it.
    ''' </summary>
    Protected tob As MLP2.TemplateObject
    ''' <summary>
    ''' Page bounds for clamping, in displayed units rather than stored hundredths.
    ''' </summary>
    Private ps As Size

    Public Property PageSize As Size
        Get
            Return ps
        End Get
        Set(value As Size)
            ps = value
        End Set
    End Property

    Protected WriteOnly Property EnableRevert As Boolean
        Set(value As Boolean)
            btnRevert.Visible = value
        End Set
    End Property


    Public Property TemplateObject As MLP2.TemplateObject
        Get
            Return tob
        End Get
        Set(value As MLP2.TemplateObject)
            ' Stored before raising the event, so SetTheData handlers see the new object.
            tob = value
            RaiseEvent SetTheData()
        End Set

    End Property

    Private Sub pbColor_Click(sender As Object, e As System.EventArgs) Handles pbColor.Click
        Dim cd As New ColorDialog()
        cd.AllowFullOpen = True
        cd.AnyColor = True
        cd.Color = pbColor.BackColor
        cd.FullOpen = True
        cd.SolidColorOnly = True

        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pbColor.BackColor = cd.Color
        End If
    End Sub

    Protected Overridable Sub SetForm()
        txtName.Text = tob("Name")
        pbColor.BackColor = tob.Color
        nmZOrder.Value = tob("ZOrder")
        ' Stored values are hundredths: a stored Left of 250 shows as 2.5.
        nmLeft.Value = tob("Left") / 100
        nmTop.Value = tob("Top") / 100
        nmWidth.Value = tob("Width") / 100
        nmHeight.Value = tob("Height") / 100
    End Sub

    Private Sub nmLeft_Leave(sender As Object, e As System.EventArgs) Handles nmLeft.Leave, nmTop.Leave, nmWidth.Leave, nmHeight.Leave, nmLeft.ValueChanged, nmTop.ValueChanged, nmWidth.ValueChanged, nmHeight.ValueChanged
        ' Keeps the box on the page. With page width 8, width 3 and left 6, Left becomes 5. Width
        ' is capped only afterwards.
        nmLeft.Value = Math.Max(nmLeft.Minimum, Math.Min(ps.Width - nmWidth.Value, nmLeft.Value))
        nmTop.Value = Math.Max(nmTop.Minimum, Math.Min(ps.Height - nmHeight.Value, nmTop.Value))
        nmWidth.Value = Math.Min(ps.Width, nmWidth.Value)
        nmHeight.Value = Math.Min(ps.Height, nmHeight.Value)
    End Sub

    Private Sub btnRevert_Click(sender As Object, e As System.EventArgs) Handles btnRevert.Click
        RaiseEvent SetTheData()
    End Sub

    Protected Overridable Sub WriteData()
        ' Inverse of SetForm's scaling: a shown value of 2.5 is stored as 250.
        tob("Left") = nmLeft.Value * 100
        tob("Top") = nmTop.Value * 100
        tob("Width") = nmWidth.Value * 100
        tob("Height") = nmHeight.Value * 100
        tob.Color = pbColor.BackColor
        tob("ZOrder") = nmZOrder.Value
        tob("Name") = txtName.Text
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        RaiseEvent WriteTheData()
    End Sub

    Private Sub nmHeight_Enter(sender As Object, e As System.EventArgs) Handles nmLeft.Enter, nmTop.Enter, nmWidth.Enter, nmHeight.Enter, txtName.Enter, nmZOrder.Enter
        ' This late-bound call selects all the text, so typing replaces the whole value.
        sender.Select(0, sender.Text.Length)
    End Sub
End Class
