''' <summary>
''' Holds a display name and a code for one kind of account, each kept in a private field behind a
''' plain read-write property.
''' </summary>
Public Class AccountType
    Private svName As String
    Private svCode As String

    Public Property Name() As String
        Get
            Return svName
        End Get
        Set(ByVal value As String)
            svName = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return svCode
        End Get
        Set(ByVal value As String)
            svCode = value
        End Set
    End Property
End Class
