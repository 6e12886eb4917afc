' Draws a template shape (oval, rectangle, line or rounded rectangle) inside its zoomed box,
' filled when Solid is set and outlined otherwise. Position, size and line thickness are scaled by
' CurrentZoom as a percentage, with OffsetPoint added to the position only. The pen and brush
' share the object's Color and are disposed before the selection marker, which uses its own pen.
Namespace MLP2

Public Class TemplateShape
    Inherits TemplateObject

    Public Sub New(Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.TemplateShape
    End Sub

    Public Overrides Sub Draw()
        Dim nvLineThickness As Single = CType((Me("Thickness") * CurrentZoom) / 100, Global.System.Single)
        Dim nvLeft As Single = CType((Me("Left") * CurrentZoom) / 100 + OffsetPoint.X, Global.System.Single)
        Dim nvTop As Single = CType((Me("Top") * CurrentZoom) / 100 + OffsetPoint.Y, Global.System.Single)
        Dim nvWidth As Single = CType(((Me("Width")) * CurrentZoom) / 100, Global.System.Single)
        Dim nvHeight As Single = CType(((Me("Height")) * CurrentZoom) / 100, Global.System.Single)
        Dim nvPen As Pen = New Pen(Color, nvLineThickness)
        Dim nvBrush As Brush = New SolidBrush(Color)

        ' ShapeType is stored as a byte and read as a TemplateShapeType; a value matching no case
        ' draws nothing but the selection marker.
        Select Case CType(Me("ShapeType"), TemplateShapeType)
            Case TemplateShapeType.Oval
                If Me("Solid") Then
                    g.FillEllipse(nvBrush, nvLeft, nvTop, nvWidth, nvHeight)
                Else
                    g.DrawEllipse(nvPen, nvLeft, nvTop, nvWidth, nvHeight)
                End If
            Case TemplateShapeType.Rectangle
                If Me("Solid") Then
                    g.FillRectangle(nvBrush, nvLeft, nvTop, nvWidth, nvHeight)
                Else
                    g.DrawRectangle(nvPen, nvLeft, nvTop, nvWidth, nvHeight)
                End If
            Case TemplateShapeType.Line
                ' Runs from the box's top-left to its bottom-right corner and ignores Solid.
                g.DrawLine(nvPen, nvLeft, nvTop, nvLeft + nvWidth, nvTop + nvHeight)
            Case TemplateShapeType.Rounded_Rectangle
                If Me("Solid") Then
                    Dim nvSize As Single
                    Dim nvRedline(11) As PointF
                    ' The corner size is a tenth of the shorter side, so a 200 by 100 box gets
                    ' corners of 10.
                    nvSize = Math.Min(nvWidth, nvHeight) / 10
                    ' Twelve points go round the outline clockwise, three per corner, starting at
                    ' the top-left: 0-2 top-left, 3-5 top-right, 6-8 bottom-right, 9-11
                    ' bottom-left. FillClosedCurve joins them with a spline in index order, so the
                    ' indices, not the order of these assignments, fix the outline.
                    nvRedline(0) = New Drawing.PointF(nvLeft, nvTop + nvSize)
                    nvRedline(1) = New Drawing.PointF(nvLeft + nvSize / 3, nvTop + nvSize / 3)
                    nvRedline(2) = New Drawing.PointF(nvLeft + nvSize, nvTop)
                    nvRedline(11) = New Drawing.PointF(nvLeft, nvTop + nvHeight - nvSize)
                    nvRedline(10) = New Drawing.PointF(nvLeft + nvSize / 3, nvTop + nvHeight - nvSize / 3)
                    nvRedline(9) = New Drawing.PointF(nvLeft + nvSize, nvTop + nvHeight)
                    nvRedline(3) = New Drawing.PointF(nvLeft + nvWidth - nvSize, nvTop)
                    nvRedline(4) = New Drawing.PointF(nvLeft + nvWidth - nvSize / 3, nvTop + nvSize / 3)
                    nvRedline(5) = New Drawing.PointF(nvLeft + nvWidth, nvTop + nvSize)
                    nvRedline(6) = New Drawing.PointF(nvLeft + nvWidth, nvTop + nvHeight - nvSize)
                    nvRedline(7) = New Drawing.PointF(nvLeft + nvWidth - nvSize / 3, nvTop + nvHeight - nvSize / 3)
                    nvRedline(8) = New Drawing.PointF(nvLeft + nvWidth - nvSize, nvTop + nvHeight)

                    g.FillClosedCurve(nvBrush, nvRedline)
                Else
                    Dim nvSize As Single
                    Dim nvRedline(2) As PointF

                    nvSize = Math.Min(nvWidth, nvHeight) / 10

                    ' Four straight edges, each shortened by nvSize at both ends; with a 200 by
                    ' 100 box at 0,0 the left edge runs from y 10 to y 90.
                    g.DrawLine(nvPen, nvLeft, nvTop + nvSize, nvLeft, nvTop + nvHeight - nvSize)
                    g.DrawLine(nvPen, nvLeft + nvWidth, nvTop + nvSize, nvLeft + nvWidth, nvTop + nvHeight - nvSize)
                    g.DrawLine(nvPen, nvLeft + nvSize, nvTop, nvLeft + nvWidth - nvSize, nvTop)
                    g.DrawLine(nvPen, nvLeft + nvSize, nvTop + nvHeight, nvLeft + nvWidth - nvSize, nvTop + nvHeight)

                    ' One three-point array is reused for each corner curve, joining the ends of
                    ' two neighbouring edges through a point a third of nvSize in from the corner.
                    nvRedline(0) = New Drawing.PointF(nvLeft, nvTop + nvSize)
                    nvRedline(1) = New Drawing.PointF(nvLeft + nvSize / 3, nvTop + nvSize / 3)
                    nvRedline(2) = New Drawing.PointF(nvLeft + nvSize, nvTop)
                    g.DrawCurve(nvPen, nvRedline)
                    nvRedline(0) = New Drawing.PointF(nvLeft, nvTop + nvHeight - nvSize)
                    nvRedline(1) = New Drawing.PointF(nvLeft + nvSize / 3, nvTop + nvHeight - nvSize / 3)
                    nvRedline(2) = New Drawing.PointF(nvLeft + nvSize, nvTop + nvHeight)
                    g.DrawCurve(nvPen, nvRedline)
                    nvRedline(0) = New Drawing.PointF(nvLeft + nvWidth - nvSize, nvTop)
                    nvRedline(1) = New Drawing.PointF(nvLeft + nvWidth - nvSize / 3, nvTop + nvSize / 3)
                    nvRedline(2) = New Drawing.PointF(nvLeft + nvWidth, nvTop + nvSize)
                    g.DrawCurve(nvPen, nvRedline)
                    nvRedline(0) = New Drawing.PointF(nvLeft + nvWidth, nvTop + nvHeight - nvSize)
                    nvRedline(1) = New Drawing.PointF(nvLeft + nvWidth - nvSize / 3, nvTop + nvHeight - nvSize / 3)
                    nvRedline(2) = New Drawing.PointF(nvLeft + nvWidth - nvSize, nvTop + nvHeight)
                    g.DrawCurve(nvPen, nvRedline)

                End If

        End Select
        ' The selection marker below uses its own pen and stock brushes, so these can be released
        ' first.
        nvPen.Dispose()
        nvBrush.Dispose()

        ' Unzoomed 3-wide dashed green outline one unit outside the box, plus an 8 by 8 handle
        ' kept inside boxes smaller than 8, as in TemplateLongText.
        If bSelected Then
            Dim nvSelectPen As Pen = New Pen(Drawing.Color.Green, 3)
            nvSelectPen.DashPattern = New Single() {2, 2}
            g.DrawRectangle(nvSelectPen, nvLeft - 1, nvTop - 1, nvWidth + 2, nvHeight + 2)
            nvSelectPen.Dispose()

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
        AddField("ShapeType", MLP2BaseDataTypes.ByteType)
        AddField("Thickness", MLP2BaseDataTypes.DoubleDataType)
        AddField("Solid", MLP2BaseDataTypes.BooleanType)
    End Sub

End Class


End Namespace
