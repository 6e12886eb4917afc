Imports System.IO
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartAndTemplateTests

    ''' <summary>
    ''' The program's start: the main window loads with its menus and an empty loan list, and its
    ''' close saves the settings.
    ''' </summary>
    <Test>
    Public Sub MainWindowStartsEmptyAndSavesSettingsOnClose()
        Dim svConfig As String = Environment.GetEnvironmentVariable("MLP_CONFIG_FILE")
        If File.Exists(svConfig) Then File.Delete(svConfig)
        Dim f As New frmMain
        f.Show()
        Application.DoEvents()
        Assert.That(f.lvLoans.Columns.Count, Iz.EqualTo(14))
        Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(0))
        Assert.That(f.lblNoPortfolio.Visible, Iz.True)
        Assert.That(f.mnuNewPortfolio.Enabled, Iz.True)
        Assert.That(f.mnuClosePortfolio.Enabled, Iz.False)
        f.Close()
        Assert.That(File.ReadAllText(svConfig), Does.Contain("ColumnWidths="))
    End Sub

    ''' <summary>A template and one of its objects saved to a .mlt file read back alike.</summary>
    <Test>
    Public Sub TemplateFileReadsBackWhatWasSaved()
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "t.mlt")
        Dim tf As New TemplateDefinitionFile(svFile)
        Dim tmp As New Template(0, 0)
        tmp("Title") = "Inv"
        tmp("PageWidth") = 850
        tf(0, MLP2ObjectTypes.Template) = tmp
        Dim tb As New TemplateTextBox(0)
        tb("TemplateID") = tmp.ObjectID
        tb("Text") = "Dear <BorrowerName>"
        tf(0, MLP2ObjectTypes.TemplateTextBox) = tb
        tf.Close()

        Dim tf2 As New TemplateDefinitionFile(svFile)
        Dim aTemplates() As LoanObject = tf2.DataObjects(MLP2ObjectTypes.Template)
        Assert.That(aTemplates.Length, Iz.EqualTo(1))
        Assert.That(aTemplates(0)("Title"), Iz.EqualTo("Inv"))
        Assert.That(aTemplates(0)("PageWidth"), Iz.EqualTo(850))
        Dim aBoxes() As LoanObject = tf2.SubIndexObjects(MLP2ObjectTypes.TemplateTextBox, 1, CInt(aTemplates(0).ObjectID))
        Assert.That(aBoxes.Length, Iz.EqualTo(1))
        ' Template objects keep their whole text even in the demo.
        Assert.That(aBoxes(0)("Text"), Iz.EqualTo("Dear <BorrowerName>"))
        tf2.Close()
        Assert.That(File.ReadAllText(svFile).Contains("BorrowerName"), Iz.False)
    End Sub

    ''' <summary>
    ''' A .mlt file whose last record was cut short (a copy broken off) still opens: the
    ''' template before it reads back.
    ''' </summary>
    <Test>
    Public Sub TemplateFileWithACutLastRecordStillOpens()
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "t.mlt")
        Dim tf As New TemplateDefinitionFile(svFile)
        Dim tmp As New Template(0, 0)
        tmp("Title") = "Inv"
        tf(0, MLP2ObjectTypes.Template) = tmp
        Dim tb As New TemplateTextBox(0)
        tb("TemplateID") = tmp.ObjectID
        tf(0, MLP2ObjectTypes.TemplateTextBox) = tb
        tf.Close()
        Using fs As New FileStream(svFile, FileMode.Open)
            fs.SetLength(fs.Length - 10)
        End Using

        Dim tf2 As New TemplateDefinitionFile(svFile)
        Dim aTemplates() As LoanObject = tf2.DataObjects(MLP2ObjectTypes.Template)
        tf2.Close()
        Assert.That(aTemplates.Length, Iz.EqualTo(1))
        Assert.That(aTemplates(0)("Title"), Iz.EqualTo("Inv"))
    End Sub
End Class
