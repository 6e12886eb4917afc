' Pairs a stored record of ten fields with an on-screen panel that the user can select, drag and
' resize on a designer surface. The constructor builds the field list first, then a small panel
' with a resize handle in its bottom-right corner. The surface setter parents that panel and
' supplies the Graphics object that the abstract Draw uses. Mouse handlers share the dragging and
' resizing flags and write the panel's position and size back into the fields, divided by the
' zoom. Comparison orders records by ZOrder and then by Name.
Namespace VersionAlpha1
Public MustInherit Class TemplateObject : Inherits LoanObject
    Protected bSelected As Boolean
    Event Click()
    Event Paint()
    WithEvents pnl As Panel
    Protected g As Graphics
    Dim bResize As Boolean
    Dim bDragging As Boolean
    Dim refPoint As Point
    Dim pnlCorner As Panel
    Protected lviListItem As ListViewItem
    Protected CurrentZoom As Integer
    Protected OffsetPoint As PointF

    Public Sub New()
        MyBase.New()
        ' Fields are added before the panel exists, so InitializeFields must not touch pnl; it
        ' also defaults ZOrder to 1.
        InitializeFields()
        pnl = New Panel
        With pnl
            .Width = 10
            .Height = 10
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None

        End With
        OffsetPoint = New PointF(0, 0)
        CurrentZoom = 100
        'Create sizing corner control
        pnlCorner = New Panel
        pnlCorner.BackColor = Color.White
        pnl.ForeColor = Color.Black
        pnlCorner.Width = 3
        pnlCorner.Height = 3
        pnlCorner.BorderStyle = BorderStyle.FixedSingle
        ' The anchor keeps the 3-pixel handle pinned to the bottom-right corner when a resize
        ' changes the panel's size.
        pnlCorner.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        pnl.Controls.Add(pnlCorner)
        pnlCorner.Left = pnl.Width - 3
        pnlCorner.Top = pnl.Height - 3
    End Sub

    Private Sub PanelClick(sender As Object, e As EventArgs) Handles pnl.Click
        ' Selecting first raises Paint, so listeners see the new selection before Click is raised.
        Selected = True
        RaiseEvent Click()
    End Sub

    Public WriteOnly Property OriginOffset As PointF
        Set(value As PointF)
            OffsetPoint = value
        End Set
    End Property

    Public WriteOnly Property TemplateDesignerSurface As Panel
        Set(value As Panel)
            value.Controls.Add(pnl)
            ' The Graphics object is created from the surface itself, not from the panel, and is
            ' kept in g for Draw.
            DrawSurface = value.CreateGraphics
        End Set
    End Property

    Public WriteOnly Property DrawSurface As Graphics
        Set(value As Graphics)
            g = value
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return bSelected
        End Get
        Set(value As Boolean)
            bSelected = value
            RaiseEvent Paint()
        End Set
    End Property

    Public Property Zoom As Integer
        Get
            Return CurrentZoom
        End Get
        Set(value As Integer)
            CurrentZoom = value
        End Set
    End Property

    Public Overrides ReadOnly Property ToString As String

        Get
            ' ZOrder is padded to three digits, so ZOrder 7 with Name "Box" gives "007 - Box".
            Return Format(Me.Value("ZOrder"), "000") & " - " & Me.Value("Name")
        End Get
    End Property

    Public Property Color As Color
        Get
            ' Alpha is always 255, because only red, green and blue are stored, each in its own
            ' byte field.
            Return Color.FromArgb(255, Me.Value("Red"), Me.Value("Green"), Me.Value("Blue"))
        End Get
        Set(value As Color)
            Me.Value("Red") = value.R
            Me.Value("Green") = value.G
            Me.Value("Blue") = value.B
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
        Value("ZOrder") = 1
    End Sub

    Public Property ListItem As ListViewItem
        Get
            Return lviListItem
        End Get
        Set(value As ListViewItem)
            lviListItem = value
        End Set
    End Property

    Private Sub pnl_MouseDown(sender As Object, e As MouseEventArgs) Handles pnl.MouseDown
        bDragging = True
        refPoint = New Point(e.X, e.Y)
    End Sub

    Private Sub pnl_MouseMove(sender As Object, e As MouseEventArgs) Handles pnl.MouseMove
        If bDragging Then
            If bResize Then
                pnl.BorderStyle = BorderStyle.FixedSingle
                ' The mouse coordinates are relative to the panel, so setting Width and Height to
                ' them makes the bottom-right corner follow the cursor.
                pnl.Width = e.X
                pnl.Height = e.Y
                ' The stored size is scaled by the zoom. For example, a 150-pixel panel at zoom
                ' 200 stores (150 * 100) / 200 = 75.
                Value("Height") = (pnl.Height * 100) / CurrentZoom
                Value("Width") = (pnl.Width * 100) / CurrentZoom
            Else
                pnl.BorderStyle = BorderStyle.None
            End If
        Else
            ' While not dragging, hovering within 3 pixels of the handle's top-left point arms
            ' resize mode; only MouseLeave while not dragging clears it.
            If e.X >= pnlCorner.Left - 3 And e.Y >= pnlCorner.Top - 3 Then
                bResize = True
                Cursor.Current = Cursors.SizeNWSE
            Else
                Cursor.Current = Cursors.SizeAll
            End If
        End If
    End Sub

    Private Sub pnl_MouseUp(sender As Object, e As MouseEventArgs) Handles pnl.MouseUp
        If Not bResize Then
            With pnl
                ' The panel moves by the distance from the MouseDown point: a press at (5,5) and a
                ' release at (25,15) move it 20 right and 10 down.
                .Left += e.X - refPoint.X
                .Top += e.Y - refPoint.Y
            End With
            ' A Top of 60 at zoom 150 is stored as (60 * 100) / 150 = 40.
            Value("Top") = (pnl.Top * 100) / CurrentZoom
            Value("Left") = (pnl.Left * 100) / CurrentZoom
        End If

        bDragging = False
    End Sub

    Private Sub pnl_MouseLeave(sender As Object, e As EventArgs) Handles pnl.MouseLeave
        If Not bDragging Then
            Cursor.Current = Cursors.Default
            bDragging = False
            bResize = False
        End If
    End Sub

    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' obj is reached through its default Value property by late binding, so it must expose
        ' ZOrder and Name fields; equal ZOrders fall back to comparing names, so "A" against "B"
        ' returns -1.
        If Value("ZOrder") > obj("ZOrder") Then
            'THIS Z-Order is higher than OBJ Z-Order
            Return 1
        ElseIf Value("ZOrder") < obj("ZOrder") Then
            'THIS Z-Order is NOT higher than OBJ Z-Order
            Return -1
        ElseIf Value("Name") > obj("Name") Then
            Return 1
        ElseIf Value("Name") < obj("Name") Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Public MustOverride Sub Draw()
End Class
End Namespace
