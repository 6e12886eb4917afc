Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuReportCreationDateCreated As System.Windows.Forms.MenuItem
    Friend WithEvents lblNoPortfolio As System.Windows.Forms.Label
    Friend WithEvents mnuDisbursalsAndAvailableCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisbursalsAndPayments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoBackupPortfolio As System.Windows.Forms.MenuItem

End Class
