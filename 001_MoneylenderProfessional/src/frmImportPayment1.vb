''' <summary>
''' Lets the user choose an Excel or CSV file for a payment import and keeps its path in svFileName,
''' shows it in Label2 and sets EnableNext. InvalidFile shows or hides an invalid-file notice
''' together with a link to a driver download page.
''' </summary>
Public Class frmImportPayment1

    Public svFileName As String

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        Dim ofd As New OpenFileDialog

        ofd.Filter = "Excel Files (*.xls, *.xlsx)|*.xls;*.xlsx|Comma Separated Values (*.csv)|*.csv|All File (*.*)|*.*"
        ' Seeds the dialog with the last chosen path; on cancel svFileName and EnableNext stay
        ' unchanged.
        ofd.FileName = svFileName
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            svFileName = ofd.FileName
            Label2.Text = svFileName
            EnableNext = ButtonEnableStates.Enabled
        End If
        ofd.Dispose()

    End Sub


    ''' <summary>
    ''' The getter reads only the label's visibility, while the setter moves the label and the link
    ''' together.
    ''' </summary>
    Public Property InvalidFile() As Boolean
        Get
            Return lblInvalid.Visible
        End Get
        Set(ByVal value As Boolean)
            lblInvalid.Visible = value
            lnkDownloadDrivers.Visible = value
        End Set
    End Property


    Private Sub frmImportPayment1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnBrowse.Focus()
    End Sub
    Private Sub lnkDownloadDrivers_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownloadDrivers.LinkClicked
        ' Starts the address through the shell, which normally opens it in the default browser.
        System.Diagnostics.Process.Start("http://www.downloads.example/download_drivers.htm")
    End Sub
End Class
