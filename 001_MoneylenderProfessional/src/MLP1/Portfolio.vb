Imports System.IO
Imports System.Security.Cryptography
Namespace MLP1
Class Portfolio
    Inherits SubObject
    Friend File As String
    Friend Password As String
    Friend Lenders As SyncCollection
    ''' <summary>
    ''' This holds the most recent save thread so the next Save can wait for it to finish.
    ''' </summary>
    Private prc As System.Threading.Thread

    Friend Sub New()
        Lenders = New SyncCollection(Me, TW_MLPClassTypes.Lender)
        File = ""
        Password = ""
    End Sub

    ''' <summary>
    ''' Saves run one at a time. The previous thread is joined before a new one starts, so two
    ''' writers never open the FileShare.None file at once. The caller returns as soon as the new
    ''' thread starts, without waiting for the write.
    ''' </summary>
    Friend Sub Save()
        If Not IsNothing(prc) Then
            prc.Join()
        End If
        prc = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Write))
        prc.Start()
    End Sub
    Friend Overloads Sub Write()
        ' In demo mode nothing is written, so the file on disk is left untouched.
        If MLP2.Config.IsDemo Then
            Exit Sub
        End If
        Dim fs As New FileStream(File, FileMode.Create, FileAccess.Write, FileShare.None)
        Try
            'make sure file size is set to 0
            fs.SetLength(0)

            Dim s As Stream
            Dim enc As New RijndaelManaged
            ' A non-empty password is cycled to fill 16 key bytes. lp Mod Len + 1 gives 1-based
            ' Mid positions, so "abc" yields a, b, c, a, b, c and so on up to 16 bytes. The same
            ' array is passed as both key and IV.
            If Len(Password) > 0 Then
                Dim key(15) As Byte
                For lp As Integer = 0 To 15
                    key(lp) = Asc(Mid(Password, lp Mod Len(Password) + 1, 1))
                Next
                s = New CryptoStream(fs, enc.CreateEncryptor(key, key), CryptoStreamMode.Write)
            Else
                'default password
                Dim key(15) As Byte
                For lp As Integer = 0 To 15
                    key(lp) = Asc(Mid("45fFvrpF8W4sKtDy", lp Mod Len("45fFvrpF8W4sKtDy") + 1, 1))
                Next
                s = New CryptoStream(fs, enc.CreateEncryptor(key, key), CryptoStreamMode.Write)
            End If
            Dim bw As New BinaryWriter(s)
            'write file header
            bw.Write("Moneylender Professional from DranoVio")
            bw.Write(MLP2.Config.ActivationVersion)

            Lenders.Write(bw)
            ' Closing the writer and then the CryptoStream flushes the final block. The Finally
            ' block closes fs even if writing fails.
            bw.Close()
            s.Close()
        Finally
            fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loading is delegated to PortfolioFile.Read with this object and its File path. The function
    ''' returns True whenever that call returns.
    ''' </summary>
    Friend Overloads Function Read() As Boolean
        PortfolioFile.Read(Me, File)
        Return True
    End Function

    Default Friend Overrides ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult
        Get
            ' Returning Nothing gives the enum's default value, so portfolios are never ordered
            ' relative to one another.
            Return Nothing
        End Get
    End Property

    Friend Overrides ReadOnly Property MLPType() As TW_MLPClassTypes
        Get
            Return TW_MLPClassTypes.Portfolio
        End Get
    End Property

    ''' <summary>
    ''' These stream overrides are empty because a portfolio is persisted through the parameterless
    ''' Write and Read instead.
    ''' </summary>
    Friend Overloads Overrides Sub Write(ByVal bw As System.IO.BinaryWriter)
    End Sub

    Friend Overloads Overrides Sub Read(ByVal br As System.IO.BinaryReader)
    End Sub
End Class
End Namespace
