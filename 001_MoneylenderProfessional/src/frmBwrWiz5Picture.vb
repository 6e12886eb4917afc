''' <summary>
''' Borrower picture wizard page built around one SimpleImage in si: Borrower_Set takes it from
''' bwr's Picture field, Browse loads a chosen file into it, No Picture swaps in a new 80 by 80
''' image, and pbPicture shows each change. WriteData stores si back as the field's RawValue.
''' </summary>
Public Class frmBwrWiz5Picture

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.AcceptButton = WizardButtons.NextButton
    End Sub

    Private si As MLP2.SimpleImage

    Protected Overrides Sub VerifyDialog()
        EnableNext = ButtonEnableStates.Enabled
        EnableFinish = ButtonEnableStates.Enabled
    End Sub

    Protected Overrides Sub WriteData()
        bwr.Field("Picture").RawValue = si
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim ofd As New OpenFileDialog

        ofd.Title = "Browse for Borrower Picture"
        ofd.Filter = "Picture Files (*.jpg, *.gif, *.bmp)|*.jpg;*.gif;*.bmp"
        ' A cancelled dialog leaves the current picture untouched.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The file loads into the existing instance, so si must already hold an image from
            ' Borrower_Set or No Picture.
            si.FromFile(ofd.FileName)
            pbPicture.Image = si.Picture
        End If
    End Sub

    Private Sub btnNoPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoPicture.Click
        si = New MLP2.SimpleImage(80, 80)
        pbPicture.Image = si.Picture
    End Sub

    Private Sub frmBwrWiz5Picture_Borrower_Set() Handles MyBase.Borrower_Set
        si = bwr.Field("Picture").RawValue
        pbPicture.Image = si.Picture
    End Sub


End Class
