' Provides the abstract base for a template item that a user drags and resizes on a designer
' panel, with position, size, colour and stacking order kept in named fields. Placing it on a
' surface adds its own panel there and takes a Graphics from that surface. Mouse handlers on the
' panel move or resize it and write the result back to the fields. Before values are stored, they
' are converted from screen pixels to 100%-zoom units using the origin offset and the zoom. Items
' are ordered by ZOrder and then by Name.
Imports System.Math

Namespace MLP2
Public MustInherit Class TemplateObject
    Inherits LoanObject


    'protected Variables
    Protected bSelected As Boolean
    ''' <summary>
    ''' This is Nothing until TemplateDesignerSurface or DrawSurface is assigned.
    ''' </summary>
    Protected g As Graphics


    'Private Variables
    Private bResize As Boolean
    ''' <summary>
    ''' This is set on mouse down and cleared on mouse up, so a drag lasts across the MouseMove
    ''' events in between.
    ''' </summary>
    Private bDragging As Boolean
    ''' <summary>
    ''' This is the pointer position inside the panel at mouse down, which MouseUp uses to work out
    ''' how far the panel moved.
    ''' </summary>
    Private refPoint As Point
    Private pnlCorner As Panel

    'Protected Variables - Inheriting classes may use, but shouldn't have to set.
    Protected lviListItem As ListViewItem
    Protected CurrentZoom As Integer
    ''' <summary>
    ''' This is the pixel position of the template origin on the surface, subtracted from the panel
    ''' position before it is scaled and stored.
    ''' </summary>
    Protected OffsetPoint As PointF


    Public MustOverride Sub Draw()


    'Events
    Public Event Click()
    Public Event Paint()

    'The controls
    WithEvents pnl As Panel


    Sub New()

        ' Fields are registered first, so the field values exist before any property or handler
        ' reads them.
        InitializeFields()

        'Create standard panel
        pnl = New Panel
        pnl.Width = 10
        pnl.Height = 10
        pnl.BackColor = Color.Transparent
        pnl.BorderStyle = BorderStyle.None
        OffsetPoint = New PointF(0, 0)
        CurrentZoom = 100

        pnlCorner = New Panel
        pnlCorner.BackColor = Color.White
        pnl.ForeColor = Color.Black
        pnlCorner.Width = 3
        pnlCorner.Height = 3
        pnlCorner.BorderStyle = BorderStyle.FixedSingle
        ' Anchoring keeps the marker in the bottom-right corner when the panel is resized. On the
        ' initial 10x10 panel it sits at 7,7.
        pnlCorner.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        pnl.Controls.Add(pnlCorner)
        pnlCorner.Left = pnl.Width - 3
        pnlCorner.Top = pnl.Height - 3

    End Sub

    Private Sub PanelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl.Click
        ' Setting Selected raises Paint before Click is raised.
        Selected = True
        RaiseEvent Click()
    End Sub

    WriteOnly Property OriginOffset() As PointF
        Set(ByVal Value As PointF)
            OffsetPoint = Value
        End Set
    End Property

    WriteOnly Property TemplateDesignerSurface() As Panel
        Set(ByVal Value As Panel)
            Value.Controls.Add(pnl)
            ' The Graphics is created once here, from the surface this panel was just added to.
            DrawSurface = Value.CreateGraphics
        End Set
    End Property

    WriteOnly Property DrawSurface() As Graphics
        Set(ByVal Value As Graphics)
            g = Value
        End Set
    End Property

    Property Selected() As Boolean
        Get
            Return bSelected
        End Get
        Set(ByVal Value As Boolean)
            bSelected = Value
            RaiseEvent Paint()
        End Set
    End Property

    Property Zoom() As Integer
        Get
            Return CurrentZoom
        End Get
        Set(ByVal Value As Integer)
            CurrentZoom = Value
        End Set
    End Property

    Overrides ReadOnly Property ToString() As String
        Get
            ' With ZOrder 5 and Name "Logo", this returns "005 - Logo".
            Return Format(Me("ZOrder"), "000") & " - " & Me("Name")
        End Get
    End Property

    Property Color() As Color
        Get
            ' Alpha is always 255, and the setter drops the alpha of the value it is given.
            Return Drawing.Color.FromArgb(255, Me("Red"), Me("Green"), Me("Blue"))
        End Get
        Set(ByVal Value As Color)
            Me("Red") = Value.R
            Me("Green") = Value.G
            Me("Blue") = Value.B
        End Set
    End Property

    Public Overrides Sub InitializeFields()

        AddField("TemplateID", MLP2BaseDataTypes.LongDataType)
        AddField("Name", MLP2BaseDataTypes.TextDataType, 25)
        AddField("ZOrder", MLP2BaseDataTypes.IntegerDataType)
        AddField("Left", MLP2BaseDataTypes.IntegerDataType)
        AddField("Top", MLP2BaseDataTypes.IntegerDataType)
        AddField("Width", MLP2BaseDataTypes.IntegerDataType)
        AddField("Height", MLP2BaseDataTypes.IntegerDataType)
        AddField("Red", MLP2BaseDataTypes.ByteType)
        AddField("Green", MLP2BaseDataTypes.ByteType)
        AddField("Blue", MLP2BaseDataTypes.ByteType)
        ' A new item starts at ZOrder 1.
        Me("ZOrder") = 1
    End Sub

    Property ListItem() As ListViewItem
        Get
            Return lviListItem
        End Get
        Set(ByVal Value As ListViewItem)
            lviListItem = Value
        End Set
    End Property


    'Raised Events
    Private Sub pnl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl.MouseDown
        bDragging = True
        refPoint = New Point(e.X, e.Y)
    End Sub

    Private Sub pnl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl.MouseMove
        If bDragging Then
            If bResize Then
                pnl.BorderStyle = BorderStyle.FixedSingle
                ' The size follows the pointer position relative to the panel itself, so the
                ' top-left corner stays put while resizing.
                pnl.Width = e.X
                pnl.Height = e.Y
                ' Stored size is panel size times 100 over zoom. A 50 px panel at zoom 200 stores
                ' 25.
                Me("Height") = pnl.Height * 100 / CurrentZoom
                Me("Width") = pnl.Width * 100 / CurrentZoom
            Else
                pnl.BorderStyle = BorderStyle.None
            End If
            Exit Sub
        End If
        ' Resize mode needs the pointer within 3 px of the corner marker on both axes. It stays
        ' set until the pointer leaves while not dragging.
        If (e.X >= pnlCorner.Left - 3) And (e.Y >= pnlCorner.Top - 3) Then
            bResize = True
            Cursor.Current = Cursors.SizeNWSE
        Else
            Cursor.Current = Cursors.SizeAll
        End If
    End Sub

    Private Sub pnl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl.MouseUp
        If Not bResize Then
            ' The panel moves only on mouse up, not while dragging. A press at (4,6) released at
            ' (20,10) shifts it 16 px right and 4 px down.
            pnl.Left += e.X - refPoint.X
            pnl.Top += e.Y - refPoint.Y

            ' Example: with panel Top 50, offset Y 10 and zoom 200, the stored Top is
            ' (50-10)*100/200 = 20.
            Me("Top") = (pnl.Top - OffsetPoint.Y) * 100 / CurrentZoom
            Me("Left") = (pnl.Left - OffsetPoint.X) * 100 / CurrentZoom
        End If
        bDragging = False
    End Sub

    Private Sub pnl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl.MouseLeave
        ' Leaving the panel in mid-drag keeps both flags, so the drag still finishes on mouse up.
        If Not bDragging Then
            Cursor.Current = Cursors.Default
            bDragging = False
            bResize = False
        End If
    End Sub

    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        ' Items are ordered by ZOrder first, with Name breaking ties. The result is 0 only when
        ' both are equal.
        If Me("ZOrder") > obj("ZOrder") Then
            Return 1
        ElseIf Me("ZOrder") < obj("ZOrder") Then
            Return -1
        ElseIf Me("Name") > obj("Name") Then
            Return 1
        ElseIf Me("Name") < obj("Name") Then
            Return -1
        Else
            Return 0
        End If
    End Function
End Class
End Namespace
