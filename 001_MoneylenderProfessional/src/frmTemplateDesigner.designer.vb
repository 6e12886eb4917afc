#Region " Using directives "
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

#End Region

Partial Class frmTemplateDesigner
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplateDesigner))
        Me.tbTemplate = New System.Windows.Forms.ToolBar
        Me.tbbSpacer1 = New System.Windows.Forms.ToolBarButton
        Me.tbbNewText = New System.Windows.Forms.ToolBarButton
        Me.tbbNewLongText = New System.Windows.Forms.ToolBarButton
        Me.tbbShape = New System.Windows.Forms.ToolBarButton
        Me.tbbImage = New System.Windows.Forms.ToolBarButton
        Me.tbbSpacer2 = New System.Windows.Forms.ToolBarButton
        Me.tbbShowList = New System.Windows.Forms.ToolBarButton
        Me.tbbSpacer3 = New System.Windows.Forms.ToolBarButton
        Me.tbbZoom = New System.Windows.Forms.ToolBarButton
        Me.cmZoom = New System.Windows.Forms.ContextMenu
        Me.mnuZoom025 = New System.Windows.Forms.MenuItem
        Me.mnuZoom050 = New System.Windows.Forms.MenuItem
        Me.mnuZoom100 = New System.Windows.Forms.MenuItem
        Me.mnuZoom200 = New System.Windows.Forms.MenuItem
        Me.mnuZoom400 = New System.Windows.Forms.MenuItem
        Me.tbbSpacer4 = New System.Windows.Forms.ToolBarButton
        Me.tbbEdit = New System.Windows.Forms.ToolBarButton
        Me.tbbDel = New System.Windows.Forms.ToolBarButton
        Me.ilBtns = New System.Windows.Forms.ImageList(Me.components)
        Me.lvItems = New System.Windows.Forms.ListView
        Me.ilSmalls = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pdTemplate = New System.Drawing.Printing.PrintDocument
        Me.pnlBackdrop = New System.Windows.Forms.Panel
        Me.pnlPage = New System.Windows.Forms.Panel
        Me.pnlHighlight = New System.Windows.Forms.Panel
        Me.pnlBackdrop.SuspendLayout()
        Me.pnlPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbTemplate
        '
        Me.tbTemplate.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbSpacer1, Me.tbbNewText, Me.tbbNewLongText, Me.tbbShape, Me.tbbImage, Me.tbbSpacer2, Me.tbbShowList, Me.tbbSpacer3, Me.tbbZoom, Me.tbbSpacer4, Me.tbbEdit, Me.tbbDel})
        Me.tbTemplate.ButtonSize = New System.Drawing.Size(16, 16)
        Me.tbTemplate.DropDownArrows = True
        Me.tbTemplate.ImageList = Me.ilBtns
        Me.tbTemplate.Location = New System.Drawing.Point(0, 0)
        Me.tbTemplate.Name = "tbTemplate"
        Me.tbTemplate.ShowToolTips = True
        Me.tbTemplate.Size = New System.Drawing.Size(647, 50)
        Me.tbTemplate.TabIndex = 0
        '
        'tbbSpacer1
        '
        Me.tbbSpacer1.Name = "tbbSpacer1"
        Me.tbbSpacer1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbNewText
        '
        Me.tbbNewText.ImageIndex = 6
        Me.tbbNewText.Name = "tbbNewText"
        Me.tbbNewText.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbNewText.Tag = "Text"
        Me.tbbNewText.ToolTipText = "New Text Box"
        '
        'tbbNewLongText
        '
        Me.tbbNewLongText.ImageIndex = 4
        Me.tbbNewLongText.Name = "tbbNewLongText"
        Me.tbbNewLongText.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbNewLongText.Tag = "LongText"
        Me.tbbNewLongText.ToolTipText = "New Long Text Box"
        '
        'tbbShape
        '
        Me.tbbShape.ImageIndex = 5
        Me.tbbShape.Name = "tbbShape"
        Me.tbbShape.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbShape.Tag = "Shape"
        Me.tbbShape.ToolTipText = "New Shape Object"
        '
        'tbbImage
        '
        Me.tbbImage.ImageIndex = 3
        Me.tbbImage.Name = "tbbImage"
        Me.tbbImage.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbImage.Tag = "Image"
        Me.tbbImage.ToolTipText = "New Image"
        Me.tbbImage.Visible = False
        '
        'tbbSpacer2
        '
        Me.tbbSpacer2.Name = "tbbSpacer2"
        Me.tbbSpacer2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbShowList
        '
        Me.tbbShowList.ImageIndex = 2
        Me.tbbShowList.Name = "tbbShowList"
        Me.tbbShowList.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbShowList.Tag = "List"
        Me.tbbShowList.ToolTipText = "Show / Hide Item List"
        '
        'tbbSpacer3
        '
        Me.tbbSpacer3.Name = "tbbSpacer3"
        Me.tbbSpacer3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbZoom
        '
        Me.tbbZoom.DropDownMenu = Me.cmZoom
        Me.tbbZoom.ImageIndex = 9
        Me.tbbZoom.Name = "tbbZoom"
        Me.tbbZoom.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbZoom.Tag = "Zoom"
        Me.tbbZoom.Text = "Zoom: 100%"
        Me.tbbZoom.ToolTipText = "Change the Zoom for the Template Display"
        '
        'cmZoom
        '
        Me.cmZoom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuZoom025, Me.mnuZoom050, Me.mnuZoom100, Me.mnuZoom200, Me.mnuZoom400})
        '
        'mnuZoom025
        '
        Me.mnuZoom025.Index = 0
        Me.mnuZoom025.Shortcut = System.Windows.Forms.Shortcut.CtrlF3
        Me.mnuZoom025.Text = "25%"
        '
        'mnuZoom050
        '
        Me.mnuZoom050.Index = 1
        Me.mnuZoom050.Shortcut = System.Windows.Forms.Shortcut.CtrlF5
        Me.mnuZoom050.Text = "50%"
        '
        'mnuZoom100
        '
        Me.mnuZoom100.Index = 2
        Me.mnuZoom100.Shortcut = System.Windows.Forms.Shortcut.CtrlF1
        Me.mnuZoom100.Text = "100%"
        '
        'mnuZoom200
        '
        Me.mnuZoom200.Index = 3
        Me.mnuZoom200.Shortcut = System.Windows.Forms.Shortcut.CtrlF2
        Me.mnuZoom200.Text = "200%"
        '
        'mnuZoom400
        '
        Me.mnuZoom400.Index = 4
        Me.mnuZoom400.Shortcut = System.Windows.Forms.Shortcut.CtrlF4
        Me.mnuZoom400.Text = "400%"
        '
        'tbbSpacer4
        '
        Me.tbbSpacer4.Name = "tbbSpacer4"
        Me.tbbSpacer4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbEdit
        '
        Me.tbbEdit.ImageIndex = 1
        Me.tbbEdit.Name = "tbbEdit"
        Me.tbbEdit.Tag = "Edit"
        Me.tbbEdit.ToolTipText = "Edit Selected Item"
        '
        'tbbDel
        '
        Me.tbbDel.ImageIndex = 0
        Me.tbbDel.Name = "tbbDel"
        Me.tbbDel.Tag = "Del"
        Me.tbbDel.ToolTipText = "Delete Selected Item"
        '
        'ilBtns
        '
        Me.ilBtns.ImageStream = CType(resources.GetObject("ilBtns.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilBtns.TransparentColor = System.Drawing.Color.Transparent
        Me.ilBtns.Images.SetKeyName(0, "")
        Me.ilBtns.Images.SetKeyName(1, "")
        Me.ilBtns.Images.SetKeyName(2, "")
        Me.ilBtns.Images.SetKeyName(3, "")
        Me.ilBtns.Images.SetKeyName(4, "")
        Me.ilBtns.Images.SetKeyName(5, "")
        Me.ilBtns.Images.SetKeyName(6, "")
        Me.ilBtns.Images.SetKeyName(7, "")
        Me.ilBtns.Images.SetKeyName(8, "")
        Me.ilBtns.Images.SetKeyName(9, "")
        Me.ilBtns.Images.SetKeyName(10, "")
        Me.ilBtns.Images.SetKeyName(11, "")
        '
        'lvItems
        '
        Me.lvItems.Dock = System.Windows.Forms.DockStyle.Left
        Me.lvItems.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvItems.HideSelection = False
        Me.lvItems.Location = New System.Drawing.Point(0, 50)
        Me.lvItems.MultiSelect = False
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(208, 407)
        Me.lvItems.SmallImageList = Me.ilSmalls
        Me.lvItems.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lvItems.TabIndex = 1
        Me.lvItems.UseCompatibleStateImageBehavior = False
        Me.lvItems.View = System.Windows.Forms.View.SmallIcon
        '
        'ilSmalls
        '
        Me.ilSmalls.ImageStream = CType(resources.GetObject("ilSmalls.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilSmalls.TransparentColor = System.Drawing.Color.Transparent
        Me.ilSmalls.Images.SetKeyName(0, "")
        Me.ilSmalls.Images.SetKeyName(1, "")
        Me.ilSmalls.Images.SetKeyName(2, "")
        Me.ilSmalls.Images.SetKeyName(3, "")
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Black
        Me.Splitter1.Location = New System.Drawing.Point(208, 50)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 407)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'pnlBackdrop
        '
        Me.pnlBackdrop.AutoScroll = True
        Me.pnlBackdrop.AutoScrollMargin = New System.Drawing.Size(10, 10)
        Me.pnlBackdrop.BackColor = System.Drawing.Color.SlateGray
        Me.pnlBackdrop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBackdrop.Controls.Add(Me.pnlPage)
        Me.pnlBackdrop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackdrop.Location = New System.Drawing.Point(211, 50)
        Me.pnlBackdrop.Name = "pnlBackdrop"
        Me.pnlBackdrop.Size = New System.Drawing.Size(436, 407)
        Me.pnlBackdrop.TabIndex = 3
        '
        'pnlPage
        '
        Me.pnlPage.BackColor = System.Drawing.Color.White
        Me.pnlPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPage.Controls.Add(Me.pnlHighlight)
        Me.pnlPage.Location = New System.Drawing.Point(10, 10)
        Me.pnlPage.Name = "pnlPage"
        Me.pnlPage.Size = New System.Drawing.Size(850, 1100)
        Me.pnlPage.TabIndex = 0
        '
        'pnlHighlight
        '
        Me.pnlHighlight.Location = New System.Drawing.Point(435, 31)
        Me.pnlHighlight.Name = "pnlHighlight"
        Me.pnlHighlight.Size = New System.Drawing.Size(200, 100)
        Me.pnlHighlight.TabIndex = 0
        Me.pnlHighlight.Visible = False
        '
        'frmTemplateDesigner
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(647, 457)
        Me.Controls.Add(Me.pnlBackdrop)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.lvItems)
        Me.Controls.Add(Me.tbTemplate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmTemplateDesigner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Template Designer"
        Me.pnlBackdrop.ResumeLayout(False)
        Me.pnlPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Define the fields on the form
    Friend WithEvents ilBtns As System.Windows.Forms.ImageList
    Friend WithEvents tbbSpacer1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewText As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewLongText As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbShape As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbImage As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilSmalls As System.Windows.Forms.ImageList
    Friend WithEvents tbbSpacer2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbShowList As System.Windows.Forms.ToolBarButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents tbbSpacer3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbTemplate As System.Windows.Forms.ToolBar
    Friend WithEvents tbbZoom As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmZoom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuZoom025 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom050 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom100 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom200 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom400 As System.Windows.Forms.MenuItem
    Friend WithEvents pdTemplate As System.Drawing.Printing.PrintDocument
    Friend WithEvents pnlBackdrop As System.Windows.Forms.Panel
    Friend WithEvents pnlPage As System.Windows.Forms.Panel
    Friend WithEvents pnlHighlight As System.Windows.Forms.Panel
    Friend WithEvents tbbSpacer4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDel As System.Windows.Forms.ToolBarButton
End Class
