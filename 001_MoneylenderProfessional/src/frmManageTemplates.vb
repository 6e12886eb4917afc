' Lists the templates stored in a portfolio and lets the user create, edit, lay out, copy, delete,
' export and import them. Setting Portfolio must come first: it stores the portfolio that every
' other method reads and fills the list. Each list item's Tag holds its Template, which
' CurrentTemplate hands to the editor and designer forms. Every copy, export, import or delete
' handles a template together with its image, long-text, shape and text-box records, which are
' found by subindex 1 and the template's ID. Those records are re-linked by setting their
' "TemplateID" field to the template's new ID.
Imports Moneylender_Professional.MLP2

Public Class frmManageTemplates

    Private pfl As Portfolio
    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal value As Portfolio)
            ' The setter fills the list at once, so assigning a portfolio is enough to show its
            ' templates.
            pfl = value
            RefreshView()
        End Set
    End Property

    Private ReadOnly Property CurrentTemplate() As Template
        Get
            ' Only the first selected item counts, even when several are selected; returns Nothing
            ' when none is selected.
            If lvTemplates.SelectedItems.Count > 0 Then
                Return lvTemplates.SelectedItems(0).Tag
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' A blank template goes through the same editor as an existing one and is stored only if
        ' the user confirms.
        ShowTemplate(New Template(0, 0))
    End Sub

    Private Sub ShowTemplate(ByVal tmp As Template)
        Dim tmpF As New frmTemplateEditor
        tmpF.Template = tmp
        If tmpF.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The template is written back under its own ID and type, whether it is new or
            ' existing, and the list is rebuilt so the change shows.
            pfl.LoanObject(tmp.ObjectID, tmp.ObjectType, True) = tmp
            RefreshView()
        End If
    End Sub

    Private Sub ShowDesigner(ByVal tmp As Template)
        Dim tmpI As New frmTemplateDesigner
        tmpI.Portfolio = pfl
    End Sub

    Private Sub RefreshView()
        Dim tl() As LoanObject
        ' Templates come back sorted, so the list order follows that sort and not the order of
        ' insertion.
        tl = pfl.SortRecords(MLP2ObjectTypes.Template)

        ' BeginUpdate/EndUpdate stop the list redrawing once per added row while it is rebuilt.
        lvTemplates.BeginUpdate()
        lvTemplates.Items.Clear()

        Dim cnt As Integer = 0
        Dim lv As System.Windows.Forms.ListViewItem
        For cnt = 0 To UBound(tl)
            lv = New ListViewItem(tl(cnt).ToString)
            ' The Tag keeps the template object itself, which CurrentTemplate, delete and export
            ' read back.
            lv.Tag = tl(cnt)
            ' The stored page width and height are divided by 100 and shown to two decimals with
            ' inch marks; for example 850 and 1100 display as 8.50"x11.00".
            lv.SubItems.Add(FormatNumber(tl(cnt)("PageWidth") / 100, 2) & """x" & FormatNumber(tl(cnt)("PageHeight") / 100, 2) & """")
            lv.SubItems.Add(tl(cnt)("Description"))
            lvTemplates.Items.Add(lv)
        Next cnt

        lvTemplates.EndUpdate()

        ' Clearing the list drops the selection, so the selection handler is called directly to
        ' set the buttons to match; it ignores its arguments.
        lvTemplates_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btnEditInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditInfo.Click
        ShowTemplate(CurrentTemplate)
    End Sub

    Private Sub btnEditLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditLayout.Click
        Dim te As New frmTemplateDesigner
        te.Portfolio = pfl
        te.Template = CurrentTemplate
        te.ShowDialog()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' CurrentTemplate is read again on each line below; it stays valid because the list item
        ' is removed only at the end.
        If MsgBox("Are you sure you want to delete """ & CurrentTemplate.ToString & """ permanently?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Template") = MsgBoxResult.Yes Then
            ' Child records of the four types are removed before the template itself, so none are
            ' left pointing to a deleted template's ID.
            DeleteSubItems(MLP2ObjectTypes.TemplateImage, CurrentTemplate.ObjectID)
            DeleteSubItems(MLP2ObjectTypes.TemplateLongText, CurrentTemplate.ObjectID)
            DeleteSubItems(MLP2ObjectTypes.TemplateShape, CurrentTemplate.ObjectID)
            DeleteSubItems(MLP2ObjectTypes.TemplateTextBox, CurrentTemplate.ObjectID)
            pfl.DeleteObject(CurrentTemplate.ObjectID, CurrentTemplate.ObjectType)
            ' The row is removed directly instead of rebuilding the whole list.
            lvTemplates.Items.Remove(lvTemplates.SelectedItems(0))
        End If
    End Sub

    Private Sub DeleteSubItems(ByVal ot As MLP2ObjectTypes, ByVal id As Long)
        ' Finds every record of the given type filed under this template's ID at subindex 1, then
        ' deletes each one by its own ID.
        Dim objs() As LoanObject = pfl.SortSubindexRecords(ot, 1, id)
        Dim cnt As Integer
        For cnt = 0 To UBound(objs)
            pfl.DeleteObject(objs(cnt).ObjectID, ot)
        Next cnt
    End Sub

    Private Sub lvTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTemplates.SelectedIndexChanged
        Dim hasTem As Boolean = Not IsNothing(CurrentTemplate)

        ' The delete, edit, layout and copy buttons all need a selected template, so they share
        ' one enabled state.
        btnDelete.Enabled = hasTem
        btnEditInfo.Enabled = hasTem
        btnEditLayout.Enabled = hasTem
        btnCopy.Enabled = hasTem
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim sfd As New SaveFileDialog

        ' The default folder is created if missing so the dialog can open in it.
        If Not System.IO.Directory.Exists(Config.DefaultOpenDirectory) Then System.IO.Directory.CreateDirectory(Config.DefaultOpenDirectory)
        ' No overwrite prompt is shown, because choosing an existing portfolio is the required
        ' case and not a mistake.
        sfd.OverwritePrompt = False
        sfd.InitialDirectory = Config.DefaultOpenDirectory
        sfd.Title = "Choose File for Template Export"
        sfd.Filter = "Moneylender Template File (*.mlt)|*.mlt|Moneylender Portfolio (*.mlp)|*.mlp"
        sfd.DefaultExt = "mlt"

        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fn As String = sfd.FileName
            ' The target type is picked from the last three characters of the name, in any case:
            ' "C:\Data\Loans.MLP" gives "mlp". Every other extension is treated as a template
            ' file.
            If LCase(Mid(fn, Len(fn) - 2)) = "mlp" Then
                If System.IO.File.Exists(fn) Then
                    ' Sounds are turned off while records are written and the saved setting is put
                    ' back afterwards, so the only sound is one save beep per exported template.
                    Dim ps As Boolean = Config.PlaySounds
                    Config.PlaySounds = False
                    Cursor.Current = Cursors.WaitCursor
                    Dim pf As New FilePortfolio
                    pf.FileName = sfd.FileName
                    If pf.Open Then
                        Dim cnt As Integer
                        For cnt = 0 To lvTemplates.SelectedItems.Count - 1
                            Dim objs(3)() As LoanObject
                            Dim tmp As New Template(0, 0)
                            ' The selected template is cloned into a fresh Template so the copy
                            ' can be given a new ID.
                            lvTemplates.SelectedItems(cnt).Tag.Clone(tmp)
                            ' Child records are looked up with the template's source ID, before
                            ' ObjectID is set to 0.
                            objs(0) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, tmp.ObjectID)
                            objs(1) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, tmp.ObjectID)
                            objs(2) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, tmp.ObjectID)
                            objs(3) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
                            tmp.ObjectID = 0
                            ' The template is stored with ID 0, and its children read tmp.ObjectID
                            ' only after this store.
                            pf.LoanObject(tmp.ObjectID, tmp.ObjectType, True) = tmp
                            Dim cnt2 As Integer
                            For cnt2 = 0 To 3
                                Dim cnt3 As Integer
                                For cnt3 = 0 To UBound(objs(cnt2))
                                    ' Each child record is pointed at the template's ID in the
                                    ' target and given ID 0 before it is stored there.
                                    objs(cnt2)(cnt3)("TemplateID") = tmp.ObjectID
                                    objs(cnt2)(cnt3).ObjectID = 0
                                    pf.LoanObject(objs(cnt2)(cnt3).ObjectID, objs(cnt2)(cnt3).ObjectType, True) = objs(cnt2)(cnt3)
                                Next cnt3
                            Next cnt2
                            tmp = Nothing
                            objs = Nothing
                            If ps Then SoundClass.SaveBeep()
                        Next cnt
                        ' The target portfolio is closed only if it was opened; the sound setting
                        ' and cursor are restored in both cases.
                        pf.Close()
                    Else
                        MsgBox("Unable to open the target portfolio!")
                    End If
                    Config.PlaySounds = ps
                    Cursor.Current = Cursors.Default
                    pf = Nothing
                Else
                    ' Templates are only added to an existing portfolio; a new one is never
                    ' created here.
                    MsgBox("To export templates to another portfolio, you must choose an existing Moneylender Portfolio.")
                End If
            Else
                Cursor.Current = Cursors.WaitCursor
                Try
                    ' Every selected template and its child records are written to the chosen file
                    ' with the same zero-ID and relink steps as above.
                    Dim tf As New TemplateDefinitionFile(sfd.FileName)
                    Dim cnt As Integer
                    For cnt = 0 To lvTemplates.SelectedItems.Count - 1
                        Dim objs(3)() As LoanObject
                        Dim tmp As New Template(0, 0)
                        lvTemplates.SelectedItems(cnt).Tag.Clone(tmp)
                        objs(0) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, tmp.ObjectID)
                        objs(1) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, tmp.ObjectID)
                        objs(2) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, tmp.ObjectID)
                        objs(3) = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
                        tmp.ObjectID = 0
                        tf(tmp.ObjectID, tmp.ObjectType) = tmp
                        Dim cnt2 As Integer
                        For cnt2 = 0 To 3
                            Dim cnt3 As Integer
                            For cnt3 = 0 To UBound(objs(cnt2))
                                objs(cnt2)(cnt3)("TemplateID") = tmp.ObjectID
                                objs(cnt2)(cnt3).ObjectID = 0
                                tf(objs(cnt2)(cnt3).ObjectID, objs(cnt2)(cnt3).ObjectType) = objs(cnt2)(cnt3)
                            Next cnt3
                        Next cnt2
                        tmp = Nothing
                        objs = Nothing
                    Next cnt
                    tf.Close()
                    tf = Nothing
                    If Config.PlaySounds Then SoundClass.SaveBeep()
                Catch ex As Exception
                    MsgBox("Selected file is not a valid template definition file")
                End Try
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Sounds are silenced during the copy so that only one beep plays at the end.
        Me.Cursor = Cursors.WaitCursor
        Dim ps As Boolean = Config.PlaySounds
        Config.PlaySounds = False

        Dim ot As Template = CurrentTemplate
        Dim nt As New Template(0, 0)
        ot.Clone(nt)
        'First, ensure that the title is unique
        Dim blnExists As Boolean = True, cnt As Integer = 1
        Do While blnExists
            blnExists = False
            cnt += 1
            Dim cnt2 As Integer
            For cnt2 = 0 To lvTemplates.Items.Count - 1
                ' The candidate is checked against each row's displayed text, which is the
                ' template's ToString value.
                If lvTemplates.Items(cnt2).Text = nt("Title") & cnt Then blnExists = True
            Next cnt2
        Loop
        nt("Title") = nt("Title") & cnt
        ' The copy is stored with ID 0, and its children read nt.ObjectID after this store.
        pfl.LoanObject(0, MLP2ObjectTypes.Template, True) = nt
        Dim objs() As LoanObject
        ' Children are found by the original template's ID. Each is cloned into a new instance of
        ' its own type, relinked to the copy, and stored with ID 0 so the original records stay as
        ' they were.
        objs = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, ot.ObjectID)
        ' cnt is reused here as a loop index; the title number has already been applied.
        For cnt = 0 To UBound(objs)
            Dim newTob As TemplateObject = pfl.CreateObjectInstance(objs(cnt).ObjectType)
            objs(cnt).Clone(newTob)
            newTob("TemplateID") = nt.ObjectID
            pfl.LoanObject(0, newTob.ObjectType, True) = newTob
        Next cnt
        objs = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, ot.ObjectID)
        For cnt = 0 To UBound(objs)
            Dim newTob As TemplateObject = pfl.CreateObjectInstance(objs(cnt).ObjectType)
            objs(cnt).Clone(newTob)
            newTob("TemplateID") = nt.ObjectID
            pfl.LoanObject(0, newTob.ObjectType, True) = newTob
        Next cnt
        objs = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, ot.ObjectID)
        For cnt = 0 To UBound(objs)
            Dim newTob As TemplateObject = pfl.CreateObjectInstance(objs(cnt).ObjectType)
            objs(cnt).Clone(newTob)
            newTob("TemplateID") = nt.ObjectID
            pfl.LoanObject(0, newTob.ObjectType, True) = newTob
        Next cnt
        objs = pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, ot.ObjectID)
        For cnt = 0 To UBound(objs)
            Dim newTob As TemplateObject = pfl.CreateObjectInstance(objs(cnt).ObjectType)
            objs(cnt).Clone(newTob)
            newTob("TemplateID") = nt.ObjectID
            pfl.LoanObject(0, newTob.ObjectType, True) = newTob
        Next cnt

        Config.PlaySounds = ps
        If Config.PlaySounds Then SoundClass.SaveBeep()
        ' The list is rebuilt so the new template appears in its sorted place.
        RefreshView()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lvTemplates_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTemplates.DoubleClick
        ' Double-clicking a template opens its layout; double-clicking empty space starts a new
        ' template.
        If Not IsNothing(CurrentTemplate) Then
            btnEditLayout_Click(sender, e)
        Else
            btnNew_Click(sender, e)
        End If
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim frm As New frmExternalTemplates
        ' The source chooser either opens a portfolio (frm.pfl) or a template file (frm.tf), and
        ' IsPortfolio says which.
        frm.UseDefaults()
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            If frm.IsPortfolio Then
                Dim cnt2 As Integer
                For cnt2 = 1 To frm.lvTemplates.CheckedItems.Count
                    ' Each checked row's Tag holds a template ID in the source portfolio.
                    Dim obj As LoanObject = frm.pfl.LoanObject(frm.lvTemplates.CheckedItems.Item(cnt2 - 1).Tag, MLP2ObjectTypes.Template, True)
                    Dim objs(3)() As LoanObject
                    ' Child records are taken from the source by the template's source ID, before
                    ' the template is stored here with ID 0.
                    objs(0) = frm.pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, obj.ObjectID)
                    objs(1) = frm.pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateLongText, 1, obj.ObjectID)
                    objs(2) = frm.pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateShape, 1, obj.ObjectID)
                    objs(3) = frm.pfl.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, obj.ObjectID)
                    pfl.LoanObject(0, MLP2ObjectTypes.Template, True) = obj
                    Dim cnt As Integer
                    For cnt = 0 To 3
                        Dim cnt3 As Integer
                        For cnt3 = 0 To UBound(objs(cnt))
                            ' Children are relinked to obj.ObjectID as read after the store, then
                            ' stored with ID 0.
                            objs(cnt)(cnt3)("TemplateID") = obj.ObjectID
                            pfl.LoanObject(0, objs(cnt)(cnt3).ObjectType, True) = objs(cnt)(cnt3)
                        Next cnt3
                    Next
                Next cnt2
            Else
                Dim cnt2 As Integer
                For cnt2 = 1 To frm.lvTemplates.CheckedItems.Count
                    ' The template-file branch follows the same steps, reading from frm.tf and
                    ' using its SubIndexObjects.
                    Dim obj As LoanObject = frm.tf(frm.lvTemplates.CheckedItems.Item(cnt2 - 1).Tag, MLP2ObjectTypes.Template)
                    Dim objs(3)() As LoanObject
                    objs(0) = frm.tf.SubIndexObjects(MLP2ObjectTypes.TemplateImage, 1, obj.ObjectID)
                    objs(1) = frm.tf.SubIndexObjects(MLP2ObjectTypes.TemplateLongText, 1, obj.ObjectID)
                    objs(2) = frm.tf.SubIndexObjects(MLP2ObjectTypes.TemplateShape, 1, obj.ObjectID)
                    objs(3) = frm.tf.SubIndexObjects(MLP2ObjectTypes.TemplateTextBox, 1, obj.ObjectID)
                    pfl.LoanObject(0, MLP2ObjectTypes.Template, True) = obj
                    Dim cnt As Integer
                    For cnt = 0 To 3
                        Dim cnt3 As Integer
                        For cnt3 = 0 To UBound(objs(cnt))
                            objs(cnt)(cnt3)("TemplateID") = obj.ObjectID
                            pfl.LoanObject(0, objs(cnt)(cnt3).ObjectType, True) = objs(cnt)(cnt3)
                        Next cnt3
                    Next
                Next cnt2
            End If
            RefreshView()
        End If

        ' Any source the chooser left open is closed whether or not the import ran; the portfolio
        ' is closed only if its connection is still open.
        If Not IsNothing(frm.pfl) Then
            If frm.pfl.ConnectionState = ConnectionState.Open Then frm.pfl.Close()
        End If
        If Not IsNothing(frm.tf) Then frm.tf.Close()
    End Sub
End Class
