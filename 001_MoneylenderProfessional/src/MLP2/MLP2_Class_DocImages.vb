' Five scanned-document types each tag themselves with their own object type, add one grayscale
' "Document" field after the base class fields, and draw that image into a fixed rectangle at the
' given point. They differ only in size: 850 by 400, 850 by 1100, 1100 by 850, 850 by 1300 and 850
' by 1400. In each class the Size passed to AddField and the rectangle in Draw repeat the same
' pair of numbers.
Namespace MLP2


Public Class CheckImage
    Inherits ScannedDocument
    Sub New()
        otType = MLP2ObjectTypes.CheckImage
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        ' Base fields are registered first, so Document always comes after them in field order.
        MyBase.InitializeFields()
        AddField("Document", MLP2BaseDataTypes.GrayscaleImageType, New Size(850, 400))
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal nvLeft As Single, ByVal nvTop As Single)
        Dim gs As GrayscaleImage = Me("Document")
        ' DrawImage scales the picture to this rectangle whatever its pixel size, so these numbers
        ' must change together with the Size in InitializeFields or the scan is stretched.
        g.DrawImage(gs.Picture, New RectangleF(nvLeft, nvTop, 850, 400))
    End Sub
End Class

Public Class DocLetterImage
    Inherits ScannedDocument
    Sub New()
        otType = MLP2ObjectTypes.DocLetterImage
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()
        AddField("Document", MLP2BaseDataTypes.GrayscaleImageType, New Size(850, 1100))
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal nvLeft As Single, ByVal nvTop As Single)
        Dim gs As GrayscaleImage = Me("Document")
        g.DrawImage(gs.Picture, New RectangleF(nvLeft, nvTop, 850, 1100))
    End Sub
End Class

Public Class DocLandscapeImage
    Inherits ScannedDocument
    Sub New()
        otType = MLP2ObjectTypes.DocLandscapeImage
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()
        ' Landscape swaps the letter dimensions, giving a rectangle wider than it is tall.
        AddField("Document", MLP2BaseDataTypes.GrayscaleImageType, New Size(1100, 850))
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal nvLeft As Single, ByVal nvTop As Single)
        Dim gs As GrayscaleImage = Me("Document")
        g.DrawImage(gs.Picture, New RectangleF(nvLeft, nvTop, 1100, 850))
    End Sub
End Class

Public Class DocLegal13Image
    Inherits ScannedDocument
    Sub New()
        otType = MLP2ObjectTypes.DocLegal13Image
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()
        AddField("Document", MLP2BaseDataTypes.GrayscaleImageType, New Size(850, 1300))
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal nvLeft As Single, ByVal nvTop As Single)
        Dim gs As GrayscaleImage = Me("Document")
        g.DrawImage(gs.Picture, New RectangleF(nvLeft, nvTop, 850, 1300))
    End Sub
End Class

Public Class DocLegal14Image
    Inherits ScannedDocument
    Sub New()
        otType = MLP2ObjectTypes.DocLegal14Image
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()
        AddField("Document", MLP2BaseDataTypes.GrayscaleImageType, New Size(850, 1400))
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal nvLeft As Single, ByVal nvTop As Single)
        Dim gs As GrayscaleImage = Me("Document")
        g.DrawImage(gs.Picture, New RectangleF(nvLeft, nvTop, 850, 1400))
    End Sub
End Class
End Namespace
