''' <summary>
''' Holds no code beyond inheriting from the Windows Forms Form class.
''' </summary>
Public Class frmCloseConfirm
    Inherits System.Windows.Forms.Form

End Class
