''' <summary>
''' Holds one pairing of a string name and a Long value, each kept in a private field behind a plain
''' read-write property.
''' </summary>
Public Class NameValue
    Private _Name As String
    Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    Private _Val As Long
    Property Val() As Long
        Get
            Return _Val
        End Get
        Set(ByVal Value As Long)
            _Val = Value
        End Set
    End Property
End Class
