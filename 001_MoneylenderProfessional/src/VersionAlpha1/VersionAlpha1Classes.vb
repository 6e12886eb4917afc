' Defines three record types (user, customer contact, print template) and four drawable template
' elements (image, text box, long text, shape). Each record class sets its ID and type code, then
' declares named, typed fields with AddField; the rest of the code reads and writes those fields
' through the default indexer, as in Me("Title"). ToString builds a display string, and
' CompareWith orders two objects by a main field and then a tie-breaker. Each element's Draw
' scales Left, Top, Width and Height by CurrentZoom as a percentage, adds OffsetPoint and paints
' onto g. When bSelected is set, it adds a dashed green outline and a small grey handle at the
' bottom-right corner.
Imports Moneylender_Professional.MLP2

Namespace VersionAlpha1
Public Class User
    Inherits LoanObject

    ''' <summary>
    ''' The ID and type code are set before InitializeFields runs, so the fields exist before any
    ''' indexer access on the new object.
    ''' </summary>
    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        MyBase.nvObjectID = ObjectID
        otType = MLP2ObjectTypes.User

        InitializeFields()
    End Sub

    ''' <summary>
    ''' Text fields pass a size limit as the third argument, while the byte field passes Nothing.
    ''' </summary>
    Public Overrides Sub InitializeFields()
        AddField("LoginID", MLP2BaseDataTypes.TextDataType, 20)
        AddField("Password", MLP2BaseDataTypes.TextDataType, 20)
        AddField("UserName", MLP2BaseDataTypes.TextDataType, 100)
        AddField("AuthorizationLevel", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)
    End Sub

    ''' <summary>
    ''' Builds a short code for the authorization level, then appends the display name. For example,
    ''' Normal with UserName "Ann" gives "N Ann". A level that matches none of the five cases leaves
    ''' strValue as Nothing, so the result begins with the space.
    ''' </summary>
    Public Overrides ReadOnly Property ToString() As String
        Get
            Dim strValue As String
            'now add information about the authorization level
            Select Case CByte(Me("AuthorizationLevel"))
                Case UserAuthorityTypes.ReadOnlyLimited
                    strValue = "Lr"
                Case UserAuthorityTypes.Limited
                    strValue = "L"
                Case UserAuthorityTypes.ReadOnlyNormal
                    strValue = "Nr"
                Case UserAuthorityTypes.Normal
                    strValue = "N"
                Case UserAuthorityTypes.Advanced
                    strValue = "A"
            End Select

            ' Len returns 0 for an empty or Nothing name, so the LoginID is used in that case.
            If Len(Me("UserName")) > 0 Then
                strValue += " " & Me("UserName")
            Else
                strValue += " " & Me("LoginID")
            End If

            ToString = strValue
        End Get
    End Property

    ''' <summary>
    ''' Returns 1, -1 or 0. Users are ordered first by AuthorizationLevel and then by UserName, so
    ''' level 2 against level 3 returns -1 whatever the names are. obj is late-bound and indexed by
    ''' field name, so it must expose the same fields.
    ''' </summary>
    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        'this function compares the current object to obj
        If Me("AuthorizationLevel") > obj("AuthorizationLevel") Then
            Return 1
        ElseIf Me("AuthorizationLevel") < obj("AuthorizationLevel") Then
            Return -1
        Else
            If Me("UserName") > obj("UserName") Then
                Return 1
            ElseIf Me("UserName") < obj("UserName") Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function
End Class

''' <summary>
''' A contact record that ties together a borrower, a loan and a user through three Long ID fields,
''' along with the reason, date, details and resolution of the contact.
''' </summary>
Public Class CustomerContact
    Inherits LoanObject

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        MyBase.nvObjectID = ObjectID
        otType = MLP2ObjectTypes.CustomerContact

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)
        AddField("BorrowerID", MLP2BaseDataTypes.LongDataType, Nothing)
        AddField("LoanID", MLP2BaseDataTypes.LongDataType, Nothing)
        AddField("UserID", MLP2BaseDataTypes.LongDataType, Nothing)
        AddField("CustomerName", MLP2BaseDataTypes.TextDataType, 50)
        AddField("ReasonForContact", MLP2BaseDataTypes.TextDataType, 500)
        AddField("ContactDate", MLP2BaseDataTypes.DateTimeDataType, Nothing)
        AddField("Details", MLP2BaseDataTypes.TextDataType, 500)
        AddField("Resolution", MLP2BaseDataTypes.TextDataType, 500)
    End Sub

    Public Overrides ReadOnly Property ToString() As String
        Get

        End Get
    End Property

    ''' <summary>
    ''' Earlier ContactDate values sort first. Contacts on the same date are ordered by
    ''' CustomerName, and 0 is returned only when both fields match.
    ''' </summary>
    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        'this function compares the current object to obj
        If Me("ContactDate") > obj("ContactDate") Then
            Return 1
        ElseIf Me("ContactDate") < obj("ContactDate") Then
            Return -1
        Else
            If Me("CustomerName") > obj("CustomerName") Then
                Return 1
            ElseIf Me("CustomerName") < obj("CustomerName") Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function
End Class

''' <summary>
''' A page-level template record that holds a title, a description, voucher and paper type codes,
''' and a page width and height.
''' </summary>
Public Class Template
    Inherits LoanObject

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        MyBase.nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Template

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        AddField("Title", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Description", MLP2BaseDataTypes.TextDataType, 499)
        AddField("VoucherType", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("PaperType", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("PageWidth", MLP2BaseDataTypes.LongDataType, Nothing)
        AddField("PageHeight", MLP2BaseDataTypes.LongDataType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ToString() As String
        Get
            ' The Title alone serves as the display text for the template.
            Return Me("Title")
        End Get
    End Property

    ''' <summary>
    ''' Templates are ordered by Title, and templates with the same Title are ordered by
    ''' Description.
    ''' </summary>
    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        'this function compares the current object to obj
        If Me("Title") > obj("Title") Then
            Return 1
        ElseIf Me("Title") < obj("Title") Then
            Return -1
        Else
            If Me("Description") > obj("Description") Then
                Return 1
            ElseIf Me("Description") < obj("Description") Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function
End Class

''' <summary>
''' A template element that paints a stored picture stretched to its box.
''' </summary>
Public Class TemplateImage
    Inherits TemplateObject

    Public Sub New(Optional ByVal ObjectID As Long = 0)
        MyBase.New()

        ' Unlike the record classes, this constructor does not call InitializeFields itself.
        otType = MLP2ObjectTypes.TemplateImage
        MyBase.nvObjectID = ObjectID
    End Sub

    ''' <summary>
    ''' The same scaling is used for every element. For example, Left 100 at zoom 150 becomes 150
    ''' plus OffsetPoint.X, and Width 200 at zoom 50 becomes 100.
    ''' </summary>
    Public Overrides Sub Draw()
        Dim oImage As SimpleImage

        ' RawValue of the Image field is taken to hold a SimpleImage, whose Picture is then drawn.
        oImage = Me.Field("Image").RawValue
        g.DrawImage(oImage.Picture, CSng(Me("Left") * CurrentZoom / 100) + OffsetPoint.X, CSng(Me("Top") * CurrentZoom / 100) + OffsetPoint.Y, CSng(Me("Width") * CurrentZoom / 100), CSng(Me("Height") * CurrentZoom / 100))

        ' The outline sits one unit outside the box, so it does not cover the image edge.
        If bSelected Then
            Dim iX As Single = CSng(Me("Left") * CurrentZoom / 100) + OffsetPoint.X
            Dim iY As Single = CSng(Me("Top") * CurrentZoom / 100) + OffsetPoint.Y
            Dim iW As Single = CSng(Me("Width") * CurrentZoom / 100)
            Dim iH As Single = CSng(Me("Height") * CurrentZoom / 100)
            Dim p As New Pen(Color.Green, 3)

            p.DashPattern = New Single() {2, 2}
            g.DrawRectangle(p, iX - 1, iY - 1, iW + 2, iH + 2)
            p.Dispose()
            ' The handle is at most 8 units square and stays inside the box. With iX 10 and iW 40,
            ' it lands at 42 with width 8. With iW 5, Max keeps iX at 10 and Min keeps the width
            ' at 5.
            iX = Math.Max(iX + iW - 8, iX)
            iY = Math.Max(iY + iH - 8, iY)
            iW = Math.Min(8, iW)
            iH = Math.Min(8, iH)
            g.FillRectangle(Brushes.LightGray, iX, iY, iW, iH)
            g.DrawRectangle(Pens.Black, iX, iY, iW, iH)
        End If
    End Sub

    ''' <summary>
    ''' The base fields are declared first, and then the fields for this element are added after
    ''' them.
    ''' </summary>
    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()

        ' Unlike the text fields, the Image field passes a Size of 400 by 400 as its third
        ' argument.
        AddField("Image", MLP2BaseDataTypes.ImageType, New Size(400, 400))
        AddField("ActualWidth", MLP2BaseDataTypes.IntegerDataType, Nothing)
        AddField("ActualHeight", MLP2BaseDataTypes.IntegerDataType, Nothing)
    End Sub
End Class

Public Class TemplateTextBox
    Inherits TemplateObject

    Public Sub New(Optional ByVal ObjectID As Long = 0)
        MyBase.New()

        otType = MLP2ObjectTypes.TemplateTextBox
        MyBase.nvObjectID = ObjectID
    End Sub

    ''' <summary>
    ''' Paints in a fixed order: background, then border, then text, then the selection marks. The
    ''' text therefore stays visible over the fill.
    ''' </summary>
    Public Overrides Sub Draw()
        Dim iX As Single = CSng(Me("Left") * CurrentZoom / 100 + OffsetPoint.X)
        Dim iY As Single = CSng(Me("Top") * CurrentZoom / 100 + OffsetPoint.Y)
        Dim iW As Single = CSng(Me("Width") * CurrentZoom / 100)
        Dim iH As Single = CSng(Me("Height") * CurrentZoom / 100)

        Dim fg As Brush
        Dim oFont As Font
        Dim oFStyle As FontStyle
        Dim oSF As StringFormat

        'first draw the record
        fg = New SolidBrush(Me.Color)

        oFStyle = FontStyle.Regular
        ' Bold replaces Regular, and Italic is ORed in, so setting both flags gives Bold Or
        ' Italic.
        If Me("Bold") Then
            oFStyle = FontStyle.Bold
        End If
        If Me("Italic") Then
            oFStyle = oFStyle Or FontStyle.Italic
        End If

        If Me("DrawBackground") Then
            ' Alpha 255 makes the background fully opaque. Each colour channel comes from its own
            ' byte field.
            Dim bgb As New SolidBrush(Color.FromArgb(255, CInt(Me("BackgroundColorR")), CInt(Me("BackgroundColorG")), CInt(Me("BackgroundColorB"))))

            g.FillRectangle(bgb, iX, iY, iW, iH)
            bgb.Dispose()
        End If

        If Me("DrawBorder") Then
            ' The border width follows the zoom: 1 unit at 100 percent and 2 units at 200 percent.
            Dim bgp As New Pen(Color.FromArgb(255, CInt(Me("BorderColorR")), CInt(Me("BorderColorG")), CInt(Me("BorderColorB"))), CSng(1 * CurrentZoom / 100))
            g.DrawRectangle(bgp, iX, iY, iW, iH)
            bgp.Dispose()
        End If

        'set the font
        oFont = New Font(CStr(Me("FontFamily")), CSng(Me("FontSize") * CurrentZoom / 100), oFStyle, GraphicsUnit.Point)

        'set the string format
        oSF = New StringFormat
        ' The integer is used as a StringAlignment, where 0 is Near, 1 is Center and 2 is Far, and
        ' it sets horizontal placement in the box.
        oSF.Alignment = CInt(Me("TextAlign"))

        ' Drawing into a RectangleF wraps the text inside the scaled box.
        g.DrawString(Me("Text"), oFont, fg, New RectangleF(iX, iY, iW, iH), oSF)
        ' The brush, font and string format are created on every Draw call and released here.
        fg.Dispose()
        oFont.Dispose()
        oSF.Dispose()

        'now draw the selected rectangle
        If Me.bSelected Then
            Dim p As New Pen(Color.Green, 3)
            p.DashPattern = New Single() {2, 2}
            g.DrawRectangle(p, iX - 1, iY - 1, iW + 2, iH + 2)
            p.Dispose()
            iX = Math.Max(iX + iW - 8, iX)
            iY = Math.Max(iY + iH - 8, iY)
            iW = Math.Min(8, iW)
            iH = Math.Min(8, iH)
            g.FillRectangle(Brushes.LightGray, iX, iY, iW, iH)
            g.DrawRectangle(Pens.Black, iX, iY, iW, iH)
        End If
    End Sub

    ''' <summary>
    ''' Colour and flag fields follow the text settings. The background and border are drawn only
    ''' when their Boolean flags are true.
    ''' </summary>
    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()

        AddField("TextAlign", MLP2BaseDataTypes.IntegerDataType, Nothing)
        AddField("FontFamily", MLP2BaseDataTypes.TextDataType, 50)
        AddField("FontSize", MLP2BaseDataTypes.DoubleDataType, Nothing)
        AddField("Bold", MLP2BaseDataTypes.BooleanType, Nothing)
        AddField("Italic", MLP2BaseDataTypes.BooleanType, Nothing)
        AddField("Text", MLP2BaseDataTypes.TextDataType, 250)

        AddField("BorderColorR", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BorderColorG", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BorderColorB", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("DrawBorder", MLP2BaseDataTypes.BooleanType, Nothing)

        AddField("BackgroundColorR", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BackgroundColorG", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BackgroundColorB", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("DrawBackground", MLP2BaseDataTypes.BooleanType, Nothing)

        ' Defaults are assigned after AddField, because a field must be declared before the
        ' indexer can set it.
        Me("FontSize") = 10
        Me("FontFamily") = "Verdana"
    End Sub
End Class

''' <summary>
''' Draws the same way as TemplateTextBox but allows much longer text.
''' </summary>
Public Class TemplateLongText
    Inherits TemplateObject

    Public Sub New(Optional ByVal ObjectID As Long = 0)
        MyBase.New()

        otType = MLP2ObjectTypes.TemplateLongText
        MyBase.nvObjectID = ObjectID
    End Sub

    Public Overrides Sub Draw()
        Dim iX As Single = CSng(Me("Left") * CurrentZoom / 100 + OffsetPoint.X)
        Dim iY As Single = CSng(Me("Top") * CurrentZoom / 100 + OffsetPoint.Y)
        Dim iW As Single = CSng(Me("Width") * CurrentZoom / 100)
        Dim iH As Single = CSng(Me("Height") * CurrentZoom / 100)

        Dim fg As Brush
        Dim oFont As Font
        Dim oFStyle As FontStyle
        Dim oSF As StringFormat

        'first draw the record
        fg = New SolidBrush(Me.Color)

        oFStyle = FontStyle.Regular
        If Me("Bold") Then
            oFStyle = FontStyle.Bold
        End If
        If Me("Italic") Then
            oFStyle = oFStyle Or FontStyle.Italic
        End If

        If Me("DrawBackground") Then
            Dim bgb As New SolidBrush(Color.FromArgb(255, CInt(Me("BackgroundColorR")), CInt(Me("BackgroundColorG")), CInt(Me("BackgroundColorB"))))

            g.FillRectangle(bgb, iX, iY, iW, iH)
            bgb.Dispose()
        End If

        If Me("DrawBorder") Then
            Dim bgp As New Pen(Color.FromArgb(255, CInt(Me("BorderColorR")), CInt(Me("BorderColorG")), CInt(Me("BorderColorB"))), CSng(1 * CurrentZoom / 100))
            g.DrawRectangle(bgp, iX, iY, iW, iH)
            bgp.Dispose()
        End If

        'set the font
        oFont = New Font(CStr(Me("FontFamily")), CSng(Me("FontSize") * CurrentZoom / 100), oFStyle, GraphicsUnit.Point)

        'set the string format
        oSF = New StringFormat
        oSF.Alignment = CInt(Me("TextAlign"))

        g.DrawString(Me("Text"), oFont, fg, New RectangleF(iX, iY, iW, iH), oSF)
        fg.Dispose()
        oFont.Dispose()
        oSF.Dispose()

        'now draw the selected rectangle
        If Me.bSelected Then
            Dim p As New Pen(Color.Green, 3)
            p.DashPattern = New Single() {2, 2}
            g.DrawRectangle(p, iX - 1, iY - 1, iW + 2, iH + 2)
            p.Dispose()
            iX = Math.Max(iX + iW - 8, iX)
            iY = Math.Max(iY + iH - 8, iY)
            iW = Math.Min(8, iW)
            iH = Math.Min(8, iH)
            g.FillRectangle(Brushes.LightGray, iX, iY, iW, iH)
            g.DrawRectangle(Pens.Black, iX, iY, iW, iH)
        End If
    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()

        AddField("TextAlign", MLP2BaseDataTypes.IntegerDataType, Nothing)
        AddField("FontFamily", MLP2BaseDataTypes.TextDataType, 50)
        AddField("FontSize", MLP2BaseDataTypes.DoubleDataType, Nothing)
        AddField("Bold", MLP2BaseDataTypes.BooleanType, Nothing)
        AddField("Italic", MLP2BaseDataTypes.BooleanType, Nothing)
        ' This text limit of 10000, against 250 in TemplateTextBox, is the only difference in the
        ' field list.
        AddField("Text", MLP2BaseDataTypes.TextDataType, 10000)
        AddField("BorderColorR", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BorderColorG", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BorderColorB", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("DrawBorder", MLP2BaseDataTypes.BooleanType, Nothing)

        AddField("BackgroundColorR", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BackgroundColorG", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("BackgroundColorB", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("DrawBackground", MLP2BaseDataTypes.BooleanType, Nothing)

        Me("FontSize") = 10
        Me("FontFamily") = "Verdana"
    End Sub
End Class

''' <summary>
''' A template element that draws an oval, rectangle, line or rounded rectangle, either filled or as
''' an outline.
''' </summary>
Public Class TemplateShape
    Inherits TemplateObject

    Public Sub New(Optional ByVal ObjectID As Long = 0)
        MyBase.New()

        otType = MLP2ObjectTypes.TemplateShape
        MyBase.nvObjectID = ObjectID
    End Sub

    Public Overrides Sub Draw()
        Dim iX As Single
        Dim iY As Single
        Dim iW As Single
        Dim iH As Single
        ' The pen thickness scales with the zoom in the same way as the box, so Thickness 2 at 50
        ' percent gives 1.
        Dim iThickness As Single = CSng(Me("Thickness") * CurrentZoom / 100)
        Dim pp As Pen
        Dim fg As Brush

        iX = CSng(Me("Left") * CurrentZoom / 100 + OffsetPoint.X)
        iY = CSng(Me("Top") * CurrentZoom / 100 + OffsetPoint.Y)
        iW = CSng(Me("Width") * CurrentZoom / 100)
        iH = CSng(Me("Height") * CurrentZoom / 100)

        'set the actual pen and color used to draw the object
        pp = New Pen(Color, iThickness)
        fg = New SolidBrush(Color)

        ' The ShapeType byte chooses the figure. A value outside the four cases draws nothing, but
        ' the selection marks are still drawn.
        Select Case CByte(Me("ShapeType"))
            Case TemplateShapeType.Oval
                If CBool(Me("Solid")) Then
                    g.FillEllipse(fg, iX, iY, iW, iH)
                Else
                    g.DrawEllipse(pp, iX, iY, iW, iH)
                End If
            Case TemplateShapeType.Rectangle
                If CBool(Me("Solid")) Then
                    g.FillRectangle(fg, iX, iY, iW, iH)
                Else
                    g.DrawRectangle(pp, iX, iY, iW, iH)
                End If
            Case TemplateShapeType.Line
                ' The line runs from the top-left corner of the box to the bottom-right corner,
                ' and Solid is ignored for lines.
                g.DrawLine(pp, iX, iY, iX + iW, iY + iH)
            Case TemplateShapeType.Rounded_Rectangle
                If CBool(Me("Solid")) Then
                    Dim p() As PointF
                    Dim iEC As Single

                    ReDim p(11)
                    ' The corner size is one tenth of the shorter side, so a 200 by 100 box gets
                    ' corners of 10.
                    iEC = Math.Min(iW, iH) / 10
                    ' Three points per corner, twelve in all, trace the outline clockwise from the
                    ' top of the left edge. FillClosedCurve passes a smooth curve through them,
                    ' which rounds the corners.
                    p(0) = New PointF(iX, iY + iEC)
                    p(1) = New PointF(iX + iEC / 3, iY + iEC / 3)
                    p(2) = New PointF(iX + iEC, iY)
                    p(3) = New PointF(iX + iW - iEC, iY)
                    p(4) = New PointF(iX + iW - iEC / 3, iY + iEC / 3)
                    p(5) = New PointF(iX + iW, iY + iEC)
                    p(6) = New PointF(iX + iW, iY + iH - iEC)
                    p(7) = New PointF(iX + iW - iEC / 3, iY + iH - iEC / 3)
                    p(8) = New PointF(iX + iW - iEC, iY + iH)
                    p(9) = New PointF(iX + iEC, iY + iH)
                    p(10) = New PointF(iX + iEC / 3, iY + iH - iEC / 3)
                    p(11) = New PointF(iX, iY + iH - iEC)

                    g.FillClosedCurve(fg, p)
                Else
                    Dim p() As PointF
                    Dim iEC As Single

                    ' For the outline, four straight edges are drawn, each shortened by iEC at
                    ' both ends. Then the three-point array is reused to draw one curve across
                    ' each corner.
                    ReDim p(2)
                    iEC = Math.Min(iW, iH) / 10

                    g.DrawLine(pp, iX, iY + iEC, iX, iY + iH - iEC)
                    g.DrawLine(pp, iX + iW, iY + iEC, iX + iW, iY + iH - iEC)
                    g.DrawLine(pp, iX + iEC, iY, iX + iW - iEC, iY)
                    g.DrawLine(pp, iX + iEC, iY + iH, iX + iW - iEC, iY + iH)
                    p(0) = New PointF(iX, iY + iEC)
                    p(1) = New PointF(iX + iEC / 3, iY + iEC / 3)
                    p(2) = New PointF(iX + iEC, iY)
                    g.DrawCurve(pp, p)

                    p(0) = New PointF(iX, iY + iH - iEC)
                    p(1) = New PointF(iX + iEC / 3, iY + iH - iEC / 3)
                    p(2) = New PointF(iX + iEC, iY + iH)
                    g.DrawCurve(pp, p)


                    p(0) = New PointF(iX + iW - iEC, iY)
                    p(1) = New PointF(iX + iW - iEC / 3, iY + iEC / 3)
                    p(2) = New PointF(iX + iW, iY + iEC)
                    g.DrawCurve(pp, p)


                    p(0) = New PointF(iX + iW, iY + iH - iEC)
                    p(1) = New PointF(iX + iW - iEC / 3, iY + iH - iEC / 3)
                    p(2) = New PointF(iX + iW - iEC, iY + iH)
                    g.DrawCurve(pp, p)
                End If

        End Select
        ' The pen and brush are released before the selection marks, which use their own pen.
        pp.Dispose()
        fg.Dispose()

        'now draw the selected rectangle
        If Me.bSelected Then
            ' This is the same selection outline and 8-unit corner handle that the other elements
            ' use, based on the scaled box.
            Dim p As New Pen(Color.Green, 3)
            p.DashPattern = New Single() {2, 2}
            g.DrawRectangle(p, iX - 1, iY - 1, iW + 2, iH + 2)
            p.Dispose()
            iX = Math.Max(iX + iW - 8, iX)
            iY = Math.Max(iY + iH - 8, iY)
            iW = Math.Min(8, iW)
            iH = Math.Min(8, iH)
            g.FillRectangle(Brushes.LightGray, iX, iY, iW, iH)
            g.DrawRectangle(Pens.Black, iX, iY, iW, iH)
        End If
    End Sub

    Public Overrides Sub InitializeFields()
        MyBase.InitializeFields()

        AddField("ShapeType", MLP2BaseDataTypes.ByteType, Nothing)
        AddField("Thickness", MLP2BaseDataTypes.DoubleDataType, Nothing)
        AddField("Solid", MLP2BaseDataTypes.BooleanType, Nothing)
    End Sub
End Class
End Namespace
