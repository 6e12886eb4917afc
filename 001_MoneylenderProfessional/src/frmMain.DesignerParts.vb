Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Parts of the Windows Form Designer generated code"
#End Region

End Class
