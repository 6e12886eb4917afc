' Stands in for the vendor's licence and account web service (its GardeDor and TWServer proxy
' types), a host this machine lacks. It keeps accounts in memory for the life of the process. It
' never grants a licence: every sign-in and every activation is refused with a message, and a
' purchase answers unpaid unless a test's own code sets Activate.Paid.
Namespace GardeDor

    Public Class UserAccount
        Public FirstName As String
        Public LastName As String
        Public Company As String
        Public Email As String
        Public Password As String
        Public Phone As String
        Public Fax As String
        Public Address As String
        Public Address2 As String
        Public City As String
        Public State As String
        Public Zip As String
        Public Country As String
    End Class

    Public Class TransactionData
        Public LicenseCount As Integer
        Public Amount As Decimal
        Public Tax As Decimal
        Public TotalCharge As Decimal
        Public CardNumber As String
        Public ExpirationDate As String
        Public CardCode As String
        Public TransactionNumber As String
        Public TransactionDateTime As Date
        Public ResponseReasonText As String
    End Class

    Public Class Product
        Public Name As String
    End Class

    Public Class Activate
        ''' <summary>The vendor's price list can't be had; each licence costs this here.</summary>
        Public Shared UnitPrice As Decimal = 100D
        ''' <summary>False here: only a test's own code sets it, to have a purchase answer paid.</summary>
        Public Shared Paid As Boolean = False

        Private Shared dAccounts As New Dictionary(Of String, UserAccount)
        Private Shared dLicenses As New Dictionary(Of String, Integer)
        Private Shared nTransactions As Integer

        Public Function AccountExists(ByVal svEmail As String) As Boolean
            Return dAccounts.ContainsKey(LCase(svEmail))
        End Function

        Public Sub CreateAccount(ByVal usr As UserAccount)
            dAccounts(LCase(usr.Email)) = usr
        End Sub

        ''' <summary>
        ''' Gives the account a new temporary password. No mail can be sent from here.
        ''' </summary>
        Public Sub EmailPassword(ByVal svEmail As String)
            If AccountExists(svEmail) Then dAccounts(LCase(svEmail)).Password = Hex(New Random().Next())
        End Sub

        ''' <summary>Gives the signed-in account; always Nothing, as this stand-in signs no one in.</summary>
        Public Function SignIn(ByVal svEmail As String, ByVal svPassword As String) As UserAccount
            Return Nothing
        End Function

        Public Function Licenses(ByVal svEmail As String) As Integer
            If dLicenses.ContainsKey(LCase(svEmail)) Then Return dLicenses(LCase(svEmail))
            Return 0
        End Function

        ''' <summary>Prices trans.LicenseCount licences; the stand-in charges no tax.</summary>
        Public Sub Quote(ByVal trans As TransactionData)
            trans.Amount = trans.LicenseCount * UnitPrice
            trans.Tax = 0
            trans.TotalCharge = trans.Amount + trans.Tax
        End Sub

        ''' <summary>
        ''' Charges the card for trans. Returns whether it was paid; unpaid unless Paid is set.
        ''' </summary>
        Public Function Purchase(ByVal svEmail As String, ByVal trans As TransactionData) As Boolean
            nTransactions += 1
            trans.TransactionNumber = CStr(nTransactions)
            trans.TransactionDateTime = Now
            If Not Paid Then
                trans.ResponseReasonText = "The payment was not approved."
                Return False
            End If
            trans.ResponseReasonText = ""
            dLicenses(LCase(svEmail)) = Licenses(svEmail) + trans.LicenseCount
            Return True
        End Function

        ''' <summary>
        ''' Asks for an activation key for this computer's local key. Always refused: gives "" and
        ''' the reason in svMessage.
        ''' </summary>
        Public Function ActivateComputer(ByVal svEmail As String, ByVal svLocalKey As String, ByRef svMessage As String) As String
            svMessage = "The activation server refused to activate this computer."
            Return ""
        End Function
    End Class
End Namespace

' The same service's account and transaction types under the proxy name the forms also use.
Namespace TWServer
    Public Class UserAccount
        Inherits GardeDor.UserAccount
    End Class

    Public Class TransactionData
        Inherits GardeDor.TransactionData
    End Class
End Namespace
