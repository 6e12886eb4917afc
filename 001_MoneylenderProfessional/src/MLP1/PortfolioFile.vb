Namespace MLP1
''' <summary>
''' Reads the encrypted v1 portfolio format and records which file version it found, for
''' ConvertToMLP2 to check.
''' </summary>
Friend Module PortfolioFile

    ''' <summary>
    ''' Set by each call to Read and exposed through VersionData. It keeps the previous value when
    ''' the file does not exist.
    ''' </summary>
    Private fv As TW_MLPFileVersions
    Friend ReadOnly Property VersionData() As TW_MLPFileVersions
        Get
            Return fv
        End Get
    End Property

    ''' <summary>
    ''' Decrypts the file through a Rijndael CryptoStream and checks the leading header string. It
    ''' asks for a password until the header matches or the user cancels, then sets the version and
    ''' loads the lenders into pfl. A missing file or a cancelled prompt returns without touching
    ''' pfl.
    ''' </summary>
    Friend Sub Read(ByRef pfl As Portfolio, ByVal svFile As String)
        If System.IO.File.Exists(svFile) Then
            Dim fsFileStream As New IO.FileStream(svFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim swEncryptor As IO.Stream = fsFileStream
            Dim brReader As IO.BinaryReader
            Dim btKey(15) As Byte
            Dim intKeyIndex As Integer
            ' The 16-byte key is built by repeating the characters of a string cyclically, and the
            ' same bytes also serve as the IV.
            For intKeyIndex = 0 To 15
                btKey(intKeyIndex) = Asc(Mid("FILE_KEY_PLACEHOLDER", intKeyIndex Mod Len("FILE_KEY_PLACEHOLDER") + 1, 1))
            Next
            Dim rmEncryptor As New System.Security.Cryptography.RijndaelManaged
            swEncryptor = New System.Security.Cryptography.CryptoStream(fsFileStream, rmEncryptor.CreateDecryptor(btKey, btKey), System.Security.Cryptography.CryptoStreamMode.Read)
            brReader = New IO.BinaryReader(swEncryptor)
            Dim sdData As String
            Dim bytVersion As Decimal
            On Error Resume Next
            sdData = brReader.ReadString
            ' A read error or a wrong header is taken as a wrong key. The stream is rewound and
            ' the user is prompted again. Only a matching header or a cancel ends the loop.
            Do While (Err.Number <> 0) Or (sdData <> "Moneylender Professional from DranoVio")
                fsFileStream.Seek(0, IO.SeekOrigin.Begin)
                Dim frmPassword As New frmPassword
                frmPassword.Password = ""
                If frmPassword.ShowDialog = Windows.Forms.DialogResult.OK Then
                    For intKeyIndex = 0 To 15
                        ' The password characters repeat to fill the 16 bytes; for example, "abc"
                        ' yields a, b, c, a, b, c, and so on.
                        btKey(intKeyIndex) = Asc(Mid(frmPassword.Password, intKeyIndex Mod Len(frmPassword.Password) + 1, 1))
                    Next
                    frmPassword.Dispose()
                    swEncryptor = New System.Security.Cryptography.CryptoStream(fsFileStream, rmEncryptor.CreateDecryptor(btKey, btKey), System.Security.Cryptography.CryptoStreamMode.Read)
                Else
                    frmPassword.Dispose()
                    brReader.Close()
                    swEncryptor.Close()
                    fsFileStream.Close()
                    Return
                End If
                brReader = New IO.BinaryReader(swEncryptor)
                sdData = brReader.ReadString
                Err.Clear()
            Loop
            On Error Resume Next
            bytVersion = brReader.ReadDecimal
            ' If the decimal cannot be read or is 2 or more, the file is re-read from the start
            ' and the second string is checked. When its first three characters are numeric, the
            ' version becomes 1, which is classed as WashburnBeta.
            If Err.Number > 0 Or bytVersion >= 2 Then
                fsFileStream.Seek(0, IO.SeekOrigin.Begin)
                swEncryptor = New System.Security.Cryptography.CryptoStream(fsFileStream, rmEncryptor.CreateDecryptor(btKey, btKey), System.Security.Cryptography.CryptoStreamMode.Read)
                brReader = New IO.BinaryReader(swEncryptor)
                brReader.ReadString()
                Dim sdVersionData As String = brReader.ReadString
                If IsNumeric(Mid(sdVersionData, 1, 3)) Then bytVersion = 1
            End If
            On Error GoTo 0
            ' Below 1.001 is WashburnBeta, exactly 1.001 is Version1Release, and anything higher
            ' is UnrecognizedVersion.
            If CDbl(bytVersion) < 1.001 Then
                fv = TW_MLPFileVersions.WashburnBeta
            ElseIf CDbl(bytVersion) = 1.001 Then
                fv = TW_MLPFileVersions.Version1Release
            Else
                fv = TW_MLPFileVersions.UnrecognizedVersion
            End If
            ReadLenders(pfl, brReader, swEncryptor, fsFileStream)
            'close the file
            brReader.Close()
            swEncryptor.Close()
            fsFileStream.Close()
        End If
    End Sub

    ''' <summary>
    ''' If reading the lenders throws, all three streams are closed here and the error is rethrown.
    ''' In that case the closing steps in Read never run.
    ''' </summary>
    Private Sub ReadLenders(ByRef pfl As Portfolio, ByVal brReader As IO.BinaryReader, ByVal swEncryptor As IO.Stream, ByVal fsFileStream As IO.FileStream)
        Try
            pfl.Lenders.Read(brReader)
        Catch
            brReader.Close()
            swEncryptor.Close()
            fsFileStream.Close()
            Throw
        End Try
    End Sub

End Module
End Namespace
