' Edits a template shape through a shape-type combo box, a solid check box and a thickness
' spinner. The SetTheData and WriteTheData events run SetForm and WriteData, and each calls its
' base version first and then copies these three values between the controls and tob.
Imports Moneylender_Professional.MLP2

Public Class frmEditTempObjShape

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Initialize Combobox
        cmbShapeTypes.Items.Clear()
        ' The items are Config.EnumToName strings, so SetForm can select by name and WriteData can
        ' map the selection back with NameToEnum.
        cmbShapeTypes.Items.Add(Config.EnumToName(TemplateShapeType.Rectangle))
        cmbShapeTypes.Items.Add(Config.EnumToName(TemplateShapeType.Rounded_Rectangle))
        cmbShapeTypes.Items.Add(Config.EnumToName(TemplateShapeType.Oval))
        cmbShapeTypes.Items.Add(Config.EnumToName(TemplateShapeType.Line))
    End Sub

    Private Sub frmEditTempObjShape_WriteTheData() Handles Me.WriteTheData
        WriteData()
    End Sub

    Private Sub frmEditTempObjShape_SetTheData() Handles Me.SetTheData
        SetForm()
    End Sub

    Protected Overrides Sub SetForm()
        MyBase.SetForm()
        cmbShapeTypes.SelectedItem = Config.EnumToName(CType(tob("ShapeType"), TemplateShapeType))
        chkSolid.Checked = tob("Solid")
        ' Thickness is kept in tob as hundredths, so a stored 250 shows as 2.5.
        nmThickness.Value = tob("Thickness") / 100
    End Sub

    Protected Overrides Sub WriteData()
        MyBase.WriteData()
        tob("ShapeType") = Config.NameToEnum(cmbShapeTypes.SelectedItem, GetType(TemplateShapeType))
        tob("Solid") = chkSolid.Checked
        ' This must stay the inverse of the division in SetForm, so 2.5 is stored as 250.
        tob("Thickness") = nmThickness.Value * 100
    End Sub
End Class
