<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportPayment1
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblInvalid As System.Windows.Forms.Label
    Friend WithEvents lnkDownloadDrivers As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblInvalid = New System.Windows.Forms.Label
        Me.lnkDownloadDrivers = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(374, 66)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Choose the source file that contains your payment records.  Only Microsoft Excel f" & _
            "iles such as .xls, and .csv are supported.  If the selected file is an .xls file" & _
            ", make sure the first sheet is the one with your payment records."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(96, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(328, 39)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "No File Chosen"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(19, 129)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "Browse"
        '
        'lblInvalid
        '
        Me.lblInvalid.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblInvalid.ForeColor = System.Drawing.Color.Maroon
        Me.lblInvalid.Location = New System.Drawing.Point(18, 184)
        Me.lblInvalid.Name = "lblInvalid"
        Me.lblInvalid.Size = New System.Drawing.Size(410, 44)
        Me.lblInvalid.TabIndex = 3
        Me.lblInvalid.Text = "Unable to open this file!  If you are attempting to import data from an Excel 20" & _
            "07/2010 file you may need to update your Jet Drivers (available from our downloa" & _
            "d page)."
        Me.lblInvalid.Visible = False
        '
        'lnkDownloadDrivers
        '
        Me.lnkDownloadDrivers.Location = New System.Drawing.Point(33, 235)
        Me.lnkDownloadDrivers.Name = "lnkDownloadDrivers"
        Me.lnkDownloadDrivers.Size = New System.Drawing.Size(320, 20)
        Me.lnkDownloadDrivers.TabIndex = 100
        Me.lnkDownloadDrivers.TabStop = True
        Me.lnkDownloadDrivers.Text = "Download Office 2007/2010 Compatibility Drivers"
        Me.lnkDownloadDrivers.Visible = False
        '
        'frmImportPayment1
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lnkDownloadDrivers)
        Me.Controls.Add(Me.lblInvalid)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.EnableBack = False
        Me.EnableFinish = Moneylender_Professional.ButtonEnableStates.Hidden
        Me.EnableNext = Moneylender_Professional.ButtonEnableStates.Disabled
        Me.Name = "frmImportPayment1"
        Me.Text = "Import Payments"
        Me.Title = "Step 1 of 3 - Choose Source File"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnBrowse, 0)
        Me.Controls.SetChildIndex(Me.lblInvalid, 0)
        Me.Controls.SetChildIndex(Me.lnkDownloadDrivers, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
