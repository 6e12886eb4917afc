' Draws a template text box: its stored Left, Top, Width and Height are scaled by CurrentZoom as a
' percentage and shifted by OffsetPoint, then an optional background fill, an optional border and
' the wrapped text are painted in that order. Font, alignment, colours and the border and
' background switches all come from fields registered in InitializeFields, which also defaults the
' font to Verdana at size 10. When the object is selected, a dashed outline and a corner handle
' are drawn on top.
Namespace MLP2

Public Class TemplateLongText
    Inherits TemplateObject

    Public Sub New(Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.TemplateLongText
    End Sub

    Public Overrides Sub Draw()
        ' Zoom is a percentage: Left 200 at zoom 150 with an X offset of 10 gives 200*150/100+10 =
        ' 310; width and height are scaled but not offset.
        Dim nvLeft As Single = CType((Me("Left") * CurrentZoom) / 100 + OffsetPoint.X, Global.System.Single)
        Dim nvTop As Single = CType((Me("Top") * CurrentZoom) / 100 + OffsetPoint.Y, Global.System.Single)
        Dim nvWidth As Single = CType(((Me("Width")) * CurrentZoom) / 100, Global.System.Single)
        Dim nvHeight As Single = CType(((Me("Height")) * CurrentZoom) / 100, Global.System.Single)
        Dim nvBrush As Brush = New SolidBrush(Color)
        Dim nvFont As Font
        Dim nvFontStyle As Drawing.FontStyle = FontStyle.Regular
        Dim nvText As String
        Dim nvStringFormat As StringFormat

        If Me("Bold") Then nvFontStyle = FontStyle.Bold
        ' Both flags set give Bold combined with Italic.
        If Me("Italic") Then nvFontStyle = nvFontStyle Or FontStyle.Italic

        If Me("DrawBackground") Then
            Dim nvBGBrush As SolidBrush = New System.Drawing.SolidBrush(Drawing.Color.FromArgb(255, CType(Me("BackgroundColorR"), Global.System.Int32), CType(Me("BackgroundColorG"), Global.System.Int32), CType(Me("BackgroundColorB"), Global.System.Int32)))
            g.FillRectangle(nvBGBrush, nvLeft, nvTop, nvWidth, nvHeight)
            nvBGBrush.Dispose()
        End If

        If Me("DrawBorder") Then
            ' The border width follows the zoom: 1 at 100 and 2 at 200.
            Dim nvPen As Pen = New Pen(Drawing.Color.FromArgb(255, CInt(Me("BorderColorR")), CInt(Me("BorderColorG")), CInt(Me("BorderColorB"))), 1 * CurrentZoom / 100)
            g.DrawRectangle(nvPen, nvLeft, nvTop, nvWidth, nvHeight)
            nvPen.Dispose()
        End If

        nvText = Me("Text")
        ' Font size is scaled the same way, so size 10 at zoom 150 becomes 15 points.
        nvFont = New Font(CStr(Me("FontFamily")), CType((Me("FontSize") * CurrentZoom) / 100, Global.System.Single), nvFontStyle, GraphicsUnit.Point)
        nvStringFormat = New System.Drawing.StringFormat()
        ' The stored integer is taken as a StringAlignment value: 0 Near, 1 Center, 2 Far.
        nvStringFormat.Alignment = CType(Me("TextAlign"), Drawing.StringAlignment)

        g.DrawString(nvText, nvFont, nvBrush, New System.Drawing.RectangleF(nvLeft, nvTop, nvWidth, nvHeight), nvStringFormat)
        nvFont.Dispose()
        nvStringFormat.Dispose()
        nvBrush.Dispose()

        If bSelected Then
            Dim nvPen As Pen = New Pen(Drawing.Color.Green, 3)
            nvPen.DashPattern = New Single() {2, 2}
            g.DrawRectangle(nvPen, nvLeft - 1, nvTop - 1, nvWidth + 2, nvHeight + 2)
            nvPen.Dispose()

            ' Places an 8 by 8 handle in the bottom-right corner; Max and Min keep it inside a box
            ' smaller than 8, so a box 5 wide gets a handle 5 wide at its left edge.
            nvLeft = Math.Max(nvLeft + nvWidth - 8, nvLeft)
            nvTop = Math.Max(nvTop + nvHeight - 8, nvTop)
            nvWidth = Math.Min(8, nvWidth)
            nvHeight = Math.Min(8, nvHeight)

            g.FillRectangle(System.Drawing.Brushes.LightGray, nvLeft, nvTop, nvWidth, nvHeight)
            g.DrawRectangle(System.Drawing.Pens.Black, nvLeft, nvTop, nvWidth, nvHeight)
        End If

    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()

        AddField("TextAlign", MLP2BaseDataTypes.IntegerDataType)

        AddField("FontFamily", MLP2BaseDataTypes.TextDataType, 50)
        AddField("FontSize", MLP2BaseDataTypes.DoubleDataType)
        AddField("Bold", MLP2BaseDataTypes.BooleanType)
        AddField("Italic", MLP2BaseDataTypes.BooleanType)

        AddField("Text", MLP2BaseDataTypes.TextDataType, 10000)

        AddField("BorderColorR", MLP2BaseDataTypes.ByteType)
        AddField("BorderColorG", MLP2BaseDataTypes.ByteType)
        AddField("BorderColorB", MLP2BaseDataTypes.ByteType)
        AddField("DrawBorder", MLP2BaseDataTypes.BooleanType)

        AddField("BackgroundColorR", MLP2BaseDataTypes.ByteType)
        AddField("BackgroundColorG", MLP2BaseDataTypes.ByteType)
        AddField("BackgroundColorB", MLP2BaseDataTypes.ByteType)
        AddField("DrawBackground", MLP2BaseDataTypes.BooleanType)

        Me("FontSize") = 10
        Me("FontFamily") = "Verdana"
    End Sub

End Class


End Namespace
