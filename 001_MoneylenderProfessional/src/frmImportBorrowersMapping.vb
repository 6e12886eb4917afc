''' <summary>
''' Lets the user match spreadsheet columns to borrower fields and then imports each row as a new
''' borrower in a portfolio. Setting connection fills the sheet list and builds three lists:
''' lstSource holds unmapped columns, lstDest holds unmapped borrower fields, and lstMap holds the
''' pairs. A column whose name equals a field name is paired automatically. The user pairs a
''' selected source with a selected destination, and pressing Delete in lstMap undoes a pair. pfl
''' must be set before Import is clicked, because the import writes every kept row into it.
''' </summary>
Public Class frmImportBorrowersMapping

    ''' <summary>
    ''' Borrower field names that are never offered as import destinations.
    ''' </summary>
    Private skipDest() As String = {"BorrowerID", "Picture"}

    ''' <summary>
    ''' Chooses the reader by a case-sensitive extension check, so "data.XLS" or any other extension
    ''' returns Nothing. Any exception while creating the reader is swallowed and also returns
    ''' Nothing, so callers must test for Nothing.
    ''' </summary>
    Public Shared Function OpenDataConnectionFromFile(ByVal svFileName As String, ByVal stream As IO.Stream) As IExcelDataReader
        Try
            If svFileName.EndsWith(".xls") Then
                Return ExcelReaderFactory.CreateBinaryReader(stream)
            ElseIf svFileName.EndsWith(".xlsx") Then
                Return ExcelReaderFactory.CreateOpenXmlReader(stream)
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Private _connection As DataSet
    Public Property connection As DataSet
        Get
            Return _connection
        End Get
        Set(ByVal value As DataSet)
            _connection = value
            ' Assigning a data set rebuilds the whole mapping UI.
            loadTableList()
        End Set
    End Property

    Private _pfl As MLP2.Portfolio
    Public Property pfl() As MLP2.Portfolio
        Get
            Return _pfl
        End Get
        Set(ByVal value As MLP2.Portfolio)
            _pfl = value
        End Set
    End Property

    Private Sub loadTableList()
        cmbSheet.Items.Clear()
        For t As Integer = 0 To connection.Tables.Count - 1
            cmbSheet.Items.Add(connection.Tables(t).TableName)
        Next
        ' The handler is attached only after the first sheet is selected and loaded, so the
        ' initial selection does not load the lists a second time.
        cmbSheet.SelectedIndex = 0
        chkHeaders.Checked = MLP2.Config.IMPMT_Headers
        loadSourceFields()
        AddHandler cmbSheet.SelectedIndexChanged, AddressOf loadSourceFields
    End Sub

    Private Sub loadSourceFields()
        If cmbSheet.SelectedIndex >= 0 Then
            ' lstDest is rebuilt first because auto-matched fields are removed from it below, and
            ' a stale list would hide fields that an earlier sheet had consumed.
            loadDestinationList() ' need the most recent copy of the destination fields
            Dim sheet As DataTable = connection.Tables(cmbSheet.SelectedIndex)
            lstSource.BeginUpdate()
            lstSource.Items.Clear()
            lstMap.BeginUpdate()
            lstMap.Items.Clear()
            For col As Integer = 0 To sheet.Columns.Count - 1
                ' we shouldn't have to check here if mappings are filled correctly, nor generate the list of fields.
                If lstDest.Items.Contains(sheet.Columns(col).ColumnName) Then
                    Dim m As New FieldMapping()
                    m.SourceLabel = sheet.Columns(col).ColumnName
                    m.SourcePosition = col
                    m.DestinationField = m.SourceLabel
                    lstMap.Items.Add(m)
                    lstDest.Items.Remove(m.DestinationField)
                Else
                    Dim sf As New sourceField()
                    sf.Position = col
                    ' Without a header row the label pairs the 1-based column number with the
                    ' first cell, e.g. column index 2 gives "Col3 (value)". Both branches read row
                    ' 0; a sheet with no rows gives an empty first cell.
                    Dim firstVal As String = If(sheet.Rows.Count > 0, sheet.Rows(0)(col).ToString, "")
                    If chkHeaders.Checked = False Then
                        sf.Label = "Col" & (col + 1).ToString & " (" & firstVal & ")"
                    Else
                        sf.Label = firstVal
                    End If
                    lstSource.Items.Add(sf)
                End If
            Next
            lstMap.EndUpdate()
            lstSource.EndUpdate()
        End If
    End Sub

    Private Sub loadDestinationList()
        lstDest.BeginUpdate()
        lstDest.Items.Clear()
        ' This throwaway borrower is used only to enumerate field names, which are indexed from 1
        ' to FieldCount.
        Dim b As New MLP2.Borrower(0, 0)
        For f As Integer = 1 To b.FieldCount
            Dim fldn As String = b.Field(f).Name
            ' When both addresses are shared, the Physical fields are hidden because the import
            ' copies them from the matching Mailing fields.
            If Array.IndexOf(skipDest, fldn) = -1 And Not (chkBothAddresses.Checked And fldn.StartsWith("Physical")) Then
                lstDest.Items.Add(fldn)
            End If
        Next
        lstDest.EndUpdate()
    End Sub

    ''' <summary>
    ''' Shared by both lists, so a pair is formed whichever list is clicked second. Removing the two
    ''' items afterwards clears their selections, so the event that follows does not pair again.
    ''' </summary>
    Private Sub lstSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSource.SelectedIndexChanged, lstDest.SelectedIndexChanged
        If lstSource.SelectedIndex >= 0 And lstDest.SelectedIndex >= 0 Then
            Dim s As sourceField = lstSource.SelectedItem
            Dim m As New FieldMapping()
            m.DestinationField = lstDest.SelectedItem
            m.SourceLabel = s.Label
            m.SourcePosition = s.Position
            lstMap.Items.Add(m)
            lstDest.Items.Remove(lstDest.SelectedItem)
            lstSource.Items.Remove(lstSource.SelectedItem)
        ElseIf sender Is lstSource And lstSource.SelectedIndex >= 0 Then
            Dim sheet As DataTable = connection.Tables(cmbSheet.SelectedIndex)
            Dim vals As String = ""
            Dim pos As Integer = CType(lstSource.SelectedItem, sourceField).Position
            ' The preview shows at most seven rows, indexes 0 to 6. A sheet with 3 rows gives
            ' Min(2, 6) = 2, so rows 0 to 2 are shown, and an empty sheet gives -1, so the loop
            ' does not run.
            For i As Integer = 0 To Math.Min(sheet.Rows.Count - 1, 6)
                Dim R As DataRow = sheet.Rows(i)
                vals &= Convert.ToString(R(pos)) & vbNewLine
            Next
            lblValues.Text = "First few values from this column:" & vbNewLine & vals
        ElseIf sender Is lstSource Then
            lblValues.Text = "Choose a source field to see some of the values from the file."
        End If
    End Sub

    Private Sub lstMap_KeyUp(sender As Object, e As KeyEventArgs) Handles lstMap.KeyUp
        ' Delete returns both halves of the pair to the end of their lists rather than to their
        ' former positions.
        If e.KeyCode = Keys.Delete And lstMap.SelectedIndex >= 0 Then
            Dim m As FieldMapping = lstMap.SelectedItem
            Dim s As New sourceField()
            s.Label = m.SourceLabel
            s.Position = m.SourcePosition
            lstSource.Items.Add(s)
            lstDest.Items.Add(m.DestinationField)
            lstMap.Items.Remove(m)
        End If
    End Sub

    ''' <summary>
    ''' ToString supplies the "source -&gt; destination" text that lstMap displays.
    ''' </summary>
    Private Class FieldMapping
        Public DestinationField As String
        Public SourcePosition As Integer
        Public SourceLabel As String
        Public Overrides Function ToString() As String
            Return SourceLabel & " -> " & DestinationField
        End Function
    End Class

    ''' <summary>
    ''' ToString makes the ListBox show the label, while Position keeps the column index used when
    ''' reading rows.
    ''' </summary>
    Public Class sourceField
        Public Position As Integer
        Public Label As String
        Public Overrides Function ToString() As String
            Return Label
        End Function
    End Class

    Private Sub chkHeaders_CheckedChanged(sender As Object, e As EventArgs) Handles chkHeaders.CheckedChanged
        ' Rebuilding the lists also throws away any pairs the user made by hand.
        loadSourceFields()
    End Sub

    Private Sub chkBothAddresses_CheckedChanged(sender As Object, e As EventArgs) Handles chkBothAddresses.CheckedChanged
        If chkBothAddresses.Checked Then
            ' The loop runs backwards so that removing an item does not shift the indexes still to
            ' be visited.
            For m As Integer = lstMap.Items.Count - 1 To 0 Step -1
                Dim syncField As FieldMapping = lstMap.Items(m)
                If syncField.DestinationField.StartsWith("Physical") Then
                    Dim s As New sourceField
                    s.Label = syncField.SourceLabel
                    s.Position = syncField.SourcePosition
                    lstSource.Items.Add(s)
                    lstMap.Items.Remove(syncField)
                End If
            Next
            For d As Integer = lstDest.Items.Count - 1 To 0 Step -1
                If lstDest.Items(d).ToString.StartsWith("Physical") Then
                    lstDest.Items.RemoveAt(d)
                End If
            Next
        Else
            Dim b As New MLP2.Borrower(0, 0)
            For f As Integer = 1 To b.FieldCount
                Dim fldn As String = b.Field(f).Name
                ' Re-adds the Physical fields while still respecting skipDest, so hidden fields
                ' stay hidden.
                If Array.IndexOf(skipDest, fldn) = -1 And fldn.StartsWith("Physical") Then
                    lstDest.Items.Add(fldn)
                End If
            Next
        End If
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        ' Each term is 1 when its field has left lstDest, which means it has been mapped. The
        ' total is 0 only when FirstName, LastName and Company are all still unmapped.
        If (0 Or If(Not lstDest.Items.Contains("FirstName"), 1, 0) Or If(Not lstDest.Items.Contains("LastName"), 1, 0) Or If(Not lstDest.Items.Contains("Company"), 1, 0)) = 0 Then
            MessageBox.Show("You must map to one or more of these fields: FirstName, LastName, Company.")
            Return
        End If
        Dim sheet As DataTable = connection.Tables(cmbSheet.SelectedIndex)
        Dim cAdded As Integer = 0
        ' With headers on, row 0 holds the labels, so the import starts at row 1.
        For i As Integer = IIf(CBool(chkHeaders.Checked), 1, 0) To sheet.Rows.Count - 1
            Dim R As DataRow = sheet.Rows(i)
            Dim B As New MLP2.Borrower(0, 0)
            Dim hasTarget As Boolean = False
            For Each map As FieldMapping In lstMap.Items
                ' A failure on one cell skips only the rest of that mapping, including its name
                ' check, and the row's other mappings still run.
                Try
                    B(map.DestinationField) = R(map.SourcePosition)
                    ' With shared addresses, each Mailing value is also written to the Physical
                    ' field of the same name.
                    If map.DestinationField.StartsWith("Mailing") And chkBothAddresses.Checked Then B(map.DestinationField.Replace("Mailing", "Physical")) = B(map.DestinationField)
                    Dim targetVal As String = Convert.ToString(R(map.SourcePosition))
                    If (map.DestinationField = "FirstName" Or map.DestinationField = "LastName" Or map.DestinationField = "Company") _
                        And (targetVal IsNot Nothing AndAlso targetVal.Length > 0) Then
                        hasTarget = True
                    End If
                Catch ex As Exception
                End Try
            Next
            ' A row is kept only if at least one of FirstName, LastName or Company got a non-empty
            ' value, so blank or trailing rows are dropped.
            If hasTarget Then
                ' The borrower is handed to the portfolio through LoanObject with index 0.
                pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Borrower, False) = B
                cAdded += 1
            End If
        Next
        If cAdded > 0 Then
            MessageBox.Show("Import complete.  " & cAdded & " borrower" & IIf(cAdded = 1, " was", "s were") & " successfully added to the portfolio.")
            ' Returns OK to the caller only when at least one borrower was added.
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Attempted to import data, but no records were found with non-blank data for FirstName, LastName and Company.")
        End If
    End Sub

End Class
