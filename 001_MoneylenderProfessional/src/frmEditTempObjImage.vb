''' <summary>
''' Lets the user pick an image file for a template object and shows it in a picture box. The browse
''' button opens a dialog that starts in the user's Pictures folder. On OK, it stores the chosen
''' path in tob("Image"), then loads the picture box from tob("Image") rather than from the path,
''' and a cancelled dialog leaves tob unchanged. SetForm and WriteData each run their base version
''' first, and WriteData adds nothing because the image is written as soon as it is picked. Revert
''' is switched off on load.
''' </summary>
Public Class frmEditTempObjImage

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub btnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Dim file As New OpenFileDialog
        file.Filter = "Image Files (BMP, GIF, JPG)|*.bmp;*.gif;*.jpg|All Files|*.*"
        file.FilterIndex = 0
        file.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        file.Title = "Browse for Template Image"

        Dim g As DialogResult = file.ShowDialog

        If g = DialogResult.OK Then
            tob("Image") = file.FileName
            pbImage.Image = tob("Image")
        End If
    End Sub

    Private Sub frmEditTempObjImage_WriteTheData() Handles Me.WriteTheData
        WriteData()
    End Sub

    Private Sub frmEditTempObjImage_SetTheData() Handles Me.SetTheData
        SetForm()
    End Sub

    Protected Overrides Sub SetForm()
        MyBase.SetForm()

        pbImage.Image = tob("Image")
    End Sub

    Protected Overrides Sub WriteData()
        MyBase.WriteData()
    End Sub

    Private Sub frmEditTempObjImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableRevert = False
    End Sub
End Class
