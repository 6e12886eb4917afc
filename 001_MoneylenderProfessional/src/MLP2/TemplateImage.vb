' Namespace MLP2 holds an image element placed on a template. Draw scales the stored Left, Top,
' Width and Height by CurrentZoom as a percentage, shifts the result by OffsetPoint, and paints
' the bitmap onto g. A selected element also gets a dashed green frame and a small grip square at
' its bottom-right corner. InitializeFields adds the image and its actual size after the base
' template fields.
Namespace MLP2
Public Class TemplateImage
    Inherits TemplateObject


    Public Sub New(Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.TemplateImage
    End Sub

    Public Overrides Sub Draw()
        Dim iBmp As SimpleImage = Field("Image").RawValue
        ' Every value is multiplied by zoom/100, and the offset is then added to the position
        ' only. For example, a Left of 50 at a zoom of 200 with OffsetPoint.X of 10 gives 110.
        g.DrawImage(iBmp.Picture, (CSng(((Me("Left") * Me.CurrentZoom) / 100)) + Me.OffsetPoint.X), CSng((((Me("Top") * Me.CurrentZoom) / 100) + Me.OffsetPoint.Y)), CSng(((Me("Width") * Me.CurrentZoom) / 100)), CSng(((Me("Height") * Me.CurrentZoom) / 100)))

        If bSelected Then
            Dim iX As Single = CSng(((Me("Left") * Me.CurrentZoom) / 100)) + Me.OffsetPoint.X
            Dim iY As Single = CSng(((Me("Top") * Me.CurrentZoom) / 100)) + Me.OffsetPoint.Y
            Dim iWidth As Single = CSng(((Me("Width") * Me.CurrentZoom) / 100))
            Dim iHeight As Single = CSng(((Me("Height") * Me.CurrentZoom) / 100))
            Dim pMyPen As New Pen(Color.Green, 3)
            ' sets the dashes
            pMyPen.DashPattern = New Single() {2.0F, 2.0F}
            ' draws the main rectangle.
            g.DrawRectangle(pMyPen, (iX - 1), (iY - 1), (iWidth + 2), (iHeight + 2))
            pMyPen.Dispose()
            ' The grip is 8×8 in the bottom-right corner. For an element narrower than 8, Max
            ' keeps iX at the left edge and Min shrinks the grip width to the element's own width,
            ' so a width of 5 gives a 5-wide grip.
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
        ' The base fields are registered first, and the image-specific fields are added after
        ' them.
        MyBase.InitializeFields()

        AddField("Image", MLP2BaseDataTypes.ImageType, New Size(400, 400))
        AddField("ActualWidth", MLP2BaseDataTypes.IntegerDataType)
        AddField("ActualHeight", MLP2BaseDataTypes.IntegerDataType)
    End Sub

End Class
End Namespace
