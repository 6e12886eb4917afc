' Implements a visual editor for a template: the page panel draws the template's text box, long
' text, shape and image objects at the current zoom, and mouse gestures on it select, move, resize
' or create objects. The list view is the working set, with each item's Tag holding one template
' object. RefreshItems fills it from the portfolio, painting and hit-testing walk it, edits are
' saved through pfl.LoanObject and deletions go through pfl.DeleteObject. pnlPage.Tag holds the
' gesture mode ("", "NewObj", "MoveObj" or "SizeObj"), and DragStart marks a gesture in progress
' across MouseDown, MouseMove and MouseUp, while pnlHighlight shows the rubber-band rectangle in
' screen pixels. Portfolio must be assigned before Template, because setting Template loads the
' items from the portfolio straight away.
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmTemplateDesigner
    Inherits System.Windows.Forms.Form

#Region " Fields "

    Private bDropping As Boolean
    ''' <summary>
    ''' Current zoom as a percentage (25, 50, 100, 200 or 400). A screen pixel is converted to page
    ''' units by dividing by nvZoom and multiplying by 100, so it must be nonzero before any mouse
    ''' or key handling.
    ''' </summary>
    Private nvZoom As Integer
    Private toType As MLP2.MLP2ObjectTypes
    ''' <summary>
    ''' Template page dimensions in unzoomed page units; every zoom handler scales pnlPage from
    ''' this.
    ''' </summary>
    Private PageSize As Size
    ''' <summary>
    ''' Mouse-down point in panel pixels. It is held as Object so it can be set to Nothing, which
    ''' means no gesture is active; its X and Y are read late-bound.
    ''' </summary>
    Private DragStart As Object
    Private pfl As MLP2.Portfolio
    Private tmp As MLP2.Template
    ''' <summary>
    ''' Distance from the cursor to the highlight's top-left corner while moving, or to its
    ''' bottom-right corner while sizing, so the rectangle keeps its grip point under the pointer.
    ''' </summary>
    Private ptOffset As Point
    ''' <summary>
    ''' Cursor currently loaded for the armed drawing tool, kept so it can be disposed when
    ''' replaced.
    ''' </summary>
    Private curTool As System.Windows.Forms.Cursor

#End Region

#Region " Properties "

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property

    Public Property Template() As MLP2.Template
        Get
            Return tmp
        End Get
        Set(ByVal Value As MLP2.Template)
            ' Loads the template's page size and title, then rebuilds the object list.
            ' RefreshItems reads pfl, so the Portfolio property has to be set first.
            tmp = Value

            ' Set form to Template size:
            '---------------------------
            PageSize = New Size(CInt(tmp("PageWidth")), CInt(tmp("PageHeight")))
            pnlPage.Size = PageSize
            Me.Text = "Edit Template - " & tmp("Title")

            ' Set items collection:
            '----------------------
            Me.RefreshItems()
        End Set
    End Property

#End Region

#Region " Event Handling "

    Private Sub frmTemplateDesigner_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Set initial runtime properties:
        '--------------------------------
        pnlHighlight.BackColor = Color.Transparent
        pnlHighlight.BorderStyle = BorderStyle.None
        lvItems.Visible = True
        tbTemplate.Buttons(6).Pushed = True
        ' Starts at 100% zoom. nvZoom would otherwise be 0, and the pixel-to-page conversions
        ' divide by it.
        mnuZoom100_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Gathers the four kinds of object that belong to this template, merges them into one array,
    ''' sorts it with the objects' own comparison and rebuilds the list view. The list order it
    ''' produces decides both the paint order and the hit-test order on the page.
    ''' </summary>
    Private Sub RefreshItems()
        ' Load LvObject with loan-objects belonging to current page:
        '-----------------------------------------------------------
        Me.Cursor = Cursors.WaitCursor
        Dim lo(3)() As MLP2.LoanObject
        lo(0) = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
        lo(1) = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.TemplateLongText, 1, tmp.ObjectID)
        lo(2) = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.TemplateShape, 1, tmp.ObjectID)
        lo(3) = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.TemplateImage, 1, tmp.ObjectID)

        ' The upper bound is the sum of the four upper bounds plus 3, which is the total length
        ' minus one. For example, lengths 2, 0, 1 and 3 give bounds 1, -1, 0 and 2, so 1-1+0+2+3 =
        ' 5, which makes six slots. An empty group contributes -1 and so adds no slots.
        Dim lo2(UBound(lo(0)) + UBound(lo(1)) + UBound(lo(2)) + UBound(lo(3)) + 3) As MLP2.LoanObject
        Array.Copy(lo(0), lo2, lo(0).Length)
        ' Each group is copied right after the earlier ones, at an offset equal to the running sum
        ' of the earlier lengths.
        Array.Copy(lo(1), 0, lo2, lo(0).Length, lo(1).Length)
        Array.Copy(lo(2), 0, lo2, lo(0).Length + lo(1).Length, lo(2).Length)
        Array.Copy(lo(3), 0, lo2, lo(0).Length + lo(1).Length + lo(2).Length, lo(3).Length)

        Array.Sort(lo2)

        Dim lvi As ListViewItem
        lvItems.BeginUpdate()
        lvItems.Items.Clear()
        For i As Integer = 0 To UBound(lo2)
            lvi = New ListViewItem(lo2(i).ToString)
            lvi.Tag = lo2(i)
            ' These icon indices match the ones used by the Create methods: 0 for a text box, 1
            ' for long text, 2 for a shape and 3 for an image.
            Select Case lo2(i).ObjectType
                Case MLP2.MLP2ObjectTypes.TemplateImage
                    lvi.ImageIndex = 3
                Case MLP2.MLP2ObjectTypes.TemplateLongText
                    lvi.ImageIndex = 1
                Case MLP2.MLP2ObjectTypes.TemplateShape
                    lvi.ImageIndex = 2
                Case MLP2.MLP2ObjectTypes.TemplateTextBox
                    lvi.ImageIndex = 0
            End Select
            lvItems.Items.Add(lvi)
        Next
        lvItems.EndUpdate()
        ' Repaints so the page shows the reloaded objects.
        pnlPage.Invalidate()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Buttons 1 to 4 are the drawing tools and act as a radio group: pushing one un-pushes the
    ''' other three. pnlPage_MouseEnter reads which tool is pushed to arm creation mode.
    ''' </summary>
    Private Sub tbTemplate_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbTemplate.ButtonClick
        Select Case e.Button.Tag
            Case "Text"
                Me.tbTemplate.Buttons(2).Pushed = False
                Me.tbTemplate.Buttons(3).Pushed = False
                Me.tbTemplate.Buttons(4).Pushed = False
            Case "LongText"
                Me.tbTemplate.Buttons(1).Pushed = False
                Me.tbTemplate.Buttons(3).Pushed = False
                Me.tbTemplate.Buttons(4).Pushed = False
            Case "Shape"
                Me.tbTemplate.Buttons(1).Pushed = False
                Me.tbTemplate.Buttons(2).Pushed = False
                Me.tbTemplate.Buttons(4).Pushed = False
            Case "Image"
                Me.tbTemplate.Buttons(1).Pushed = False
                Me.tbTemplate.Buttons(2).Pushed = False
                Me.tbTemplate.Buttons(3).Pushed = False
            Case "Zoom"
                ' Drops the zoom menu just below the Zoom button, using the bottom-left corner of
                ' the button's rectangle in toolbar coordinates.
                Dim pt As New Point
                pt.X = e.Button.Rectangle.Location.X
                pt.Y = e.Button.Rectangle.Location.Y + e.Button.Rectangle.Height
                Me.cmZoom.Show(DirectCast(sender, Control), pt)
            Case "List"
                If e.Button.Pushed Then
                    lvItems.Visible = True
                Else
                    lvItems.Visible = False
                End If
            Case "Edit"
                Me.EditSelected(sender, Nothing)
            ' Only this toolbar path asks for confirmation; the Delete key in the KeyDown handler
            ' calls DeleteSelected directly.
            Case "Del"
                If MsgBox("Are you sure you want to permanently delete this template object?", _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
                    "Confirm Delete") = MsgBoxResult.Yes Then
                    Me.DeleteSelected()
                End If
                Exit Select
        End Select
    End Sub

    ' ****************************************************************************************************************
    '                                                                                                   Page Functions
    ' ****************************************************************************************************************

    Private Sub mnuZoom025_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoom025.Click
        ' Each zoom handler records the percentage, swaps the Zoom button's icon (indices 7 to 11
        ' for 25% to 400%) and scales the page panel from PageSize. At 25%, an 800 by 1000 page
        ' becomes 200 by 250 pixels.
        Me.nvZoom = 25
        Me.tbTemplate.Buttons(8).ImageIndex = 7
        ' CInt rounds the quartered size to the nearest integer, with halves going to the even
        ' number: 850 / 4 = 212.5 becomes 212.
        Me.pnlPage.Width = CInt(PageSize.Width / 4)
        Me.pnlPage.Height = CInt(PageSize.Height / 4)
        pnlPage.Invalidate()
    End Sub

    Private Sub mnuZoom050_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoom050.Click
        Me.nvZoom = 50
        Me.tbTemplate.Buttons(8).ImageIndex = 8
        Me.pnlPage.Width = CInt(PageSize.Width / 2)
        Me.pnlPage.Height = CInt(PageSize.Height / 2)
        pnlPage.Invalidate()
    End Sub

    Private Sub mnuZoom100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoom100.Click
        Me.nvZoom = 100
        Me.tbTemplate.Buttons(8).ImageIndex = 9
        Me.pnlPage.Width = PageSize.Width
        Me.pnlPage.Height = PageSize.Height
        pnlPage.Invalidate()
    End Sub

    Private Sub mnuZoom200_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoom200.Click
        Me.nvZoom = 200
        Me.tbTemplate.Buttons(8).ImageIndex = 10
        Me.pnlPage.Width = PageSize.Width * 2
        Me.pnlPage.Height = PageSize.Height * 2
        pnlPage.Invalidate()
    End Sub

    Private Sub mnuZoom400_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoom400.Click
        Me.nvZoom = 400
        Me.tbTemplate.Buttons(8).ImageIndex = 11
        Me.pnlPage.Width = PageSize.Width * 4
        Me.pnlPage.Height = PageSize.Height * 4
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws from the last list item to the first, so item 0 is drawn last and appears on top.
    ''' MouseDown scans from index 0, so a click picks the topmost object drawn. Zoom and
    ''' DrawSurface are set on each object just before Draw because the object renders with them.
    ''' </summary>
    Private Sub pnlPage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPage.Paint
        For i As Integer = 1 To Me.lvItems.Items.Count
            Dim LvIndex As Integer = Me.lvItems.Items.Count - i
            Dim tmo As MLP2.TemplateObject = DirectCast(Me.lvItems.Items(LvIndex).Tag, MLP2.TemplateObject)
            tmo.Zoom = Me.nvZoom
            tmo.DrawSurface = e.Graphics
            tmo.Draw()
        Next
    End Sub

    ''' <summary>
    ''' Arms creation mode when a tool button is pushed, by loading that tool's cursor and setting
    ''' the mode to NewObj. Otherwise it clears the mode so MouseDown does hit-testing. Focus moves
    ''' to the form so its KeyDown handler can receive the keys.
    ''' </summary>
    Private Sub pnlPage_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlPage.MouseEnter
        Me.Focus()
        If Me.tbTemplate.Buttons(1).Pushed = True Then
            SetToolCursor("curText.cur")
            pnlPage.Tag = "NewObj"
        ElseIf Me.tbTemplate.Buttons(2).Pushed = True Then
            SetToolCursor("curLongText.cur")
            pnlPage.Tag = "NewObj"
        ElseIf Me.tbTemplate.Buttons(3).Pushed = True Then
            SetToolCursor("curShape.cur")
            pnlPage.Tag = "NewObj"
        ElseIf Me.tbTemplate.Buttons(4).Pushed = True Then
            SetToolCursor("curImage.cur")
            pnlPage.Tag = "NewObj"
        Else
            pnlPage.Cursor = Cursors.Default
            pnlPage.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the named cursor from a resource embedded with this form's type and installs it, and
    ''' only then disposes the previous cursor, so the panel never holds a disposed one.
    ''' </summary>
    Private Sub SetToolCursor(ByVal name As String)
        Dim old As System.Windows.Forms.Cursor = curTool
        curTool = New System.Windows.Forms.Cursor(Me.GetType(), name)
        pnlPage.Cursor = curTool
        If Not old Is Nothing Then old.Dispose()
    End Sub

    ''' <summary>
    ''' Records the press point. When no tool is armed, it selects the first listed object under the
    ''' cursor and picks a gesture: a right click opens its editor, a left click near the
    ''' bottom-right corner starts sizing, and anywhere else starts moving. With a tool armed, only
    ''' DragStart is set, and MouseMove and MouseUp handle the new object.
    ''' </summary>
    Private Sub pnlPage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPage.MouseDown
        Me.DragStart = New Point(e.X, e.Y)

        ' Determine marquee mode:
        '------------------------
        If pnlPage.Tag = "" Then
            Me.lvItems.SelectedItems.Clear()
            ' Converts the pixel position to page units: a click at x=150 is page x=75 at 200%,
            ' and page x=600 at 25%.
            Dim nvX As Integer = CInt(e.X / nvZoom * 100)
            Dim nvY As Integer = CInt(e.Y / nvZoom * 100)
            For i As Integer = 0 To Me.lvItems.Items.Count - 1
                Dim loo As MLP2.TemplateObject = DirectCast(Me.lvItems.Items(i).Tag, MLP2.TemplateObject)
                ' The inside test is inclusive on all four edges. And, unlike AndAlso, evaluates
                ' every comparison.
                If nvX >= loo("Left") And nvX <= loo("Left") + loo("Width") And _
                        nvY >= loo("Top") And nvY <= loo("Top") + loo("Height") Then
                    Me.lvItems.Items(i).Selected = True
                    If e.Button = MouseButtons.Right Then
                        ' A right click abandons the drag and clears the mode before the modal
                        ' editor opens, so the following MouseUp finds DragStart empty and commits
                        ' nothing.
                        Me.DragStart = Nothing
                        pnlPage.Tag = ""
                        pnlHighlight.Visible = False
                        Me.EditSelected(Nothing, Nothing)
                    Else
                        ' Places the highlight over the object in screen pixels, scaling page
                        ' units by nvZoom/100.
                        pnlHighlight.Width = CInt(loo("Width") * nvZoom / 100)
                        pnlHighlight.Height = CInt(loo("Height") * nvZoom / 100)
                        pnlHighlight.Left = CInt(loo("Left") * nvZoom / 100)
                        pnlHighlight.Top = CInt(loo("Top") * nvZoom / 100)
                        ' The size grip is the zone within 8 page units of the bottom-right corner
                        ' on both axes. For an object with Left 100 and Width 50, a click at x 145
                        ' leaves 5, which qualifies if the vertical distance is also 8 or less.
                        If loo("Left") + loo("Width") - nvX <= 8 And loo("Top") + loo("Height") - nvY <= 8 Then
                            ' Size object
                            pnlPage.Tag = "SizeObj"
                            ' Keeps the cursor's distance from the highlight's bottom-right
                            ' corner, so MouseMove can hold that corner at the same distance from
                            ' the pointer.
                            ptOffset = New Point((pnlHighlight.Left + pnlHighlight.Width) - e.X, (pnlHighlight.Top + pnlHighlight.Height) - e.Y)
                            pnlPage.Cursor = Cursors.SizeNWSE
                        Else
                            ' Move object
                            pnlPage.Tag = "MoveObj"
                            ' Keeps the grab point relative to the highlight's top-left corner, so
                            ' the object does not jump to the cursor when the drag starts.
                            ptOffset = New Point(DragStart.X - pnlHighlight.Left, DragStart.Y - pnlHighlight.Top)
                            pnlPage.Cursor = Cursors.SizeAll
                        End If
                    End If
                    pnlPage.Invalidate()
                    ' Stops at the first hit, so only one object is selected. A click on empty
                    ' page leaves the selection cleared.
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Commits the gesture. A move or resize converts the highlight's pixel position or size back
    ''' to page units, saves the object to the portfolio and repaints. A creation converts the
    ''' dragged rectangle and opens the matching editor. For a move or resize, a press and release
    ''' at the same pixel writes nothing.
    ''' </summary>
    Private Sub pnlPage_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPage.MouseUp
        Me.pnlHighlight.Visible = False
        pnlPage.Cursor = Cursors.Default
        If Not IsNothing(Me.DragStart) Then
            If pnlPage.Tag = "MoveObj" Then
                If Not (Me.DragStart.X = e.X And Me.DragStart.Y = e.Y) Then
                    Dim tmo As MLP2.TemplateObject = SelectedObject
                    ' At 200%, a highlight left edge of 300 pixels is stored as Left 150.
                    tmo("Left") = CDbl(pnlHighlight.Left / nvZoom * 100)
                    tmo("Top") = CDbl(pnlHighlight.Top / nvZoom * 100)
                    pfl.LoanObject(tmo.ObjectID, tmo.ObjectType, True) = tmo
                    pnlPage.Invalidate()
                End If
            ElseIf pnlPage.Tag = "SizeObj" Then
                If Not (Me.DragStart.X = e.X And Me.DragStart.Y = e.Y) Then
                    Dim tmo As MLP2.TemplateObject = SelectedObject
                    tmo("Width") = CDbl(pnlHighlight.Width / nvZoom * 100)
                    tmo("Height") = CDbl(pnlHighlight.Height / nvZoom * 100)
                    pfl.LoanObject(tmo.ObjectID, tmo.ObjectType, True) = tmo
                    pnlPage.Invalidate()
                End If
            ElseIf pnlPage.Tag = "NewObj" Then
                ' Normalises the drag so X and Y are the top-left corner and the width and height
                ' are positive in any drag direction. At 100%, dragging from x=200 back to x=100
                ' gives X 100 and Width 100.
                Dim rct As New Rectangle
                If e.X > DragStart.X Then
                    rct.X = CInt(DragStart.X / nvZoom * 100)
                    rct.Width = CInt((e.X - Me.DragStart.X) / nvZoom * 100)
                Else
                    rct.X = CInt(e.X / nvZoom * 100)
                    rct.Width = CInt((Me.DragStart.X - e.X) / nvZoom * 100)
                End If
                If e.Y > DragStart.Y Then
                    rct.Y = CInt(DragStart.Y / nvZoom * 100)
                    rct.Height = CInt((e.Y - Me.DragStart.Y) / nvZoom * 100)
                Else
                    rct.Y = CInt(e.Y / nvZoom * 100)
                    rct.Height = CInt((Me.DragStart.Y - e.Y) / nvZoom * 100)
                End If

                pnlPage.Cursor = Cursors.Default
                ' The tool that was used is un-pushed, so each tool selection creates one object.
                ' The next MouseEnter finds no tool pushed and returns to selection mode.
                If Me.tbTemplate.Buttons(1).Pushed = True Then
                    ' Text Box
                    Me.tbTemplate.Buttons(1).Pushed = False
                    CreateTextBox(rct)
                ElseIf Me.tbTemplate.Buttons(2).Pushed = True Then
                    ' Long Text Box
                    Me.tbTemplate.Buttons(2).Pushed = False
                    Me.CreateLongTextBox(rct)
                ElseIf Me.tbTemplate.Buttons(3).Pushed = True Then
                    ' Shape Box
                    Me.tbTemplate.Buttons(3).Pushed = False
                    Me.CreateShapeBox(rct)
                ElseIf Me.tbTemplate.Buttons(4).Pushed = True Then
                    ' Image Box
                    Me.tbTemplate.Buttons(4).Pushed = False
                    Me.CreateImageBox(rct)
                End If
            End If
        End If
        ' Reset states:
        Me.DragStart = Nothing
        pnlPage.Tag = ""
    End Sub

    ''' <summary>
    ''' Updates the highlight rectangle in screen pixels while a gesture is active. No page data
    ''' changes until MouseUp.
    ''' </summary>
    Private Sub pnlPage_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPage.MouseMove
        If Not IsNothing(Me.DragStart) Then
            If pnlPage.Tag = "MoveObj" Then
                ' Moving selected object:
                '------------------------
                Me.pnlHighlight.SuspendLayout()
                Me.pnlHighlight.Visible = True
                Me.pnlHighlight.Left = e.X - ptOffset.X
                Me.pnlHighlight.Top = e.Y - ptOffset.Y
                Me.pnlHighlight.ResumeLayout()
                Me.pnlHighlight.Invalidate()
                Exit Sub
            ElseIf pnlPage.Tag = "SizeObj" Then
                ' Sizing selected object:
                '------------------------
                Me.pnlHighlight.SuspendLayout()
                Me.pnlHighlight.Visible = True
                ' The width is the pointer x plus the stored corner offset, minus the fixed left
                ' edge, plus one. It is clamped at 0 so dragging past the left edge cannot make it
                ' negative.
                Me.pnlHighlight.Width = Math.Max(e.X + ptOffset.X - pnlHighlight.Left + 1, 0)
                Me.pnlHighlight.Height = Math.Max(e.Y + ptOffset.Y - pnlHighlight.Top + 1, 0)
                Me.pnlHighlight.ResumeLayout()
                Me.pnlHighlight.Invalidate()
                Exit Sub
            ElseIf pnlPage.Tag = "NewObj" Then
                ' Creating a new object:
                '-----------------------
                Me.pnlHighlight.SuspendLayout()
                Me.pnlHighlight.Visible = True
                ' Unlike in MouseUp, this rectangle stays in pixels and adds one so that both the
                ' start pixel and the current pixel are covered. A press without movement shows a
                ' 1 by 1 box.
                Dim rct As New Rectangle
                If e.X > DragStart.X Then
                    ' Dragging right:
                    rct.X = DragStart.X
                    rct.Width = e.X - Me.DragStart.X + 1
                Else
                    ' Dragging left:
                    rct.X = e.X
                    rct.Width = Me.DragStart.X - e.X + 1
                End If
                If e.Y > DragStart.Y Then
                    ' Dragging down:
                    rct.Y = DragStart.Y
                    rct.Height = e.Y - Me.DragStart.Y + 1
                Else
                    ' Dragging up:
                    rct.Y = e.Y
                    rct.Height = Me.DragStart.Y - e.Y + 1
                End If
                Me.pnlHighlight.Location = rct.Location
                Me.pnlHighlight.Size = rct.Size
                Me.pnlHighlight.ResumeLayout()
                Me.pnlHighlight.Invalidate()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints the rubber band as a translucent grey fill (alpha 55 of 255) with an opaque grey
    ''' outline dashed 2 pixels on and 2 pixels off.
    ''' </summary>
    Private Sub pnlHighlight_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlHighlight.Paint
        Dim g As Graphics, p As System.Drawing.Pen, b As System.Drawing.SolidBrush
        g = e.Graphics
        p = New Pen(Color.FromArgb(255, 128, 128, 128), 1)
        b = New SolidBrush(Color.FromArgb(55, 128, 128, 128))
        p.DashPattern = New Single() {2, 2}
        Dim r As Rectangle = pnlHighlight.DisplayRectangle
        ' Shrinking by one keeps the outline's right and bottom edges inside the panel, because
        ' DrawRectangle draws one pixel beyond the given width and height.
        r.Width -= 1
        r.Height -= 1
        g.FillRectangle(b, r)
        g.DrawRectangle(p, r)
        p.Dispose()
        b.Dispose()
    End Sub

    ' ****************************************************************************************************************
    '                                                                                                  Object Functions
    ' ****************************************************************************************************************

    Private Sub lvItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItems.SelectedIndexChanged
        ' Clears the Selected flag on every object, then sets it on the first selected item only.
        ' This makes the objects' flags follow the list's selection before the repaint.
        For i As Integer = 0 To Me.lvItems.Items.Count - 1
            DirectCast(Me.lvItems.Items(i).Tag, MLP2.TemplateObject).Selected = False
        Next
        If lvItems.SelectedIndices.Count > 0 Then
            lvItems.SelectedItems(0).Tag.Selected = True
        End If
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Returns the first selected list item's object, or Nothing when the selection is empty.
    ''' KeyDown checks for Nothing first. The MouseUp commits rely on MouseDown having already
    ''' selected the object.
    ''' </summary>
    Private ReadOnly Property SelectedObject() As MLP2.TemplateObject
        Get
            If lvItems.SelectedItems.Count > 0 Then
                Return DirectCast(lvItems.SelectedItems(0).Tag, MLP2.TemplateObject)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub pnlBackdrop_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBackdrop.MouseWheel, pnlPage.MouseWheel
        Dim pt As Point = Me.pnlBackdrop.AutoScrollPosition
        pt.Y = pt.Y + (e.Delta / 12 * SystemInformation.MouseWheelScrollLines)
    End Sub

    ''' <summary>
    ''' Clicking the area around the page clears the selection and repaints.
    ''' </summary>
    Private Sub pnlBackdrop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pnlBackdrop.Click
        Me.lvItems.SelectedItems.Clear()
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds a long-text object from the dragged rectangle in page units, with black colour,
    ''' ZOrder 1 and the current template's ObjectID, then opens the editor. The object joins the
    ''' list only when the editor returns OK, by which point ShowTextBox has saved it to the
    ''' portfolio; on cancel the object is simply dropped.
    ''' </summary>
    Private Sub CreateLongTextBox(ByVal rect As Rectangle)
        Dim tlt As New MLP2.TemplateLongText(0)
        tlt.Color = Color.Black
        tlt("Left") = rect.Left
        tlt("Top") = rect.Top
        tlt("Width") = rect.Width
        tlt("Height") = rect.Height
        tlt("ZOrder") = 1
        tlt("TemplateID") = tmp.ObjectID

        If Me.ShowTextBox(tlt) = DialogResult.OK Then
            ' Add to the listview:
            Dim lvi As New ListViewItem(tlt.ToString)
            lvi.Tag = tlt
            lvi.ImageIndex = 1
            lvItems.Items.Add(lvi)
            lvItems.Sort()
        End If
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Follows the same steps as CreateLongTextBox for a plain text box, listed with icon 0.
    ''' </summary>
    Private Sub CreateTextBox(ByVal rect As Rectangle)
        Dim tlt As New MLP2.TemplateTextBox(0)
        tlt.Color = Color.Black
        tlt("Left") = rect.Left
        tlt("Top") = rect.Top
        tlt("Width") = rect.Width
        tlt("Height") = rect.Height
        tlt("ZOrder") = 1
        tlt("TemplateID") = tmp.ObjectID

        If Me.ShowTextBox(tlt) = DialogResult.OK Then
            ' Add to the listview:
            Dim lvi As New ListViewItem(tlt.ToString)
            lvi.Tag = tlt
            lvi.ImageIndex = 0
            lvItems.Items.Add(lvi)
            lvItems.Sort()
        End If
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Follows the same steps for an image object, using the image editor and icon 3.
    ''' </summary>
    Private Sub CreateImageBox(ByVal rect As Rectangle)
        Dim tlt As New MLP2.TemplateImage(0)
        tlt.Color = Color.Black
        tlt("Left") = rect.Left
        tlt("Top") = rect.Top
        tlt("Width") = rect.Width
        tlt("Height") = rect.Height
        tlt("ZOrder") = 1
        tlt("TemplateID") = tmp.ObjectID

        If Me.ShowImageBox(tlt) = DialogResult.OK Then
            ' Add to the listview:
            Dim lvi As New ListViewItem(tlt.ToString)
            lvi.Tag = tlt
            lvi.ImageIndex = 3
            lvItems.Items.Add(lvi)
            lvItems.Sort()
        End If
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Follows the same steps for a shape object, using the shape editor and icon 2.
    ''' </summary>
    Private Sub CreateShapeBox(ByVal rect As Rectangle)
        Dim tlt As New MLP2.TemplateShape(0)
        tlt.Color = Color.Black
        tlt("Left") = rect.Left
        tlt("Top") = rect.Top
        tlt("Width") = rect.Width
        tlt("Height") = rect.Height
        tlt("ZOrder") = 1
        tlt("TemplateID") = tmp.ObjectID

        If ShowShapeBox(tlt) = DialogResult.OK Then
            ' Add to the listview:
            Dim lvi As New ListViewItem(tlt.ToString)
            lvi.Tag = tlt
            lvi.ImageIndex = 2
            lvItems.Items.Add(lvi)
            lvItems.Sort()
        End If
        pnlPage.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs the text editor modally on the given object; one editor serves both kinds of text
    ''' object. IsLongBox is set only when the runtime type is exactly TemplateLongText. The object
    ''' is written to the portfolio only when the result is OK.
    ''' </summary>
    Private Function ShowTextBox(ByVal tbo As MLP2.TemplateObject) As System.Windows.Forms.DialogResult
        Dim frm As New frmEditTempObjText
        frm.PageSize = PageSize
        frm.TemplateObject = tbo
        If tbo.GetType Is GetType(MLP2.TemplateLongText) Then
            frm.IsLongBox = True
        End If
        Dim dlg As DialogResult = frm.ShowDialog
        ' The form is disposed as soon as ShowDialog returns; its result is already held in dlg.
        frm.Dispose()
        If dlg = DialogResult.OK Then
            pfl.LoanObject(tbo.ObjectID, tbo.ObjectType, True) = tbo
        End If
        Return dlg
    End Function

    ''' <summary>
    ''' Follows the same pattern as ShowTextBox for image objects, without a long-box flag.
    ''' </summary>
    Private Function ShowImageBox(ByVal toi As MLP2.TemplateObject) As System.Windows.Forms.DialogResult
        ' Create and show the image box:
        '-------------------------------
        Dim frm As New frmEditTempObjImage
        frm.PageSize = PageSize
        frm.TemplateObject = toi
        Dim dlg As DialogResult = frm.ShowDialog
        frm.Dispose()
        If dlg = DialogResult.OK Then
            pfl.LoanObject(toi.ObjectID, toi.ObjectType, True) = toi
        End If
        Return dlg
    End Function

    ''' <summary>
    ''' Follows the same pattern as ShowTextBox for shape objects.
    ''' </summary>
    Private Function ShowShapeBox(ByVal toi As MLP2.TemplateObject) As System.Windows.Forms.DialogResult
        ' Create and show the shape box:
        '-------------------------------
        Dim frm As New frmEditTempObjShape
        frm.PageSize = PageSize
        frm.TemplateObject = toi
        Dim dlg As DialogResult = frm.ShowDialog
        frm.Dispose()
        If dlg = DialogResult.OK Then
            pfl.LoanObject(toi.ObjectID, toi.ObjectType, True) = toi
        End If
        Return dlg
    End Function

    ''' <summary>
    ''' Opens the editor that matches the selected object's type. It is reached from a list
    ''' double-click, the Edit toolbar button and a right click on the page. On OK the list text is
    ''' rebuilt and the list is re-sorted so its order reflects the edited values.
    ''' </summary>
    Private Sub EditSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItems.DoubleClick
        If Me.lvItems.SelectedItems.Count > 0 Then
            Dim lvi As System.Windows.Forms.ListViewItem = Me.lvItems.SelectedItems(0)
            Dim dlg As DialogResult = DialogResult.None

            Dim tmo As MLP2.TemplateObject = DirectCast(lvi.Tag, MLP2.TemplateObject)
            Select Case tmo.ObjectType
                Case MLP2.MLP2ObjectTypes.TemplateImage
                    dlg = Me.ShowImageBox(tmo)
                Case MLP2.MLP2ObjectTypes.TemplateTextBox, MLP2.MLP2ObjectTypes.TemplateLongText
                    dlg = Me.ShowTextBox(tmo)
                Case MLP2.MLP2ObjectTypes.TemplateShape
                    dlg = Me.ShowShapeBox(tmo)
            End Select
            If dlg = DialogResult.OK Then
                ' The text is ZOrder padded to three digits, then the name: ZOrder 5 and Name
                ' "Logo" give "005 - Logo".
                lvi.Text = Format(tmo("ZOrder"), "000") & " - " & tmo("Name")
                lvi.Tag = tmo
                Me.lvItems.Sort()
            End If
            pnlPage.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Removes the first selected object from the portfolio, then drops its list item and repaints.
    ''' With nothing selected, it does nothing.
    ''' </summary>
    Private Sub DeleteSelected()
        If Me.lvItems.SelectedItems.Count > 0 Then
            Dim lvi As System.Windows.Forms.ListViewItem = Me.lvItems.SelectedItems(0)

            Dim tmo As MLP2.TemplateObject = DirectCast(lvi.Tag, MLP2.TemplateObject)
            pfl.DeleteObject(tmo.ObjectID, tmo.ObjectType)

            Me.lvItems.Items.Remove(lvi)
            pnlPage.Invalidate()
        End If
    End Sub

    ' ****************************************************************************************************************
    '                                                                                                   Key Processing
    ' ****************************************************************************************************************

    Private Sub frmTemplateDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles MyBase.KeyDown, tbTemplate.KeyDown, lvItems.KeyDown
        ' Handles keys from the form, the toolbar and the list. Escape cancels any gesture in
        ' progress. The arrow keys nudge the selected object and save it at once, and Delete
        ' removes it.
        If e.KeyCode = Keys.Escape Then
            ' Reset states:
            pnlPage.Tag = ""
            DragStart = Nothing
            pnlHighlight.Visible = False
            e.Handled = True
        ElseIf Not IsNothing(SelectedObject) Then
            If e.KeyCode = Keys.Up Then
                ' The step is 100/nvZoom page units with a minimum of 1. That is 4 units (one
                ' screen pixel) at 25%, 2 units at 50%, and 1 unit at 100% and above.
                Dim tmo As MLP2.TemplateObject = SelectedObject
                With tmo
                    !Top -= Math.Max(100 / nvZoom, 1)
                End With
                e.Handled = True
                pfl.LoanObject(tmo.ObjectID, tmo.ObjectType, True) = tmo
                pnlPage.Invalidate()
            ElseIf e.KeyCode = Keys.Down Then
                Dim tmo As MLP2.TemplateObject = SelectedObject
                With tmo
                    !Top += Math.Max(100 / nvZoom, 1)
                End With
                e.Handled = True
                pfl.LoanObject(tmo.ObjectID, tmo.ObjectType, True) = tmo
                pnlPage.Invalidate()
            ElseIf e.KeyCode = Keys.Left Then
                Dim tmo As MLP2.TemplateObject = SelectedObject
                With tmo
                    !Left -= Math.Max(100 / nvZoom, 1)
                End With
                e.Handled = True
                pfl.LoanObject(tmo.ObjectID, tmo.ObjectType, True) = tmo
                pnlPage.Invalidate()
            ElseIf e.KeyCode = Keys.Right Then
                Dim tmo As MLP2.TemplateObject = SelectedObject
                With tmo
                    !Left += Math.Max(100 / nvZoom, 1)
                End With
                e.Handled = True
                pfl.LoanObject(tmo.ObjectID, tmo.ObjectType, True) = tmo
                pnlPage.Invalidate()
            ElseIf e.KeyCode = Keys.Delete Then
                Me.DeleteSelected()
            Else
                ' Any other key is marked unhandled.
                e.Handled = False
            End If
        Else
            e.Handled = False
        End If
    End Sub

#End Region

End Class
