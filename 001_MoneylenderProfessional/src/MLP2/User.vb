' Namespace MLP2 holds an application user account with a login ID, a password, a display name, an
' authorization level and custom fields. The constructor registers these fields through
' InitializeFields. ToString builds a label from a short code for the authority level followed by
' the user name, or the login ID when the name is empty. CompareWith groups users by authorization
' level and then orders them by name.
Namespace MLP2
Public Class User
    Inherits LoanObject
    Public Sub New(Optional Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.User

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        AddField("LoginID", MLP2BaseDataTypes.TextDataType, 20)
        AddField("Password", MLP2BaseDataTypes.TextDataType, 20)
        AddField("UserName", MLP2BaseDataTypes.TextDataType, 100)
        AddField("AuthorizationLevel", MLP2BaseDataTypes.ByteType)

        'custom fields
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)

    End Sub

    Public Overrides ReadOnly Property ToString As String
        Get
            Dim sRet As String, sAuth As String

            ' ReadOnlyNormal maps to "Nr", Normal to "N" and Advanced to "A".
            Select Case CType(Me("AuthorizationLevel"), UserAuthorityTypes)
                Case UserAuthorityTypes.ReadOnlyNormal
                    sAuth = "Nr"
                Case UserAuthorityTypes.Normal
                    sAuth = "N"
                Case UserAuthorityTypes.Advanced
                    sAuth = "A"
            End Select

            ' An Advanced user with an empty UserName and a LoginID of "admin" is shown as "A
            ' admin".
            If Len(Me("UserName")) > 0 Then
                sAuth = sAuth + (" " & Me("UserName"))
            Else
                sAuth = sAuth + (" " & Me("LoginID"))
            End If

            sRet = sAuth

            Return sRet

        End Get
    End Property

    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' The level is compared first as a number, and UserName only breaks ties within the same
        ' level.
        If Me("AuthorizationLevel") > obj("AuthorizationLevel") Then Return 1
        If Me("AuthorizationLevel") < obj("AuthorizationLevel") Then Return -1
        If Me("UserName") > obj("UserName") Then Return 1
        If Me("UserName") < obj("UserName") Then Return -1

        Return 0
    End Function
End Class
End Namespace
