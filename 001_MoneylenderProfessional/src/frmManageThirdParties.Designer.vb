<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageThirdParties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents lblSeachNote As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lv = New System.Windows.Forms.ListView
        Me.btnSelect = New System.Windows.Forms.Button
        Me.lblSeachNote = New System.Windows.Forms.Label
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.btnShowAll = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnDone
        '
        Me.btnDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnDone.Location = New System.Drawing.Point(61, 218)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.TabIndex = 17
        Me.btnDone.Text = "&Done"
        Me.btnDone.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(108, 218)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "&Cancel"
        '
        'lv
        '
        Me.lv.Location = New System.Drawing.Point(216, 7)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(224, 239)
        Me.lv.TabIndex = 20
        Me.lv.View = System.Windows.Forms.View.List
        '
        'btnSelect
        '
        Me.btnSelect.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSelect.Enabled = False
        Me.btnSelect.Location = New System.Drawing.Point(23, 218)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.TabIndex = 16
        Me.btnSelect.Text = "&Select"
        '
        'lblSeachNote
        '
        Me.lblSeachNote.Location = New System.Drawing.Point(7, 71)
        Me.lblSeachNote.Name = "lblSeachNote"
        Me.lblSeachNote.Size = New System.Drawing.Size(200, 29)
        Me.lblSeachNote.TabIndex = 14
        Me.lblSeachNote.Text = "Please enter all or part of the third party's name below."
        Me.lblSeachNote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(15, 106)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(185, 22)
        Me.txtSearch.TabIndex = 3
        Me.txtSearch.Text = ""
        '
        'btnShowAll
        '
        Me.btnShowAll.Location = New System.Drawing.Point(110, 134)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.TabIndex = 7
        Me.btnShowAll.Text = "Show &All"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(29, 134)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "Searc&h"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(7, 7)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(120, 23)
        Me.btnNew.TabIndex = 14
        Me.btnNew.Text = "Create New..."
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Location = New System.Drawing.Point(134, 7)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.TabIndex = 15
        Me.btnEdit.Text = "Edit..."
        '
        'frmManageThirdParties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(447, 253)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnShowAll)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblSeachNote)
        Me.Controls.Add(Me.txtSearch)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = New System.Drawing.Icon(GetType(frmMain), "MLP.ico")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageThirdParties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Third Parties"
        Me.ResumeLayout(False)

    End Sub

End Class
