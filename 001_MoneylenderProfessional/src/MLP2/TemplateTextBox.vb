' Namespace MLP2 holds a text element placed on a template. Draw converts the stored position and
' size to screen coordinates using CurrentZoom as a percentage plus OffsetPoint. It then paints an
' optional background and border and draws the text with the stored font, style and alignment. The
' brush, pen, font and string format it creates are disposed in the same call. A selected element
' gets the same dashed frame and corner grip that the image element uses. InitializeFields adds
' the text-specific fields after the base fields and gives the font size and family default
' values.
Namespace MLP2
Public Class TemplateTextBox
    Inherits TemplateObject
    Public Sub New(Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.TemplateTextBox
    End Sub

    Public Overrides Sub Draw()
        ' x and y get the offset added after scaling, while w and h are only scaled. The selection
        ' frame and the text layout rectangle both reuse these four values.
        Dim x As Single = CSng(((Me("Left") * Me.CurrentZoom) / 100) + Me.OffsetPoint.X)
        Dim y As Single = CSng(((Me("Top") * Me.CurrentZoom) / 100) + Me.OffsetPoint.Y)
        Dim w As Single = CSng(((Me("Width") * Me.CurrentZoom) / 100))
        Dim h As Single = CSng(((Me("Height") * Me.CurrentZoom) / 100))

        Dim sb As Brush = New SolidBrush(Me.Color)

        ' Bold replaces Regular, and Italic is ORed in, so both styles can apply at once.
        Dim fs As FontStyle = FontStyle.Regular
        If Me("Bold") Then
            fs = FontStyle.Bold
        End If
        If Me("Italic") Then
            fs = fs Or FontStyle.Italic
        End If

        If Me("DrawBackground") Then
            ' Alpha is fixed at 255, so the background is always opaque, and its color comes from
            ' the three stored byte channels.
            Dim bRect As New SolidBrush(Color.FromArgb(255, Me("BackgroundColorR"), Me("BackgroundColorG"), Me("BackgroundColorB")))
            g.FillRectangle(bRect, x, y, w, h)
            bRect.Dispose()
        End If

        If Me("DrawBorder") Then
            ' The border width grows with zoom, so at a zoom of 150 the pen is 1.5 wide.
            Dim pRect As New Pen(Color.FromArgb(255, Me("BorderColorR"), Me("BorderColorG"), Me("BorderColorB")), (1 * Me.CurrentZoom) / 100)
            g.DrawRectangle(pRect, x, y, w, h)
            pRect.Dispose()
        End If

        Dim s As String = Me("Text")
        ' The font size is scaled by zoom, so the default of 10 points at a zoom of 200 is drawn
        ' at 20 points.
        Dim f As New Font(CStr(Me("FontFamily")), CSng((Me("FontSize") * Me.CurrentZoom) / 100), fs, GraphicsUnit.Point)
        Dim sf As New StringFormat
        ' The stored integer is converted to StringAlignment, where 0 is Near, 1 is Center and 2
        ' is Far.
        sf.Alignment = Me("TextAlign")

        ' Drawing into the layout rectangle wraps the text to the element's width.
        g.DrawString(s, f, sb, New RectangleF(x, y, w, h), sf)
        sb.Dispose()
        f.Dispose()
        sf.Dispose()

        'render an area with black lines on the corners for selection indication.
        If bSelected Then
            Dim iX As Single = x
            Dim iY As Single = y
            Dim iWidth As Single = w
            Dim iHeight As Single = h
            Dim pMyPen As New Pen(Color.Green, 3)
            ' sets the dashes
            pMyPen.DashPattern = New Single() {2.0F, 2.0F}
            ' draws the main rectangle.
            g.DrawRectangle(pMyPen, (iX - 1), (iY - 1), (iWidth + 2), (iHeight + 2))
            pMyPen.Dispose()
            iX = Math.Max(iX + iWidth - 8, iX)
            iY = Math.Max(iY + iHeight - 8, iY)
            iWidth = Math.Min(8, iWidth)
            iHeight = Math.Min(8, iHeight)
            ' sets the brush, fills the rectangle
            g.FillRectangle(Brushes.LightGray, iX, iY, iWidth, iHeight)
            ' draws the borders.
            g.DrawRectangle(Pens.Black, iX, iY, iWidth, iHeight)
        End If
    End Sub

    Public Overrides Sub InitializeFields()

        MyBase.InitializeFields()


        AddField("TextAlign", MLP2BaseDataTypes.IntegerDataType)
        AddField("FontFamily", MLP2BaseDataTypes.TextDataType, 50)
        AddField("FontSize", MLP2BaseDataTypes.DoubleDataType)
        AddField("Bold", MLP2BaseDataTypes.BooleanType)
        AddField("Italic", MLP2BaseDataTypes.BooleanType)

        AddField("Text", MLP2BaseDataTypes.TextDataType, 250)

        AddField("BorderColorR", MLP2BaseDataTypes.ByteType)
        AddField("BorderColorG", MLP2BaseDataTypes.ByteType)
        AddField("BorderColorB", MLP2BaseDataTypes.ByteType)
        AddField("DrawBorder", MLP2BaseDataTypes.BooleanType)

        AddField("BackgroundColorR", MLP2BaseDataTypes.ByteType)
        AddField("BackgroundColorG", MLP2BaseDataTypes.ByteType)
        AddField("BackgroundColorB", MLP2BaseDataTypes.ByteType)
        AddField("DrawBackground", MLP2BaseDataTypes.BooleanType)

        ' The defaults are assigned after the AddField calls, because the indexer writes into
        ' fields that must already be registered.
        Me("FontSize") = 10
        Me("FontFamily") = "Verdana"
    End Sub
End Class
End Namespace
