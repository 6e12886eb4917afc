' Gives the help file path: mlp2.chm in the application's startup folder.
Namespace MLP2


Public Module Help
    Public ReadOnly Property HelpCatalog() As String
        Get
            HelpCatalog = Application.StartupPath & "\mlp2.chm"
        End Get
    End Property


End Module
End Namespace
