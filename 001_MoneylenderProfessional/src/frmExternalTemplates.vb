''' <summary>
''' Lets the user pick template definitions from either a portfolio or a template definition file
''' and lists each template with its page size and description in lvTemplates. Setting FileName
''' first closes whatever source was open, then chooses by extension: ".mlp" opens a FilePortfolio
''' and lists its sorted Template records, while any other name loads a TemplateDefinitionFile.
''' Afterwards only the matching one of pfl and tf is assigned, and IsPortfolio reports which. The
''' import button is disabled after every load until an item is checked.
''' </summary>
Public Class frmExternalTemplates
    ''' <summary>
    ''' Records which branch the last FileName assignment took; it stays False until a file is
    ''' loaded.
    ''' </summary>
    Private bPFL As Boolean = False
    Public pfl As MLP2.FilePortfolio
    Public tf As TemplateDefinitionFile

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property FileName() As String
        Set(ByVal Value As String)
            ' Both sources are released before the new one is chosen, so the form never holds two
            ' files at once; the portfolio is closed only while its connection is open.
            If Not IsNothing(tf) Then tf.Close()
            If Not IsNothing(pfl) AndAlso pfl.ConnectionState = ConnectionState.Open Then pfl.Close()
            tf = Nothing
            pfl = Nothing
            ' The extension test ignores case, so "mlp" in any case is opened as a
            ' portfolio. With no dot, the whole name is compared.
            If String.Equals(Mid(Value, InStrRev(Value, ".") + 1), "mlp", StringComparison.OrdinalIgnoreCase) Then
                bPFL = True
                lvTemplates.BeginUpdate()
                lvTemplates.Items.Clear()
                pfl = New MLP2.FilePortfolio
                pfl.FileName = Value
                ' If Open fails, the list stays empty but pfl remains assigned.
                If pfl.Open() Then
                    Dim lo As MLP2.LoanObject() = pfl.SortRecords(MLP2.MLP2ObjectTypes.Template)
                    For i As Integer = 0 To UBound(lo)
                        Dim lvi As New ListViewItem(lo(i).ToString)
                        ' Page sizes are divided by 100 for display, so 850 and 1100 show as 8.50"
                        ' x 11.00".
                        lvi.SubItems.Add(FormatNumber(lo(i)("PageWidth") / 100, 2) & """" & " x " & FormatNumber(lo(i)("PageHeight") / 100, 2) & """")
                        lvi.SubItems.Add(lo(i)("Description"))
                        ' Tag keeps the ObjectID so that a checked row can be traced back to its
                        ' record.
                        lvi.Tag = lo(i).ObjectID
                        lvTemplates.Items.Add(lvi)
                    Next
                End If
                lvTemplates.EndUpdate()
                btnImport.Enabled = False
            Else
                bPFL = False
                lvTemplates.BeginUpdate()
                lvTemplates.Items.Clear()
                tf = New TemplateDefinitionFile(Value)
                Dim lo As MLP2.LoanObject() = tf.DataObjects(MLP2.MLP2ObjectTypes.Template)
                For i As Integer = 0 To UBound(lo)
                    Dim lvi As New ListViewItem(lo(i).ToString)
                    lvi.SubItems.Add(FormatNumber(lo(i)("PageWidth") / 100, 2) & """" & " x " & FormatNumber(lo(i)("PageHeight") / 100, 2) & """")
                    lvi.SubItems.Add(lo(i)("Description"))
                    lvi.Tag = lo(i).ObjectID
                    lvTemplates.Items.Add(lvi)
                Next
                lvTemplates.EndUpdate()
                btnImport.Enabled = False
            End If
        End Set
    End Property

    Public ReadOnly Property IsPortfolio() As Boolean
        Get
            Return bPFL
        End Get
    End Property

    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaults.Click
        UseDefaults()
    End Sub

    Private Sub btnChangePortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePortfolio.Click
        Dim OD As New OpenFileDialog
        OD.Title = "Select Template Source File"
        OD.Filter = "Moneylender Template File (*.mlt)|*.mlt|Moneylender Portfolio (*.mlp)|*.mlp|All Files (*.*)|*.*"
        OD.InitialDirectory = MLP2.Config.DefaultOpenDirectory
        If OD.ShowDialog() = Windows.Forms.DialogResult.OK Then FileName = OD.FileName
    End Sub

    Public Sub UseDefaults()
        Dim strFileName As String = MLP2.Config.DefaultTemplateFile
        ' ChangeExtension keeps the path and swaps only the extension, so C:\T\default.mlt removes
        ' C:\T\default.mlx before the default file is reloaded.
        If System.IO.File.Exists(System.IO.Path.ChangeExtension(strFileName, ".mlx")) Then System.IO.File.Delete(System.IO.Path.ChangeExtension(strFileName, ".mlx"))
        FileName = strFileName
    End Sub

    Private Sub lvTemplates_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvTemplates.ItemCheck
        ' ItemCheck fires before the change is applied, so CheckedItems still reflects the old
        ' state. With one item checked and then unchecked, the count is 1 and the button disables.
        ' With two checked and one unchecked, the count is 2 and the button stays enabled.
        If lvTemplates.CheckedItems.Count > 1 Or e.NewValue = CheckState.Checked Then
            btnImport.Enabled = True
        Else
            btnImport.Enabled = False
        End If
    End Sub
End Class
